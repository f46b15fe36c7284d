''' <summary>
''' Lets the user list, add, edit and delete lime products, using frmEditProduct to gather values
''' and BBCoreWSHelper to send each change. Each confirmed change runs in the same order: call the
''' web-service helper, call GetListOfLimeProducts, then rebuild the list box from
''' LimeProducts.LimeProductList. The edit form's Product* properties carry values in and out, and
''' its Cancel property tells this form whether to save.
''' </summary>
Public Class frmLimeProducts
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub UpdateProductList()
        ' DataSource is cleared first because a list box's Items cannot be changed while a data
        ' source is bound; the box is then filled by hand.
        lstProducts.DataSource = Nothing
        lstProducts.DisplayMember = "DeviceDisplayName"
        lstProducts.ValueMember = "Value"

        lstProducts.Items.Clear()
        For i = 0 To LimeProducts.LimeProductList.Count - 1
            lstProducts.Items.Add(LimeProducts.LimeProductList(i))
        Next
    End Sub

    Private Sub frmLimeProducts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateProductList()
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' frmEditProduct is used through its default instance, so its properties can still be read
        ' after ShowDialog returns.
        frmEditProduct.EditMode = False
        frmEditProduct.ShowDialog()
        If frmEditProduct.Cancel = False Then
            BBCoreWSHelper.AddLimeProduct(frmEditProduct.ProductName, frmEditProduct.ProductAmountPer1T, frmEditProduct.ProductTargetpH, frmEditProduct.ProductMethod, CSng(frmEditProduct.ProductHighestRate), frmEditProduct.ProductRange)
            BBCoreWSHelper.GetListOfLimeProducts()
            UpdateProductList()
        End If
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If (lstProducts.SelectedIndex < 0) Then
            MsgBox("Please select a product first", vbOKOnly, "Problem")
            Return
        End If
        ' Id is taken from the selected item, because the dialog may change the name that
        ' identifies the product on screen.
        Dim item As LimeProduct = lstProducts.SelectedItem()
        frmEditProduct.EditMode = True
        frmEditProduct.ProductName = item.Name
        frmEditProduct.ProductAmountPer1T = item.AmountPerPointOne
        frmEditProduct.ProductTargetpH = item.TargetPh
        frmEditProduct.ProductMethod = item.RangeMethod
        frmEditProduct.ProductHighestRate = item.HighestRateBeforeSeperateMap
        frmEditProduct.ProductRange = item.RangeList
        ' Only the edit path passes CustomColours to the dialog and back to the service;
        ' AddLimeProduct receives no colours.
        frmEditProduct.CustomColours = item.CustomColours
        frmEditProduct.ShowDialog()
        If frmEditProduct.Cancel = False Then
            BBCoreWSHelper.EditLimeProduct(item.Id, frmEditProduct.ProductName, frmEditProduct.ProductAmountPer1T, frmEditProduct.ProductTargetpH, frmEditProduct.ProductMethod, CSng(frmEditProduct.ProductHighestRate), frmEditProduct.ProductRange, frmEditProduct.CustomColours)
            BBCoreWSHelper.GetListOfLimeProducts()
            UpdateProductList()
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If (lstProducts.SelectedIndex < 0) Then
            MsgBox("Please select a product first", vbOKOnly, "Problem")
            Return
        End If
        Dim prodId As LimeProduct = lstProducts.SelectedItem()
        ' Any answer other than Yes leaves the product and the list untouched.
        If MsgBox("Are you sure you want to delete this product?", vbYesNo, "Delete Product") = MsgBoxResult.Yes Then
            BBCoreWSHelper.DeleteLimeProduct(prodId.Id)
            BBCoreWSHelper.GetListOfLimeProducts()
            UpdateProductList()
        End If
    End Sub
End Class
