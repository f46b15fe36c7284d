''' <summary>
''' Holds one record of identifying strings and Single measurement fields, and exposes FieldName and
''' Guid again through two read-only properties.
''' </summary>
Public Class CarbonResult
    Public Guid As String
    Public FieldName As String
    Public FieldSize As Single
    Public FieldBoundaryFilename As String
    Public ResultDepth As Single
    Public BulkDensityKgPerL As Single
    Public SICPercent As Single
    Public TotalCarbonPercent As Single
    Public TotalNitrogenPercent As Single
    Public CNRatio As Single
    Public OrganicMatterPercent As Single
    Public SOCPercent As Single
    Public ActiveCarbonMgPerKg As Single
    Public ActiveCarbonPercent As Single
    Public OCSTPerHa As Single

    ''' <summary>
    ''' Returns FieldName as it is, so it is Nothing until FieldName is assigned.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Return FieldName
        End Get
    End Property

    ''' <summary>
    ''' Reads Guid each time, so assigning Guid changes Value.
    ''' </summary>
    Public ReadOnly Property Value As String
        Get
            Return Guid
        End Get
    End Property
End Class
