Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BlackBoxWS

    '''<summary>
    ''' Proxy of the BlackBox web service.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BlackBoxSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BlackBox
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = Global.BlackBoxCore.My.MySettings.Default.BlackBoxCore_BlackBoxWS_BlackBox
        End Sub

    End Class

End Namespace
