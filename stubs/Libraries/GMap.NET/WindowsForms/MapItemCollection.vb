' Stand-in for the GMap.NET map library: the lists of overlays, markers and polygons, which
' tell their owner of each change so the map redraws.
Imports System.Collections.ObjectModel

Namespace GMap.NET.WindowsForms

    ''' <summary>
    ''' A list that calls back on every change: with the item added, or with Nothing when items
    ''' are removed.
    ''' </summary>
    Public Class MapItemCollection(Of T As Class)
        Inherits Collection(Of T)

        Private ReadOnly changed As Action(Of T)

        Friend Sub New(changed As Action(Of T))
            Me.changed = changed
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            changed(item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            changed(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            changed(Nothing)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            changed(Nothing)
        End Sub
    End Class

End Namespace
