''' <summary>
''' Describes a crop sown on a field, filled by CroppingFieldMapper, with getters for display. An
''' unset date equals Nothing (the Date default), so getPlannedDate and getActualDate show "-"
''' instead of the date. getSuffix shows "-" for a whole field, and getWholeField gives "Whole
''' Field" or "Part Field". The getters return Object, so they can mix text and dates.
''' </summary>
Public Class CroppingField
    Public id As Long
    Public guid As Guid
    Public crop As CropWithVariety
    Public cropArea As Single
    Public isWholeField As Boolean
    Public plannedDate As Date
    Public actualDate As Date
    Public suffix As String

    Public ReadOnly editText = "Edit"

    Public Function getPlannedDate()
        If Me.plannedDate = Nothing Then
            Return "-"
        Else
            Return Me.plannedDate
        End If
    End Function

    Public Function getActualDate()
        If Me.actualDate = Nothing Then
            Return "-"
        Else
            Return Me.actualDate
        End If
    End Function

    Public Function getSuffix()
        If Me.isWholeField Then
            Return "-"
        Else
            Return Me.suffix
        End If
    End Function

    Public Function getWholeField()
        If Me.isWholeField Then
            Return "Whole Field"
        Else
            Return "Part Field"
        End If
    End Function
End Class
