''' <summary>
''' A named set of colour bands, e.g. the P index colours: how values are shown and the bands in
''' ascending order. ColorRanges saves and loads these sets.
''' </summary>
Public Class ColorRangeType
    Public Name As String
    Public UnitsText As String
    Public NumDecimals As Integer
    Public ColorRangeMethod As ColorRangeMethodType
    Public ShowMinMax As Boolean
    Public ShowPercentageInResults As Boolean
    Public UseTextColumn As Boolean
    Public TextColumnName As String
    ''' <summary>
    ''' The number of bands saved; kept equal to IndicyValues.Count by the builders.
    ''' </summary>
    Public NumColors As Integer
    Public IndicyValues As New List(Of IndicyType)
End Class

''' <summary>
''' One colour band: values from LowerValue to UpperValue are shown in RangeColor, labelled Text.
''' </summary>
Public Class IndicyType
    Public RangeColor As Color
    Public LowerValue As Double
    Public UpperValue As Double
    Public Text As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal newRangeColor As Color, ByVal newLowerValue As Double, ByVal newUpperValue As Double, ByVal newText As String)
        RangeColor = newRangeColor
        LowerValue = newLowerValue
        UpperValue = newUpperValue
        Text = newText
    End Sub
End Class
