' Stand-in for the Boxed.Mapping library: the extensions that make new destination objects.
Imports System.Runtime.CompilerServices

Namespace Boxed.Mapping

    Public Module MapperExtensions

        ''' <summary>
        ''' Makes a new destination and maps the source onto it. Nothing maps to Nothing.
        ''' </summary>
        <Extension>
        Public Function Map(Of TSource, TDestination As New)(mapper As IMapper(Of TSource, TDestination), source As TSource) As TDestination
            If source Is Nothing Then Return Nothing
            Dim destination As New TDestination()
            mapper.Map(source, destination)
            Return destination
        End Function

        ''' <summary>
        ''' Maps every item of the source, keeping its order. Nothing gives an empty list.
        ''' </summary>
        <Extension>
        Public Function MapList(Of TSource, TDestination As New)(mapper As IMapper(Of TSource, TDestination), source As IEnumerable(Of TSource)) As List(Of TDestination)
            Dim list As New List(Of TDestination)
            If source Is Nothing Then Return list
            For Each item In source
                list.Add(mapper.Map(item))
            Next
            Return list
        End Function

    End Module

End Namespace
