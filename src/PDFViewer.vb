' Shows a PDF chosen through Init, which must be called before the form loads. Loading opens the
' file read-only while still letting others write to it. It hands the stream to the viewer control
' and writes each page as a PNG into the temp folder. Save copies the file to a chosen path. Print
' releases the file and opens it in the desktop program, and closing the form releases it as well.
Imports System.IO
Imports Apitron.PDF.Rasterizer
Imports Apitron.PDF.Rasterizer.Configuration
Imports System.Math

Public Class PDFViewer
    Dim pdfFilename As String = ""
    Dim pdfSaveFilename As String = ""
    Dim pdfReader As BinaryReader = Nothing

    Public dialog As New ModalHelper(Me) With {.anchorPoint = AnchorPoint.MIDDLE_CENTER, .anchorScope = frmMain}


    Public Sub Init(filename As String, saveFilename As String)
        pdfFilename = filename
        pdfSaveFilename = saveFilename
    End Sub

    Private Sub PDFViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The reader stays open while the form is shown because the Document reads from its
            ' stream. It is disposed before the file is handed to another program.
            pdfReader = New BinaryReader(File.Open(pdfFilename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            PdfViewer1.Document = New Document(pdfReader.BaseStream)

            Dim renderSettings = New RenderingSettings()

            Dim counter As Integer = 1
            For Each pdfPage As Page In PdfViewer1.Document.Pages
                ' Each page is rendered at its own width and height, rounded to whole pixels.
                Dim bmp = pdfPage.Render(CInt(pdfPage.Width), CInt(pdfPage.Height), renderSettings)
                ' Files are numbered from 1 in page order, so a three-page PDF gives TempFolder
                ' followed by 1.png, 2.png and 3.png.
                bmp.Save(FileHelper.TempFolder & counter.ToString & ".png")
                bmp.Dispose()
                counter += 1
            Next

        Catch ex As Exception
            ' Any failure while opening or rendering closes the form, and the sizing call after
            ' the Try still runs.
            Me.Close()
        End Try
        dialog.UpdateSizeAndPosition()
    End Sub


    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        saveFileDialog.FileName = pdfSaveFilename
        If saveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The old file is removed first because File.Copy without overwrite fails when the
                ' target already exists.
                FileHelper.DeleteFile(saveFileDialog.FileName)
                File.Copy(pdfFilename, saveFileDialog.FileName)
            Catch ex As Exception
                MsgBox("Unable to save file. Maybe the file is already in use by another program.", Title:="Problem saving file")
            End Try
        End If
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        pdfReader.Dispose()
        FileHelper.OpenInDesktop(pdfFilename)
        Me.Close()
    End Sub

    Private Sub PDFViewer_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If pdfReader IsNot Nothing Then
            pdfReader.Dispose()
        End If

    End Sub

End Class
