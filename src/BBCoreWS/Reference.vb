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

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfJobs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfJobs(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As JobDTO()
            Dim results() As Object = Me.Invoke("GetListOfJobs", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),JobDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddJobToWT3DB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddJobToWT3DB(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String, ByVal filename As String, ByVal jobSize As Double, ByVal opTypeId As Integer, ByVal opTypeName As String, ByVal layerName As String) As String
            Dim results() As Object = Me.Invoke("AddJobToWT3DB", New Object() {apiKey, userGuid, customerGuid, farmGuid, fieldGuid, filename, jobSize, opTypeId, opTypeName, layerName})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteJobs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteJobs(ByVal apiKey As String, ByVal userGuid As String, ByVal jobGuids As String()) As Boolean
            Dim results() As Object = Me.Invoke("DeleteJobs", New Object() {apiKey, userGuid, jobGuids})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveJob", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveJob(ByVal apiKey As String, ByVal userGuid As String, ByVal jobGuid As String, ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String) As Boolean
            Dim results() As Object = Me.Invoke("MoveJob", New Object() {apiKey, userGuid, jobGuid, customerGuid, farmGuid, fieldGuid})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFilenameForJob", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFilenameForJob(ByVal apiKey As String, ByVal userGuid As String, ByVal jobId As Long) As String
            Dim results() As Object = Me.Invoke("GetFilenameForJob", New Object() {apiKey, userGuid, jobId})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFilenameForJobByGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFilenameForJobByGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal jobGuid As String) As String
            Dim results() As Object = Me.Invoke("GetFilenameForJobByGUID", New Object() {apiKey, userGuid, jobGuid})
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateBoundaryFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateBoundaryFile(ByVal apiKey As String, ByVal userGuid As String, ByVal oldFilename As String, ByVal newFilename As String, ByVal points As String) As Boolean
            Dim results() As Object = Me.Invoke("UpdateBoundaryFile", New Object() {apiKey, userGuid, oldFilename, newFilename, points})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal apiKey As String, ByVal userGuid As String, ByVal folder As String, ByVal filename As String, ByVal data As Byte()) As Boolean
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {apiKey, userGuid, folder, filename, data})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFiles(ByVal apiKey As String, ByVal userGuid As String, ByVal filename As String) As FileDTO()
            Dim results() As Object = Me.Invoke("DownloadFiles", New Object() {apiKey, userGuid, filename})
            Return CType(results(0),FileDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProcessInbox", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessInbox(ByVal apiKey As String, ByVal userGuid As String, ByVal updateFieldArea As Boolean) As Integer
            Dim results() As Object = Me.Invoke("ProcessInbox", New Object() {apiKey, userGuid, updateFieldArea})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNumFilesInInbox", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNumFilesInInbox(ByVal apiKey As String, ByVal userGuid As String) As Integer
            Dim results() As Object = Me.Invoke("GetNumFilesInInbox", New Object() {apiKey, userGuid})
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfSamplePlans", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfSamplePlans(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As SamplePlanDTO()
            Dim results() As Object = Me.Invoke("GetListOfSamplePlans", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),SamplePlanDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfSampleResults", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfSampleResults(ByVal apiKey As String, ByVal userGuid As String, ByVal sampleJobId As Long) As SampleResultDTO()
            Dim results() As Object = Me.Invoke("GetListOfSampleResults", New Object() {apiKey, userGuid, sampleJobId})
            Return CType(results(0),SampleResultDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddpHResult", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddpHResult(ByVal apiKey As String, ByVal userGuid As String, ByVal sampleJobId As Long, ByVal fieldGuid As String, ByVal sampleRef As String, ByVal pH As Single) As Boolean
            Dim results() As Object = Me.Invoke("AddpHResult", New Object() {apiKey, userGuid, sampleJobId, fieldGuid, sampleRef, pH})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddPKMgpHResult", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddPKMgpHResult(ByVal apiKey As String, ByVal userGuid As String, ByVal sampleJobId As Long, ByVal fieldGuid As String, ByVal sampleRef As String, ByVal p As Single, ByVal k As Single, ByVal mg As Single, ByVal pH As Single) As Boolean
            Dim results() As Object = Me.Invoke("AddPKMgpHResult", New Object() {apiKey, userGuid, sampleJobId, fieldGuid, sampleRef, p, k, mg, pH})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddPHSummaryRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddPHSummaryRecord(ByVal apiKey As String, ByVal userGuid As String, ByVal sampleJobId As Long, ByVal pHFilename As String, ByVal limeFilename1 As String, ByVal fieldSize As Double, ByVal samplePlanDate As Date, ByVal limeProductName As String, ByVal targetpH As Double, ByVal minpH As Double, ByVal maxpH As Double, ByVal avpH As Double, ByVal totalLime1 As Double, ByVal limeFilename2 As String, ByVal totalLime2 As Double) As Long
            Dim results() As Object = Me.Invoke("AddPHSummaryRecord", New Object() {apiKey, userGuid, sampleJobId, pHFilename, limeFilename1, fieldSize, samplePlanDate, limeProductName, targetpH, minpH, maxpH, avpH, totalLime1, limeFilename2, totalLime2})
            Return CType(results(0),Long)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddPKMgSummaryRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddPKMgSummaryRecord(ByVal apiKey As String, ByVal userGuid As String, ByVal sampleJobId As Long, ByVal nutrientFilename As String, ByVal vrtFilename1 As String, ByVal vrtFilename2 As String, ByVal vrtFilename3 As String, ByVal vrtFilename4 As String, ByVal fieldSize As Double, ByVal samplePlanDate As Date, ByVal productName As String, ByVal minNutrient As Double, ByVal maxNutrient As Double, ByVal avNutrient As Double, ByVal total1 As Double, ByVal total2 As Double, ByVal total3 As Double, ByVal total4 As Double, ByVal sampleFilename As String, ByVal nutrient As String) As Long
            Dim results() As Object = Me.Invoke("AddPKMgSummaryRecord", New Object() {apiKey, userGuid, sampleJobId, nutrientFilename, vrtFilename1, vrtFilename2, vrtFilename3, vrtFilename4, fieldSize, samplePlanDate, productName, minNutrient, maxNutrient, avNutrient, total1, total2, total3, total4, sampleFilename, nutrient})
            Return CType(results(0),Long)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfPHSummaryRecordsForField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfPHSummaryRecordsForField(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As PHSummaryRecordDTO()
            Dim results() As Object = Me.Invoke("GetListOfPHSummaryRecordsForField", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),PHSummaryRecordDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfPHSummaryRecordsForFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfPHSummaryRecordsForFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String) As PHSummaryRecordDTO()
            Dim results() As Object = Me.Invoke("GetListOfPHSummaryRecordsForFarm", New Object() {apiKey, userGuid, farmGuid})
            Return CType(results(0),PHSummaryRecordDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfPKMgSummaryRecordsForFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfPKMgSummaryRecordsForFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String) As PKMgSummaryRecordDTO()
            Dim results() As Object = Me.Invoke("GetListOfPKMgSummaryRecordsForFarm", New Object() {apiKey, userGuid, farmGuid})
            Return CType(results(0),PKMgSummaryRecordDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletepHSummaryRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletepHSummaryRecord(ByVal apiKey As String, ByVal userGuid As String, ByVal summaryId As Long) As Boolean
            Dim results() As Object = Me.Invoke("DeletepHSummaryRecord", New Object() {apiKey, userGuid, summaryId})
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSoilSampleJobIdFromSampleJobId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSoilSampleJobIdFromSampleJobId(ByVal apiKey As String, ByVal userGuid As String, ByVal sampleJobId As Long) As Long
            Dim results() As Object = Me.Invoke("GetSoilSampleJobIdFromSampleJobId", New Object() {apiKey, userGuid, sampleJobId})
            Return CType(results(0),Long)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfLimeProducts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfLimeProducts(ByVal apiKey As String, ByVal userGuid As String) As LimeProductDTO()
            Dim results() As Object = Me.Invoke("GetListOfLimeProducts", New Object() {apiKey, userGuid})
            Return CType(results(0),LimeProductDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddLimeProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddLimeProduct(ByVal apiKey As String, ByVal userGuid As String, ByVal name As String, ByVal amountPerPointOne As Single, ByVal targetPh As Single, ByVal rangeMethod As Short, ByVal highestRateBeforeSeperateMap As Single, ByVal ranges As String) As Long
            Dim results() As Object = Me.Invoke("AddLimeProduct", New Object() {apiKey, userGuid, name, amountPerPointOne, targetPh, rangeMethod, highestRateBeforeSeperateMap, ranges})
            Return CType(results(0),Long)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfFertProducts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfFertProducts(ByVal apiKey As String, ByVal userGuid As String) As FertProductDTO()
            Dim results() As Object = Me.Invoke("GetListOfFertProducts", New Object() {apiKey, userGuid})
            Return CType(results(0),FertProductDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfOrganicProducts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfOrganicProducts(ByVal apiKey As String, ByVal userGuid As String) As OrganicProductDTO()
            Dim results() As Object = Me.Invoke("GetListOfOrganicProducts", New Object() {apiKey, userGuid})
            Return CType(results(0),OrganicProductDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfCrops", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfCrops(ByVal apiKey As String, ByVal userGuid As String) As CropDTO()
            Dim results() As Object = Me.Invoke("GetListOfCrops", New Object() {apiKey, userGuid})
            Return CType(results(0),CropDTO())
        End Function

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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FileDTO

        '''<remarks/>
        Public Filename As String

        '''<remarks/>
        Public Data As Byte()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class JobDTO

        '''<remarks/>
        Public Id As Long

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public XMLFilename As String

        '''<remarks/>
        Public OperationTypeId As Integer

        '''<remarks/>
        Public OperationType As String

        '''<remarks/>
        Public LayerName As String

        '''<remarks/>
        Public OperatorName As String

        '''<remarks/>
        Public EndOfJob As Date

        '''<remarks/>
        Public JobSize As Double

        '''<remarks/>
        Public CanIBeDeleted As Boolean
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SamplePlanDTO

        '''<remarks/>
        Public JobId As Long

        '''<remarks/>
        Public JobDate As Date

        '''<remarks/>
        Public FieldGuid As String

        '''<remarks/>
        Public ZoneMapJobGuid As String

        '''<remarks/>
        Public Type As Integer

        '''<remarks/>
        Public NumSamples As Integer
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SampleResultDTO

        '''<remarks/>
        Public SampleRef As String

        '''<remarks/>
        Public Latitude As Double

        '''<remarks/>
        Public Longitude As Double

        '''<remarks/>
        Public SamplePValue As Single

        '''<remarks/>
        Public SampleKValue As Single

        '''<remarks/>
        Public SampleMgValue As Single

        '''<remarks/>
        Public SamplePhValue As Single

        '''<remarks/>
        Public HaspH As Boolean

        '''<remarks/>
        Public HasPKMg As Boolean
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PHSummaryRecordDTO

        '''<remarks/>
        Public SummaryId As Long

        '''<remarks/>
        Public SampleJobId As Long

        '''<remarks/>
        Public pHJobId As Long

        '''<remarks/>
        Public LimeJobId As Long

        '''<remarks/>
        Public LimeJobId2 As Long

        '''<remarks/>
        Public CustomerName As String

        '''<remarks/>
        Public FarmName As String

        '''<remarks/>
        Public FieldName As String

        '''<remarks/>
        Public FieldSize As Double

        '''<remarks/>
        Public SamplePlanDate As Date

        '''<remarks/>
        Public LimeProductName As String

        '''<remarks/>
        Public TargetpH As Double

        '''<remarks/>
        Public MinpH As Double

        '''<remarks/>
        Public MaxpH As Double

        '''<remarks/>
        Public AvpH As Double

        '''<remarks/>
        Public TotalLime As Double

        '''<remarks/>
        Public TotalLime2 As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PKMgSummaryRecordDTO

        '''<remarks/>
        Public SummaryId As Long

        '''<remarks/>
        Public SampleJobId As Long

        '''<remarks/>
        Public NutrientJobId As Long

        '''<remarks/>
        Public VRTJobId1 As Long

        '''<remarks/>
        Public VRTJobId2 As Long

        '''<remarks/>
        Public VRTJobId3 As Long

        '''<remarks/>
        Public VRTJobId4 As Long

        '''<remarks/>
        Public CustomerName As String

        '''<remarks/>
        Public FarmName As String

        '''<remarks/>
        Public FieldName As String

        '''<remarks/>
        Public FieldSize As Double

        '''<remarks/>
        Public SamplePlanDate As Date

        '''<remarks/>
        Public ProductName As String

        '''<remarks/>
        Public MinNutrient As Double

        '''<remarks/>
        Public MaxNutrient As Double

        '''<remarks/>
        Public AvNutrient As Double

        '''<remarks/>
        Public Total1 As Double

        '''<remarks/>
        Public Total2 As Double

        '''<remarks/>
        Public Total3 As Double

        '''<remarks/>
        Public Total4 As Double

        '''<remarks/>
        Public Nutrient As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LimeProductDTO

        '''<remarks/>
        Public Id As Long

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public AmountPerPointOne As Single

        '''<remarks/>
        Public TargetPh As Single

        '''<remarks/>
        Public RangeMethod As Short

        '''<remarks/>
        Public HighestRateBeforeSeperateMap As Single

        '''<remarks/>
        Public CustomColours As Boolean
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FertProductDTO

        '''<remarks/>
        Public Id As Long

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public AvailPercent As Single
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OrganicProductDTO

        '''<remarks/>
        Public Id As Long

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public AvailPPerT As Single

        '''<remarks/>
        Public AvailKPerT As Single

        '''<remarks/>
        Public AvailMgPerT As Single
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CropDTO

        '''<remarks/>
        Public Id As Long

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public AssumedYield As Single

        '''<remarks/>
        Public OfftakeP As Single

        '''<remarks/>
        Public OfftakeK As Single

        '''<remarks/>
        Public PNoRate As Single

        '''<remarks/>
        Public P0 As Single

        '''<remarks/>
        Public P_1 As Single

        '''<remarks/>
        Public P1 As Single

        '''<remarks/>
        Public P_2 As Single

        '''<remarks/>
        Public P2 As Single

        '''<remarks/>
        Public P_3 As Single

        '''<remarks/>
        Public P3 As Single

        '''<remarks/>
        Public P_4 As Single

        '''<remarks/>
        Public P4 As Single

        '''<remarks/>
        Public P_5 As Single

        '''<remarks/>
        Public P5 As Single

        '''<remarks/>
        Public KNoRate As Single

        '''<remarks/>
        Public K0 As Single

        '''<remarks/>
        Public K_1 As Single

        '''<remarks/>
        Public K1 As Single

        '''<remarks/>
        Public K_2 As Single

        '''<remarks/>
        Public K2 As Single

        '''<remarks/>
        Public K_3 As Single

        '''<remarks/>
        Public K3 As Single

        '''<remarks/>
        Public K_4 As Single

        '''<remarks/>
        Public K4 As Single

        '''<remarks/>
        Public K_5 As Single

        '''<remarks/>
        Public K5 As Single

        '''<remarks/>
        Public MgNoRate As Single

        '''<remarks/>
        Public Mg0 As Single

        '''<remarks/>
        Public Mg_1 As Single

        '''<remarks/>
        Public Mg1 As Single

        '''<remarks/>
        Public Mg_2 As Single

        '''<remarks/>
        Public Mg2 As Single

        '''<remarks/>
        Public Mg_3 As Single

        '''<remarks/>
        Public Mg3 As Single

        '''<remarks/>
        Public Mg4 As Single

        '''<remarks/>
        Public Mg5 As Single
    End Class

End Namespace
