''' <summary>
''' A field of a Farm, with the two areas the server keeps for it (hectares): the customer's
''' stated size and the cropped area.
''' </summary>
Public Class Field
    Public Guid As String
    Public Name As String
    ''' <summary>
    ''' 1 when the field is synced to devices, 0 when not.
    ''' </summary>
    Public Sync As Integer
    ''' <summary>
    ''' True when the server holds at least one job for the field.
    ''' </summary>
    Public hasJobs As Boolean
    Public InCurrentView As Boolean = True
    Public sizeCustomer As Double
    Public sizeCropArea As Double
    Public ReadOnly Property DeviceDisplayName As String
        Get
            Return Name
        End Get
    End Property
End Class
