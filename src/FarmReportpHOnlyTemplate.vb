''' <summary>
''' Settings for one pH-only farm report: its front and back pages, sections, map display options
''' and lime years.
''' </summary>
Public Class FarmReportpHOnlyTemplate
    Public FrontPageFilename As String
    Public BackPageFilename As String

    Public SectionCoverPage As Boolean
    Public SectionFarmMap As Boolean
    Public SectionFarmpHMaps As Boolean
    Public SectionDetailedpHMaps As Boolean
    Public SectionLimeMaps As Boolean
    Public SectionSummaryPage As Boolean

    Public NutrientpH As Boolean
    Public ProductLime As Boolean

    ''' <summary>
    ''' A numeric map style code (MapType) rather than a flag.
    ''' </summary>
    Public MapStyle As Short
    Public DisplayFieldNamesOnMaps As Boolean
    Public DisplaypHOnMaps As Boolean

    Public Year1 As Boolean
    Public Year2 As Boolean
End Class
