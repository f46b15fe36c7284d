''' <summary>
''' A field of the farm map with its cropping fields in the chosen season; an empty list draws the
''' field's boundary in the default colour.
''' </summary>
Public Class FieldForFarmMap
    Public Guid As Guid
    Public croppingFields As New List(Of CroppingFieldForFarmMap)
End Class

''' <summary>
''' One cropping field on the farm map, drawn in its crop's colour ("#RRGGBB").
''' </summary>
Public Class CroppingFieldForFarmMap
    Public cropColour As String
End Class
