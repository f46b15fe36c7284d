' Stand-in for the maker's Patchwork.Libraries.PWXML.Win32 job-file library: the records of a job
' file. Written from the program's callers. Element types are structures because the program grows
' PWXMLPoints itself (ReDim Preserve, then sets the new element's fields).
Imports System.Xml.Serialization

Namespace Patchwork.Libraries.PWXML.Win32

    ''' <summary>
    ''' The job's identity and extents. X is longitude and Y latitude.
    ''' </summary>
    Public Class PWXMLHeaderType
        Public CustomerId As String
        ''' <summary>A property, as callers write CustomerName() = ...</summary>
        Public Property CustomerName As String
        Public FarmId As String
        Public Property FarmName As String
        Public FieldId As String
        Public FieldName As String
        Public PartFieldId As String
        Public PartFieldName As String
        Public JobId As String
        Public OperatorId As Integer
        Public OperatorName As String
        Public VehicleId As String
        Public VehicleName As String
        Public ImplementId As Integer
        Public ImplementName As String
        Public ImplementWidth As Double
        ''' <summary>0 Boundary, 3 PointJob, 4 Feature, 6 Zone map, 7 VRT, 8 PointValues, 9 Contour, 15 and up as-applied.</summary>
        Public OptypeId As Integer
        Public OpTypeName As String
        Public OpSubtypeId As Integer
        Public OpSubtypename As String
        Public OpTypeTiedToForm As Integer
        ''' <summary>"Spot" or continuous, for features.</summary>
        Public FeatureType As String
        Public StartOfJob As String
        Public EndOfJob As String
        Public Units As Integer
        Public Country As Integer
        Public JobSizeHa As Double
        Public JobLengthM As Double
        Public MinX As Double
        Public MinY As Double
        Public MaxX As Double
        Public MaxY As Double
    End Class

    ''' <summary>
    ''' A boundary vertex, sample point or logged position. GridX and GridY are UTM metres.
    ''' </summary>
    Public Structure PWXMLPointType
        Public Latitude As Double
        Public Longitude As Double
        Public Altitude As Double
        Public GridX As Double
        Public GridY As Double
        Public Text As String
        Public Completed As String
        Public TimeStamp As String
        Public Speed As Double
        Public TargetRate As Double
        Public ActualRate As Double
        Public SwitchStatus As Byte
        ''' <summary>Set for every point added through AddPointToJob.</summary>
        Public Use As Boolean
    End Structure

    ''' <summary>
    ''' A vertex of a zone, VRT or contour polygon, or the position of a point value.
    ''' </summary>
    Public Structure PWXMLPolyPointType
        Public Latitude As Double
        Public Longitude As Double
        Public GridX As Double
        Public GridY As Double
    End Structure

    ''' <summary>
    ''' A zone of a zone map. Island is the text "True" or "False".
    ''' </summary>
    Public Structure PWXMLPolyLineType
        Public Island As String
        Public NumPoints As Integer
        Public Points() As PWXMLPolyPointType
    End Structure

    ''' <summary>
    ''' A polygon of a variable-rate map. Rates(0) is the rate; PolygonSize is in hectares.
    ''' Colour is "RRGGBB".
    ''' </summary>
    Public Structure PWXMLPolyVRTPoly
        Public PointsCount As Integer
        Public Points() As PWXMLPolyPointType
        Public Rates() As Double
        Public Colour As String
        Public PolygonSize As Double
    End Structure

    ''' <summary>
    ''' A polygon of a contour map, with one value per contour map column. Colour is "RRGGBB".
    ''' </summary>
    Public Structure PWXMLContourMapPolygonType
        Public PointCount As Integer
        Public Points() As PWXMLPolyPointType
        Public Values() As Double
        Public Colour As String
    End Structure

    Public Class PWXMLContourMapType
        Public PolygonCount As Integer
        Public Polygons() As PWXMLContourMapPolygonType = {}
        Public ValueCount As Integer
        Public ValueNames() As String = {}
    End Class

    ''' <summary>
    ''' One position with a value for each named column of the point-values job.
    ''' </summary>
    Public Structure PWXMLPointValueType
        Public Point As PWXMLPolyPointType
        Public Values() As Double
    End Structure

    Public Class PWXMLPointValuesType
        Public PointValuesCount As Integer
        Public PointValues() As PWXMLPointValueType = {}
        Public ValueNames() As String = {}
    End Class

    ''' <summary>
    ''' A value carried through from the device; the first one is the boundary fill colour as hex ARGB.
    ''' </summary>
    Public Structure PWXMLPassthroughTagType
        Public PassThroughValue As String
    End Structure

    Public Structure PWXMLNoteType
        Public Name As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' The file's form on disk: every record of a job, each array cut to its count.
    ''' </summary>
    <XmlRoot("PWXML")>
    Public Class PWXMLDocument
        <XmlAttribute> Public Creator As String
        <XmlAttribute> Public Target As String
        Public Header As PWXMLHeaderType
        Public Points() As PWXMLPointType
        Public Zones() As PWXMLPolyLineType
        Public VRTRateColumnNames() As String
        Public VRTPolygons() As PWXMLPolyVRTPoly
        Public ContourMap As PWXMLContourMapType
        Public PointValues As PWXMLPointValuesType
        Public PassthroughTags() As PWXMLPassthroughTagType
        Public NotesAndResults() As PWXMLNoteType
    End Class

End Namespace
