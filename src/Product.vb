' A product with raw service enums for status, type and unit, plus nutrient percentages, filled by
' ProductMapper.
Imports BlackBoxCore.RecordingWS
Public Class Product
    Public id As Long
    Public status As BlackBoxCore.RecordingWS.ProductStatusTypes
    Public name As String
    Public productType As BlackBoxCore.RecordingWS.ProductTypes
    Public unit As BlackBoxCore.RecordingWS.ProductUnits
    Public code As String
    Public manufacturer As String
    Public nitrogenPercent As Double
    Public phosphorusPercent As Double
    Public potassiumPercent As Double
    Public magnesiumPercent As Double
    Public limePercent As Double
    Public sulphurPercent As Double
    ''' <summary>
    ''' These hold the display text of the status, unit and type enums, or "" when a value is
    ''' unlisted.
    ''' </summary>
    Public statusReadable As String
    Public unitReadable As String
    Public productTypeReadable As String
End Class
