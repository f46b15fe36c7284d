' A job record with its products; the list starts empty so that mappers can append to it.
Imports BlackBoxCore.ReportingWS

Public Class JobInfoWithProducts
    Inherits JobInfo

    Public jobProducts As List(Of JobProduct) = New List(Of JobProduct)
End Class
