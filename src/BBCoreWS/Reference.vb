Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BBCoreWS

    '''<summary>
    ''' Proxy of the BlackBoxCore web service: sign-in, the account's licence and vouchers, and lime products.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BlackBoxCoreSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BlackBoxCore
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Private EditLimeProductOperationCompleted As System.Threading.SendOrPostCallback

        Private DeleteLimeProductOperationCompleted As System.Threading.SendOrPostCallback

        Private GetListOfLimeProductRangeOperationCompleted As System.Threading.SendOrPostCallback

        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = Global.BlackBoxCore.My.MySettings.Default.BlackBoxCore_BBCoreWS_BlackBoxCore
        End Sub

        '''<remarks/>
        Public Event EditLimeProductCompleted As EditLimeProductCompletedEventHandler

        '''<remarks/>
        Public Event DeleteLimeProductCompleted As DeleteLimeProductCompletedEventHandler

        '''<remarks/>
        Public Event GetListOfLimeProductRangeCompleted As GetListOfLimeProductRangeCompletedEventHandler

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TestConnection", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestConnection() As Boolean
            Dim results() As Object = Me.Invoke("TestConnection", New Object() {})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal apiKey As String, ByVal username As String, ByVal password As String) As LoginResponse
            Dim results() As Object = Me.Invoke("Login", New Object() {apiKey, username, password})
            Return CType(results(0),LoginResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UnlockWithVoucherCode", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnlockWithVoucherCode(ByVal apiKey As String, ByVal userGuid As String, ByVal voucherCode As String) As VoucherResponse
            Dim results() As Object = Me.Invoke("UnlockWithVoucherCode", New Object() {apiKey, userGuid, voucherCode})
            Return CType(results(0),VoucherResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditLimeProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditLimeProduct(ByVal apiKey As String, ByVal userGuid As String, ByVal id As Long, ByVal name As String, ByVal amountPerPointOne As Single, ByVal targetPh As Single, ByVal rangeMethod As Short, ByVal highestRateBeforeSeperateMap As Single, ByVal ranges As String, ByVal customColours As Boolean) As Boolean
            Dim results() As Object = Me.Invoke("EditLimeProduct", New Object() {apiKey, userGuid, id, name, amountPerPointOne, targetPh, rangeMethod, highestRateBeforeSeperateMap, ranges, customColours})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        Public Sub EditLimeProductAsync(ByVal apiKey As String, ByVal userGuid As String, ByVal id As Long, ByVal name As String, ByVal amountPerPointOne As Single, ByVal targetPh As Single, ByVal rangeMethod As Short, ByVal highestRateBeforeSeperateMap As Single, ByVal ranges As String, ByVal customColours As Boolean, ByVal userState As Object)
            If (Me.EditLimeProductOperationCompleted Is Nothing) Then
                Me.EditLimeProductOperationCompleted = AddressOf Me.OnEditLimeProductOperationCompleted
            End If
            Me.InvokeAsync("EditLimeProduct", New Object() {apiKey, userGuid, id, name, amountPerPointOne, targetPh, rangeMethod, highestRateBeforeSeperateMap, ranges, customColours}, Me.EditLimeProductOperationCompleted, userState)
        End Sub

        Private Sub OnEditLimeProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditLimeProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditLimeProductCompleted(Me, New EditLimeProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteLimeProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteLimeProduct(ByVal apiKey As String, ByVal userGuid As String, ByVal id As Long) As Boolean
            Dim results() As Object = Me.Invoke("DeleteLimeProduct", New Object() {apiKey, userGuid, id})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        Public Sub DeleteLimeProductAsync(ByVal apiKey As String, ByVal userGuid As String, ByVal id As Long, ByVal userState As Object)
            If (Me.DeleteLimeProductOperationCompleted Is Nothing) Then
                Me.DeleteLimeProductOperationCompleted = AddressOf Me.OnDeleteLimeProductOperationCompleted
            End If
            Me.InvokeAsync("DeleteLimeProduct", New Object() {apiKey, userGuid, id}, Me.DeleteLimeProductOperationCompleted, userState)
        End Sub

        Private Sub OnDeleteLimeProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteLimeProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteLimeProductCompleted(Me, New DeleteLimeProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfLimeProductRange", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfLimeProductRange(ByVal apiKey As String, ByVal userGuid As String, ByVal limeProductId As Long) As String
            Dim results() As Object = Me.Invoke("GetListOfLimeProductRange", New Object() {apiKey, userGuid, limeProductId})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        Public Sub GetListOfLimeProductRangeAsync(ByVal apiKey As String, ByVal userGuid As String, ByVal limeProductId As Long, ByVal userState As Object)
            If (Me.GetListOfLimeProductRangeOperationCompleted Is Nothing) Then
                Me.GetListOfLimeProductRangeOperationCompleted = AddressOf Me.OnGetListOfLimeProductRangeOperationCompleted
            End If
            Me.InvokeAsync("GetListOfLimeProductRange", New Object() {apiKey, userGuid, limeProductId}, Me.GetListOfLimeProductRangeOperationCompleted, userState)
        End Sub

        Private Sub OnGetListOfLimeProductRangeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetListOfLimeProductRangeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetListOfLimeProductRangeCompleted(Me, New GetListOfLimeProductRangeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LoginResponse

        '''<remarks/>
        Public UserGuid As String

        '''<remarks/>
        Public AccountExpired As Boolean

        '''<remarks/>
        Public UnlockData As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class VoucherResponse

        '''<remarks/>
        Public IsSuccess As Boolean

        '''<remarks/>
        Public ErrorMessage As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub EditLimeProductCompletedEventHandler(ByVal sender As Object, ByVal e As EditLimeProductCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub DeleteLimeProductCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteLimeProductCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub GetListOfLimeProductRangeCompletedEventHandler(ByVal sender As Object, ByVal e As GetListOfLimeProductRangeCompletedEventArgs)

    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EditLimeProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the call's return values. Only element 0, the service's reply, is ever read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Must run before results(0) is read. A failed call throws here with its error
                ' wrapped in a TargetInvocationException, and a cancelled call throws
                ' InvalidOperationException, so a missing reply is never indexed.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteLimeProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Same order as the edit result: check for failure first, then read the reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetListOfLimeProductRangeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' If element 0 is Nothing, this returns Nothing, not an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
