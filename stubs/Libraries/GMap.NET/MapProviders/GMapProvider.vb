' Stand-in for the GMap.NET map library: the tile providers a map can be set to. The stand-in
' map draws no tiles, so a provider is only a name the control keeps.
Namespace GMap.NET.MapProviders

    Public MustInherit Class GMapProvider
    End Class

    Public Class BingMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Instance As New BingMapProvider
    End Class

    Public Class BingHybridMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Instance As New BingHybridMapProvider
    End Class

    Public Class GoogleChinaSatelliteMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Instance As New GoogleChinaSatelliteMapProvider
    End Class

End Namespace
