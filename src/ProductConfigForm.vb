Public Class ProductConfigForm
    Implements CanRender

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        'This form must fill its parent
        Me.Dock = DockStyle.Fill

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' SetObjects replaces all rows, so repeated render calls never duplicate products; the message
    ''' shows only when the list is empty.
    ''' </summary>
    Public Sub render() Implements CanRender.render
        ProductListView.EmptyListMsg = "Please add a product"
        Dim products As List(Of Product) = ProductWS.GetProducts()
        ProductListView.SetObjects(products)
    End Sub

    Private Sub AddJobRecordButton_Click(sender As Object, e As EventArgs) Handles AddJobRecordButton.Click
        frmMain.ConfigView.showFormView(New AddProductForm(), "Add new Product", {"Configuration", "Product"})
    End Sub
End Class
