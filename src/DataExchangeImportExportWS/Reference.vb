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
    ''' Proxy of the DataExchangeImportExport web service.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DataExchangeImportExportSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DataExchangeImportExport
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = Global.BlackBoxCore.My.MySettings.Default.BlackBoxCore_DataExchangeImportExportWS_DataExchangeImportExport
        End Sub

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

End Namespace
