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
    ''' Proxy of the BlackBox web service: the account's in-cab devices (their positions, files,
    ''' settings and queued commands) and the vehicles, implements, operators and job types they use.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BlackBoxSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BlackBox
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Sub New()
            ' The base constructor sets up the SOAP client's defaults, so it has to run before Url
            ' is assigned on the next line.
            MyBase.New
            ' The endpoint comes from an application setting rather than a literal, so it can be
            ' changed in configuration without rebuilding; a caller may still overwrite Url on the
            ' instance before making calls.
            Me.Url = Global.BlackBoxCore.My.MySettings.Default.BlackBoxCore_BlackBoxWS_BlackBox
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfDeviceTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfDeviceTypes(ByVal apiKey As String, ByVal userGuid As String) As IdNameDTO()
            ' Invoke sends a SOAP request for the web method named by the string, which must match
            ' the action in the attribute above. The object array must list the values in the same
            ' order as this method's parameters, because they are serialized by position; a
            ' network failure surfaces as a WebException and a server fault as a SoapException,
            ' and nothing here catches either.
            Dim results() As Object = Me.Invoke("GetListOfDeviceTypes", New Object() {apiKey, userGuid})
            ' The response's return value arrives as the first element of results; CType converts
            ' it to the typed array of Id and Name pairs, which Option Strict Off at the top of
            ' the file permits.
            Return CType(results(0),IdNameDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfDeviceModels", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfDeviceModels(ByVal apiKey As String, ByVal userGuid As String) As IdNameDTO()
            ' The call has the same two-string shape as the device-type list; the device-model Ids
            ' returned here are the integers that AddDevice and EditDevice expect as deviceModel.
            Dim results() As Object = Me.Invoke("GetListOfDeviceModels", New Object() {apiKey, userGuid})
            ' Each entry pairs an integer Id with a display Name; the Id, not the Name, is what
            ' the device calls send.
            Return CType(results(0),IdNameDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfDevices", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfDevices(ByVal apiKey As String, ByVal userGuid As String) As DeviceDTO()
            ' Lists the account's devices; the Guid string in each DeviceDTO is the deviceGuid the
            ' other device calls take.
            Dim results() As Object = Me.Invoke("GetListOfDevices", New Object() {apiKey, userGuid})
            ' DeviceBlackBoxModel and DeviceType in each item hold the same integers that
            ' AddDevice and EditDevice send as deviceModel and deviceType.
            Return CType(results(0),DeviceDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddDevice", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddDevice(ByVal apiKey As String, ByVal userGuid As String, ByVal name As String, ByVal deviceType As Integer, ByVal deviceModel As Integer, ByVal trackingEnabled As Boolean) As String
            ' The six values are sent in signature order: name, type Id, model Id and tracking
            ' flag follow the key and account GUID. Swapping the two integers would still compile
            ' and serialize, but it would store the wrong type and model.
            Dim results() As Object = Me.Invoke("AddDevice", New Object() {apiKey, userGuid, name, deviceType, deviceModel, trackingEnabled})
            ' The String returned is the new device's identifier, which later calls pass as
            ' deviceGuid; AddJobType returns an Integer instead.
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditDevice", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditDevice(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String, ByVal name As String, ByVal deviceType As Integer, ByVal deviceModel As Integer, ByVal trackingEnabled As Boolean) As Boolean
            ' EditDevice takes every field again, not just the changed ones, so a caller should
            ' read the current DeviceDTO first and send its unchanged values back.
            Dim results() As Object = Me.Invoke("EditDevice", New Object() {apiKey, userGuid, deviceGuid, name, deviceType, deviceModel, trackingEnabled})
            ' The Boolean is the service's own verdict on the edit; a refusal comes back as False
            ' rather than as an exception.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteDevice", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteDevice(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String) As Boolean
            ' Only the key, the account GUID and the device's GUID are sent, so the device is
            ' chosen by deviceGuid alone.
            Dim results() As Object = Me.Invoke("DeleteDevice", New Object() {apiKey, userGuid, deviceGuid})
            ' False means the service did not delete the device; transport and server faults still
            ' raise exceptions from Invoke instead.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfDeviceLocations", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfDeviceLocations(ByVal apiKey As String, ByVal userGuid As String) As DeviceLocationDTO()
            ' One call returns positions for all of the account's devices rather than one device
            ' at a time; each entry is matched to its device by the Guid field.
            Dim results() As Object = Me.Invoke("GetListOfDeviceLocations", New Object() {apiKey, userGuid})
            ' Each DeviceLocationDTO carries X, Y, speed, heading, target and actual rates and a
            ' timestamp, with Other and PositionTrail left as raw strings for the caller to
            ' interpret.
            Return CType(results(0),DeviceLocationDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDeviceInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDeviceInfo(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String) As DeviceInfoDTO
            ' Unlike the list calls, this one targets a single device and returns a single object
            ' rather than an array.
            Dim results() As Object = Me.Invoke("GetDeviceInfo", New Object() {apiKey, userGuid, deviceGuid})
            ' The DeviceInfoDTO holds the device's current farm, field, vehicle, operator,
            ' implement, implement width and job filename as the service reports them.
            Return CType(results(0),DeviceInfoDTO)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDeviceSettings", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDeviceSettings(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String) As String
            ' Settings travel as one opaque String, in no format fixed by this class;
            ' GetDeviceSettings and EditDeviceSettings form a read and write pair over that same
            ' text.
            Dim results() As Object = Me.Invoke("GetDeviceSettings", New Object() {apiKey, userGuid, deviceGuid})
            ' The caller must keep the returned text intact, since EditDeviceSettings sends back a
            ' whole settings string rather than individual values.
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditDeviceSettings", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditDeviceSettings(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String, ByVal settings As String) As Boolean
            ' The settings argument replaces the device's settings text as a single value, so the
            ' usual pattern is to read it with GetDeviceSettings, change it, and send back the
            ' whole string.
            Dim results() As Object = Me.Invoke("EditDeviceSettings", New Object() {apiKey, userGuid, deviceGuid, settings})
            ' True means the service accepted the new settings text.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddDeviceCommand", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddDeviceCommand(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String, ByVal command As String, ByVal parameter As String) As Boolean
            ' Queues a command for the device: command and parameter are both free-form strings
            ' sent in that order. The device picks them up later, so success here does not mean
            ' the command has run.
            Dim results() As Object = Me.Invoke("AddDeviceCommand", New Object() {apiKey, userGuid, deviceGuid, command, parameter})
            ' The Boolean only reports whether the service queued the command.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfDeviceCommands", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfDeviceCommands(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String) As DeviceCommandDTO()
            ' Returns the commands queued for one device; each DeviceCommandDTO keeps the command,
            ' its parameter and the time it was queued.
            Dim results() As Object = Me.Invoke("GetListOfDeviceCommands", New Object() {apiKey, userGuid, deviceGuid})
            ' The items are in whatever order the service returns; a caller that needs
            ' oldest-first should sort on DateQueued itself.
            Return CType(results(0),DeviceCommandDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfDeviceFiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfDeviceFiles(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String, ByVal folder As String) As DeviceFileDTO()
            ' The folder argument narrows the listing to one folder on the device; the same folder
            ' and a Filename from the result are what GetDeviceFile needs.
            Dim results() As Object = Me.Invoke("GetListOfDeviceFiles", New Object() {apiKey, userGuid, deviceGuid, folder})
            ' Each DeviceFileDTO gives folder, filename, modification time and size in a Long, so
            ' sizes beyond the Integer range still fit.
            Return CType(results(0),DeviceFileDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDeviceFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDeviceFile(ByVal apiKey As String, ByVal userGuid As String, ByVal deviceGuid As String, ByVal folder As String, ByVal filename As String) As String
            ' A file is addressed by three values, the device, its folder and its filename, and
            ' all of them must match an entry from GetListOfDeviceFiles.
            Dim results() As Object = Me.Invoke("GetDeviceFile", New Object() {apiKey, userGuid, deviceGuid, folder, filename})
            ' The file's content comes back as a single String, so the whole file is held in
            ' memory in one piece.
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfVehicles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfVehicles(ByVal apiKey As String, ByVal userGuid As String) As VehicleDTO()
            ' Vehicles belong to the account rather than to a device, so only the key and the
            ' account GUID are sent.
            Dim results() As Object = Me.Invoke("GetListOfVehicles", New Object() {apiKey, userGuid})
            ' Each VehicleDTO holds the Guid that EditVehicle and DeleteVehicle take as
            ' vehicleGuid, along with its name and registration.
            Return CType(results(0),VehicleDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddVehicle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddVehicle(ByVal apiKey As String, ByVal userGuid As String, ByVal name As String, ByVal registration As String) As String
            ' Only name and registration describe a vehicle; the service assigns its identifier.
            Dim results() As Object = Me.Invoke("AddVehicle", New Object() {apiKey, userGuid, name, registration})
            ' The returned String is the new vehicle's identifier, for use as vehicleGuid.
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditVehicle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditVehicle(ByVal apiKey As String, ByVal userGuid As String, ByVal vehicleGuid As String, ByVal name As String, ByVal registration As String) As Boolean
            ' As with devices, both name and registration are sent on every edit, so an unchanged
            ' field must be passed back at its current value.
            Dim results() As Object = Me.Invoke("EditVehicle", New Object() {apiKey, userGuid, vehicleGuid, name, registration})
            ' False is the service's refusal of the edit, not a transport error.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteVehicle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteVehicle(ByVal apiKey As String, ByVal userGuid As String, ByVal vehicleGuid As String) As Boolean
            ' The vehicle is chosen by its GUID string alone.
            Dim results() As Object = Me.Invoke("DeleteVehicle", New Object() {apiKey, userGuid, vehicleGuid})
            ' The Boolean reports whether the service deleted the vehicle.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfImplements", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfImplements(ByVal apiKey As String, ByVal userGuid As String) As ImplementDTO()
            ' Implements are listed per account, the same way as vehicles and operators.
            Dim results() As Object = Me.Invoke("GetListOfImplements", New Object() {apiKey, userGuid})
            ' Each ImplementDTO pairs a name with a Double width and a Boolean Switch flag, the
            ' same two values that AddImplement and EditImplement send.
            Return CType(results(0),ImplementDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddImplement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddImplement(ByVal apiKey As String, ByVal userGuid As String, ByVal name As String, ByVal width As Double, ByVal switch As Boolean) As String
            ' Width is sent as a Double, so fractional widths such as 12.5 pass through unrounded;
            ' width must come before switch, because the values are serialized in signature order.
            Dim results() As Object = Me.Invoke("AddImplement", New Object() {apiKey, userGuid, name, width, switch})
            ' The returned String is the new implement's identifier, which the edit and delete
            ' calls take as implementGuid.
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditImplement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditImplement(ByVal apiKey As String, ByVal userGuid As String, ByVal implementGuid As String, ByVal name As String, ByVal width As Double, ByVal switch As Boolean) As Boolean
            ' The edit resends name, width and switch together; leaving width at 0 would store a
            ' zero width rather than keep the old one.
            Dim results() As Object = Me.Invoke("EditImplement", New Object() {apiKey, userGuid, implementGuid, name, width, switch})
            ' True means the service applied the implement edit.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteImplement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteImplement(ByVal apiKey As String, ByVal userGuid As String, ByVal implementGuid As String) As Boolean
            ' The implement is chosen by implementGuid alone.
            Dim results() As Object = Me.Invoke("DeleteImplement", New Object() {apiKey, userGuid, implementGuid})
            ' The Boolean reports whether the service deleted the implement.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfOperators", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfOperators(ByVal apiKey As String, ByVal userGuid As String) As OperatorDTO()
            ' Operators carry only a Guid and a Name, so this list is the whole record for each of
            ' them.
            Dim results() As Object = Me.Invoke("GetListOfOperators", New Object() {apiKey, userGuid})
            ' The Guid of each OperatorDTO is the operatorGuid that EditOperator and
            ' DeleteOperator take.
            Return CType(results(0),OperatorDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddOperator", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddOperator(ByVal apiKey As String, ByVal userGuid As String, ByVal name As String) As String
            ' A name is the only detail an operator has; the service supplies the identifier.
            Dim results() As Object = Me.Invoke("AddOperator", New Object() {apiKey, userGuid, name})
            ' The String returned is the new operator's identifier.
            Return CType(results(0),String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditOperator", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditOperator(ByVal apiKey As String, ByVal userGuid As String, ByVal operatorGuid As String, ByVal name As String) As Boolean
            ' Renaming is the only edit an operator allows, so name is sent after the target's
            ' operatorGuid.
            Dim results() As Object = Me.Invoke("EditOperator", New Object() {apiKey, userGuid, operatorGuid, name})
            ' False means the service did not rename the operator.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteOperator", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteOperator(ByVal apiKey As String, ByVal userGuid As String, ByVal operatorGuid As String) As Boolean
            ' The operator is chosen by operatorGuid alone.
            Dim results() As Object = Me.Invoke("DeleteOperator", New Object() {apiKey, userGuid, operatorGuid})
            ' The Boolean reports whether the service removed the operator.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetListOfJobTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetListOfJobTypes(ByVal apiKey As String, ByVal userGuid As String) As IdNameDTO()
            ' Job types come back as IdNameDTO pairs, like device types and models, because they
            ' are keyed by integers rather than GUID strings.
            Dim results() As Object = Me.Invoke("GetListOfJobTypes", New Object() {apiKey, userGuid})
            ' The Id of each entry is the jobTypeId that EditJobType and DeleteJobType expect.
            Return CType(results(0),IdNameDTO())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddJobType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddJobType(ByVal apiKey As String, ByVal userGuid As String, ByVal name As String) As Integer
            ' Adding a job type takes only its name; the key and account GUID come first, as in
            ' every call.
            Dim results() As Object = Me.Invoke("AddJobType", New Object() {apiKey, userGuid, name})
            ' Unlike the other Add calls, this one returns an Integer, the new job type's Id, not
            ' a GUID string.
            Return CType(results(0),Integer)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditJobType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditJobType(ByVal apiKey As String, ByVal userGuid As String, ByVal jobTypeId As Integer, ByVal name As String) As Boolean
            ' The job type is chosen by its integer jobTypeId, which is placed before the new name
            ' in the argument array.
            Dim results() As Object = Me.Invoke("EditJobType", New Object() {apiKey, userGuid, jobTypeId, name})
            ' True means the service renamed the job type.
            Return CType(results(0),Boolean)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteJobType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteJobType(ByVal apiKey As String, ByVal userGuid As String, ByVal jobTypeId As Integer) As Boolean
            ' Deletion takes the integer Id rather than a GUID, in keeping with how job types are
            ' listed.
            Dim results() As Object = Me.Invoke("DeleteJobType", New Object() {apiKey, userGuid, jobTypeId})
            ' The Boolean reports whether the service deleted the job type; faults raise
            ' exceptions from Invoke instead.
            Return CType(results(0),Boolean)
        End Function

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IdNameDTO

        '''<remarks/>
        Public Id As Integer

        '''<remarks/>
        Public Name As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeviceDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public DeviceType As Integer

        '''<remarks/>
        Public DeviceBlackBoxModel As Integer

        '''<remarks/>
        Public TrackingEnabled As Boolean
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeviceLocationDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public X As Double

        '''<remarks/>
        Public Y As Double

        '''<remarks/>
        Public LastUpdated As Date

        '''<remarks/>
        Public Speed As Double

        '''<remarks/>
        Public Heading As Double

        '''<remarks/>
        Public TargetRate As Double

        '''<remarks/>
        Public ActualRate As Double

        '''<remarks/>
        Public Other As String

        '''<remarks/>
        Public PositionTrail As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeviceInfoDTO

        '''<remarks/>
        Public Farm As String

        '''<remarks/>
        Public Field As String

        '''<remarks/>
        Public Vehicle As String

        '''<remarks/>
        Public OperatorName As String

        '''<remarks/>
        Public Implement As String

        '''<remarks/>
        Public ImplementWidth As Double

        '''<remarks/>
        Public JobFilename As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeviceCommandDTO

        '''<remarks/>
        Public Command As String

        '''<remarks/>
        Public Parameter As String

        '''<remarks/>
        Public DateQueued As Date
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeviceFileDTO

        '''<remarks/>
        Public Folder As String

        '''<remarks/>
        Public Filename As String

        '''<remarks/>
        Public DateModified As Date

        '''<remarks/>
        Public Size As Long
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class VehicleDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public Registration As String
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ImplementDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public Name As String

        '''<remarks/>
        Public Width As Double

        '''<remarks/>
        Public Switch As Boolean
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OperatorDTO

        '''<remarks/>
        Public Guid As String

        '''<remarks/>
        Public Name As String
    End Class

End Namespace
