''' <summary>
''' The scout records the devices sent to the service, processed like a local devices folder.
''' </summary>
Partial Public Class ScoutHelper

    ''' <summary>
    ''' Fetches the scout records every device sent into a local folder per device, then merges
    ''' them into job files with ProcessScoutData (under DataFolder\devices\ScoutMerged).
    ''' </summary>
    Public Shared Sub ProcessScoutDataForAllDevices()
        Dim devicesFolder As String = FileHelper.DataFolder & "devices\"
        FileHelper.CreateFolder(devicesFolder)

        For Each device As Device In CustomerData.Devices
            Dim records As BlackBoxWS.DeviceFileDTO() = BBCoreWSHelper.GetListOfDeviceFiles(device.Guid, BBCoreWSHelper.DeviceScoutFolder)
            If records.Length > 0 Then
                Dim completedFolder As String = devicesFolder & device.Guid & "\Completed\"
                FileHelper.CreateFolder(completedFolder)
                For Each record As BlackBoxWS.DeviceFileDTO In records
                    IO.File.WriteAllText(completedFolder & record.Filename, BBCoreWSHelper.GetDeviceFile(device.Guid, BBCoreWSHelper.DeviceScoutFolder, record.Filename))
                Next
            End If
        Next

        ProcessScoutData(devicesFolder)
    End Sub

End Class
