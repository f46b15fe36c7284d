' Stand-in for the Boxed.Mapping library (object-to-object mapping), which no registry serves here.
' Only what the program calls: the mapper interface and the Map and MapList extensions.
Namespace Boxed.Mapping

    ''' <summary>
    ''' Copies the values of a source object onto an existing destination object.
    ''' </summary>
    Public Interface IMapper(Of TSource, TDestination)
        Sub Map(source As TSource, destination As TDestination)
    End Interface

End Namespace
