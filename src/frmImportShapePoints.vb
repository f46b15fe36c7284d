''' <summary>
''' Previews the points of the shape file in ImportHelper.ShapeObject and imports each point as a
''' sample point of a point job for the field selected in the tree.
''' </summary>
Public Class frmImportShapePoints

    Public dialog As New ModalHelper(Me) With {.anchorScope = MapHelper.MainMap}

    ''' <summary>
    ''' ImportHelper.ShapeObject and SelectedFilename must already be set when the form opens.
    ''' </summary>
    Private Sub frmImportShapePoints_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim state = CustomerStore.GetState()
        lblFilename.Text = ImportHelper.SelectedFilename
        lblCustomerName.Text = state.selectedCustomer?.CompanyName
        lblFarmName.Text = state.selectedFarm?.Name
        lblFieldName.Text = state.selectedField?.Name
        pnlMap.Invalidate()
        dialog.UpdateSizeAndPosition()

    End Sub

    Private Sub pnlMap_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlMap.Paint

        e.Graphics.Clear(Color.White)

        Dim header = ImportHelper.ShapeObject.PWShapeHeader
        Dim utils As New ImportMapUtils
        utils.ScreenHeight = pnlMap.Height
        utils.ScreenWidth = pnlMap.Width
        utils.BuildGridWithCenterPos(header.PWShapeMinX + ((header.PWShapeMaxX - header.PWShapeMinX) / 2), header.PWShapeMinY + ((header.PWShapeMaxY - header.PWShapeMinY) / 2))

        Dim screenx, screeny As Integer
        Dim mapx, mapy As Double
        Dim minx, miny As Double
        utils.ConvertGPSToMap(header.PWShapeMinX, header.PWShapeMinY, minx, miny)
        Dim maxx, maxy As Double
        utils.ConvertGPSToMap(header.PWShapeMaxX, header.PWShapeMaxY, maxx, maxy)
        utils.ZoomToExtents(minx, miny, maxx, maxy)

        For Each point In ImportHelper.ShapeObject.PWShapePoints
            utils.ConvertGPSToMap(point.PWShapeX, point.PWShapeY, mapx, mapy)
            utils.ConvertMapToScreen(mapx, mapy, screenx, screeny)
            e.Graphics.FillRectangle(Brushes.Blue, screenx - 3, screeny - 3, 6, 6)
        Next

    End Sub

    Private Sub btnConvertAndUpload_Click(sender As System.Object, e As System.EventArgs) Handles btnConvertAndUpload.Click

        ' ShapeImportHelper writes the job for the customer, farm and field selected in the tree.
        If CustomerStore.GetState().selectedField Is Nothing Then
            MsgBox("Please select a field", MsgBoxStyle.OkOnly, "Problem")
            Return
        End If

        ShapeImportHelper.ImportSampleJob(ImportHelper.SelectedFilename)
        MsgBox("Import complete. The file has been uploaded to your inbox in WebTrack 3")
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
