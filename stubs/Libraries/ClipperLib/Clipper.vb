' Stand-in for ClipperLib (the version 6 polygon clipping API), which no registry serves here.
' Only what the program calls, handed on to Clipper2 (Clipper2Lib), which does the clipping.
Imports Clipper2Lib

Namespace ClipperLib

    ''' <summary>
    ''' A vertex in integer coordinates; the Double constructor drops the fraction.
    ''' </summary>
    Public Structure IntPoint
        Public X As Long
        Public Y As Long

        Public Sub New(x As Long, y As Long)
            Me.X = x
            Me.Y = y
        End Sub

        Public Sub New(x As Double, y As Double)
            Me.X = CLng(Math.Truncate(x))
            Me.Y = CLng(Math.Truncate(y))
        End Sub
    End Structure

    Public Enum PolyType
        ptSubject
        ptClip
    End Enum

    Public Enum ClipType
        ctIntersection = Clipper2Lib.ClipType.Intersection
        ctUnion = Clipper2Lib.ClipType.Union
    End Enum

    Public Enum PolyFillType
        pftEvenOdd = FillRule.EvenOdd
        pftNonZero = FillRule.NonZero
    End Enum

    Public Class Clipper
        Private ReadOnly subjects As New Paths64
        Private ReadOnly clips As New Paths64

        ''' <summary>
        ''' Every caller adds closed polygons, so closed is taken as True.
        ''' </summary>
        Public Function AddPaths(paths As List(Of List(Of IntPoint)), polyType As PolyType, closed As Boolean) As Boolean
            Dim target = If(polyType = PolyType.ptSubject, subjects, clips)
            For Each path In paths
                target.Add(ToPath64(path))
            Next
            Return True
        End Function

        ''' <summary>
        ''' Replaces the solution with the result; Clipper2 takes one fill rule, the subject's.
        ''' </summary>
        Public Function Execute(clipType As ClipType, solution As List(Of List(Of IntPoint)), subjFillType As PolyFillType, clipFillType As PolyFillType) As Boolean
            Dim clipper As New Clipper64
            clipper.AddSubject(subjects)
            clipper.AddClip(clips)
            Dim result As New Paths64
            Dim done = clipper.Execute(CType(clipType, Clipper2Lib.ClipType), CType(subjFillType, FillRule), result)
            solution.Clear()
            solution.AddRange(FromPaths64(result))
            Return done
        End Function

        ''' <summary>
        ''' Splits a self-intersecting polygon into simple ones.
        ''' </summary>
        Public Shared Function SimplifyPolygon(poly As List(Of IntPoint), fillType As PolyFillType) As List(Of List(Of IntPoint))
            Return FromPaths64(Clipper2Lib.Clipper.Union(New Paths64 From {ToPath64(poly)}, CType(fillType, FillRule)))
        End Function

        ''' <summary>
        ''' Signed area: positive for the orientation of outer polygons in a solution.
        ''' </summary>
        Public Shared Function Area(poly As List(Of IntPoint)) As Double
            Return Clipper2Lib.Clipper.Area(ToPath64(poly))
        End Function

        Private Shared Function ToPath64(path As List(Of IntPoint)) As Path64
            Return New Path64(path.Select(Function(p) New Point64(p.X, p.Y)))
        End Function

        Private Shared Function FromPaths64(paths As Paths64) As List(Of List(Of IntPoint))
            Return paths.Select(Function(path) path.Select(Function(p) New IntPoint(p.X, p.Y)).ToList()).ToList()
        End Function
    End Class

End Namespace
