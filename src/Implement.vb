''' <summary>
''' An implement of the account, as the Implements tab lists it. Width is in metres; Switch tells
''' whether it has a work switch.
''' </summary>
Public Class Implement
    Public Guid As String
    Public Name As String
    Public Width As Double
    Public Switch As Boolean
End Class
