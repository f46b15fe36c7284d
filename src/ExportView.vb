''' <summary>
''' Export menu view with four PictureBox buttons (Rhiza, shape file, ISOXML and CSV), each wired
''' the same way. Paint draws a light slate-gray 3-pixel border, MouseEnter redraws it dark and
''' MouseLeave restores the light colour, all through DrawButtonBorder. A click builds a breadcrumb
''' array starting with CompanyName and a list of newly created wizard page controls. It passes
''' both, with a title, to showWizardView on the main form's DataExchangeLayout. No state is kept
''' between calls.
''' </summary>
Public Class ExportView
    Private Sub DrawButtonBorder(button As PictureBox, gr As Drawing.Graphics, borderColour As Color, borderWidth As Short)
        ' The rectangle starts at the control's top-left corner and is borderWidth smaller in each
        ' dimension. For a 120x40 button with width 3 it is 117x37, so the frame is drawn inside
        ' that area and stops 3 pixels short of the right and bottom edges.
        Dim rc As New Rectangle(New Point(0, 0), New Size(button.Size.Width - borderWidth, button.Size.Height - borderWidth))
        ' The same colour, width and solid style are given for the left, top, right and bottom
        ' sides, producing a uniform frame.
        ControlPaint.DrawBorder(gr,
                                rc,
                                borderColour,
                                borderWidth,
                                ButtonBorderStyle.Solid,
                                borderColour,
                                borderWidth,
                                ButtonBorderStyle.Solid,
                                borderColour,
                                borderWidth,
                                ButtonBorderStyle.Solid,
                                borderColour,
                                borderWidth,
                                ButtonBorderStyle.Solid)
    End Sub

    ''' <summary>
    ''' This runs on every repaint, so any invalidation draws the light resting border, even while
    ''' the pointer is still over the box.
    ''' </summary>
    Private Sub RhizaButton_Paint(sender As Object, e As PaintEventArgs) Handles RhizaButton.Paint
        DrawButtonBorder(RhizaButton, e.Graphics, Color.LightSlateGray, 3)
    End Sub

    Private Sub RhizaButton_MouseLeave(sender As Object, e As EventArgs) Handles RhizaButton.MouseLeave
        Dim gr As Graphics
        ' CreateGraphics draws immediately, outside the paint cycle. The result is not stored, so
        ' the next Paint event overwrites it.
        gr = RhizaButton.CreateGraphics
        DrawButtonBorder(RhizaButton, gr, Color.LightSlateGray, 3)
        ' A Graphics obtained from CreateGraphics belongs to the caller and must be disposed once
        ' drawing is done.
        gr.Dispose()
    End Sub

    Private Sub RhizaButton_MouseEnter(sender As Object, e As EventArgs) Handles RhizaButton.MouseEnter
        Dim gr As Graphics
        gr = RhizaButton.CreateGraphics
        ' The dark hover frame uses the same 3-pixel width and rectangle as the resting border, so
        ' it covers the light one exactly.
        DrawButtonBorder(RhizaButton, gr, Color.DarkSlateGray, 3)
        gr.Dispose()
    End Sub

    Private Sub RhizaButton_Click(sender As Object, e As EventArgs) Handles RhizaButton.Click
        ' The breadcrumb path is the company name followed by the export type label.
        Dim BreadCrumbList() As String = {CompanyName, "Rhiza Export"}

        ' create the wizard forms to display and add them to the list
        Dim FormsToDisplay As List(Of UserControl) = New List(Of UserControl)
        ' The Rhiza export uses a single wizard page, while the other exports add an options page
        ' and then a fields page.
        FormsToDisplay.Add(New RhizaExport())

        ' The title string passed here is separate from the breadcrumb label and need not match
        ' it.
        frmMain.DataExchangeLayout.showWizardView(FormsToDisplay, "Rhiza Digital Data Export", BreadCrumbList)

    End Sub

    Private Sub ShapeFileButton_Paint(sender As Object, e As PaintEventArgs) Handles ShapeFileButton.Paint
        DrawButtonBorder(ShapeFileButton, e.Graphics, Color.LightSlateGray, 3)
    End Sub

    Private Sub ShapeFileButton_MouseLeave(sender As Object, e As EventArgs) Handles ShapeFileButton.MouseLeave
        Dim gr As Graphics
        gr = ShapeFileButton.CreateGraphics
        DrawButtonBorder(ShapeFileButton, gr, Color.LightSlateGray, 3)
        gr.Dispose()
    End Sub

    Private Sub ShapeFileButton_MouseEnter(sender As Object, e As EventArgs) Handles ShapeFileButton.MouseEnter
        Dim gr As Graphics
        gr = ShapeFileButton.CreateGraphics
        DrawButtonBorder(ShapeFileButton, gr, Color.DarkSlateGray, 3)
        gr.Dispose()
    End Sub

    Private Sub ShapeFileButton_Click(sender As Object, e As EventArgs) Handles ShapeFileButton.Click
        Dim BreadCrumbList() As String = {CompanyName, "Shape File Export"}

        ' create the wizard forms to display and add them to the list
        Dim FormsToDisplay As List(Of UserControl) = New List(Of UserControl)
        ' The options page is added before the fields page, and List keeps insertion order, so
        ' that order is what showWizardView receives.
        FormsToDisplay.Add(New ShapeExportSelectOptions)
        FormsToDisplay.Add(New ShapeExportSelectFields())

        frmMain.DataExchangeLayout.showWizardView(FormsToDisplay, "Shape File Export", BreadCrumbList)
    End Sub

    Private Sub ISOXMLButton_MouseEnter(sender As Object, e As EventArgs) Handles ISOXMLButton.MouseEnter
        Dim gr As Graphics
        gr = ISOXMLButton.CreateGraphics
        DrawButtonBorder(ISOXMLButton, gr, Color.DarkSlateGray, 3)
        gr.Dispose()
    End Sub

    Private Sub ISOXMLButton_MouseLeave(sender As Object, e As EventArgs) Handles ISOXMLButton.MouseLeave
        Dim gr As Graphics
        gr = ISOXMLButton.CreateGraphics
        DrawButtonBorder(ISOXMLButton, gr, Color.LightSlateGray, 3)
        gr.Dispose()
    End Sub

    Private Sub ISOXMLButton_Paint(sender As Object, e As PaintEventArgs) Handles ISOXMLButton.Paint
        DrawButtonBorder(ISOXMLButton, e.Graphics, Color.LightSlateGray, 3)
    End Sub

    Private Sub ISOXMLButton_Click(sender As Object, e As EventArgs) Handles ISOXMLButton.Click
        Dim BreadCrumbList() As String = {CompanyName, "ISOXML File Export"}

        ' create the wizard forms to display and add them to the list
        Dim FormsToDisplay As List(Of UserControl) = New List(Of UserControl)
        ' Each click constructs new page instances, so no page object is reused from an earlier
        ' click.
        FormsToDisplay.Add(New ISOXMLExportSelectOptions())
        FormsToDisplay.Add(New ISOXMLExportSelectFields())

        frmMain.DataExchangeLayout.showWizardView(FormsToDisplay, "ISOXML File Export", BreadCrumbList)


    End Sub

    Private Sub CSVFileButton_Click(sender As Object, e As EventArgs) Handles CSVFileButton.Click
        Dim BreadCrumbList() As String = {CompanyName, "CSV File Export"}

        ' create the wizard forms to display and add them to the list
        Dim FormsToDisplay As List(Of UserControl) = New List(Of UserControl)
        FormsToDisplay.Add(New CSVExportSelectOptions())
        FormsToDisplay.Add(New CSVExportSelectFields())

        frmMain.DataExchangeLayout.showWizardView(FormsToDisplay, "CSV File Export", BreadCrumbList)

    End Sub

    Private Sub CSVFileButton_MouseEnter(sender As Object, e As EventArgs) Handles CSVFileButton.MouseEnter
        Dim gr As Graphics
        ' The CSV button follows the same hover pattern: a temporary Graphics, the dark frame,
        ' then disposal.
        gr = CSVFileButton.CreateGraphics
        DrawButtonBorder(CSVFileButton, gr, Color.DarkSlateGray, 3)
        gr.Dispose()
    End Sub

    Private Sub CSVFileButton_MouseLeave(sender As Object, e As EventArgs) Handles CSVFileButton.MouseLeave
        Dim gr As Graphics
        gr = CSVFileButton.CreateGraphics
        DrawButtonBorder(CSVFileButton, gr, Color.LightSlateGray, 3)
        gr.Dispose()

    End Sub

    Private Sub CSVFileButton_Paint(sender As Object, e As PaintEventArgs) Handles CSVFileButton.Paint
        ' This restores the light border on every repaint, matching what MouseLeave draws.
        DrawButtonBorder(CSVFileButton, e.Graphics, Color.LightSlateGray, 3)

    End Sub
End Class
