''' <summary>
''' A field's GUID and name, as the report dialogs list them.
''' </summary>
Public Class FieldBasic
    Public Guid As Guid
    Public Name As String
End Class
