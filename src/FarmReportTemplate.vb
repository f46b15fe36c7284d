''' <summary>
''' Holds the options for one farm report as public fields, with no behaviour of its own: the
''' template name, the front and back page filenames, and flags choosing which sections, nutrients,
''' products and years to include. It also keeps a map style number and flags for what the maps
''' display.
''' </summary>
Public Class FarmReportTemplate
    Public TemplateName As String
    Public FrontPageFilename As String
    Public BackPageFilename As String

    Public SectionCoverPage As Boolean
    Public SectionFarmMap As Boolean
    Public SectionFarmNutrientMaps As Boolean
    Public SectionSampleResultsTable As Boolean
    Public SectionDetailedNutrientMaps As Boolean
    Public SectionApplicationMaps As Boolean
    Public SectionFarmNutrientAndApplicationCombined As Boolean

    Public NutrientP As Boolean
    Public NutrientK As Boolean
    Public NutrientMg As Boolean
    Public NutrientpH As Boolean

    Public ProductP As Boolean
    Public ProductK As Boolean
    Public ProductMg As Boolean
    Public ProductLime As Boolean

    Public MapStyle As Short
    Public DisplayFieldNamesOnMaps As Boolean
    Public DisplayPPMOnMaps As Boolean
    Public DisplayIndexOnMaps As Boolean
    Public DisplayApplicationRates As Boolean

    Public Year1 As Boolean
    Public Year2 As Boolean
    Public Year3 As Boolean
    Public Year4 As Boolean

End Class
