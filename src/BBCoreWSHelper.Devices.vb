Imports BlackBoxCore.BlackBoxWS

''' <summary>
''' The devices part: the account's in-cab devices, and the vehicles, implements, operators and job
''' types they record jobs with, through the BlackBox service. The Update... calls refill the lists
''' in CustomerData. Whatever a device reports (its position, logs, files, scout and master
''' records) is read back from the service, and whatever is sent to a device (a job, a log request)
''' waits there as a command until the device's next sync.
''' </summary>
Partial Public Class BBCoreWSHelper

    ''' <summary>
    ''' Folders of a device's files on the service: the logs it sent, the scout records of a scout
    ''' device, and the master record of each job a device ran.
    ''' </summary>
    Public Const DeviceLogsFolder As String = "Logs"
    Public Const DeviceScoutFolder As String = "Scout"
    Public Const DeviceMasterRecordsFolder As String = "MasterRecords"

    Private Shared Function BlackBoxService() As BlackBox
        Return EndPoints.GetBlackBoxService()
    End Function

    Private Shared Function ToNameAndIdList(ByVal items As IdNameDTO()) As List(Of NameAndIdDictionary)
        Return items.Select(Function(i) New NameAndIdDictionary(i.Id.ToString, i.Name)).ToList()
    End Function

#Region " Devices"

    Public Shared Sub UpdateListOfDeviceTypes()
        CustomerData.DeviceTypes = ToNameAndIdList(BlackBoxService().GetListOfDeviceTypes(APIKey, UserGuidCheck().ToString()))
    End Sub

    Public Shared Sub UpdateListOfDeviceModels()
        CustomerData.DeviceModels = ToNameAndIdList(BlackBoxService().GetListOfDeviceModels(APIKey, UserGuidCheck().ToString()))
    End Sub

    ''' <summary>
    ''' Replaces CustomerData.Devices with new Device objects; their positions come with the next
    ''' UpdateListOfDeviceLocations.
    ''' </summary>
    Public Shared Sub UpdateListOfDevices()
        CustomerData.Devices = BlackBoxService().GetListOfDevices(APIKey, UserGuidCheck().ToString()).Select(
            Function(d) New Device With {.Guid = d.Guid, .Name = d.Name, .DeviceType = d.DeviceType,
                                         .DeviceBlackBoxModel = d.DeviceBlackBoxModel, .TrackingEnabled = d.TrackingEnabled}).ToList()
    End Sub

    ''' <summary>
    ''' Copies each device's last reported position and readings into the listed Device objects.
    ''' </summary>
    Public Shared Sub UpdateListOfDeviceLocations()
        For Each location As DeviceLocationDTO In BlackBoxService().GetListOfDeviceLocations(APIKey, UserGuidCheck().ToString())
            Dim index As Integer = CustomerData.FindDeviceIndexByGuid(location.Guid)
            If index <> -1 Then
                With CustomerData.Devices(index)
                    .X = location.X
                    .Y = location.Y
                    .LastUpdated = location.LastUpdated
                    .Speed = location.Speed
                    .Heading = location.Heading
                    .TargetRate = location.TargetRate
                    .ActualRate = location.ActualRate
                    .Other = location.Other
                    .PositionTrail = location.PositionTrail
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the job the device is running into its Device object; Farm is "" while it runs none.
    ''' </summary>
    Public Shared Sub UpdateDeviceInfo(ByVal deviceGuid As String)
        Dim index As Integer = CustomerData.FindDeviceIndexByGuid(deviceGuid)
        If index = -1 Then Return

        Dim info As DeviceInfoDTO = BlackBoxService().GetDeviceInfo(APIKey, UserGuidCheck().ToString(), deviceGuid)
        With CustomerData.Devices(index)
            .Farm = info.Farm
            .Field = info.Field
            .Vehicle = info.Vehicle
            .OperatorName = info.OperatorName
            .Implement = info.Implement
            .ImplementWidth = info.ImplementWidth
            .JobFilename = info.JobFilename
        End With
    End Sub

    ''' <summary>
    ''' Returns the new device's guid, or "" when the service refuses it.
    ''' </summary>
    Public Shared Function AddDevice(ByVal name As String, ByVal deviceType As Integer, ByVal deviceModel As Integer, ByVal trackingEnabled As Boolean) As String
        Return BlackBoxService().AddDevice(APIKey, UserGuidCheck().ToString(), name, deviceType, deviceModel, trackingEnabled)
    End Function

    Public Shared Function EditDevice(ByVal deviceGuid As String, ByVal name As String, ByVal deviceType As Integer, ByVal deviceModel As Integer, ByVal trackingEnabled As Boolean) As Boolean
        Return BlackBoxService().EditDevice(APIKey, UserGuidCheck().ToString(), deviceGuid, name, deviceType, deviceModel, trackingEnabled)
    End Function

    Public Shared Function DeleteDevice(ByVal deviceGuid As String) As Boolean
        Return BlackBoxService().DeleteDevice(APIKey, UserGuidCheck().ToString(), deviceGuid)
    End Function

    ''' <summary>
    ''' A scout device's settings, one "name=value" a line.
    ''' </summary>
    Public Shared Function GetDeviceSettings(ByVal deviceGuid As String) As String
        Return BlackBoxService().GetDeviceSettings(APIKey, UserGuidCheck().ToString(), deviceGuid)
    End Function

    Public Shared Function EditDeviceSettings(ByVal deviceGuid As String, ByVal settings As String) As Boolean
        Return BlackBoxService().EditDeviceSettings(APIKey, UserGuidCheck().ToString(), deviceGuid, settings)
    End Function

    ''' <summary>
    ''' The files the device sent, in one folder, or in all of them when folder is "".
    ''' </summary>
    Public Shared Function GetListOfDeviceFiles(ByVal deviceGuid As String, ByVal folder As String) As DeviceFileDTO()
        Return BlackBoxService().GetListOfDeviceFiles(APIKey, UserGuidCheck().ToString(), deviceGuid, folder)
    End Function

    Public Shared Function GetDeviceFile(ByVal deviceGuid As String, ByVal folder As String, ByVal filename As String) As String
        Return BlackBoxService().GetDeviceFile(APIKey, UserGuidCheck().ToString(), deviceGuid, folder, filename)
    End Function

    ''' <summary>
    ''' The commands waiting for the device's next sync, oldest first.
    ''' </summary>
    Public Shared Function GetListOfDeviceCommands(ByVal deviceGuid As String) As DeviceCommandDTO()
        Return BlackBoxService().GetListOfDeviceCommands(APIKey, UserGuidCheck().ToString(), deviceGuid)
    End Function

    ''' <summary>
    ''' Queues the job for the device to download at its next sync.
    ''' </summary>
    Public Shared Function SyncJobWithDevice(ByVal jobGuid As String, ByVal deviceGuid As String) As Boolean
        Return BlackBoxService().AddDeviceCommand(APIKey, UserGuidCheck().ToString(), deviceGuid, "SyncJob", jobGuid)
    End Function

    ''' <summary>
    ''' Queues the job for the device to store in its archive folder at its next sync.
    ''' </summary>
    Public Shared Function CopyJobWithDeviceArchiveFolder(ByVal jobGuid As String, ByVal deviceGuid As String) As Boolean
        Return BlackBoxService().AddDeviceCommand(APIKey, UserGuidCheck().ToString(), deviceGuid, "CopyJobToArchive", jobGuid)
    End Function

    ''' <summary>
    ''' Asks the device to send its log at its next sync.
    ''' </summary>
    Public Shared Function RequestLogCommand(ByVal deviceGuid As String) As Boolean
        Return BlackBoxService().AddDeviceCommand(APIKey, UserGuidCheck().ToString(), deviceGuid, "RequestLog", "")
    End Function

    ''' <summary>
    ''' The newest log the device sent, its lines joined by '|'; "" when it sent none.
    ''' </summary>
    Public Shared Function RequestLastLog(ByVal deviceGuid As String) As String
        Dim logs As DeviceFileDTO() = GetListOfDeviceFiles(deviceGuid, DeviceLogsFolder)
        If logs.Length = 0 Then Return ""

        Dim newest As DeviceFileDTO = logs.OrderBy(Function(f) f.DateModified).Last()
        Return GetDeviceFile(deviceGuid, DeviceLogsFolder, newest.Filename)
    End Function

#End Region

#Region " Vehicles, implements, operators and job types"

    Public Shared Sub UpdateListOfVehicles()
        CustomerData.Vehicles = BlackBoxService().GetListOfVehicles(APIKey, UserGuidCheck().ToString()).Select(
            Function(v) New Vehicle With {.Guid = v.Guid, .Name = v.Name, .Registration = v.Registration}).ToList()
    End Sub

    ''' <summary>
    ''' Returns the new vehicle's guid, or "" when the service refuses it.
    ''' </summary>
    Public Shared Function AddVehicle(ByVal name As String, ByVal registration As String) As String
        Return BlackBoxService().AddVehicle(APIKey, UserGuidCheck().ToString(), name, registration)
    End Function

    Public Shared Function EditVehicle(ByVal vehicleGuid As String, ByVal name As String, ByVal registration As String) As Boolean
        Return BlackBoxService().EditVehicle(APIKey, UserGuidCheck().ToString(), vehicleGuid, name, registration)
    End Function

    Public Shared Function DeleteVehicle(ByVal vehicleGuid As String) As Boolean
        Return BlackBoxService().DeleteVehicle(APIKey, UserGuidCheck().ToString(), vehicleGuid)
    End Function

    Public Shared Sub UpdateListOfImplements()
        CustomerData.ImplementList = BlackBoxService().GetListOfImplements(APIKey, UserGuidCheck().ToString()).Select(
            Function(i) New Implement With {.Guid = i.Guid, .Name = i.Name, .Width = i.Width, .Switch = i.Switch}).ToList()
    End Sub

    ''' <summary>
    ''' Returns the new implement's guid, or "" when the service refuses it.
    ''' </summary>
    Public Shared Function AddImplement(ByVal name As String, ByVal width As Double, ByVal switch As Boolean) As String
        Return BlackBoxService().AddImplement(APIKey, UserGuidCheck().ToString(), name, width, switch)
    End Function

    Public Shared Function EditImplement(ByVal implementGuid As String, ByVal name As String, ByVal width As Double, ByVal switch As Boolean) As Boolean
        Return BlackBoxService().EditImplement(APIKey, UserGuidCheck().ToString(), implementGuid, name, width, switch)
    End Function

    Public Shared Function DeleteImplement(ByVal implementGuid As String) As Boolean
        Return BlackBoxService().DeleteImplement(APIKey, UserGuidCheck().ToString(), implementGuid)
    End Function

    Public Shared Sub UpdateListOfOperators()
        CustomerData.Operators = BlackBoxService().GetListOfOperators(APIKey, UserGuidCheck().ToString()).Select(
            Function(o) New MachineOperator With {.Guid = o.Guid, .Name = o.Name}).ToList()
    End Sub

    ''' <summary>
    ''' Returns the new operator's guid, or "" when the service refuses it.
    ''' </summary>
    Public Shared Function AddOperator(ByVal name As String) As String
        Return BlackBoxService().AddOperator(APIKey, UserGuidCheck().ToString(), name)
    End Function

    Public Shared Function EditOperator(ByVal operatorGuid As String, ByVal name As String) As Boolean
        Return BlackBoxService().EditOperator(APIKey, UserGuidCheck().ToString(), operatorGuid, name)
    End Function

    Public Shared Function DeleteOperator(ByVal operatorGuid As String) As Boolean
        Return BlackBoxService().DeleteOperator(APIKey, UserGuidCheck().ToString(), operatorGuid)
    End Function

    Public Shared Sub UpdateListOfJobTypes()
        CustomerData.JobTypes = ToNameAndIdList(BlackBoxService().GetListOfJobTypes(APIKey, UserGuidCheck().ToString()))
    End Sub

    ''' <summary>
    ''' Returns the new job type's id, or 0 when the service refuses it.
    ''' </summary>
    Public Shared Function AddJobType(ByVal name As String) As Integer
        Return BlackBoxService().AddJobType(APIKey, UserGuidCheck().ToString(), name)
    End Function

    Public Shared Function EditJobType(ByVal jobTypeId As Integer, ByVal name As String) As Boolean
        Return BlackBoxService().EditJobType(APIKey, UserGuidCheck().ToString(), jobTypeId, name)
    End Function

    Public Shared Function DeleteJobType(ByVal jobTypeId As Integer) As Boolean
        Return BlackBoxService().DeleteJobType(APIKey, UserGuidCheck().ToString(), jobTypeId)
    End Function

#End Region

End Class
