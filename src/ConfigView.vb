''' <summary>
''' Hosts configuration screens in ConfigPanel, starting with the product configuration control.
''' showFormView remembers the control currently in the panel, then swaps it for the shared
''' FormView, and CloseForm puts that control back and re-renders it. render clicks the products
''' button programmatically, so the first view is loaded the same way as a user click.
''' </summary>
Public Class ConfigView : Implements HasForms
    Private productConfig As New ProductConfigForm
    Public formView As New FormView(Me, True)
    Private previousControl As CanRender

    Private Sub ConfigView_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    Public Sub render()
        ProductsButton.PerformClick()
    End Sub

    Public Sub showFormView(newForm As UserControl, title As String, breadCrumbs As String())
        formView.ShowForm(newForm)
        formView.SetBreadcrumbs(breadCrumbs)
        formView.SetTitle(title)
        ' Only the first child is saved, and the panel must already hold a control (via render or
        ' a button click), since Controls(0) throws on an empty collection.
        previousControl = ConfigPanel.Controls(0)
        ConfigPanel.Controls.Clear()
        ConfigPanel.Controls.Add(formView)
    End Sub




    Private Sub ProductsButton_Click(sender As Object, e As EventArgs) Handles ProductsButton.Click
        ProductsButton.BackColor = Color.LightSlateGray
        loadProducts()

    End Sub


    Private Sub loadProducts()
        ' The panel is cleared first so the product control is its only child.
        ConfigPanel.Controls.Clear()
        ConfigPanel.Controls.Add(productConfig)
        productConfig.render()
    End Sub

    Public Sub CloseForm() Implements HasForms.CloseForm
        ConfigPanel.Controls.Clear()
        ConfigPanel.Controls.Add(previousControl)
        previousControl.render()
    End Sub
End Class
