' Holds one land parcel's identifiers, its areas and its boundary as latitude/longitude points. It
' also has helpers that format the areas to three decimals, build a map reference from sheet and
' parcel ids, and compute the boundary's bounding box. CalculateBoundaryExtents must run after
' boundary is filled; with an empty boundary the extent fields keep their previous values.
Option Strict On
Option Explicit On
Option Infer Off

Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports System.Linq

Public Class RPABoundary
    Public mapReference As String
    Public fieldArea As Single
    Public bbFieldName As String
    Public bbFieldArea As Single
    Public import As Boolean
    Public newField As Boolean = False
    Public boundary As New List(Of GMap.NET.PointLatLng)
    ''' <summary>
    ''' X values are longitudes and Y values are latitudes, as assigned in CalculateBoundaryExtents.
    ''' </summary>
    Public minX As Double
    Public minY As Double
    Public maxX As Double
    Public maxY As Double

    Public parcelCode As Integer
    Public parcelDescription As String


    Function getImport() As Object
        Return Nothing
    End Function

    Function getFieldArea() As String
        ' Rounds and then pads to three places, for example 2.34567 gives "2.346" and 2 gives
        ' "2.000".
        Return String.Format("{0:0.000}", Math.Round(fieldArea, 3))
    End Function
    Function getBBFieldArea() As String
        Return String.Format("{0:0.000}", Math.Round(bbFieldArea, 3))
    End Function
    Function getDesc() As String
        Return parcelDescription
    End Function

    ''' <summary>
    ''' For example, sheetId "AB12CD" and parcelId "3456" give County "AB", Township "12", Range
    ''' "CD", Section "34", Parcel "56", so the result is "AB1234CD56" with Section placed before
    ''' Range.
    ''' </summary>
    Public Function BuildMapReference(sheetId As String, parcelId As String) As String
        Dim County As String = Left(sheetId, 2)
        Dim Township As String = Mid(sheetId, 3, 2)
        Dim Range As String = Right(sheetId, 2)

        Dim Section As String = Left(parcelId, 2)
        Dim Parcel As String = Right(parcelId, 2)

        Return County & Township & Section & Range & Parcel
    End Function

    Public Sub CalculateBoundaryExtents()
        Dim IsFirstTime As Boolean = True
        For Each point As GMap.NET.PointLatLng In boundary
            ' The first point seeds all four bounds, so values left over from an earlier call
            ' cannot widen the box.
            If IsFirstTime Then
                minX = point.Lng
                minY = point.Lat
                maxX = point.Lng
                maxY = point.Lat
                IsFirstTime = False
            Else
                minX = Math.Min(point.Lng, minX)
                minY = Math.Min(point.Lat, minY)
                maxX = Math.Max(point.Lng, maxX)
                maxY = Math.Max(point.Lat, maxY)
            End If
        Next
    End Sub

End Class
