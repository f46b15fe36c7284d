''' <summary>
''' The account's devices and the lists their jobs are recorded with: vehicles, implements,
''' operators and job types, with the device types and models a device is set up with. The
''' BBCoreWSHelper Update... calls refill them from the service; the Find... lookups give -1 when
''' nothing matches.
''' </summary>
Partial Public Class CustomerData

    Public Shared Devices As New List(Of Device)
    Public Shared DeviceTypes As New List(Of NameAndIdDictionary)
    Public Shared DeviceModels As New List(Of NameAndIdDictionary)
    Public Shared Vehicles As New List(Of Vehicle)
    Public Shared ImplementList As New List(Of Implement)
    Public Shared Operators As New List(Of MachineOperator)
    Public Shared JobTypes As New List(Of NameAndIdDictionary)

    Public Shared Function FindDeviceIndexByGuid(ByVal guid As String) As Integer
        Return Devices.FindIndex(Function(d) d.Guid = guid)
    End Function

    Public Shared Function FindDeviceIndexByName(ByVal name As String) As Integer
        Return Devices.FindIndex(Function(d) d.Name = name)
    End Function

    ''' <summary>
    ''' "" when no device has this guid.
    ''' </summary>
    Public Shared Function FindDeviceNameByGuid(ByVal guid As String) As String
        Dim index As Integer = FindDeviceIndexByGuid(guid)
        If index = -1 Then Return ""
        Return Devices(index).Name
    End Function

    Public Shared Function FindVehicleIndexByName(ByVal name As String) As Integer
        Return Vehicles.FindIndex(Function(v) v.Name = name)
    End Function

    Public Shared Function FindImplementIndexByName(ByVal name As String) As Integer
        Return ImplementList.FindIndex(Function(i) i.Name = name)
    End Function

    Public Shared Function FindOperatorIndexByName(ByVal name As String) As Integer
        Return Operators.FindIndex(Function(o) o.Name = name)
    End Function

    Public Shared Function FindJobTypesIndexByName(ByVal name As String) As Integer
        Return JobTypes.FindIndex(Function(j) j.name = name)
    End Function

End Class
