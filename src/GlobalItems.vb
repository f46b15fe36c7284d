''' <summary>
''' The program's free routines and globals, called without a class name. Those that belong to a
''' class are reached through the project's imports instead: username, password and ReadSettings
''' are Settings', DataFolder, DeleteFile and CleanUpTemporaryFiles are FileHelper's, and
''' ShowPleaseWait and HidePleaseWait are UtilHelper's.
''' </summary>
Public Module GlobalItems

    ''' <summary>
    ''' Makes the data folder and the folders inside it, when missing.
    ''' </summary>
    Public Sub SetupProgramDirectories()
        For Each folder As String In {FileHelper.DataFolder, FileHelper.LocalStorage, FileHelper.TempFolder, FileHelper.ExportFolder, FileHelper.TemplateFolder}
            FileHelper.CreateFolder(folder)
        Next
    End Sub

End Module
