Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RecordingWS

    '''<summary>
    ''' Proxy of the Recording web service: customers, farms, fields, crop seasons, cropping fields,
    ''' job records, products and soil lists. Every reply carries err and its data.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RecordingSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Recording
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Callback used by GetFieldInfoByFieldGUIDAsync. It stays Nothing until the first
        ''' asynchronous call on this proxy instance. After that, the same delegate is reused for
        ''' every later call.
        ''' </summary>
        Private GetFieldInfoByFieldGUIDOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' One delegate serves every GetCroppingFieldListByUserGUIDAsync call on this instance. The
        ''' completion it points to cannot tell overlapping calls apart except by the userState each
        ''' call passed in.
        ''' </summary>
        Private GetCroppingFieldListByUserGUIDOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Only four operations have a field like this one, one per Async method in the class.
        ''' Every other call here can only be made synchronously.
        ''' </summary>
        Private GetCroppingFieldsForFarmMapOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Each Recording object holds its own copy of this field. A proxy created fresh for every
        ''' call therefore builds the delegate again on its first asynchronous season request.
        ''' </summary>
        Private GetCropSeasonByUserGUIDOperationCompleted As System.Threading.SendOrPostCallback

        '''<remarks/>
        Public Sub New()
            ' The base constructor must run before Url is assigned. The assignment on the next
            ' line then replaces whatever endpoint the base protocol holds.
            MyBase.New
            ' The endpoint is read once, here, from the application setting
            ' BlackBoxCore_RecordingWS_Recording. Every method of the class posts to this Url.
            ' Changing Url later on an instance redirects only that instance.
            Me.Url = Global.BlackBoxCore.My.MySettings.Default.BlackBoxCore_RecordingWS_Recording
        End Sub

        '''<remarks/>
        Public Event GetFieldInfoByFieldGUIDCompleted As GetFieldInfoByFieldGUIDCompletedEventHandler

        '''<remarks/>
        Public Event GetCroppingFieldListByUserGUIDCompleted As GetCroppingFieldListByUserGUIDCompletedEventHandler

        '''<remarks/>
        Public Event GetCroppingFieldsForFarmMapCompleted As GetCroppingFieldsForFarmMapCompletedEventHandler

        '''<remarks/>
        Public Event GetCropSeasonByUserGUIDCompleted As GetCropSeasonByUserGUIDCompletedEventHandler

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerByGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerByGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String) As CustomerResponse
            ' Invoke finds the method of this class named by the string and reads its SOAP
            ' attributes, so the string must match the method name exactly. The array fills the
            ' parameters by position: apiKey, userGuid, customerGuid, in signature order. A
            ' transport failure surfaces as a WebException and a server fault as a SoapException;
            ' both are thrown to the caller rather than returned in err.
            Dim results() As Object = Me.Invoke("GetCustomerByGUID", New Object() {apiKey, userGuid, customerGuid})
            ' The return value comes first in results. If the reply had no result element, CType
            ' turns it into Nothing instead of throwing, so callers must check for Nothing before
            ' reading err or data.
            Return CType(results(0),CustomerResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditCustomer(ByVal apiKey As String, ByVal userGuid As String, ByVal dto As EditCustomerDTO) As CustomerResponse
            ' EditCustomerDTO identifies the customer only by CustomerId. It has no guid or
            ' ExternalId field, so neither can be changed through this call.
            Dim results() As Object = Me.Invoke("EditCustomer", New Object() {apiKey, userGuid, dto})
            ' The reply has the same shape as GetCustomerByGUID: err as a WebServiceHelperEnum,
            ' and data as a ViewCustomerDTO.
            Return CType(results(0),CustomerResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddCustomerUsingExternalId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddCustomerUsingExternalId(ByVal apiKey As String, ByVal userGuid As String, ByVal customerName As String, ByVal externalId As String) As CustomerResponse
            ' Creates a customer from only a name and the caller's externalId. The new customer's
            ' guid comes back in data.CustomerGuid. The contact and address fields can be set
            ' afterwards with EditCustomer, whose DTO carries them.
            Dim results() As Object = Me.Invoke("AddCustomerUsingExternalId", New Object() {apiKey, userGuid, customerName, externalId})
            Return CType(results(0),CustomerResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFarmByGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFarmByGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String) As FarmResponse
            ' ViewFarmDTO returns both FarmGuid and the numeric FarmId. EditFarmDTO identifies the
            ' farm only by FarmId, so the id from this reply is what an edit needs.
            Dim results() As Object = Me.Invoke("GetFarmByGUID", New Object() {apiKey, userGuid, farmGuid})
            Return CType(results(0),FarmResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditFarm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditFarm(ByVal apiKey As String, ByVal userGuid As String, ByVal dto As EditFarmDTO) As FarmResponse
            ' The farm is named only by dto.FarmId. AddressSameAsCustomer is sent as its own
            ' Boolean beside the address fields. The address fields travel in the same DTO
            ' whichever way that flag is set.
            Dim results() As Object = Me.Invoke("EditFarm", New Object() {apiKey, userGuid, dto})
            Return CType(results(0),FarmResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddFarmUsingExternalId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddFarmUsingExternalId(ByVal apiKey As String, ByVal userGuid As String, ByVal customerGuid As String, ByVal farmName As String, ByVal externalId As String) As FarmResponse
            ' Unlike AddCustomerUsingExternalId, this places the new farm under the customer named
            ' by customerGuid. The externalId given here is the key that
            ' GetFarmGuidUsingExternalId later searches by.
            Dim results() As Object = Me.Invoke("AddFarmUsingExternalId", New Object() {apiKey, userGuid, customerGuid, farmName, externalId})
            Return CType(results(0),FarmResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFarmGuidUsingExternalId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFarmGuidUsingExternalId(ByVal apiKey As String, ByVal userGuid As String, ByVal externalId As String) As FarmGuidResponse
            ' Resolves an externalId to guids. FarmGuidDTO carries the owning CustomerGuid
            ' together with FarmGuid, so one call yields both levels.
            Dim results() As Object = Me.Invoke("GetFarmGuidUsingExternalId", New Object() {apiKey, userGuid, externalId})
            Return CType(results(0),FarmGuidResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFieldByGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFieldByGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As FieldResponse
            ' FieldResponse.data is a ViewFieldDTO, which inherits ExternalId from DBField. The
            ' XmlInclude on DBField is what lets the serializer read this derived type.
            Dim results() As Object = Me.Invoke("GetFieldByGUID", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),FieldResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddFieldUsingExternalId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddFieldUsingExternalId(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String, ByVal fieldName As String, ByVal externalId As String) As FieldResponse
            ' The parameters go farmGuid, then fieldName, then externalId. This matches the
            ' positions AddFarmUsingExternalId uses for customerGuid, name and externalId. All
            ' three are Strings, so swapping two of them still compiles.
            Dim results() As Object = Me.Invoke("AddFieldUsingExternalId", New Object() {apiKey, userGuid, farmGuid, fieldName, externalId})
            Return CType(results(0),FieldResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFieldGuidUsingExternalId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFieldGuidUsingExternalId(ByVal apiKey As String, ByVal userGuid As String, ByVal externalId As String) As FieldGuidResponse
            ' FieldGuidDTO returns CustomerGuid, FarmGuid and FieldGuid. A field's whole chain of
            ' parents therefore comes from one externalId lookup.
            Dim results() As Object = Me.Invoke("GetFieldGuidUsingExternalId", New Object() {apiKey, userGuid, externalId})
            Return CType(results(0),FieldGuidResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFieldSizeByGuid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFieldSizeByGuid(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As FieldSizeResponse
            ' FieldSizeDTO holds two Doubles for the same field: SizeCustomer and SizeCropArea.
            ' They are read and sent as separate figures.
            Dim results() As Object = Me.Invoke("GetFieldSizeByGuid", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),FieldSizeResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditFieldSizeByGuid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditFieldSizeByGuid(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal fieldSize As FieldSizeDTO) As FieldSizeResponse
            ' The whole FieldSizeDTO goes out, so both sizes are always sent. The XML serializer
            ' writes a Double that was never set as 0 rather than leaving it out.
            Dim results() As Object = Me.Invoke("EditFieldSizeByGuid", New Object() {apiKey, userGuid, fieldGuid, fieldSize})
            Return CType(results(0),FieldSizeResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFieldInfoByFieldGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFieldInfoByFieldGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String) As FieldInfoRecordResponse
            ' FieldInfo_RecordDef gives soil type and texture as numeric ids (fkSoilTypeId,
            ' fkSoilTextureId). AddFieldInfoForField and EditFieldInfo take them as guid strings
            ' instead. Matching the two needs the lists from GetSoilTypes and GetSoilTextures,
            ' which carry both.
            Dim results() As Object = Me.Invoke("GetFieldInfoByFieldGUID", New Object() {apiKey, userGuid, fieldGuid})
            Return CType(results(0),FieldInfoRecordResponse)
        End Function

        '''<remarks/>
        Public Sub GetFieldInfoByFieldGUIDAsync(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal userState As Object)
            ' The completion delegate is built on the first call only. Later calls reuse the one
            ' stored in the field.
            If (Me.GetFieldInfoByFieldGUIDOperationCompleted Is Nothing) Then
                ' AddressOf binds the handler to this instance, so each completion is raised as
                ' this proxy's GetFieldInfoByFieldGUIDCompleted event.
                Me.GetFieldInfoByFieldGUIDOperationCompleted = AddressOf Me.OnGetFieldInfoByFieldGUIDOperationCompleted
            End If
            ' InvokeAsync returns at once. userState stays on the client and comes back unchanged
            ' in the event args. The completion is posted through the synchronization context
            ' current at this call, so a call started on a form's thread raises its event on that
            ' thread.
            Me.InvokeAsync("GetFieldInfoByFieldGUID", New Object() {apiKey, userGuid, fieldGuid}, Me.GetFieldInfoByFieldGUIDOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when the call ends. arg is the base class's InvokeCompletedEventArgs, holding the
        ''' results, any error, the cancelled flag and the userState.
        ''' </summary>
        Private Sub OnGetFieldInfoByFieldGUIDOperationCompleted(ByVal arg As Object)
            ' GetFieldInfoByFieldGUIDCompletedEvent is the backing field Visual Basic declares for
            ' the event, and it is Nothing while no handler is attached. In that case the result,
            ' including any error, is dropped without a trace.
            If (Not (Me.GetFieldInfoByFieldGUIDCompletedEvent) Is Nothing) Then
                ' The cast is to the completion args type that InvokeAsync hands to the callback,
                ' so it holds for every call made through GetFieldInfoByFieldGUIDAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args. An error
                ' is not thrown here; it is stored, and reading Result later rethrows it.
                RaiseEvent GetFieldInfoByFieldGUIDCompleted(Me, New GetFieldInfoByFieldGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddFieldInfoForField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddFieldInfoForField(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal soilTypeGuid As String, ByVal soilTextureGuid As String, ByVal fieldRef As String, ByVal area As Double, ByVal lat As Double, ByVal lng As Double) As FieldInfoRecordResponse
            ' The nine values go in signature order. area, lat and lng are Doubles and always
            ' sent. soilTypeGuid, soilTextureGuid and fieldRef are Strings, the first two being
            ' guids from the soil lists.
            Dim results() As Object = Me.Invoke("AddFieldInfoForField", New Object() {apiKey, userGuid, fieldGuid, soilTypeGuid, soilTextureGuid, fieldRef, area, lat, lng})
            Return CType(results(0),FieldInfoRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditFieldInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditFieldInfo(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal soilTypeGuid As String, ByVal soilTextureGuid As String, ByVal fieldRef As String, ByVal area As Double, ByVal lat As Double, ByVal lng As Double) As FieldInfoRecordResponse
            ' Same nine parameters in the same order as AddFieldInfoForField. The operation string
            ' alone decides whether the server is asked to add or to edit, and both return a
            ' FieldInfoRecordResponse.
            Dim results() As Object = Me.Invoke("EditFieldInfo", New Object() {apiKey, userGuid, fieldGuid, soilTypeGuid, soilTextureGuid, fieldRef, area, lat, lng})
            Return CType(results(0),FieldInfoRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCroppingFieldListByUserGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCroppingFieldListByUserGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal cropSeasonGuid As String) As CroppingFieldListResponse
            ' Sends both fieldGuid and cropSeasonGuid with the user. Each item in the reply is a
            ' CroppingFieldWithCrop pairing the cropping field with its crop record, so no
            ' separate crop lookup is needed.
            Dim results() As Object = Me.Invoke("GetCroppingFieldListByUserGUID", New Object() {apiKey, userGuid, fieldGuid, cropSeasonGuid})
            ' data is an array. It may be Nothing rather than empty when the reply carries no data
            ' element, so check it before looping.
            Return CType(results(0),CroppingFieldListResponse)
        End Function

        '''<remarks/>
        Public Sub GetCroppingFieldListByUserGUIDAsync(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal cropSeasonGuid As String, ByVal userState As Object)
            ' The same lazy creation as in GetFieldInfoByFieldGUIDAsync. The delegate here points
            ' at this operation's own completion handler.
            If (Me.GetCroppingFieldListByUserGUIDOperationCompleted Is Nothing) Then
                Me.GetCroppingFieldListByUserGUIDOperationCompleted = AddressOf Me.OnGetCroppingFieldListByUserGUIDOperationCompleted
            End If
            ' The array order matches the synchronous GetCroppingFieldListByUserGUID. userState is
            ' never serialized into the request.
            Me.InvokeAsync("GetCroppingFieldListByUserGUID", New Object() {apiKey, userGuid, fieldGuid, cropSeasonGuid}, Me.GetCroppingFieldListByUserGUIDOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Called once per finished GetCroppingFieldListByUserGUIDAsync call, whether it succeeded,
        ''' failed or was cancelled.
        ''' </summary>
        Private Sub OnGetCroppingFieldListByUserGUIDOperationCompleted(ByVal arg As Object)
            ' A handler added after the call has already completed never sees this result. The
            ' check runs only at the moment of completion.
            If (Not (Me.GetCroppingFieldListByUserGUIDCompletedEvent) Is Nothing) Then
                ' arg arrives typed as Object because SendOrPostCallback takes an Object. The cast
                ' recovers the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive this proxy as sender. One proxy can run several such calls at
                ' once, so only e.UserState ties an event to the call that raised it.
                RaiseEvent GetCroppingFieldListByUserGUIDCompleted(Me, New GetCroppingFieldListByUserGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCroppingFieldsForFarmMap", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCroppingFieldsForFarmMap(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String, ByVal cropSeasonId As Long) As FieldsForFarmMapListResponse
            ' Takes the crop season as a numeric cropSeasonId (Long), unlike
            ' GetCroppingFieldListByUserGUID, which takes its guid.
            ' CropSeason_RecordDef.pkCropSeasonId supplies the id.
            Dim results() As Object = Me.Invoke("GetCroppingFieldsForFarmMap", New Object() {apiKey, userGuid, farmGuid, cropSeasonId})
            ' Each FieldsForFarmMapDTO pairs a FieldGuid with its CroppingFields, and each of
            ' those carries only a CropColour string.
            Return CType(results(0),FieldsForFarmMapListResponse)
        End Function

        '''<remarks/>
        Public Sub GetCroppingFieldsForFarmMapAsync(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String, ByVal cropSeasonId As Long, ByVal userState As Object)
            ' A Nothing field means no farm-map call has yet been made asynchronously on this
            ' instance.
            If (Me.GetCroppingFieldsForFarmMapOperationCompleted Is Nothing) Then
                Me.GetCroppingFieldsForFarmMapOperationCompleted = AddressOf Me.OnGetCroppingFieldsForFarmMapOperationCompleted
            End If
            ' Lets the farm map be filled without blocking the caller. The reply arrives only
            ' through GetCroppingFieldsForFarmMapCompleted, never as a return value.
            Me.InvokeAsync("GetCroppingFieldsForFarmMap", New Object() {apiKey, userGuid, farmGuid, cropSeasonId}, Me.GetCroppingFieldsForFarmMapOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs on the context captured when GetCroppingFieldsForFarmMapAsync was called, not on a
        ''' network thread.
        ''' </summary>
        Private Sub OnGetCroppingFieldsForFarmMapOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the reply and any error are discarded. A caller that starts the
            ' call must attach a handler first.
            If (Not (Me.GetCroppingFieldsForFarmMapCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' RaiseEvent calls handlers in the order they were added. An exception thrown by
                ' one handler stops the rest and propagates out of this completion callback.
                RaiseEvent GetCroppingFieldsForFarmMapCompleted(Me, New GetCroppingFieldsForFarmMapCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCropListByUserGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCropListByUserGUID(ByVal apiKey As String, ByVal userGuid As String) As CropListResponse
            ' Returns the account's crops. Each Crop_RecordDef carries pkCropId, CropGuid, name,
            ' variety, colour, and seed and crop prices per kg as Single.
            Dim results() As Object = Me.Invoke("GetCropListByUserGUID", New Object() {apiKey, userGuid})
            Return CType(results(0),CropListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddCroppingField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddCroppingField(ByVal apiKey As String, ByVal userGuid As String, ByVal fieldGuid As String, ByVal cropGuid As String, ByVal cropSize As Double, ByVal cropSeasonGuid As String, ByVal wholeField As Boolean, ByVal plannedDate As Date, ByVal actualDate As Date, ByVal suffix As String) As CroppingFieldRecordResponse
            ' Ten values in signature order. wholeField is sent as a Boolean, but the reply's
            ' CroppingField_RecordDef holds WholeField as a Short, so a read-back must convert it.
            ' plannedDate and actualDate are value types and are always sent, even when the caller
            ' has no real date to give.
            Dim results() As Object = Me.Invoke("AddCroppingField", New Object() {apiKey, userGuid, fieldGuid, cropGuid, cropSize, cropSeasonGuid, wholeField, plannedDate, actualDate, suffix})
            Return CType(results(0),CroppingFieldRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditCroppingField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditCroppingField(ByVal apiKey As String, ByVal userGuid As String, ByVal croppingFieldGuid As String, ByVal cropGuid As String, ByVal cropSize As Double, ByVal plannedDate As Date, ByVal actualDate As Date, ByVal suffix As String) As CroppingFieldRecordResponse
            ' Identified by croppingFieldGuid rather than fieldGuid. Neither field, season nor
            ' wholeField is a parameter here, so none of them can be changed by an edit.
            Dim results() As Object = Me.Invoke("EditCroppingField", New Object() {apiKey, userGuid, croppingFieldGuid, cropGuid, cropSize, plannedDate, actualDate, suffix})
            Return CType(results(0),CroppingFieldRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCropSeasonByUserGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCropSeasonByUserGUID(ByVal apiKey As String, ByVal userGuid As String) As CropSeasonListResponse
            ' Each CropSeason_RecordDef carries both pkCropSeasonId and CropSeasonGUID. The other
            ' calls key a season one way or the other.
            Dim results() As Object = Me.Invoke("GetCropSeasonByUserGUID", New Object() {apiKey, userGuid})
            Return CType(results(0),CropSeasonListResponse)
        End Function

        '''<remarks/>
        Public Sub GetCropSeasonByUserGUIDAsync(ByVal apiKey As String, ByVal userGuid As String, ByVal userState As Object)
            ' As with the other Async methods, the delegate is made on first use and then kept.
            If (Me.GetCropSeasonByUserGUIDOperationCompleted Is Nothing) Then
                Me.GetCropSeasonByUserGUIDOperationCompleted = AddressOf Me.OnGetCropSeasonByUserGUIDOperationCompleted
            End If
            ' Only apiKey and userGuid go to the server. The season list arrives through
            ' GetCropSeasonByUserGUIDCompleted.
            Me.InvokeAsync("GetCropSeasonByUserGUID", New Object() {apiKey, userGuid}, Me.GetCropSeasonByUserGUIDOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Receives the base completion args as Object, as SendOrPostCallback requires.
        ''' </summary>
        Private Sub OnGetCropSeasonByUserGUIDOperationCompleted(ByVal arg As Object)
            ' Nothing here means no one is listening, and the finished call is then ignored.
            If (Not (Me.GetCropSeasonByUserGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should look at e.Cancelled and e.Error before e.Result. Reading
                ' e.Result on a failed or cancelled call throws.
                RaiseEvent GetCropSeasonByUserGUIDCompleted(Me, New GetCropSeasonByUserGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddCropSeasonForCompany", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddCropSeasonForCompany(ByVal apiKey As String, ByVal userGuid As String, ByVal name As String, ByVal fromDate As Date, ByVal toDate As Date) As CropSeasonRecordResponse
            ' Adds a season from a name and a fromDate to toDate span. The reply's
            ' CropSeason_RecordDef gives the new season's guid and numeric id.
            Dim results() As Object = Me.Invoke("AddCropSeasonForCompany", New Object() {apiKey, userGuid, name, fromDate, toDate})
            Return CType(results(0),CropSeasonRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCropSeasonByCropSeasonGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteCropSeasonByCropSeasonGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal cropSeasonGuid As String) As CropSeasonRecordResponse
            ' The season is named by its guid. The reply reuses CropSeasonRecordResponse, the type
            ' an add returns, so err is read the same way for both.
            Dim results() As Object = Me.Invoke("DeleteCropSeasonByCropSeasonGUID", New Object() {apiKey, userGuid, cropSeasonGuid})
            Return CType(results(0),CropSeasonRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetJobListByUserGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetJobListByUserGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal croppingFieldGuid As String) As JobListResponse
            ' Jobs are listed per cropping field, by croppingFieldGuid. Each JobInfoDTO carries
            ' both JobInfoId and JobListId, the pair DeleteJob takes.
            Dim results() As Object = Me.Invoke("GetJobListByUserGUID", New Object() {apiKey, userGuid, croppingFieldGuid})
            Return CType(results(0),JobListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddJob", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddJob(ByVal apiKey As String, ByVal userGuid As String, ByVal croppingFieldGuid As String, ByVal dto As NewJobInfoDTO) As JobRecordResponse
            ' dto is a NewJobInfoDTO, a subclass of JobInfoDTO. The XmlInclude attributes on
            ' JobInfoDTO let the serializer write it and read the JobByFarmDTO replies. The
            ' cropping field goes as a separate guid.
            Dim results() As Object = Me.Invoke("AddJob", New Object() {apiKey, userGuid, croppingFieldGuid, dto})
            Return CType(results(0),JobRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditJob", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditJob(ByVal apiKey As String, ByVal userGuid As String, ByVal dto As UpdateJobInfoDTO) As JobRecordResponse
            ' UpdateJobInfoDTO carries its own ids, so unlike AddJob no cropping field is passed.
            ' The job's products travel inside it as the JobProductDTO array.
            Dim results() As Object = Me.Invoke("EditJob", New Object() {apiKey, userGuid, dto})
            Return CType(results(0),JobRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteJob", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteJob(ByVal apiKey As String, ByVal userGuid As String, ByVal jobListId As Long, ByVal jobInfoId As Long) As DeleteJobRecordResponse
            ' Needs both ids taken from the job. DeleteJobRecordResponse carries a single id
            ' instead of data, so none of the job's content comes back.
            Dim results() As Object = Me.Invoke("DeleteJob", New Object() {apiKey, userGuid, jobListId, jobInfoId})
            Return CType(results(0),DeleteJobRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetJobByJobListId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetJobByJobListId(ByVal apiKey As String, ByVal userGuid As String, ByVal jobListId As Long) As JobRecordResponse
            ' Looks a job up by JobListId alone and returns one JobInfoDTO, products included.
            Dim results() As Object = Me.Invoke("GetJobByJobListId", New Object() {apiKey, userGuid, jobListId})
            Return CType(results(0),JobRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetJobByFarmListByUserGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetJobByFarmListByUserGUID(ByVal apiKey As String, ByVal userGuid As String, ByVal farmGuid As String, ByVal cropSeasonId As Long) As JobByFarmListResponse
            ' Lists a farm's jobs for one season, given by numeric cropSeasonId. JobByFarmDTO adds
            ' FieldName, Suffix and CropName to each job, so rows can be shown without a
            ' cropping-field lookup per job.
            Dim results() As Object = Me.Invoke("GetJobByFarmListByUserGUID", New Object() {apiKey, userGuid, farmGuid, cropSeasonId})
            Return CType(results(0),JobByFarmListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListByUserGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListByUserGUID(ByVal apiKey As String, ByVal userGuid As String) As ProductListResponse
            ' There is no type or status parameter, so the list holds every product of the
            ' account. ProductStatus in each ProductDTO tells active products from deactivated
            ' ones.
            Dim results() As Object = Me.Invoke("GetProductListByUserGUID", New Object() {apiKey, userGuid})
            Return CType(results(0),ProductListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListByUserGUIDAndType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListByUserGUIDAndType(ByVal apiKey As String, ByVal userGuid As String, ByVal productType As ProductTypes) As ProductListResponse
            ' The XML serializer sends productType by its member name (FERTILISER, ORGANIC or
            ' SPRAY), not by its number. These names must match the ones the service expects.
            Dim results() As Object = Me.Invoke("GetProductListByUserGUIDAndType", New Object() {apiKey, userGuid, productType})
            Return CType(results(0),ProductListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddProduct(ByVal apiKey As String, ByVal userGuid As String, ByVal dto As NewProductDTO) As ProductRecordResponse
            ' NewProductDTO has no ProductId or ProductStatus. The reply's ProductDTO supplies the
            ' id the product was given.
            Dim results() As Object = Me.Invoke("AddProduct", New Object() {apiKey, userGuid, dto})
            Return CType(results(0),ProductRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductByProductId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductByProductId(ByVal apiKey As String, ByVal userGuid As String, ByVal productId As Long) As ProductRecordResponse
            ' Takes the numeric ProductId, the same id a JobProductDTO uses to name a product on a
            ' job.
            Dim results() As Object = Me.Invoke("GetProductByProductId", New Object() {apiKey, userGuid, productId})
            Return CType(results(0),ProductRecordResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSoilTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSoilTypes(ByVal apiKey As String, ByVal userGuid As String) As SoilTypeListResponse
            ' SoilType_RecordDef pairs pkSoilTypeId with SoilTypeGUID. This turns the numeric id
            ' in FieldInfo_RecordDef into the guid that AddFieldInfoForField takes.
            Dim results() As Object = Me.Invoke("GetSoilTypes", New Object() {apiKey, userGuid})
            Return CType(results(0),SoilTypeListResponse)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSoilTextures", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSoilTextures(ByVal apiKey As String, ByVal userGuid As String) As SoilTextureListResponse
            ' The texture counterpart of GetSoilTypes: pkSoilTextureId pairs with SoilTextureGuid
            ' for the same translation.
            Dim results() As Object = Me.Invoke("GetSoilTextures", New Object() {apiKey, userGuid})
            Return CType(results(0),SoilTextureListResponse)
        End Function

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub GetFieldInfoByFieldGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetFieldInfoByFieldGUIDCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFieldInfoByFieldGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the call's return values exactly as passed in. Only element 0, the reply, is ever
        ''' read.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly, namely the completion handler in Recording,
        ''' creates these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, the cancelled flag and userState.
            ' RaiseExceptionIfNecessary checks them before any result is handed out.
            MyBase.New(exception, cancelled, userState)
            ' The array is stored, not copied or checked. A failed call is detected through the
            ' base state, not through this field.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As FieldInfoRecordResponse
            Get
                ' Throws InvalidOperationException if the call was cancelled, and a
                ' TargetInvocationException wrapping Error if it failed. A result is handed out
                ' only after a successful call.
                Me.RaiseExceptionIfNecessary
                ' The same cast as the synchronous method. On success it can still yield Nothing
                ' when the reply had no result element.
                Return CType(Me.results(0),FieldInfoRecordResponse)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub GetCroppingFieldListByUserGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetCroppingFieldListByUserGUIDCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetCroppingFieldListByUserGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Element 0 is the CroppingFieldListResponse. Nothing else in the array is read.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built only inside this assembly, from the base class's completion args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept as received, so Result returns the very object that was deserialized.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As CroppingFieldListResponse
            Get
                ' A handler that reads Result without checking e.Error first gets the stored
                ' failure thrown at it, wrapped in TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                ' The response's data array may still be Nothing, as with the synchronous call.
                Return CType(Me.results(0),CroppingFieldListResponse)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub GetCroppingFieldsForFarmMapCompletedEventHandler(ByVal sender As Object, ByVal e As GetCroppingFieldsForFarmMapCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetCroppingFieldsForFarmMapCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the values returned by GetCroppingFieldsForFarmMap; Result reads only index 0.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Created by OnGetCroppingFieldsForFarmMapOperationCompleted from the base completion
        ''' args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As FieldsForFarmMapListResponse
            Get
                ' Cancellation and failure are raised here, so Result never returns a half-filled
                ' reply.
                Me.RaiseExceptionIfNecessary
                ' Each entry of data gives one field's guid and the colours of its cropping
                ' fields.
                Return CType(Me.results(0),FieldsForFarmMapListResponse)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub GetCropSeasonByUserGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetCropSeasonByUserGUIDCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetCropSeasonByUserGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Stores the values of a GetCropSeasonByUserGUID call. Index 0 holds the
        ''' CropSeasonListResponse.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Only OnGetCropSeasonByUserGUIDOperationCompleted creates these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As CropSeasonListResponse
            Get
                ' Reading Result rethrows any stored failure or cancellation, exactly as in the
                ' other completion args.
                Me.RaiseExceptionIfNecessary
                ' On success, data lists the seasons, each with both pkCropSeasonId and
                ' CropSeasonGUID.
                Return CType(Me.results(0),CropSeasonListResponse)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As ViewCustomerDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As ViewFarmDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmGuidResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FarmGuidDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As ViewFieldDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldGuidResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FieldGuidDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldSizeResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FieldSizeDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldInfoRecordResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FieldInfo_RecordDef
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CroppingFieldListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As CroppingFieldWithCrop()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CroppingFieldRecordResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As CroppingFieldWithCrop
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldsForFarmMapListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As FieldsForFarmMapDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CropListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As Crop_RecordDef()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CropSeasonListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As CropSeason_RecordDef()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CropSeasonRecordResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As CropSeason_RecordDef
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class JobListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As JobInfoDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class JobRecordResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As JobInfoDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeleteJobRecordResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public id As Long
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class JobByFarmListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As JobByFarmDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As ProductDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductRecordResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As ProductDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SoilTypeListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As SoilType_RecordDef()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SoilTextureListResponse

        '''<remarks/>
        Public err As WebServiceHelperEnum

        '''<remarks/>
        Public data As SoilTexture_RecordDef()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ViewCustomerDTO

        '''<remarks/>
        Public CustomerId As Long

        '''<remarks/>
        Public CustomerGuid As String

        '''<remarks/>
        Public CompanyName As String

        '''<remarks/>
        Public CompanyTelephone As String

        '''<remarks/>
        Public CompanyEmail As String

        '''<remarks/>
        Public Address1 As String

        '''<remarks/>
        Public Address2 As String

        '''<remarks/>
        Public City As String

        '''<remarks/>
        Public County As String

        '''<remarks/>
        Public Country As String

        '''<remarks/>
        Public Postcode As String

        '''<remarks/>
        Public ContactName As String

        '''<remarks/>
        Public ContactTelephone As String

        '''<remarks/>
        Public ContactMobile As String

        '''<remarks/>
        Public ContactEmail As String

        '''<remarks/>
        Public ExternalId As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EditCustomerDTO

        '''<remarks/>
        Public CustomerId As Long

        '''<remarks/>
        Public CompanyName As String

        '''<remarks/>
        Public CompanyTelephone As String

        '''<remarks/>
        Public CompanyEmail As String

        '''<remarks/>
        Public Address1 As String

        '''<remarks/>
        Public Address2 As String

        '''<remarks/>
        Public City As String

        '''<remarks/>
        Public County As String

        '''<remarks/>
        Public Country As String

        '''<remarks/>
        Public Postcode As String

        '''<remarks/>
        Public ContactName As String

        '''<remarks/>
        Public ContactTelephone As String

        '''<remarks/>
        Public ContactMobile As String

        '''<remarks/>
        Public ContactEmail As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ViewFarmDTO

        '''<remarks/>
        Public FarmGuid As String

        '''<remarks/>
        Public FarmId As Long

        '''<remarks/>
        Public FarmName As String

        '''<remarks/>
        Public AddressSameAsCustomer As Boolean

        '''<remarks/>
        Public Address1 As String

        '''<remarks/>
        Public Address2 As String

        '''<remarks/>
        Public City As String

        '''<remarks/>
        Public County As String

        '''<remarks/>
        Public Country As String

        '''<remarks/>
        Public Postcode As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EditFarmDTO

        '''<remarks/>
        Public FarmId As Long

        '''<remarks/>
        Public FarmName As String

        '''<remarks/>
        Public AddressSameAsCustomer As Boolean

        '''<remarks/>
        Public Address1 As String

        '''<remarks/>
        Public Address2 As String

        '''<remarks/>
        Public City As String

        '''<remarks/>
        Public County As String

        '''<remarks/>
        Public Country As String

        '''<remarks/>
        Public Postcode As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FarmGuidDTO

        '''<remarks/>
        Public CustomerGuid As String

        '''<remarks/>
        Public FarmGuid As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldGuidDTO

        '''<remarks/>
        Public CustomerGuid As String

        '''<remarks/>
        Public FarmGuid As String

        '''<remarks/>
        Public FieldGuid As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ViewFieldDTO)),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DBField

        '''<remarks/>
        Public ExternalId As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ViewFieldDTO
        Inherits DBField

        '''<remarks/>
        Public FieldGuid As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldSizeDTO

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
    Partial Public Class FieldInfo_RecordDef

        '''<remarks/>
        Public FieldRef As String

        '''<remarks/>
        Public FieldLat As Double

        '''<remarks/>
        Public FieldLng As Double

        '''<remarks/>
        Public fkSoilTypeId As Long

        '''<remarks/>
        Public fkSoilTextureId As Long
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CroppingFieldWithCrop

        '''<remarks/>
        Public crop As Crop_RecordDef

        '''<remarks/>
        Public croppingField As CroppingField_RecordDef
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CroppingField_RecordDef

        '''<remarks/>
        Public pkCroppingFieldId As Long

        '''<remarks/>
        Public CroppingFieldGuid As String

        '''<remarks/>
        Public CropSize As Single

        '''<remarks/>
        Public WholeField As Short

        '''<remarks/>
        Public PlannedDate As Date

        '''<remarks/>
        Public ActualDate As Date

        '''<remarks/>
        Public Suffix As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Crop_RecordDef

        '''<remarks/>
        Public pkCropId As Long

        '''<remarks/>
        Public CropGuid As String

        '''<remarks/>
        Public CropName As String

        '''<remarks/>
        Public Variety As String

        '''<remarks/>
        Public Colour As String

        '''<remarks/>
        Public SeedPricePerKg As Single

        '''<remarks/>
        Public CropPricePerKg As Single
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FieldsForFarmMapDTO

        '''<remarks/>
        Public FieldGuid As String

        '''<remarks/>
        Public CroppingFields As CroppingFieldForFarmMapDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CroppingFieldForFarmMapDTO

        '''<remarks/>
        Public CropColour As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CropSeason_RecordDef

        '''<remarks/>
        Public pkCropSeasonId As Long

        '''<remarks/>
        Public CropSeasonGUID As String

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public FromDate As Date

        '''<remarks/>
        Public ToDate As Date
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobByFarmDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NewJobInfoDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UpdateJobInfoDTO)),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class JobInfoDTO

        '''<remarks/>
        Public JobInfoId As Long

        '''<remarks/>
        Public JobListId As Long

        '''<remarks/>
        Public CroppingFieldId As Long

        '''<remarks/>
        Public StartOfJob As Date

        '''<remarks/>
        Public EndOfJob As Date

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public PercentCovered As System.Nullable(Of Integer)

        '''<remarks/>
        Public OperatorName As String

        '''<remarks/>
        Public Vehicle As String

        '''<remarks/>
        Public Implement As String

        '''<remarks/>
        Public WindDirection As WindDirection

        '''<remarks/>
        Public AreaCovered As Double

        '''<remarks/>
        Public GrowthStage As String

        '''<remarks/>
        Public WindSpeed As Double

        '''<remarks/>
        Public Temperature As Double

        '''<remarks/>
        Public Humidity As Double

        '''<remarks/>
        Public Notes As String

        '''<remarks/>
        Public JobType As JobType

        '''<remarks/>
        Public SubJobType As String

        '''<remarks/>
        Public Source As JobSourceType

        '''<remarks/>
        Public JobStatus As JobStatusType

        '''<remarks/>
        Public SeedReference As String

        '''<remarks/>
        Public SeedVariety As String

        '''<remarks/>
        Public SeedRate As Double

        '''<remarks/>
        Public SeedTotal As Double

        '''<remarks/>
        Public WaterVolume As Double

        '''<remarks/>
        Public SprayQuality As JobSprayQuality

        '''<remarks/>
        Public HarvestYield As Double

        '''<remarks/>
        Public HarvestTotal As Double

        '''<remarks/>
        Public Products As JobProductDTO()
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class JobByFarmDTO
        Inherits JobInfoDTO

        '''<remarks/>
        Public FieldName As String

        '''<remarks/>
        Public Suffix As String

        '''<remarks/>
        Public CropName As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class NewJobInfoDTO
        Inherits JobInfoDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UpdateJobInfoDTO
        Inherits JobInfoDTO
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class JobProductDTO

        '''<remarks/>
        Public ProductId As Long

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public Reason As String

        '''<remarks/>
        Public Rate As Double

        '''<remarks/>
        Public Total As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductDTO

        '''<remarks/>
        Public ProductId As Long

        '''<remarks/>
        Public ProductName As String

        '''<remarks/>
        Public ProductCode As String

        '''<remarks/>
        Public Manufacturer As String

        '''<remarks/>
        Public NPercent As Double

        '''<remarks/>
        Public PPercent As Double

        '''<remarks/>
        Public KPercent As Double

        '''<remarks/>
        Public MgPercent As Double

        '''<remarks/>
        Public LimePercent As Double

        '''<remarks/>
        Public SulphurPerecent As Double

        '''<remarks/>
        Public ProductStatus As ProductStatusTypes

        '''<remarks/>
        Public ProductType As ProductTypes

        '''<remarks/>
        Public ProductUnit As ProductUnits
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class NewProductDTO

        '''<remarks/>
        Public ProductName As String

        '''<remarks/>
        Public ProductCode As String

        '''<remarks/>
        Public Manufacturer As String

        '''<remarks/>
        Public ProductType As ProductTypes

        '''<remarks/>
        Public ProductUnit As ProductUnits

        '''<remarks/>
        Public NPercent As Double

        '''<remarks/>
        Public PPercent As Double

        '''<remarks/>
        Public KPercent As Double

        '''<remarks/>
        Public MgPercent As Double

        '''<remarks/>
        Public LimePercent As Double

        '''<remarks/>
        Public SulphurPerecent As Double
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SoilType_RecordDef

        '''<remarks/>
        Public pkSoilTypeId As Long

        '''<remarks/>
        Public SoilTypeGUID As String

        '''<remarks/>
        Public SoilType As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SoilTexture_RecordDef

        '''<remarks/>
        Public pkSoilTextureId As Long

        '''<remarks/>
        Public SoilTextureGuid As String

        '''<remarks/>
        Public SoilTexture As String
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ProductTypes

        '''<remarks/>
        FERTILISER

        '''<remarks/>
        ORGANIC

        '''<remarks/>
        SPRAY
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ProductUnits

        '''<remarks/>
        KGS

        '''<remarks/>
        LTRS
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ProductStatusTypes

        '''<remarks/>
        ACTIVE

        '''<remarks/>
        DEACTIVATED
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum JobSprayQuality

        '''<remarks/>
        COURSE

        '''<remarks/>
        COURSE_MEDIUM

        '''<remarks/>
        MEDIUM

        '''<remarks/>
        MEDIUM_FINE

        '''<remarks/>
        FINE
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum JobStatusType

        '''<remarks/>
        PLANNED

        '''<remarks/>
        COMPLETED
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum JobSourceType

        '''<remarks/>
        GPS

        '''<remarks/>
        USER_ENTERED
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum JobType

        '''<remarks/>
        SPRAYING

        '''<remarks/>
        FERTILISER

        '''<remarks/>
        ORGANIC_FERTILISER

        '''<remarks/>
        HARVESTING

        '''<remarks/>
        OTHER

        '''<remarks/>
        PLANTING
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum WindDirection

        '''<remarks/>
        N

        '''<remarks/>
        NE

        '''<remarks/>
        E

        '''<remarks/>
        SE

        '''<remarks/>
        S

        '''<remarks/>
        SW

        '''<remarks/>
        W

        '''<remarks/>
        NW
    End Enum

End Namespace
