''' <summary>
''' Choices for a P, K, Mg and lime recommendation: for each of up to four years the crop, its yield
''' and the organic manure with its rate, and one product for each nutrient. frmEnterPKResults reads
''' the Selected members from the default instance once ShowDialog returns OK.
''' </summary>
Public Class frmBuildRecommendation
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Public ProcessYear1 As Boolean
    Public ProcessYear2 As Boolean
    Public ProcessYear3 As Boolean
    Public ProcessYear4 As Boolean
    Public SelectedCropId1 As Long
    Public SelectedCropId2 As Long
    Public SelectedCropId3 As Long
    Public SelectedCropId4 As Long
    Public SelectedCropYield1 As Single
    Public SelectedCropYield2 As Single
    Public SelectedCropYield3 As Single
    Public SelectedCropYield4 As Single
    Public SelectedOrganicId1 As Long
    Public SelectedOrganicId2 As Long
    Public SelectedOrganicId3 As Long
    Public SelectedOrganicId4 As Long
    ''' <summary>
    ''' Organic manure applied in the year (t/ha).
    ''' </summary>
    Public SelectedRate1 As Single
    Public SelectedRate2 As Single
    Public SelectedRate3 As Single
    Public SelectedRate4 As Single
    Public SelectedPProductId As Integer
    Public SelectedKProductId As Integer
    Public SelectedMgProductId As Integer
    Public SelectedLimeProductId As Long

    Private Sub frmBuildRecommendation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Items are added in list order, so a combo's SelectedIndex is the index in its list.
        For Each drpCrop As ComboBox In {drpCrop1, drpCrop2, drpCrop3, drpCrop4}
            FillList(drpCrop, Crops.CropList.Select(Function(crop) crop.Name))
        Next
        For Each drpOrganic As ComboBox In {drpOrganic1, drpOrganic2, drpOrganic3, drpOrganic4}
            FillList(drpOrganic, OrganicProducts.OrganicProductList.Select(Function(product) product.Name))
        Next
        For Each drpProduct As ComboBox In {drpPProduct, drpKProduct, drpMgProduct}
            FillList(drpProduct, FertProducts.FertProductList.Select(Function(product) product.Name))
        Next
        FillList(drpLimeProduct, LimeProducts.LimeProductList.Select(Function(product) product.DeviceDisplayName))

        dialog.UpdateSizeAndPosition()
    End Sub

    ''' <summary>
    ''' Refills the combo and keeps its earlier choice when the list still reaches it, else picks
    ''' the first entry.
    ''' </summary>
    Private Sub FillList(drp As ComboBox, names As IEnumerable(Of String))
        Dim previous As Integer = drp.SelectedIndex
        drp.Items.Clear()
        drp.Items.AddRange(names.ToArray())
        If previous >= 0 And previous < drp.Items.Count Then
            drp.SelectedIndex = previous
        ElseIf drp.Items.Count > 0 Then
            drp.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' A crop's assumed yield is the starting yield for its year.
    ''' </summary>
    Private Sub drpCrop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCrop1.SelectedIndexChanged, drpCrop2.SelectedIndexChanged, drpCrop3.SelectedIndexChanged, drpCrop4.SelectedIndexChanged
        Dim drpCrop As ComboBox = sender
        If drpCrop.SelectedIndex < 0 Then Exit Sub
        Dim numYield As NumericUpDown = {numYield1, numYield2, numYield3, numYield4}(Array.IndexOf({drpCrop1, drpCrop2, drpCrop3, drpCrop4}, drpCrop))
        numYield.Value = Math.Min(numYield.Maximum, CDec(Crops.CropList(drpCrop.SelectedIndex).AssumedYield))
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ProcessYear1 = chkYear1.Checked
        ProcessYear2 = chkYear2.Checked
        ProcessYear3 = chkYear3.Checked
        ProcessYear4 = chkYear4.Checked
        SelectedCropId1 = CropId(drpCrop1)
        SelectedCropId2 = CropId(drpCrop2)
        SelectedCropId3 = CropId(drpCrop3)
        SelectedCropId4 = CropId(drpCrop4)
        SelectedCropYield1 = CSng(numYield1.Value)
        SelectedCropYield2 = CSng(numYield2.Value)
        SelectedCropYield3 = CSng(numYield3.Value)
        SelectedCropYield4 = CSng(numYield4.Value)
        SelectedOrganicId1 = OrganicId(drpOrganic1)
        SelectedOrganicId2 = OrganicId(drpOrganic2)
        SelectedOrganicId3 = OrganicId(drpOrganic3)
        SelectedOrganicId4 = OrganicId(drpOrganic4)
        SelectedRate1 = CSng(numRate1.Value)
        SelectedRate2 = CSng(numRate2.Value)
        SelectedRate3 = CSng(numRate3.Value)
        SelectedRate4 = CSng(numRate4.Value)
        SelectedPProductId = FertProductId(drpPProduct)
        SelectedKProductId = FertProductId(drpKProduct)
        SelectedMgProductId = FertProductId(drpMgProduct)
        SelectedLimeProductId = If(drpLimeProduct.SelectedIndex < 0, -1, LimeProducts.LimeProductList(drpLimeProduct.SelectedIndex).Id)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' -1 when the list is empty.
    ''' </summary>
    Private Function CropId(drp As ComboBox) As Long
        Return If(drp.SelectedIndex < 0, -1, Crops.CropList(drp.SelectedIndex).Id)
    End Function

    Private Function OrganicId(drp As ComboBox) As Long
        Return If(drp.SelectedIndex < 0, -1, OrganicProducts.OrganicProductList(drp.SelectedIndex).Id)
    End Function

    Private Function FertProductId(drp As ComboBox) As Integer
        Return If(drp.SelectedIndex < 0, -1, FertProducts.FertProductList(drp.SelectedIndex).Id)
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
