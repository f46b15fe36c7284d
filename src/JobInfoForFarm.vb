''' <summary>
''' A job row of the farm's job table: the job with its field name and one product summary.
''' rate and total hold a number, or "-" when the job type has none.
''' </summary>
Public Class JobInfoForFarm
    Inherits JobInfo

    Public productName As String
    Public croppingFieldName As String
    Public rate As Object
    Public total As Object
    Public reason As String
End Class
