''' <summary>
''' An operator of the account, as the Operators tab lists it.
''' </summary>
Public Class MachineOperator
    Public Guid As String
    Public Name As String
End Class
