''' <summary>
''' A vehicle of the account, as the Vehicles tab lists it.
''' </summary>
Public Class Vehicle
    Public Guid As String
    Public Name As String
    Public Registration As String
End Class
