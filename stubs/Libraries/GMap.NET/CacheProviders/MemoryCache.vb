' Stand-in for the GMap.NET map library: the in-memory tile cache. The stand-in map draws no
' tiles, so the cache holds nothing.
Namespace GMap.NET.CacheProviders

    Public Class MemoryCache
        ''' <summary>
        ''' Drops the cached tiles (there are none).
        ''' </summary>
        Public Sub Clear()
        End Sub
    End Class

End Namespace
