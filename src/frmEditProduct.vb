''' <summary>
''' Add or edit dialog for one lime product. frmLimeProducts sets the Product members (and EditMode)
''' before ShowDialog and reads them back when Cancel is False.
''' </summary>
Public Class frmEditProduct
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}

    Public EditMode As Boolean
    Public Cancel As Boolean = True
    Public Shadows ProductName As String = ""
    ''' <summary>
    ''' Rate added for each 0.1 pH below the target (method 0).
    ''' </summary>
    Public ProductAmountPer1T As Single
    Public ProductTargetpH As Single
    ''' <summary>
    ''' 0 uses ProductAmountPer1T for each 0.1 pH below the target; 1 uses the rate of the range the
    ''' pH falls in.
    ''' </summary>
    Public ProductMethod As Short
    ''' <summary>
    ''' Year 1 rates stop here; the rest goes on the year 2 map.
    ''' </summary>
    Public ProductHighestRate As Double
    Public ProductRange As New List(Of LimeProductsRange)
    Public CustomColours As Boolean

    Private Sub frmEditProduct_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The default instance outlives each dialog, so Add starts from an empty product.
        If Not EditMode Then
            ProductName = ""
            ProductAmountPer1T = 0
            ProductTargetpH = 0
            ProductMethod = 0
            ProductHighestRate = 0
            ProductRange = New List(Of LimeProductsRange)
            CustomColours = False
        End If
        Cancel = True

        txtName.Text = ProductName
        numAmountPerPointOne.Value = CDec(ProductAmountPer1T)
        numTargetpH.Value = CDec(ProductTargetpH)
        numHighestRate.Value = CDec(ProductHighestRate)
        radAmountPerPointOne.Checked = (ProductMethod = 0)
        radRanges.Checked = (ProductMethod <> 0)
        chkCustomColours.Checked = CustomColours

        gridRanges.Rows.Clear()
        For Each range As LimeProductsRange In ProductRange
            gridRanges.Rows.Add(range.Lower, range.Higher, range.Rate, range.Colour)
        Next

        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim ranges As New List(Of LimeProductsRange)
        For Each row As DataGridViewRow In gridRanges.Rows
            If row.IsNewRow Then Continue For
            For i = 0 To 2
                If Not IsNumeric(CStr(row.Cells(i).Value)) Then
                    MsgBox("One of the range values are missing", , "Problem")
                    Exit Sub
                End If
            Next
            ranges.Add(New LimeProductsRange(Convert.ToDouble(row.Cells(0).Value), Convert.ToDouble(row.Cells(1).Value), Convert.ToDouble(row.Cells(2).Value), CStr(row.Cells(3).Value)))
        Next

        ' A new list, so the product the caller passed in keeps its ranges until it is saved.
        ProductRange = ranges
        ProductName = txtName.Text
        ProductAmountPer1T = CSng(numAmountPerPointOne.Value)
        ProductTargetpH = CSng(numTargetpH.Value)
        ProductHighestRate = CDbl(numHighestRate.Value)
        ProductMethod = If(radRanges.Checked, 1, 0)
        CustomColours = chkCustomColours.Checked
        Cancel = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Cancel = True
        Me.Close()
    End Sub
End Class
