''' <summary>
''' Loads a legend from an XML file through SnapshotLegend and flattens it into a list of entries.
''' Each entry pairs a text value with its colour as a hex string.
''' </summary>
Public Class LegendEntryDictionary

    Public value As String
    Public colour As String

    Public Sub New(thisValue As String, thisColour As String)
        Me.value = thisValue
        Me.colour = thisColour
    End Sub

End Class

Public Class LegendDictionary

    Public legend As List(Of LegendEntryDictionary)

    Public Sub New(xmlFilename As String)
        legend = New List(Of LegendEntryDictionary)
        Dim nLegend As New SnapshotLegend(False)
        nLegend.ReadLegend(xmlFilename)
        For i = 0 To nLegend.colors.Count - 1
            ' Texts and colours are paired by index, so text needs at least as many items as
            ' colors.
            legend.Add(New LegendEntryDictionary(nLegend.text(i), ColourHelper.ColorToHexString(nLegend.colors(i))))
        Next
    End Sub

End Class
