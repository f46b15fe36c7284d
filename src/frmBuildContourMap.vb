' When shown, the form reads the selected customer, farm and field from the store, asks
' frmMinMaxHistogram for depth ranges and filter values, and, if confirmed, copies the job's XML
' to the shared sample.xml and builds four contour maps in turn. Each Build call runs PWContour on
' sample.xml and boundary.xml in DataFolder. If the run succeeds, it writes the subtype into the
' output header, makes a snapshot and a legend, and uploads the result. Build names its output
' only by column, so both Shallow runs write output_Shallow.xml. This works only because each
' Build finishes its upload before the next run overwrites the file.
Imports Patchwork.Libraries.PWContour.Win32
Imports Patchwork.Libraries.PWXML.Win32

Public Class frmBuildContourMap
    Public SelectedJobGUID As String = ""
    Public dialog As New ModalHelper(Me) With {
        .anchorScope = frmMain
    }

    Public Sub UpdateStatusText(ByVal NewText As String)
        lblText.Text = NewText
        ' The whole job runs on the UI thread inside VisibleChanged, so this pump is what lets the
        ' new label text repaint between the long steps.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' SelectedJobGUID must name a job before the form is shown. The whole job runs here, each
    ''' time the form is shown, and the form then closes.
    ''' </summary>
    Private Sub frmBuildContourMap_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires when the form hides or closes, and without this exit the job
        ' would run again.
        If Not Visible Then Exit Sub
        Dim customerGuid = CustomerStore.GetState().selectedCustomer.Guid
        Dim farmGuid = CustomerStore.GetState().selectedFarm.Guid
        Dim fieldGuid = CustomerStore.GetState().selectedField.Guid

        Dim SelJIdx As Long
        Dim SelCIdx As Long
        Dim SelFIdx As Long
        Dim SelFdIdx As Long

        SelJIdx = CustomerData.FindJobIndexByGuid(SelectedJobGUID)
        SelCIdx = CustomerData.GetCustomerIndexFromGuid(customerGuid)
        SelFIdx = CustomerData.GetFarmIndexFromGuid(customerGuid, farmGuid)
        ' The field lookup needs both customer and farm indexes, so it must come after the two
        ' lines above. All four are held as Long and narrowed with CInt where used.
        SelFdIdx = CustomerData.GetFieldIndexByGuid(SelCIdx, SelFIdx, fieldGuid)

        ' The histogram dialog needs the job's file path before it is shown, and it then exposes
        ' MinZ/MaxZ and filter values as properties that the Build calls below read.
        frmMinMaxHistogram.XMLFilename = FileHelper.LocalStorage & CustomerData.Jobs(CInt(SelJIdx)).XMLFilename
        Dim result = frmMinMaxHistogram.ShowDialog()

        If result = System.Windows.Forms.DialogResult.OK Then
            UpdateStatusText("Building Contour Maps")
            BoundaryHelper.CheckForLocalBoundary(fieldGuid)

            'build xml file for polygon over map and selected field boundary
            CustomerData.BuildXmlFileForBoundary(CInt(SelCIdx), CInt(SelFIdx), CInt(SelFdIdx))
            ' sample.xml is the fixed InputFile that every Build call reads, so the job data is
            ' copied there once before all four runs.
            FileHelper.CopyFile(FileHelper.LocalStorage & CustomerData.Jobs(CInt(SelJIdx)).XMLFilename, FileHelper.DataFolder & "sample.xml")

            UpdateStatusText("Building Shallow Map")
            Build("Shallow", 5, True, frmMinMaxHistogram.MinZShallow, frmMinMaxHistogram.MaxZShallow, frmMinMaxHistogram.PolygonSizeFilter, frmMinMaxHistogram.PercentageFilter)
            UpdateStatusText("Building Shallow 3 Map")
            ' This second Shallow run uses the same output_Shallow.xml as the 5-colour run above,
            ' after that run has already been uploaded. Build tells them apart by sending the
            ' subtype "Shallow3".
            Build("Shallow", 3, True, frmMinMaxHistogram.MinZShallow, frmMinMaxHistogram.MaxZShallow, frmMinMaxHistogram.PolygonSizeFilter, frmMinMaxHistogram.PercentageFilter)
            UpdateStatusText("Building Deep Map")
            Build("Deep", 5, True, frmMinMaxHistogram.MinZDeep, frmMinMaxHistogram.MaxZDeep, frmMinMaxHistogram.PolygonSizeFilter, frmMinMaxHistogram.PercentageFilter)
            UpdateStatusText("Building Altitude Map")
            ' Altitude passes CustomFilter False, so Build never applies the 0, 0 Z limits and
            ' PWContour keeps its own range.
            Build("Altitude", 6, False, 0, 0, frmMinMaxHistogram.PolygonSizeFilter, frmMinMaxHistogram.PercentageFilter)
        End If

        ' Cleanup and disposal run whether or not OK was chosen. Disposing the default instance
        ' means the next access to frmMinMaxHistogram gets a fresh form.
        FileHelper.CleanUpTemporaryFiles()
        frmMinMaxHistogram.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Configures one PWContour run and does nothing more if GStatRun returns False. On success,
    ''' the order matters: the subtype is written first so that the snapshot, legend and uploaded
    ''' copy all come from the updated output file.
    ''' </summary>
    Private Sub Build(ByVal ColumnName As String, ByVal NumberOfColours As Short, ByVal CustomFilter As Boolean, ByVal MinZ As Double, ByVal MaxZ As Double, ByVal PolygonSizeFilter As Double, ByVal PercentageFilter As Double)

        Dim mypwcont = New PWContour

        mypwcont.BoundaryFile = FileHelper.DataFolder & "boundary.xml"
        mypwcont.InputFile = FileHelper.DataFolder & "sample.xml"
        ' PWContour takes the percentage as Single, so the Double is narrowed here.
        mypwcont.FilterPercentage = CSng(PercentageFilter)
        mypwcont.DataColumn = ColumnName
        mypwcont.ColourCount = NumberOfColours
        mypwcont.SizeFilter = PolygonSizeFilter
        mypwcont.Central3ColourPercentage = 0
        mypwcont.MostAgressiveFilter = False

        ' The name depends only on ColumnName, so runs with different colour counts for the same
        ' column overwrite each other.
        mypwcont.OutputFile = FileHelper.DataFolder & "output_" & ColumnName & ".xml"
        mypwcont.ColorRangeFileName = ""

        ' When CustomFilter is False, CustomZFilter, MinZ and MaxZ are left as PWContour sets
        ' them.
        If (CustomFilter = True) Then
            mypwcont.CustomZFilter = True
            mypwcont.MinZ = MinZ
            mypwcont.MaxZ = MaxZ
        End If

        Dim bret = mypwcont.GStatRun((FileHelper.DataFolder & "gstat\"))
        If bret Then
            Dim mymsg As String = ColumnName
            ' Only the 3-colour Shallow map gets a distinct subtype, "Shallow3". File names, the
            ' snapshot layer and legend choice still use ColumnName.
            If ColumnName = "Shallow" And NumberOfColours = 3 Then
                mymsg = "Shallow3"
            End If
            UpdateSubType(mypwcont.OutputFile, mymsg)

            Snapshot.CreateSnapshotFromPWXMLUsingMercator(mypwcont.OutputFile, "", 1000, 1000, False, ColumnName, Color.Red, "", Nothing)
            BuildLegend(mypwcont, ColumnName, NumberOfColours)
            UploadMap(ColumnName, mymsg)
        End If
    End Sub

    ''' <summary>
    ''' Picks the legend by column and colour count. Altitude uses the ranges PWContour computed,
    ''' while conductivity maps use fixed colour ramps. Any other combination, such as Shallow with
    ''' 4 colours, writes no legend.
    ''' </summary>
    Private Sub BuildLegend(ByVal mypwcont As PWContour, ByVal columnName As String, ByVal numColours As Short)
        ': numColour is 3 or 5
        If (columnName = "Altitude") Then
            BuildAltitudeLegend(mypwcont)
        End If

        If (columnName = "Deep") Then
            Build5ColourConductivityLegend(mypwcont)
        End If

        If (columnName = "Shallow") And (numColours = 5) Then
            Build5ColourConductivityLegend(mypwcont)
        End If

        If (columnName = "Shallow") And (numColours = 3) Then
            Build3ColourConductivityLegend(mypwcont)
        End If
    End Sub

    Private Sub BuildAltitudeLegend(ByVal mypwcont As PWContour)
        Dim mylegd = New SnapshotLegend(False)
        Dim i As Int64

        mylegd.colors.Clear()
        mylegd.text.Clear()

        ' Index 0 is skipped. With GetNumColours = 4, i runs 1 to 3, and the texts are "< r1", "r2
        ' - (r3 - 0.01)" and "> r3".
        For i = 1 To mypwcont.GetNumColours - 1
            ' GetColor's value is passed as a packed Int32 ARGB colour.
            mylegd.colors.Add(Color.FromArgb(CInt(mypwcont.GetColor(i))))
            If (i = 1) Then
                mylegd.text.Add("< " & Math.Round(mypwcont.GetRange(i), 2).ToString)
            End If
            If (i > 1) And (i < mypwcont.GetNumColours - 1) Then
                Dim num1 As Double
                Dim num2 As Double
                num1 = mypwcont.GetRange(i)
                num2 = mypwcont.GetRange(i + 1)
                ' Taking 0.01 off the upper bound keeps a band's label from ending where the next
                ' one starts. For example, r2 = 10.5 and r3 = 12.25 give "10.5 - 12.24".
                mylegd.text.Add(Math.Round(num1, 2).ToString & " - " & Math.Round(num2 - 0.01, 2).ToString)
            End If
            If (i = mypwcont.GetNumColours - 1) Then
                mylegd.text.Add("> " & Math.Round(mypwcont.GetRange(i), 2).ToString)
            End If
        Next
        mylegd.WriteLegendFile(mypwcont.OutputFile)
    End Sub

    ''' <summary>
    ''' The fixed ramp runs from dark brown (High) to yellow (Low) in roughly even steps. Only the
    ''' two ends are labelled, and the single-space entries keep the text list aligned with the
    ''' colours.
    ''' </summary>
    Private Sub Build5ColourConductivityLegend(ByVal mypwcont As PWContour)
        Dim mylegd As New SnapshotLegend(False)

        mylegd.colors.Clear()
        mylegd.text.Clear()
        mylegd.colors.Add(Color.FromArgb(60, 30, 0))
        mylegd.text.Add("High")
        mylegd.colors.Add(Color.FromArgb(109, 86, 0))
        mylegd.text.Add(" ")
        mylegd.colors.Add(Color.FromArgb(158, 142, 0))
        mylegd.text.Add(" ")
        mylegd.colors.Add(Color.FromArgb(207, 198, 0))
        mylegd.text.Add(" ")
        mylegd.colors.Add(Color.FromArgb(255, 255, 0))
        mylegd.text.Add("Low")
        mylegd.WriteLegendFile(mypwcont.OutputFile)
    End Sub

    ''' <summary>
    ''' Uses the first, middle and last colours of the 5-colour ramp, so 3- and 5-colour maps share
    ''' ends.
    ''' </summary>
    Private Sub Build3ColourConductivityLegend(ByVal mypwcont As PWContour)
        Dim mylegd = New SnapshotLegend(False)
        mylegd.colors.Clear()
        mylegd.text.Clear()
        mylegd.colors.Add(Color.FromArgb(60, 30, 0))
        mylegd.text.Add("High")
        mylegd.colors.Add(Color.FromArgb(158, 142, 0))
        mylegd.text.Add(" ")
        mylegd.colors.Add(Color.FromArgb(255, 255, 0))
        mylegd.text.Add("Low")
        mylegd.WriteLegendFile(mypwcont.OutputFile)
    End Sub

    ''' <summary>
    ''' Rewrites the file in place with the new header subtype. If loading fails, the file is left
    ''' untouched.
    ''' </summary>
    Private Sub UpdateSubType(ByVal filename As String, ByVal subType As String)
        Dim mywork = New PWXML

        Dim bRet = mywork.LoadXMLFile(filename)

        If bRet = True Then
            mywork.ReadWholeJob()
            mywork.PWXMLHeader.OpSubtypename = subType
            mywork.WriteXMLDataToDisk(filename, "Core", True, "WT3")
        End If
    End Sub

    Private Sub frmBuildContourMap_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    ''' <summary>
    ''' Rebuilds the same output path Build used, loads it only to get a new unique file name, and
    ''' copies the XML and its leg, ext, grd and png companions into LocalStorage under that name.
    ''' It then compresses the copy, registers the job, and uploads all six files. If loading fails
    ''' it returns an empty string and uploads nothing. Build ignores the return value.
    ''' </summary>
    Private Function UploadMap(ByVal ColumnName As String, ByVal subType As String) As String
        Dim customerGuid = CustomerStore.GetState().selectedCustomer.Guid
        Dim farmGuid = CustomerStore.GetState().selectedFarm.Guid
        Dim fieldGuid = CustomerStore.GetState().selectedField.Guid

        Dim outputFilename = "output_" & ColumnName & ".xml"
        Dim outputFilepath = FileHelper.DataFolder & outputFilename
        Dim mypwxml = New PWXML

        Dim mydataxmlfile As String = ""
        Dim mynewxmlfile As String = ""
        Dim bRet = mypwxml.LoadXMLFile(outputFilepath)

        If bRet Then
            mypwxml.ReadWholeJob()
            mynewxmlfile = mypwxml.CreateXMLFileNameOnly()
            mydataxmlfile = FileHelper.LocalStorage & mynewxmlfile

            FileHelper.CopyFile(outputFilepath, mydataxmlfile)
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(outputFilepath, "leg"), FileHelper.ReplaceFileExtention(mydataxmlfile, "leg"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(outputFilepath, "ext"), FileHelper.ReplaceFileExtention(mydataxmlfile, "ext"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(outputFilepath, "grd"), FileHelper.ReplaceFileExtention(mydataxmlfile, "grd"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(outputFilepath, "png"), FileHelper.ReplaceFileExtention(mydataxmlfile, "png"))
        Else
            Return mynewxmlfile
        End If

        Dim zip = New C1ZipUtil
        ' Compression must come before the upload, because the zip beside the copied XML is in the
        ' upload list.
        zip.CompressThisFile(mydataxmlfile)

        BBCoreWSHelper.AddJobToWT3DB(customerGuid, farmGuid, fieldGuid, mynewxmlfile, 0, 9, "Contour", subType)
        WebSync.UploadListOfFiles((New List(Of String) From {
                          mydataxmlfile,
                          FileHelper.ReplaceFileExtention(mydataxmlfile, "leg"),
                          FileHelper.ReplaceFileExtention(mydataxmlfile, "ext"),
                          FileHelper.ReplaceFileExtention(mydataxmlfile, "grd"),
                          FileHelper.ReplaceFileExtention(mydataxmlfile, "png"),
                          FileHelper.ReplaceFileExtention(mydataxmlfile, "zip")
                          }).ToArray(), ServerFolder.Processed, False)
        Return mynewxmlfile
    End Function
End Class
