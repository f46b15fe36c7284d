Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReportingWS

    '''<summary>
    ''' Proxy of the Reporting web service: a farm's fields and the pH and P, K, Mg report records of
    ''' chosen fields.
    ''' Every reply carries err and its data.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ReportingSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Reporting
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Sub New()
            ' In Visual Basic a call to MyBase.New must be the first statement of a constructor,
            ' so the SoapHttpClientProtocol base is fully built before its Url property is
            ' assigned on the next line.
            MyBase.New
            ' The endpoint comes from the application setting BlackBoxCore_ReportingWS_Reporting,
            ' read through My.MySettings.Default once for each proxy instance. To point the
            ' reports at another server, change that setting; a proxy built earlier keeps the
            ' address it read until a caller assigns Url again. Every method below posts to this
            ' one address, and the methods differ only in the SOAP action and the message body.
            Me.Url = Global.BlackBoxCore.My.MySettings.Default.BlackBoxCore_ReportingWS_Reporting
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFieldsByFarmGuid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFieldsByFarmGuid(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String) As FieldListResponse
            ' Invoke finds this method's SoapDocumentMethodAttribute by the name passed, so the
            ' string must match the function's own name exactly. The object array is serialized
            ' into the wrapped, literal request in array order, so it must keep apiKey, userGuid
            ' and farmGuid in parameter order. The call blocks until the reply arrives. A SOAP
            ' fault reaches the caller as a SoapException and a network failure as a WebException;
            ' neither is caught here.
            Dim results() As Object = Me.Invoke("GetFieldsByFarmGuid", New Object() {apiKey, userGuid, farmGuid})
            ' With the wrapped parameter style the reply carries one return value, so results(0)
            ' is the deserialized FieldListResponse. Nothing here inspects err, so the caller must
            ' compare it with WebServiceHelperEnum.SUCCESS before relying on data. On NOT_FOUND,
            ' UNAUTHORISED or INVALID_REQUEST, what data contains is up to the server. Each
            ' FieldDTO gives the Guid and FieldName of one field.
            Return CType(results(0),FieldListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFarmpHMapReportRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFarmpHMapReportRecords(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuids As String()) As FarmpHMapListResponse
            ' fieldGuids goes into the message as one array element, with one entry per field in
            ' the order given. Which of those fields come back, and what an empty array yields, is
            ' decided by the server, not by this proxy. The reply lists, for each field, file
            ' names for a pH map and two lime maps, together with TotalLime1 and TotalLime2.
            Dim results() As Object = Me.Invoke("GetFarmpHMapReportRecords", New Object() {apiKey, userGuid, fieldGuids})
            ' results(0) is the FarmpHMapListResponse, and as with every call here err arrives
            ' beside data unchecked. The file names in each FarmpHMapReportDTO are plain strings,
            ' because this proxy fetches no images. Whatever draws pHMapFilename, Lime1Filename or
            ' Lime2Filename must load those files separately.
            Return CType(results(0),FarmpHMapListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFarmpHDetailReportRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFarmpHDetailReportRecords(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuids As String()) As FarmpHDetailListResponse
            ' This call sends the same three arguments as the map call, under the
            ' GetFarmpHDetailReportRecords action. The action in the attribute and the name given
            ' to Invoke must both stay in step with the server's operation name, or the request
            ' cannot be matched to an operation.
            Dim results() As Object = Me.Invoke("GetFarmpHDetailReportRecords", New Object() {apiKey, userGuid, fieldGuids})
            ' Each FarmpHDetailReportDTO brings back only FieldGuid and FieldName, so this reply
            ' names the fields returned for the given Guids and carries no map, total or sample
            ' data.
            Return CType(results(0),FarmpHDetailListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFarmphReportRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFarmphReportRecords(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuids As String()) As FarmpHReportListResponse
            ' The operation name is spelled with a lower-case "ph", unlike the other pH calls.
            ' SOAP operation names are matched case-sensitively, so both the attribute's action
            ' and the string passed to Invoke must keep this spelling, even though the response
            ' and record type names use "pH".
            Dim results() As Object = Me.Invoke("GetFarmphReportRecords", New Object() {apiKey, userGuid, fieldGuids})
            ' Each FarmpHReportDTO holds a boundary file name, FieldSize, one pH map and a Samples
            ' array. The pH map nests a nutrient map with minimum, maximum and average values,
            ' plus two VRT years, each with its own file and TotalProduct. Every sample gives
            ' Latitude and Longitude as Double and pHResult as Single.
            Return CType(results(0),FarmpHReportListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFarmPKReportRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFarmPKReportRecords(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuids As String()) As FarmPKReportListResponse
            ' The request is the same apiKey, userGuid and fieldGuids triple used by the three pH
            ' calls, and only the action name and response type differ. Another report of this
            ' shape would repeat the pattern with its own attribute, its own Invoke name and its
            ' own response class holding err and data.
            Dim results() As Object = Me.Invoke("GetFarmPKReportRecords", New Object() {apiKey, userGuid, fieldGuids})
            ' FarmPKReportDTO adds SampleDate and four FarmPKReportMapDTO entries: P, K, Mg and
            ' pH. Each entry carries a NutrientName and four VRT year slots, where the pH report
            ' has two. Its nutrient map adds MinimumIndex, MaximumIndex and AverageIndex as
            ' Integer. Each sample holds the P, K, Mg and pH results as Single and the P, K and Mg
            ' indices as Short.
            Return CType(results(0),FarmPKReportListResponse)
        End Function

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FieldDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHMapListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FarmpHMapReportDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHDetailListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FarmpHDetailReportDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHReportListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FarmpHReportDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmPKReportListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FarmPKReportDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public FieldName As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHMapReportDTO

        '''<remarks/>
        Public FieldGuid As String

        '''<remarks/>
        Public FieldName As String

        '''<remarks/>
        Public pHMapFilename As String

        '''<remarks/>
        Public Lime1Filename As String

        '''<remarks/>
        Public Lime2Filename As String

        '''<remarks/>
        Public TotalLime1 As Double

        '''<remarks/>
        Public TotalLime2 As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHDetailReportDTO

        '''<remarks/>
        Public FieldGuid As String

        '''<remarks/>
        Public FieldName As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHReportDTO

        '''<remarks/>
        Public FieldName As String

        '''<remarks/>
        Public FieldBoundaryFilename As String

        '''<remarks/>
        Public FieldSize As Double

        '''<remarks/>
        Public pH As FarmpHReportMapDTO

        '''<remarks/>
        Public Samples As FarmpHReportSamplesDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHReportMapDTO

        '''<remarks/>
        Public Nutrient As FarmpHReportNutrientMapDTO

        '''<remarks/>
        Public VRTProductName As String

        '''<remarks/>
        Public VRTYear1 As FarmpHReportVRTMapDTO

        '''<remarks/>
        Public VRTYear2 As FarmpHReportVRTMapDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHReportNutrientMapDTO

        '''<remarks/>
        Public Filename As String

        '''<remarks/>
        Public MinimumValue As Double

        '''<remarks/>
        Public MaximumValue As Double

        '''<remarks/>
        Public AverageValue As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHReportVRTMapDTO

        '''<remarks/>
        Public Filename As String

        '''<remarks/>
        Public MinimumValue As Double

        '''<remarks/>
        Public MaximumValue As Double

        '''<remarks/>
        Public AverageValue As Double

        '''<remarks/>
        Public TotalProduct As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmpHReportSamplesDTO

        '''<remarks/>
        Public Latitude As Double

        '''<remarks/>
        Public Longitude As Double

        '''<remarks/>
        Public pHResult As Single
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmPKReportDTO

        '''<remarks/>
        Public FieldName As String

        '''<remarks/>
        Public FieldBoundaryFilename As String

        '''<remarks/>
        Public FieldSize As Double

        '''<remarks/>
        Public SampleDate As Date

        '''<remarks/>
        Public P As FarmPKReportMapDTO

        '''<remarks/>
        Public K As FarmPKReportMapDTO

        '''<remarks/>
        Public Mg As FarmPKReportMapDTO

        '''<remarks/>
        Public pH As FarmPKReportMapDTO

        '''<remarks/>
        Public Samples As FarmPKReportSamplesDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmPKReportMapDTO

        '''<remarks/>
        Public Nutrient As FarmPKReportNutrientMapDTO

        '''<remarks/>
        Public NutrientName As String

        '''<remarks/>
        Public VRTProductName As String

        '''<remarks/>
        Public VRTYear1 As FarmPKReportVRTMapDTO

        '''<remarks/>
        Public VRTYear2 As FarmPKReportVRTMapDTO

        '''<remarks/>
        Public VRTYear3 As FarmPKReportVRTMapDTO

        '''<remarks/>
        Public VRTYear4 As FarmPKReportVRTMapDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmPKReportNutrientMapDTO

        '''<remarks/>
        Public Filename As String

        '''<remarks/>
        Public MinimumValue As Double

        '''<remarks/>
        Public MaximumValue As Double

        '''<remarks/>
        Public AverageValue As Double

        '''<remarks/>
        Public MinimumIndex As Integer

        '''<remarks/>
        Public MaximumIndex As Integer

        '''<remarks/>
        Public AverageIndex As Integer
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmPKReportVRTMapDTO

        '''<remarks/>
        Public Filename As String

        '''<remarks/>
        Public MinimumValue As Double

        '''<remarks/>
        Public MaximumValue As Double

        '''<remarks/>
        Public AverageValue As Double

        '''<remarks/>
        Public TotalProduct As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmPKReportSamplesDTO

        '''<remarks/>
        Public Latitude As Double

        '''<remarks/>
        Public Longitude As Double

        '''<remarks/>
        Public PResult As Single

        '''<remarks/>
        Public KResult As Single

        '''<remarks/>
        Public MgResult As Single

        '''<remarks/>
        Public pHResult As Single

        '''<remarks/>
        Public PIndex As Short

        '''<remarks/>
        Public KIndex As Short

        '''<remarks/>
        Public MgIndex As Short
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
