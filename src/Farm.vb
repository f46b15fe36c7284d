''' <summary>
''' A farm of a Customer. Fields stays empty until BBCoreWSHelper.UpdateListOfFieldsFaster loads
''' them; fieldCount comes with the farm list.
''' </summary>
Public Class Farm
    Public Guid As String
    Public Name As String
    Public fieldCount As Integer
    ''' <summary>
    ''' 1 when the farm is synced to devices, 0 when not.
    ''' </summary>
    Public Sync As Integer
    Public InCurrentView As Boolean = True
    Public Property Fields As New List(Of Field)
    Public ReadOnly Property DeviceDisplayName As String
        Get
            Return Name
        End Get
    End Property
End Class
