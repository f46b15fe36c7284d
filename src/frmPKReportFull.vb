''' <summary>
''' The nutrient map report with the recommendation: after frmPKReportOnly's pages, a page for each
''' year processed with its crop, manure and the P, K and Mg VRT maps and totals, then the lime maps
''' of years 1 and 2.
''' </summary>
Public Class frmPKReportFull
    Public Crop1, Crop2, Crop3, Crop4 As String
    Public Yield1, Yield2, Yield3, Yield4 As Single
    Public Manure1, Manure2, Manure3, Manure4 As String
    ''' <summary>
    ''' Organic manure applied in each year (t/ha).
    ''' </summary>
    Public Rate1, Rate2, Rate3, Rate4 As Single
    Public PProduct, KProduct, MgProduct As String
    ''' <summary>
    ''' Product used over the field in each year (kg), as the VRT builders total it.
    ''' </summary>
    Public TotalProductPVRT1, TotalProductPVRT2, TotalProductPVRT3, TotalProductPVRT4 As Single
    Public TotalProductKVRT1, TotalProductKVRT2, TotalProductKVRT3, TotalProductKVRT4 As Single
    Public TotalProductMgVRT1, TotalProductMgVRT2, TotalProductMgVRT3, TotalProductMgVRT4 As Single
    Public TotalProductpHVRT1, TotalProductpHVRT2 As Single
    Public ProcessYear1, ProcessYear2, ProcessYear3, ProcessYear4 As Boolean
    Public PVRT1Filename, PVRT2Filename, PVRT3Filename, PVRT4Filename As String
    Public KVRT1Filename, KVRT2Filename, KVRT3Filename, KVRT4Filename As String
    Public MgVRT1Filename, MgVRT2Filename, MgVRT3Filename, MgVRT4Filename As String
    Public pHVRT1Filename, pHVRT2Filename As String

    Protected Overrides Sub AddPages(pages As List(Of Action(Of Graphics)))
        MyBase.AddPages(pages)
        Dim processYears As Boolean() = {ProcessYear1, ProcessYear2, ProcessYear3, ProcessYear4}
        For yearNumber As Integer = 1 To 4
            Dim thisYear As Integer = yearNumber
            If processYears(yearNumber - 1) Then pages.Add(Sub(g) DrawYearPage(g, thisYear))
        Next
        pages.Add(AddressOf DrawLimePage)
    End Sub

    Private Sub DrawYearPage(g As Graphics, year As Integer)
        Dim i As Integer = year - 1
        DrawHeader(g, "Year " & year & " Recommendation")
        g.DrawRectangle(Pens.Black, 30, 110, pagewidth - 40, 70)
        DrawDetails(g, {"Field:", "Crop:", "Yield (t/ha):", "Sample Date:", "Organic Manure:", "Rate (t/ha):"},
                    {FieldName, {Crop1, Crop2, Crop3, Crop4}(i), {Yield1, Yield2, Yield3, Yield4}(i).ToString, SamplePlanDate,
                     {Manure1, Manure2, Manure3, Manure4}(i), {Rate1, Rate2, Rate3, Rate4}(i).ToString}, 120, 3)

        Dim boxwidth As Single = (pagewidth - 50) / 2
        Dim boxheight As Single = 320
        DrawMapBox(g, "P: " & PProduct & " " & Math.Round({TotalProductPVRT1, TotalProductPVRT2, TotalProductPVRT3, TotalProductPVRT4}(i)) & " kg",
                   {PVRT1Filename, PVRT2Filename, PVRT3Filename, PVRT4Filename}(i), 30, 200, boxwidth, boxheight)
        DrawMapBox(g, "K: " & KProduct & " " & Math.Round({TotalProductKVRT1, TotalProductKVRT2, TotalProductKVRT3, TotalProductKVRT4}(i)) & " kg",
                   {KVRT1Filename, KVRT2Filename, KVRT3Filename, KVRT4Filename}(i), 40 + boxwidth, 200, boxwidth, boxheight)
        DrawMapBox(g, "Mg: " & MgProduct & " " & Math.Round({TotalProductMgVRT1, TotalProductMgVRT2, TotalProductMgVRT3, TotalProductMgVRT4}(i)) & " kg",
                   {MgVRT1Filename, MgVRT2Filename, MgVRT3Filename, MgVRT4Filename}(i), 30, 210 + boxheight, boxwidth, boxheight)
    End Sub

    ''' <summary>
    ''' Lime totals are in kg, shown in tonnes as frmSingleReport shows them.
    ''' </summary>
    Private Sub DrawLimePage(g As Graphics)
        DrawHeader(g, "Lime Recommendation")
        Dim boxwidth As Single = (pagewidth - 50) / 2
        DrawMapBox(g, "Lime Year 1: " & Math.Round(TotalProductpHVRT1 / 1000, 4) & " T", pHVRT1Filename, 30, 120, boxwidth, 320)
        DrawMapBox(g, "Lime Year 2: " & Math.Round(TotalProductpHVRT2 / 1000, 4) & " T", pHVRT2Filename, 40 + boxwidth, 120, boxwidth, 320)
    End Sub

End Class
