' Wizard page that shows a generated PDF report and lets the user save or print it. On load it
' reads the filename from the wizard data, opens the file for reading and hands its stream to the
' viewer. It also subscribes to customer store changes and hides the wizard's Previous and Next
' buttons. Save, Print and Cancel each release the reader and FarmReportBuilder's document before
' the file is copied, opened or abandoned.
Imports System.IO
Imports System.Windows.Forms
Imports Apitron.PDF.Rasterizer

Public Class ReportViewer
    Implements IsWizardForm
    Private wizardForm As WizardView
    Private pdfFilename As String
    Private pdfSaveFilename As String = ""
    Dim pdfReader As BinaryReader = Nothing

    Private Sub ReportViewer_Load(sender As Object, e As EventArgs) Handles Me.Load
        wizardForm = CType(Me.Parent, WizardView)
        Try
            ' Any failure reading the filename ends the load here, so the store subscription,
            ' rendering and button setup below are skipped.
            pdfFilename = CType(wizardForm.wizardData.Item(0), String)
        Catch ex As Exception
            Exit Sub
        End Try

        Try
            ' FileShare.ReadWrite lets the open succeed while other handles hold the file. The
            ' reader is kept in a field so the buttons can release it later.
            pdfReader = New BinaryReader(File.Open(pdfFilename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            ' The viewer reads from the reader's base stream, so the reader must stay open while
            ' the report is shown.
            PdfViewer1.Document = New Document(pdfReader.BaseStream, Nothing)
        Catch ex As Exception
            MsgBox("Unable to open report file. Maybe the file is missing or already in use by another program.", MsgBoxStyle.OkOnly, "Problem opening file")
        End Try


        ' The handler is subscribed before the first render, so store changes are picked up from
        ' then on.
        EventInit()
        render()
        Init()
    End Sub

    Private Sub Init()
        UpdateButtons()

        Me.Dock = DockStyle.Fill
    End Sub

    Private Sub UpdateButtons()

        If wizardForm IsNot Nothing Then
            ButtonHelper.UpdateGeneralSmallButtonStyle(PrintButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveButton)

            wizardForm.PreviousButton.Visible = False
            wizardForm.NextButton.Visible = False
        End If
    End Sub

    Private Sub EventInit()
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub ReportViewer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Unsubscribing stops the store from keeping a reference to this disposed control.
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    Private Sub RenderLayout(customerState As CustomerState)

        ' Every store change first closes any open dialogs.
        DialogHelper.CloseDialogs()

        If customerState.getSelectedType().Equals(CustomerSelectedType.FARM) Then

        End If

    End Sub

    Public Sub render()
        RenderLayout(CustomerStore.GetState())
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
    End Sub

    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        Return True
    End Function

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' pdfSaveFilename stays empty in the code shown, so the dialog opens with no suggested
        ' name.
        saveFileDialog.FileName = pdfSaveFilename
        If (saveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK) Then
            If pdfReader IsNot Nothing Then
                ' The reader and the builder's document are released first so the source file is
                ' no longer held open during the copy.
                pdfReader.Dispose()
            End If
            FarmReportBuilder.ReleaseDocument()

            Try
                ' Deleting any existing target first matters because File.Copy without an
                ' overwrite flag throws if the destination exists.
                Call FileHelper.DeleteFile(saveFileDialog.FileName)
                File.Copy(pdfFilename, saveFileDialog.FileName)
            Catch ex As Exception
                MsgBox("Unable to save file. Maybe the file is already in use by another program.", MsgBoxStyle.OkOnly, "Problem saving file")
            End Try
        End If
    End Sub

    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        If pdfReader IsNot Nothing Then
            pdfReader.Dispose()
            ' The file is released before another program is asked to open it.
            FarmReportBuilder.ReleaseDocument()

            FileHelper.OpenInDesktop(pdfFilename)

        End If

        ' The wizard closes whether or not a report was open.
        wizardForm.CloseAllForms()
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton
        If pdfReader IsNot Nothing Then
            ' Cancel releases the document, reader and viewer only when a file was actually
            ' opened.
            FarmReportBuilder.ReleaseDocument()

            pdfReader.Close()
            pdfReader.Dispose()

            PdfViewer1.Dispose()
        End If
    End Sub
End Class
