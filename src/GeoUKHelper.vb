Imports GeoUK.Coordinates
Imports GeoUK.Ellipsoids
Imports GeoUK.Extensions
Imports GeoUK.Projections

Public Class GeoUKHelper
    ''' <summary>
    ''' Accepts "SU 123 456" or "SU123456". A malformed string throws FormatException, and a bad
    ''' first letter or unequal digit groups throw InvalidExpressionException.
    ''' </summary>
    Private Shared Function ConvertMapRefToEastingNorthing(mapReference As String) As EastingNorthing
        mapReference = mapReference.Trim()
        Dim re As New System.Text.RegularExpressions.Regex("^[A-Z]{2}\s*[0-9]+\s*[0-9]+$")
        If Not re.IsMatch(mapReference) Then
            Throw New FormatException("invalid grid reference: " & mapReference)
        End If
        Dim l1 As Char = mapReference.Substring(0, 1).ToUpper
        Dim l2 As Char = mapReference.Substring(1, 1).ToUpper
        ' Letters are indexed from A = 0. Letters after H move down one, because the grid letters
        ' skip I.
        Dim numL1 = Asc(l1) - Asc("A")
        Dim numL2 = Asc(l2) - Asc("A")
        If numL1 > 7 Then numL1 = numL1 - 1
        If numL2 > 7 Then numL2 = numL2 - 1
        ' The first letter's index must be 7 to 18 after the shift.
        If numL1 < 7 Or numL1 > 18 Then
            Throw New InvalidExpressionException("invalid grid reference: " & mapReference)
        End If
        ' For "SU", S = 17 and U = 19, so easting100km = ((17 - 2) Mod 5) * 5 + (19 Mod 5) = 4 and
        ' northing100km = 19 - 15 - 3 = 1.
        Dim easting100km As Integer = ((numL1 - 2) Mod 5) * 5 + (numL2 Mod 5)
        Dim northing100km As Double = 19 - (Math.Floor(numL1 / 5) * 5) - (Math.Floor(numL2 / 5))
        ' The digits are split on a single space into an easting group and a northing group.
        Dim refs() As String = mapReference.Substring(2).Trim().Split(" "c)
        If refs.Length = 1 Then
            ' Unspaced digits are cut in half. An odd count gives unequal halves, and the length
            ' check below throws.
            refs = {refs(0).Substring(0, CInt(refs(0).Length / 2)), refs(0).Substring(CInt(refs(0).Length / 2))}
        End If
        Dim eastingRef As String = refs(0)
        Dim northingRef As String = refs(1)
        If eastingRef.Length <> northingRef.Length Then
            Throw New InvalidExpressionException("invalid grid reference: " & mapReference)
        End If
        ' Padding to 5 digits gives metres within the 100 km square, so "123" becomes "12300".
        eastingRef = eastingRef.PadRight(5, "0"c)
        northingRef = northingRef.PadRight(5, "0"c)

        ' The square index is joined to the offset as text. "SU 123 456" gives easting 412300 and
        ' northing 145600.
        Dim eastingOriginPoint% = Integer.Parse(easting100km.ToString() & eastingRef.ToString)
        Dim northingOriginPoint% = Integer.Parse(northing100km.ToString() & northingRef.ToString)
        Dim point As New EastingNorthing(eastingOriginPoint, northingOriginPoint)
        Return point
    End Function

    ''' <summary>
    ''' Converts a Latitude / Longitude to an Ordinance Survey map reference
    ''' </summary>
    ''' <param name="point"> The point to convert </param>
    ''' <param name="numberOfDigits"> The number of digits to take from the Eastings and Northings Values </param>
    ''' <returns> Returns the Ordinance Survey point as a string </returns>
    Public Shared Function ConvertToOSMapReferenceLong(point As LatitudeLongitude, numberOfDigits As Integer) As String
        ' Only 3 to 5 digits per axis are allowed.
        If numberOfDigits < 3 Or numberOfDigits > 5 Then
            Throw New ConstraintException("invalid number of digits")
        End If
        ' The WGS84 point is moved to OSGB36 and then projected onto the British National Grid.
        Dim cartesianPoint As Cartesian = GeoUK.Transform.Etrs89ToOsgb36(GeoUK.Convert.ToCartesian(New Wgs84(), point))
        Dim eastingNorthingPoint As EastingNorthing = GeoUK.Convert.ToEastingNorthing(New Airy1830(), New BritishNationalGrid(), cartesianPoint)
        Dim mapRef As String = New Osgb36(eastingNorthingPoint).MapReference
        ' Mod 100000 drops the 100 km square that the letters already give, and the remaining
        ' offset is padded to five digits. For example, 412345 with 3 digits gives "123".
        Return (mapRef.Substring(0, 2) & " " & CInt(Math.Floor(eastingNorthingPoint.Easting) Mod 100000).ToString("00000").Substring(0, numberOfDigits) & " " & CInt(Math.Floor(eastingNorthingPoint.Northing) Mod 100000).ToString("00000").Substring(0, numberOfDigits))

    End Function

    ''' <summary>
    ''' Converts a Easting / Northing to an Ordinance Survey map reference
    ''' </summary>
    ''' <param name="point"> The point to convert</param>
    ''' <param name="numberOfDigits"> The number of digits to take from the Eastings and Northings Values </param>
    ''' <returns> Returns the Ordinance Survey point as a string </returns>
    Public Shared Function ConvertToOSMapReference(point As EastingNorthing, numberOfDigits As Integer) As String
        If numberOfDigits < 3 Or numberOfDigits > 5 Then
            Throw New ConstraintException("invalid number of digits")
        End If
        Dim mapRef As String = New Osgb36(point).MapReference
        Return (mapRef.Substring(0, 2) & " " & CInt(Math.Floor(point.Easting) Mod 100000).ToString("00000").Substring(0, numberOfDigits) & " " & CInt(Math.Floor(point.Northing) Mod 100000).ToString("00000").Substring(0, numberOfDigits))
    End Function

    ''' <summary>
    ''' Converts an Ordinance Survey map reference to Latitude / Longitude.
    ''' </summary>
    ''' <param name="mapReference"> The map reference to convert</param>
    ''' <returns> Returns the Latitude / Longitude point as a LatitudeLongitude value</returns>
    Public Shared Function ConvertToLatLong(mapReference As String) As LatitudeLongitude
        Dim eastingNorthing As EastingNorthing = ConvertMapRefToEastingNorthing(mapReference)
        ' This is the reverse path: grid to OSGB36 Cartesian, then to ETRS89, then read on WGS84.
        Dim cartPoint As Cartesian = GeoUK.Transform.Osgb36ToEtrs89(GeoUK.Convert.ToCartesian(New Airy1830(), New BritishNationalGrid(), New EastingNorthing(eastingNorthing.Easting, eastingNorthing.Northing)))
        Dim latLngPoint As LatitudeLongitude = GeoUK.Convert.ToLatitudeLongitude(New Wgs84(), cartPoint)
        Return latLngPoint
    End Function


    ''' <summary>
    ''' Same conversion as ConvertToLatLong, returned as a GMap point.
    ''' </summary>
    Public Shared Function ConvertToLatLongForGMap(mapReference As String) As GMap.NET.PointLatLng
        Dim eastingNorthing As EastingNorthing = ConvertMapRefToEastingNorthing(mapReference)
        Dim cartPoint As Cartesian = GeoUK.Transform.Osgb36ToEtrs89(GeoUK.Convert.ToCartesian(New Airy1830(), New BritishNationalGrid(), New EastingNorthing(eastingNorthing.Easting, eastingNorthing.Northing)))
        Dim latLngPoint As LatitudeLongitude = GeoUK.Convert.ToLatitudeLongitude(New Wgs84(), cartPoint)
        Return New GMap.NET.PointLatLng(latLngPoint.Latitude, latLngPoint.Longitude)
    End Function
    ''' <summary>
    ''' Returns the Easting and Northing values
    ''' </summary>
    ''' <param name="mapReference"> the Ordinance Survey points to convert </param>
    Public Shared Function ConvertToEastingAndNorthing(mapReference As String) As EastingNorthing
        Dim eastingNorthing As EastingNorthing = ConvertMapRefToEastingNorthing(mapReference)
        Return eastingNorthing
    End Function
End Class
