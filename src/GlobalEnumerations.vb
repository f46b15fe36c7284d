''' <summary>
''' The program's own enumerations. A module, so every file of the program names them without
''' an Imports, and they come before a library's namespace of the same name (GMap.NET.MapProviders).
''' </summary>
Public Module GlobalEnumerations

    ''' <summary>
    ''' Map background. RoadMap and Roadmap are the same name in VB.
    ''' </summary>
    Public Enum MapType
        Satellite
        RoadMap
    End Enum

    ''' <summary>
    ''' The provider that MapBase.MapProvider names.
    ''' </summary>
    Public Enum MapProviders
        Google
        Bing
    End Enum

    ''' <summary>
    ''' Satellite provider saved in Settings.MappingProvider: the index into the drop-down of
    ''' frmSettingsMappingOptions ("Google Maps", "Bing Maps").
    ''' </summary>
    Public Enum MappingProviders
        Google
        Bing
    End Enum

    ''' <summary>
    ''' What a click on the main map does to boundaries. None is the start value.
    ''' </summary>
    Public Enum NewBoundaryMode
        None
        Searching
        Mapping
        Editing
    End Enum

    ''' <summary>
    ''' The kind of sample plan being built on the map. None is the start value.
    ''' </summary>
    Public Enum NewPointMode
        None
        Editing
        RotatedGrid
        RotatedGridWithZoneMap
    End Enum

    ''' <summary>
    ''' What a click does to the points of the plan being edited. None is the start value.
    ''' </summary>
    Public Enum PointEditMode
        None
        Add
        Move
        Delete
        FirstRotatedPoint
        SecondRotatedPoint
    End Enum

    ''' <summary>
    ''' How as-applied data is coloured. MapHelper tests ColourMapBy = 0 for the rate, so
    ''' TARGET_ACTUAL_RATE must stay first.
    ''' </summary>
    Public Enum ColourMapMode
        TARGET_ACTUAL_RATE
        SWITCH_STATE
        LOW_SPEED
        MID_SPEED
        HIGH_SPEED
        BLUETOOTH_STATUS
        INJOB_STATUS
        RAVEN_RATEMODE
    End Enum

    ''' <summary>
    ''' How a colour range finds its bands; saved in colors.txt as its number.
    ''' </summary>
    Public Enum ColorRangeMethodType
        STATIC_RANGE
    End Enum

    ''' <summary>
    ''' Size of zone map points; saved in GeneralSettings.set as its number.
    ''' </summary>
    Public Enum ZonePointSizes
        LARGE
    End Enum

    ''' <summary>
    ''' How sample points are labelled; saved in GeneralSettings.set as its number.
    ''' </summary>
    Public Enum SampleLabelingTypes
        NUMERIC
    End Enum

    ''' <summary>
    ''' The server folder WebSync uploads job files into.
    ''' </summary>
    Public Enum ServerFolder
        Maps
        Processed
    End Enum

    ''' <summary>
    ''' What a CSV import holds. None is the start value of a template.
    ''' </summary>
    Public Enum CSVFileType
        None
        Boundary
        SamplePoints
        ECPointValues
        EMIPointValues
        PKPoints
        pHPoints
        YieldValues
    End Enum

    ''' <summary>
    ''' What a shape file import holds. ShapeImportSelectOptions stores its list index as this
    ''' value, so the order follows that list.
    ''' </summary>
    Public Enum ShapeFileType
        FieldBoundary
        MultiBoundary
        ZoneMap
        SamplePoints
        VariableRate
        ECPointValues
        EMIPointValues
    End Enum

    ''' <summary>
    ''' Build configurations; FTPAxService sends Release and Beta builds to the prod spool folder.
    ''' </summary>
    Public Enum CoreConfigurations
        Release
        Beta
    End Enum

End Module
