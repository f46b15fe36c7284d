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
    ''' Proxy of the BlackBoxCore web service: sign-in, the account's licence and vouchers, the customer tree, and lime products.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfCustomers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfCustomers(ByVal apiKey As String, ByVal userGuid As String) As CustomerDTO()
            Dim results() As Object = Me.Invoke("GetListOfCustomers", New Object() {apiKey, userGuid})
            Return CType(results(0),CustomerDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfFarms", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfFarms(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String) As FarmDTO()
            Dim results() As Object = Me.Invoke("GetListOfFarms", New Object() {apiKey, userGuid, customerGuid})
            Return CType(results(0),FarmDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfFields", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfFields(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String) As FieldDTO()
            Dim results() As Object = Me.Invoke("GetListOfFields", New Object() {apiKey, userGuid, farmGuid})
            Return CType(results(0),FieldDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String, ByVal farmName As String) As String
            Dim results() As Object = Me.Invoke("AddFarm", New Object() {apiKey, userGuid, customerGuid, farmName})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddField(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String, ByVal fieldName As String) As String
            Dim results() As Object = Me.Invoke("AddField", New Object() {apiKey, userGuid, farmGuid, fieldName})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditCustomer(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String, ByVal companyName As String) As Boolean
            Dim results() As Object = Me.Invoke("EditCustomer", New Object() {apiKey, userGuid, customerGuid, companyName})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String, ByVal farmName As String) As Boolean
            Dim results() As Object = Me.Invoke("EditFarm", New Object() {apiKey, userGuid, farmGuid, farmName})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditField(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal fieldName As String) As Boolean
            Dim results() As Object = Me.Invoke("EditField", New Object() {apiKey, userGuid, fieldGuid, fieldName})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteCustomer(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteCustomer", New Object() {apiKey, userGuid, customerGuid})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteFarm", New Object() {apiKey, userGuid, farmGuid})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteField(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteField", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNumJobsForThisCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNumJobsForThisCustomer(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String) As Integer
            Dim results() As Object = Me.Invoke("GetNumJobsForThisCustomer", New Object() {apiKey, userGuid, customerGuid})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNumJobsForThisFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNumJobsForThisFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String) As Integer
            Dim results() As Object = Me.Invoke("GetNumJobsForThisFarm", New Object() {apiKey, userGuid, farmGuid})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNumJobsForThisField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNumJobsForThisField(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As Integer
            Dim results() As Object = Me.Invoke("GetNumJobsForThisField", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SyncCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SyncCustomer(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String, ByVal sync As Integer) As Boolean
            Dim results() As Object = Me.Invoke("SyncCustomer", New Object() {apiKey, userGuid, customerGuid, sync})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SyncFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SyncFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String, ByVal sync As Integer) As Boolean
            Dim results() As Object = Me.Invoke("SyncFarm", New Object() {apiKey, userGuid, farmGuid, sync})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SyncField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SyncField(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal sync As Integer) As Boolean
            Dim results() As Object = Me.Invoke("SyncField", New Object() {apiKey, userGuid, fieldGuid, sync})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ClearSync", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ClearSync(ByVal apiKey As String, ByVal userGuid As String)
            Me.Invoke("ClearSync", New Object() {apiKey, userGuid})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFarmLatLng", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFarmLatLng(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String) As LatLngDTO
            Dim results() As Object = Me.Invoke("GetFarmLatLng", New Object() {apiKey, userGuid, customerGuid})
            Return CType(results(0),LatLngDTO)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLatLngFromSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatLngFromSearch(ByVal apiKey As String, ByVal userGuid As String, ByVal searchText As String) As LatLngDTO
            Dim results() As Object = Me.Invoke("GetLatLngFromSearch", New Object() {apiKey, userGuid, searchText})
            Return CType(results(0),LatLngDTO)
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
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public CompanyName As String

        '''<remarks/>
        Public ExternalId As String

        '''<remarks/>
        Public FarmCount As Integer

        '''<remarks/>
        Public Sync As Integer
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public FieldCount As Integer

        '''<remarks/>
        Public Sync As Integer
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
        Public Name As String

        '''<remarks/>
        Public Sync As Integer

        '''<remarks/>
        Public HasJobs As Boolean

        '''<remarks/>
        Public SizeCustomer As Double

        '''<remarks/>
        Public SizeCropArea As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LatLngDTO

        '''<remarks/>
        Public Lat As Double

        '''<remarks/>
        Public Lng As Double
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
