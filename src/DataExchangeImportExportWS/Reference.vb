Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DataExchangeImportExportWS

    '''<summary>
    ''' Proxy of the DataExchangeImportExport web service: the job files of chosen fields that the
    ''' shape file and ISO XML exports write. Every reply carries err and its data.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DataExchangeImportExportSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DataExchangeImportExport
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Sub New()
            ' The base constructor of SoapHttpClientProtocol runs first, so the Url assigned on
            ' the next line replaces any default endpoint the base class sets.
            MyBase.New
            ' The endpoint comes from the application settings, so pointing the proxy at another
            ' server means changing that setting. Url can also be reassigned on an instance before
            ' the first call, because each Invoke reads it when the request is sent.
            Me.Url = Global.BlackBoxCore.My.MySettings.Default.BlackBoxCore_DataExchangeImportExportWS_DataExchangeImportExport
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetShapeExportRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetShapeExportRecords(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuids As String()) As ShapeExportListResponse
            ' Invoke matches the object array to the request elements by position, so the order
            ' apiKey, userGuid, fieldGuids must stay as declared. A SOAP fault or a network
            ' failure comes back as an exception from Invoke, not as a value of err, so callers
            ' need both a Try block and a check of err.
            Dim results() As Object = Me.Invoke("GetShapeExportRecords", New Object() {apiKey, userGuid, fieldGuids})
            ' The return value is the first element of results. It deserializes into err plus an
            ' array of ShapeExportDTO, one entry per exported field, each with its boundary,
            ' sample and zone file names and four yearly file names for each of TSP, MOP, CalMag
            ' and Lime. The array can be Nothing when the reply holds no data element.
            Return CType(results(0),ShapeExportListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetISOXMLExportRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetISOXMLExportRecords(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuids As String()) As ISOXMLExportListResponse
            ' This is the same call shape as the shape file export, with the same field guid array
            ' and the same positional order of arguments. Only the SOAP action and the method name
            ' differ.
            Dim results() As Object = Me.Invoke("GetISOXMLExportRecords", New Object() {apiKey, userGuid, fieldGuids})
            ' The reply is cast to ISOXMLExportListResponse. Its ISOXMLExportDTO records carry no
            ' field name and no sample or zone map file, only the boundary file and the four
            ' yearly files for each product. Code that pairs results with fields therefore cannot
            ' use a name from this reply.
            Return CType(results(0),ISOXMLExportListResponse)
        End Function

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ShapeExportListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As ShapeExportDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ISOXMLExportListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As ISOXMLExportDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ShapeExportDTO

        '''<remarks/>
        Public FieldName As String

        '''<remarks/>
        Public FieldBoundaryFilename As String

        '''<remarks/>
        Public SampleFilename As String

        '''<remarks/>
        Public ZoneMapFilename As String

        '''<remarks/>
        Public TSP As VRTFilenamesDTO

        '''<remarks/>
        Public MOP As VRTFilenamesDTO

        '''<remarks/>
        Public CalMag As VRTFilenamesDTO

        '''<remarks/>
        Public Lime As VRTFilenamesDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ISOXMLExportDTO

        '''<remarks/>
        Public FieldBoundaryFilename As String

        '''<remarks/>
        Public TSP As VRTFilenamesDTO

        '''<remarks/>
        Public MOP As VRTFilenamesDTO

        '''<remarks/>
        Public CalMag As VRTFilenamesDTO

        '''<remarks/>
        Public Lime As VRTFilenamesDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class VRTFilenamesDTO

        '''<remarks/>
        Public Year1FileName As String

        '''<remarks/>
        Public Year2FileName As String

        '''<remarks/>
        Public Year3FileName As String

        '''<remarks/>
        Public Year4FileName As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum WebServiceHelperEnum

        '''<remarks/>
        SUCCESS

        '''<remarks/>
        NOT_FOUND

        '''<remarks/>
        UNAUTHORISED

        '''<remarks/>
        INVALID_REQUEST
    End Enum

End Namespace
