''' <summary>
''' The Data Exchange tab: the import tile above the export tiles of ExportView. Each tile opens
''' its wizard in DataExchangeLayout, and the wizard's pages check the tree selection themselves.
''' </summary>
Public Class DataExchangeView

    Private Sub DataExchangeView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Dock = DockStyle.Fill
        ButtonHelper.UpdateGeneralButtonStyle(ShapeImportButton)
    End Sub

    ''' <summary>
    ''' The tiles are the same for every selection, so there is nothing to fetch.
    ''' </summary>
    Public Sub render()
    End Sub

    Private Sub ShapeImportButton_Click(sender As Object, e As EventArgs) Handles ShapeImportButton.Click
        Dim BreadCrumbList() As String = {CompanyName, "Shape File Import"}

        ' The import has a single wizard page.
        Dim FormsToDisplay As List(Of UserControl) = New List(Of UserControl)
        FormsToDisplay.Add(New ShapeImportSelectOptions())

        frmMain.DataExchangeLayout.showWizardView(FormsToDisplay, "Shape File Import", BreadCrumbList)
    End Sub
End Class
