Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Colours for the rates of a shape file imported as a variable rate map. BuildColorList picks the
''' colours, CalcNumberOfColors reads the distinct rates of a .dbf column into Rates (ascending)
''' with a colour each in Colors, and GetColorForRate gives a rate's colour. A rate of 0 is black.
''' </summary>
Public Class ImportShapeHelper

    Public Shared Rates As New List(Of Double)
    Public Shared Colors As New List(Of Color)

    Private Shared ColourList As New ColourHelper

    Public Shared Sub BuildColorList()
        ColourList = New ColourHelper
        ColourList.NewListOfColor()
    End Sub

    ''' <summary>
    ''' Reads the rates of the column from dbase, or from the .dbf that ImportHelper holds.
    ''' </summary>
    Public Shared Sub CalcNumberOfColors(ByVal column As Short, Optional ByVal dbase As PWDBase = Nothing)
        If dbase Is Nothing Then dbase = ImportHelper.DBaseObject
        Rates = dbase.DBFRecords.Select(Function(record) Convert.ToDouble(record.DBFRecordField(column))).Distinct().OrderBy(Function(rate) rate).ToList()
        Colors.Clear()
        Dim nextColour As Integer = 1
        For Each rate As Double In Rates
            If rate = 0 Then
                Colors.Add(ColourList.GetColor(0))
            Else
                Colors.Add(ColourList.GetColor(nextColour))
                nextColour += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' "RRGGBB" of the rate's colour; a rate CalcNumberOfColors did not read gets black.
    ''' </summary>
    Public Shared Function GetColorForRate(ByVal rate As Double) As String
        Dim index As Integer = Rates.IndexOf(rate)
        Dim colour As Color = If(index = -1, ColourList.GetColor(0), Colors(index))
        Return ColourHelper.ColorToHexString(colour).TrimStart("#"c)
    End Function

End Class
