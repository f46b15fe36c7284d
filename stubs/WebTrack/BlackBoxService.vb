' Stand-in for the program's BlackBox web service (WebTrack/BlackBox.asmx): the account's in-cab
' devices and the vehicles, implements, operators and job types they use. The devices themselves
' are not rebuilt: what they would report is kept as stored records (each device's last position
' and running job in the store, the files it sent under Devices\<device GUID>\<folder>\ in the data
' folder), and whatever is sent to a device (a job to sync, a log request) is stored as a command
' waiting for its next sync.
Imports System.IO
Imports System.ServiceModel
Imports BlackBoxCore.BlackBoxWS
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    <ServiceContract([Namespace]:="http://tempuri.org/"),
     ServiceBehavior([Namespace]:="http://tempuri.org/", InstanceContextMode:=InstanceContextMode.Single)>
    Public Class BlackBoxService

        Private ReadOnly store As WebTrackStore

        Public Sub New(store As WebTrackStore)
            Me.store = store
        End Sub

        ''' <summary>
        ''' What work gives for the account of userGuid; unknown for an unknown user.
        ''' </summary>
        Private Function Read(Of T)(userGuid As String, work As Func(Of AccountData, T), unknown As T) As T
            Dim result As T = unknown
            store.Run(userGuid, Function(account)
                                    result = work(account)
                                    Return Outcome.SUCCESS
                                End Function)
            Return result
        End Function

        Private Function List(Of T)(userGuid As String, work As Func(Of AccountData, IEnumerable(Of T))) As T()
            Return Read(userGuid, Function(account) work(account).ToArray(), New T() {})
        End Function

        ''' <summary>
        ''' Runs a change for the account of userGuid and saves it; False when change finds nothing
        ''' to change or the user is unknown.
        ''' </summary>
        Private Function Change(userGuid As String, work As Func(Of AccountData, Boolean)) As Boolean
            Return store.Run(userGuid, Function(account) If(work(account), Outcome.SUCCESS, Outcome.NOT_FOUND), saves:=True) = Outcome.SUCCESS
        End Function

        ''' <summary>
        ''' Adds the record that make gives and returns its GUID; "" for an empty name.
        ''' </summary>
        Private Function Add(userGuid As String, name As String, make As Func(Of AccountData, String, Object)) As String
            If name = "" Then Return ""
            Dim newGuid As String = Guid.NewGuid().ToString()
            Return If(Change(userGuid, Function(account) make(account, newGuid) IsNot Nothing), newGuid, "")
        End Function

        Private Function FindDevice(account As AccountData, deviceGuid As String) As DeviceRecord
            Return account.Devices.FirstOrDefault(Function(record) WebTrackStore.SameGuid(record.Device.Guid, deviceGuid))
        End Function

        ''' <summary>
        ''' Where the files a device sent are kept: one sub-folder per kind (Logs, Scout, ...).
        ''' </summary>
        Private Function DeviceFolder(deviceGuid As String) As String
            Return Path.Combine(Path.GetDirectoryName(store.StoreFile), "Devices", Path.GetFileName(deviceGuid))
        End Function

#Region "Devices"

        <OperationContract(Action:="http://tempuri.org/GetListOfDeviceTypes"), XmlSerializerFormat>
        Public Function GetListOfDeviceTypes(apiKey As String, userGuid As String) As IdNameDTO()
            Return List(userGuid, Function(account) store.DeviceTypes)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfDeviceModels"), XmlSerializerFormat>
        Public Function GetListOfDeviceModels(apiKey As String, userGuid As String) As IdNameDTO()
            Return List(userGuid, Function(account) store.DeviceModels)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfDevices"), XmlSerializerFormat>
        Public Function GetListOfDevices(apiKey As String, userGuid As String) As DeviceDTO()
            Return List(userGuid, Function(account) account.Devices.Select(Function(record) record.Device))
        End Function

        <OperationContract(Action:="http://tempuri.org/AddDevice"), XmlSerializerFormat>
        Public Function AddDevice(apiKey As String, userGuid As String, name As String, deviceType As Integer, deviceModel As Integer, trackingEnabled As Boolean) As String
            Return Add(userGuid, name, Function(account, newGuid)
                                           Dim record As New DeviceRecord With {.Device = New DeviceDTO With {.Guid = newGuid, .Name = name, .DeviceType = deviceType, .DeviceBlackBoxModel = deviceModel, .TrackingEnabled = trackingEnabled}}
                                           account.Devices.Add(record)
                                           Return record
                                       End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditDevice"), XmlSerializerFormat>
        Public Function EditDevice(apiKey As String, userGuid As String, deviceGuid As String, name As String, deviceType As Integer, deviceModel As Integer, trackingEnabled As Boolean) As Boolean
            Return Change(userGuid, Function(account)
                                        Dim record As DeviceRecord = FindDevice(account, deviceGuid)
                                        If record Is Nothing OrElse name = "" Then Return False
                                        record.Device = New DeviceDTO With {.Guid = record.Device.Guid, .Name = name, .DeviceType = deviceType, .DeviceBlackBoxModel = deviceModel, .TrackingEnabled = trackingEnabled}
                                        Return True
                                    End Function)
        End Function

        ''' <summary>
        ''' Deletes the device with the files it sent.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/DeleteDevice"), XmlSerializerFormat>
        Public Function DeleteDevice(apiKey As String, userGuid As String, deviceGuid As String) As Boolean
            Return Change(userGuid, Function(account)
                                        If account.Devices.RemoveAll(Function(record) WebTrackStore.SameGuid(record.Device.Guid, deviceGuid)) = 0 Then Return False
                                        If Directory.Exists(DeviceFolder(deviceGuid)) Then Directory.Delete(DeviceFolder(deviceGuid), True)
                                        Return True
                                    End Function)
        End Function

        ''' <summary>
        ''' The last position of each device that has reported one.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetListOfDeviceLocations"), XmlSerializerFormat>
        Public Function GetListOfDeviceLocations(apiKey As String, userGuid As String) As DeviceLocationDTO()
            Return List(userGuid, Function(account) account.Devices.Where(Function(record) record.Location IsNot Nothing).Select(Function(record) record.Location))
        End Function

        ''' <summary>
        ''' The job the device reported running; empty when it runs none or is unknown.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetDeviceInfo"), XmlSerializerFormat>
        Public Function GetDeviceInfo(apiKey As String, userGuid As String, deviceGuid As String) As DeviceInfoDTO
            Return Read(userGuid, Function(account) If(FindDevice(account, deviceGuid)?.Info, New DeviceInfoDTO()), New DeviceInfoDTO())
        End Function

        <OperationContract(Action:="http://tempuri.org/GetDeviceSettings"), XmlSerializerFormat>
        Public Function GetDeviceSettings(apiKey As String, userGuid As String, deviceGuid As String) As String
            Return Read(userGuid, Function(account) If(FindDevice(account, deviceGuid)?.Settings, ""), "")
        End Function

        <OperationContract(Action:="http://tempuri.org/EditDeviceSettings"), XmlSerializerFormat>
        Public Function EditDeviceSettings(apiKey As String, userGuid As String, deviceGuid As String, settings As String) As Boolean
            Return Change(userGuid, Function(account)
                                        Dim record As DeviceRecord = FindDevice(account, deviceGuid)
                                        If record Is Nothing Then Return False
                                        record.Settings = settings
                                        Return True
                                    End Function)
        End Function

        ''' <summary>
        ''' Queues a command for the device's next sync.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddDeviceCommand"), XmlSerializerFormat>
        Public Function AddDeviceCommand(apiKey As String, userGuid As String, deviceGuid As String, command As String, parameter As String) As Boolean
            Return Change(userGuid, Function(account)
                                        Dim record As DeviceRecord = FindDevice(account, deviceGuid)
                                        If record Is Nothing Then Return False
                                        record.Commands.Add(New DeviceCommandDTO With {.Command = command, .Parameter = parameter, .DateQueued = DateTime.Now})
                                        Return True
                                    End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfDeviceCommands"), XmlSerializerFormat>
        Public Function GetListOfDeviceCommands(apiKey As String, userGuid As String, deviceGuid As String) As DeviceCommandDTO()
            Return List(userGuid, Function(account) If(FindDevice(account, deviceGuid)?.Commands, New List(Of DeviceCommandDTO)))
        End Function

        ''' <summary>
        ''' The files the device sent, in one folder or, when folder is "", in all of them.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetListOfDeviceFiles"), XmlSerializerFormat>
        Public Function GetListOfDeviceFiles(apiKey As String, userGuid As String, deviceGuid As String, folder As String) As DeviceFileDTO()
            Return List(Of DeviceFileDTO)(userGuid, Function(account)
                                      Dim deviceRoot As New DirectoryInfo(DeviceFolder(deviceGuid))
                                      If FindDevice(account, deviceGuid) Is Nothing OrElse Not deviceRoot.Exists Then Return New DeviceFileDTO() {}
                                      Return From kind In deviceRoot.GetDirectories()
                                             Where folder = "" OrElse kind.Name = folder
                                             From file In kind.GetFiles()
                                             Order By kind.Name, file.Name
                                             Select New DeviceFileDTO With {.Folder = kind.Name, .Filename = file.Name, .DateModified = file.LastWriteTime, .Size = file.Length}
                                  End Function)
        End Function

        ''' <summary>
        ''' The text of one file the device sent; "" when there is no such file.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetDeviceFile"), XmlSerializerFormat>
        Public Function GetDeviceFile(apiKey As String, userGuid As String, deviceGuid As String, folder As String, filename As String) As String
            Return Read(userGuid, Function(account)
                                      Dim file As String = Path.Combine(DeviceFolder(deviceGuid), Path.GetFileName(folder), Path.GetFileName(filename))
                                      If FindDevice(account, deviceGuid) Is Nothing OrElse Not IO.File.Exists(file) Then Return ""
                                      Return IO.File.ReadAllText(file)
                                  End Function, "")
        End Function

#End Region

#Region "Vehicles, implements, operators and job types"

        <OperationContract(Action:="http://tempuri.org/GetListOfVehicles"), XmlSerializerFormat>
        Public Function GetListOfVehicles(apiKey As String, userGuid As String) As VehicleDTO()
            Return List(userGuid, Function(account) account.Vehicles)
        End Function

        <OperationContract(Action:="http://tempuri.org/AddVehicle"), XmlSerializerFormat>
        Public Function AddVehicle(apiKey As String, userGuid As String, name As String, registration As String) As String
            Return Add(userGuid, name, Function(account, newGuid)
                                           Dim vehicle As New VehicleDTO With {.Guid = newGuid, .Name = name, .Registration = registration}
                                           account.Vehicles.Add(vehicle)
                                           Return vehicle
                                       End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditVehicle"), XmlSerializerFormat>
        Public Function EditVehicle(apiKey As String, userGuid As String, vehicleGuid As String, name As String, registration As String) As Boolean
            Return Change(userGuid, Function(account)
                                        Dim vehicle = account.Vehicles.FirstOrDefault(Function(found) WebTrackStore.SameGuid(found.Guid, vehicleGuid))
                                        If vehicle Is Nothing OrElse name = "" Then Return False
                                        vehicle.Name = name
                                        vehicle.Registration = registration
                                        Return True
                                    End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/DeleteVehicle"), XmlSerializerFormat>
        Public Function DeleteVehicle(apiKey As String, userGuid As String, vehicleGuid As String) As Boolean
            Return Change(userGuid, Function(account) account.Vehicles.RemoveAll(Function(found) WebTrackStore.SameGuid(found.Guid, vehicleGuid)) > 0)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfImplements"), XmlSerializerFormat>
        Public Function GetListOfImplements(apiKey As String, userGuid As String) As ImplementDTO()
            Return List(userGuid, Function(account) account.ImplementList)
        End Function

        <OperationContract(Action:="http://tempuri.org/AddImplement"), XmlSerializerFormat>
        Public Function AddImplement(apiKey As String, userGuid As String, name As String, width As Double, switch As Boolean) As String
            Return Add(userGuid, name, Function(account, newGuid)
                                           Dim implement As New ImplementDTO With {.Guid = newGuid, .Name = name, .Width = width, .Switch = switch}
                                           account.ImplementList.Add(implement)
                                           Return implement
                                       End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditImplement"), XmlSerializerFormat>
        Public Function EditImplement(apiKey As String, userGuid As String, implementGuid As String, name As String, width As Double, switch As Boolean) As Boolean
            Return Change(userGuid, Function(account)
                                        Dim implement = account.ImplementList.FirstOrDefault(Function(found) WebTrackStore.SameGuid(found.Guid, implementGuid))
                                        If implement Is Nothing OrElse name = "" Then Return False
                                        implement.Name = name
                                        implement.Width = width
                                        implement.Switch = switch
                                        Return True
                                    End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/DeleteImplement"), XmlSerializerFormat>
        Public Function DeleteImplement(apiKey As String, userGuid As String, implementGuid As String) As Boolean
            Return Change(userGuid, Function(account) account.ImplementList.RemoveAll(Function(found) WebTrackStore.SameGuid(found.Guid, implementGuid)) > 0)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfOperators"), XmlSerializerFormat>
        Public Function GetListOfOperators(apiKey As String, userGuid As String) As OperatorDTO()
            Return List(userGuid, Function(account) account.Operators)
        End Function

        <OperationContract(Action:="http://tempuri.org/AddOperator"), XmlSerializerFormat>
        Public Function AddOperator(apiKey As String, userGuid As String, name As String) As String
            Return Add(userGuid, name, Function(account, newGuid)
                                           Dim machineOperator As New OperatorDTO With {.Guid = newGuid, .Name = name}
                                           account.Operators.Add(machineOperator)
                                           Return machineOperator
                                       End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditOperator"), XmlSerializerFormat>
        Public Function EditOperator(apiKey As String, userGuid As String, operatorGuid As String, name As String) As Boolean
            Return Change(userGuid, Function(account)
                                        Dim machineOperator = account.Operators.FirstOrDefault(Function(found) WebTrackStore.SameGuid(found.Guid, operatorGuid))
                                        If machineOperator Is Nothing OrElse name = "" Then Return False
                                        machineOperator.Name = name
                                        Return True
                                    End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/DeleteOperator"), XmlSerializerFormat>
        Public Function DeleteOperator(apiKey As String, userGuid As String, operatorGuid As String) As Boolean
            Return Change(userGuid, Function(account) account.Operators.RemoveAll(Function(found) WebTrackStore.SameGuid(found.Guid, operatorGuid)) > 0)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfJobTypes"), XmlSerializerFormat>
        Public Function GetListOfJobTypes(apiKey As String, userGuid As String) As IdNameDTO()
            Return List(userGuid, Function(account) account.JobTypes)
        End Function

        ''' <summary>
        ''' Returns the new job type's id; 0 for an empty name.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddJobType"), XmlSerializerFormat>
        Public Function AddJobType(apiKey As String, userGuid As String, name As String) As Integer
            If name = "" Then Return 0
            Dim jobType As New IdNameDTO With {.Name = name}
            Return If(Change(userGuid, Function(account)
                                           jobType.Id = CInt(store.NewId())
                                           account.JobTypes.Add(jobType)
                                           Return True
                                       End Function), jobType.Id, 0)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditJobType"), XmlSerializerFormat>
        Public Function EditJobType(apiKey As String, userGuid As String, jobTypeId As Integer, name As String) As Boolean
            Return Change(userGuid, Function(account)
                                        Dim jobType = account.JobTypes.FirstOrDefault(Function(found) found.Id = jobTypeId)
                                        If jobType Is Nothing OrElse name = "" Then Return False
                                        jobType.Name = name
                                        Return True
                                    End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/DeleteJobType"), XmlSerializerFormat>
        Public Function DeleteJobType(apiKey As String, userGuid As String, jobTypeId As Integer) As Boolean
            Return Change(userGuid, Function(account) account.JobTypes.RemoveAll(Function(found) found.Id = jobTypeId) > 0)
        End Function

#End Region

    End Class

    ''' <summary>
    ''' A device with what it last reported (Location and Info stay Nothing until it does), its
    ''' settings and the commands waiting for its next sync.
    ''' </summary>
    Public Class DeviceRecord
        Public Device As DeviceDTO
        Public Settings As String = ""
        Public Location As DeviceLocationDTO
        Public Info As DeviceInfoDTO
        Public Commands As New List(Of DeviceCommandDTO)
    End Class

    ''' <summary>
    ''' The account's devices and the lists their jobs are recorded with.
    ''' </summary>
    Partial Public Class AccountData
        Public Devices As New List(Of DeviceRecord)
        Public Vehicles As New List(Of VehicleDTO)
        Public ImplementList As New List(Of ImplementDTO)
        Public Operators As New List(Of OperatorDTO)
        Public JobTypes As New List(Of IdNameDTO)
    End Class

    ''' <summary>
    ''' The device types and models every account chooses from, read from ReferenceData.txt.
    ''' </summary>
    Partial Public Class WebTrackStore
        <Xml.Serialization.XmlIgnore> Public DeviceTypes As New List(Of IdNameDTO)
        <Xml.Serialization.XmlIgnore> Public DeviceModels As New List(Of IdNameDTO)
    End Class

End Namespace
