''' <summary>
''' Holds one property's range. Both fields start at 0 until CalculateMinMax takes them from the
''' first record.
''' </summary>
Public Class CarbonMinMax
    ''' <summary>
    ''' Lowest value folded in by CalculateMinMax so far. It stays at 0 while no record has been
    ''' seen.
    ''' </summary>
    Public min As Single
    ''' <summary>
    ''' Highest value folded in so far. Once a record is seen, it is never below min, because both
    ''' come from the same values.
    ''' </summary>
    Public max As Single
End Class

''' <summary>
''' Keeps one range for each of ten column names. CalculateMinMax fills the ranges from
''' CarbonMapBuilder.CalculateCarbonValueByColumn, and GetMinMaxForColumn looks them up by the same
''' strings, so a name added in one place must be added in the other.
''' </summary>
Public Class CarbonMinMaxValues
    ''' <summary>
    ''' Each field gets its own instance at construction, so CalculateMinMax can assign min and max
    ''' directly without creating objects first.
    ''' </summary>
    Public BulkDensityKgPerLMinMax As CarbonMinMax = New CarbonMinMax
    Public SICPercentMinMax As CarbonMinMax = New CarbonMinMax
    Public TotalCarbonPercentMinMax As CarbonMinMax = New CarbonMinMax
    Public TotalNitrogenPercentMinMax As CarbonMinMax = New CarbonMinMax
    Public CNRatioMinMax As CarbonMinMax = New CarbonMinMax
    Public OrganicMatterPercentMinMax As CarbonMinMax = New CarbonMinMax
    Public SOCPercentMinMax As CarbonMinMax = New CarbonMinMax
    Public ActiveCarbonMgPerKgMinMax As CarbonMinMax = New CarbonMinMax
    Public ActiveCarbonPercentMinMax As CarbonMinMax = New CarbonMinMax
    Public OCSTPerHaMinMax As CarbonMinMax = New CarbonMinMax

    ' Set once CalculateMinMax has folded in a record; every record gives all ten ranges a value.
    Private recordSeen As Boolean = False

    ''' <summary>
    ''' Returns the stored CarbonMinMax object itself, so changes a caller makes to its min or max
    ''' change this instance's range.
    ''' </summary>
    Public Function GetMinMaxForColumn(ByVal columnName As String)
        Select Case columnName
            Case "BulkDensityKgPerL" : Return BulkDensityKgPerLMinMax
            Case "SICPercent" : Return SICPercentMinMax
            Case "TotalCarbonPercent" : Return TotalCarbonPercentMinMax
            Case "TotalNitrogenPercent" : Return TotalNitrogenPercentMinMax
            Case "CNRatio" : Return CNRatioMinMax
            Case "OrganicMatterPercent" : Return OrganicMatterPercentMinMax
            Case "SOCPercent" : Return SOCPercentMinMax
            Case "ActiveCarbonMgPerKg" : Return ActiveCarbonMgPerKgMinMax
            Case "ActiveCarbonPercent" : Return ActiveCarbonPercentMinMax
            Case "OCSTPerHa" : Return OCSTPerHaMinMax
            ' Any unmatched name gives the Integer 0 instead of a CarbonMinMax. The function
            ' declares no return type, so it returns Object, and callers must handle both kinds.
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Ranges carry over between calls because recordSeen is never cleared, so a second list widens
    ''' the existing ranges rather than replacing them. An empty list on the first call leaves every
    ''' range at 0 and 0.
    ''' </summary>
    Public Sub CalculateMinMax(ByVal carbonRecords As List(Of CarbonResult))
        ' Each record is read once, and all ten column values are computed from it in turn.
        For Each carbonReult In carbonRecords
            ' One variable is reused for every column. Each pair of If lines must read it before
            ' the next column's value overwrites it.
            Dim value As Single

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "BulkDensityKgPerL")
            ' The first record's value is taken outright, and later values are folded in with
            ' Math.Min or Math.Max. For example, values 2.1, 1.4 and 3.0 give min 1.4 and max 3.0.
            If Not recordSeen Then BulkDensityKgPerLMinMax.min = value Else BulkDensityKgPerLMinMax.min = Math.Min(BulkDensityKgPerLMinMax.min, value)
            If Not recordSeen Then BulkDensityKgPerLMinMax.max = value Else BulkDensityKgPerLMinMax.max = Math.Max(BulkDensityKgPerLMinMax.max, value)

            ' The same first-or-fold pattern repeats for every column. Each string here must match
            ' the Case label in GetMinMaxForColumn, or that range can't be looked up.
            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "SICPercent")
            If Not recordSeen Then SICPercentMinMax.min = value Else SICPercentMinMax.min = Math.Min(SICPercentMinMax.min, value)
            If Not recordSeen Then SICPercentMinMax.max = value Else SICPercentMinMax.max = Math.Max(SICPercentMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "TotalCarbonPercent")
            If Not recordSeen Then TotalCarbonPercentMinMax.min = value Else TotalCarbonPercentMinMax.min = Math.Min(TotalCarbonPercentMinMax.min, value)
            If Not recordSeen Then TotalCarbonPercentMinMax.max = value Else TotalCarbonPercentMinMax.max = Math.Max(TotalCarbonPercentMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "TotalNitrogenPercent")
            If Not recordSeen Then TotalNitrogenPercentMinMax.min = value Else TotalNitrogenPercentMinMax.min = Math.Min(TotalNitrogenPercentMinMax.min, value)
            If Not recordSeen Then TotalNitrogenPercentMinMax.max = value Else TotalNitrogenPercentMinMax.max = Math.Max(TotalNitrogenPercentMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "CNRatio")
            If Not recordSeen Then CNRatioMinMax.min = value Else CNRatioMinMax.min = Math.Min(CNRatioMinMax.min, value)
            If Not recordSeen Then CNRatioMinMax.max = value Else CNRatioMinMax.max = Math.Max(CNRatioMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "OrganicMatterPercent")
            If Not recordSeen Then OrganicMatterPercentMinMax.min = value Else OrganicMatterPercentMinMax.min = Math.Min(OrganicMatterPercentMinMax.min, value)
            If Not recordSeen Then OrganicMatterPercentMinMax.max = value Else OrganicMatterPercentMinMax.max = Math.Max(OrganicMatterPercentMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "SOCPercent")
            If Not recordSeen Then SOCPercentMinMax.min = value Else SOCPercentMinMax.min = Math.Min(SOCPercentMinMax.min, value)
            If Not recordSeen Then SOCPercentMinMax.max = value Else SOCPercentMinMax.max = Math.Max(SOCPercentMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "ActiveCarbonMgPerKg")
            If Not recordSeen Then ActiveCarbonMgPerKgMinMax.min = value Else ActiveCarbonMgPerKgMinMax.min = Math.Min(ActiveCarbonMgPerKgMinMax.min, value)
            If Not recordSeen Then ActiveCarbonMgPerKgMinMax.max = value Else ActiveCarbonMgPerKgMinMax.max = Math.Max(ActiveCarbonMgPerKgMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "ActiveCarbonPercent")
            If Not recordSeen Then ActiveCarbonPercentMinMax.min = value Else ActiveCarbonPercentMinMax.min = Math.Min(ActiveCarbonPercentMinMax.min, value)
            If Not recordSeen Then ActiveCarbonPercentMinMax.max = value Else ActiveCarbonPercentMinMax.max = Math.Max(ActiveCarbonPercentMinMax.max, value)

            value = CarbonMapBuilder.CalculateCarbonValueByColumn(carbonReult, "OCSTPerHa")
            If Not recordSeen Then OCSTPerHaMinMax.min = value Else OCSTPerHaMinMax.min = Math.Min(OCSTPerHaMinMax.min, value)
            If Not recordSeen Then OCSTPerHaMinMax.max = value Else OCSTPerHaMinMax.max = Math.Max(OCSTPerHaMinMax.max, value)
            ' This is set only after all ten columns, so the whole first record seeds every range.
            ' If it were set after the first column, SICPercent 2.5 on the first record would fold
            ' against the initial 0 and give min Math.Min(0, 2.5) = 0 instead of 2.5.
            recordSeen = True
        Next
    End Sub
End Class
