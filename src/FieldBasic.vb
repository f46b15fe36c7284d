''' <summary>
''' A field's GUID and name, as the report dialogs list them.
''' </summary>
Public Class FieldBasic
    Public Guid As Guid
    Public Name As String

    Public ReadOnly Property DisplayName As String
        Get
            Return Name
        End Get
    End Property

    Public ReadOnly Property Value As Guid
        Get
            Return Guid
        End Get
    End Property
End Class
