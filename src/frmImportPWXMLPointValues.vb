' Previews a PWXML point file on a map and uploads it. On load, labels are filled from the header
' of thisxml and from ImportHelper.SelectedFilename, and the panel is asked to repaint. The paint
' handler centres a grid on the header's bounding box, zooms to that box and draws every point.
' The upload button sends the file named by XMLFilename, processes the inbox and closes the form.
' The form never assigns thisxml or XMLFilename, so their contents come from whoever shows it.
Imports Patchwork.Libraries.PWXML.Win32
Imports System.IO
Public Class frmImportPWXMLPointValues

    Public XMLFilename As String
    Public thisxml As New PWXML
    Public dialog As New ModalHelper(Me) With {.anchorScope = My.Forms.frmMain}

    Private Sub frmImportPWXMLPointValues_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        lblFilename.Text = ImportHelper.SelectedFilename
        lblCustomerName.Text = thisxml.PWXMLHeader.CustomerName
        lblFarmName.Text = thisxml.PWXMLHeader.FarmName
        lblFieldName.Text = thisxml.PWXMLHeader.FieldName
        DrawMap()
        dialog.UpdateSizeAndPosition()

    End Sub

    Private Sub DrawMap()

        ' Only queues a repaint; all drawing happens in pnlMap_Paint, which runs again on each
        ' repaint.
        pnlMap.Invalidate()

    End Sub

    Private Sub pnlMap_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlMap.Paint

        e.Graphics.Clear(Color.White)

        Dim utils As New ImportMapUtils
        utils.ScreenHeight = pnlMap.Height
        utils.ScreenWidth = pnlMap.Width

        'Point to center
        Dim gpsCenterx As Double = thisxml.PWXMLHeader.MinX + ((thisxml.PWXMLHeader.MaxX - thisxml.PWXMLHeader.MinX) / 2)
        ' Midpoint of the bounding box; for example MinY 10 and MaxY 14 give 10 + 4/2 = 12.
        Dim gpsCentery As Double = thisxml.PWXMLHeader.MinY + ((thisxml.PWXMLHeader.MaxY - thisxml.PWXMLHeader.MinY) / 2)
        utils.BuildGridWithCenterPos(gpsCenterx, gpsCentery)

        'Convert GPS to map extents
        Dim screenx, screeny As Integer
        Dim mapx, mapy As Double
        Dim minx, miny As Double
        ' The box corners are converted with the grid already centred, so ZoomToExtents gets them
        ' in map coordinates.
        utils.ConvertGPSToMap(thisxml.PWXMLHeader.MinX, thisxml.PWXMLHeader.MinY, minx, miny)
        Dim maxx, maxy As Double
        utils.ConvertGPSToMap(thisxml.PWXMLHeader.MaxX, thisxml.PWXMLHeader.MaxY, maxx, maxy)
        utils.ZoomToExtents(minx, miny, maxx, maxy)

        ' With zero points the loop body never runs and only the white background is drawn.
        For count As Long = 0 To thisxml.PWXMLPointValues.PointValuesCount - 1

            'Draw points
            utils.ConvertGPSToMap(thisxml.PWXMLPointValues.PointValues(CInt(count)).Point.Longitude, thisxml.PWXMLPointValues.PointValues(CInt(count)).Point.Latitude, mapx, mapy)
            utils.ConvertMapToScreen(mapx, mapy, screenx, screeny)
            ' The 3-pixel offset centres the 6 by 6 square on the point's screen position.
            e.Graphics.FillRectangle(Brushes.Blue, screenx - 3, screeny - 3, 6, 6)

        Next

    End Sub

    Private Sub btnConvertAndUpload_Click(sender As System.Object, e As System.EventArgs) Handles btnConvertAndUpload.Click

        Dim localfilename As String = ""

        ' Only the name and extension are kept as the upload's target name; the full path is still
        ' read for the upload.
        localfilename = Path.GetFileName(XMLFilename)

        BBCoreWSHelper.UploadFileToInbox(XMLFilename, localfilename)
        BBCoreWSHelper.ProcessInbox(True)

        MsgBox("Import complete. The file has been uploaded to your inbox in WebTrack 3")

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

End Class
