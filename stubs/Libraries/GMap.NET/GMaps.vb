' Stand-in for the GMap.NET map library: the shared settings object. There are no map tiles
' here, so the access mode is only kept.
Namespace GMap.NET

    Public Enum AccessMode
        ServerOnly
        ServerAndCache
    End Enum

    Public Class GMaps
        Public Shared ReadOnly Instance As New GMaps

        ''' <summary>
        ''' Whether tiles would come from the server only or also from the cache.
        ''' </summary>
        Public Property Mode As AccessMode = AccessMode.ServerAndCache

        Public ReadOnly Property MemoryCache As New CacheProviders.MemoryCache

        Private Sub New()
        End Sub
    End Class

End Namespace
