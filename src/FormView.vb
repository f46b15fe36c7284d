''' <summary>
''' Hosts one form control at a time in the formContent panel, under a title and a breadcrumb trail
''' joined with " &gt; ". ShowForm swaps the form in and, when saving is enabled, registers this
''' view as frmMain.CurrentOpenForm. Cancel asks for confirmation only if the form reports unsaved
''' changes. Save closes without asking only when the form's Save returns True. Closing clears the
''' panel, labels and registration, then calls CloseForm on the owning control.
''' </summary>
Public Class FormView
    Dim form As IsForm
    Public isDirty As Boolean = False
    Private control As HasForms
    Private canSave As Boolean
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal control As UserControl, ByVal canSave As Boolean)

        InitializeComponent()
        Me.control = control

        Me.canSave = canSave

        If canSave = True Then
            ButtonPanel.Visible = True
        End If
    End Sub

    Private Sub FormView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ShowForm(ByVal newForm As UserControl)
        ' Top docking makes the form span the panel's width at its own height.
        newForm.Dock = DockStyle.Top
        newForm.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        ' The control must also implement IsForm, because closing and saving call getDirtyStatus
        ' and Save on it.
        form = newForm
        formContent.Controls.Clear()
        formContent.Controls.Add(newForm)

        If canSave Then
            frmMain.CurrentOpenForm = Me
        End If


    End Sub

    Public Sub closeForm(ByVal withWarning As Boolean)
        If withWarning AndAlso form.getDirtyStatus Then
            Dim result = MessageBox.Show("You have unsaved changes, are you sure that you want to close this form?", "Warning", MessageBoxButtons.YesNo)
            If result = Windows.Forms.DialogResult.Yes Then
                close()
            End If
        Else
            close()
        End If
    End Sub

    Private Sub close()
        frmMain.CurrentOpenForm = Nothing
        form = Nothing
        formContent.Controls.Clear()
        breadCrumbLabel.Text = ""
        titleLabel.Text = ""
        control.CloseForm()
    End Sub

    Public Sub SetBreadcrumbs(ByVal crumbs As String())
        Dim combine As String = String.Join(" > ", crumbs)
        breadCrumbLabel.Text = combine
    End Sub

    Public Sub SetTitle(ByVal title As String)
        titleLabel.Text = title
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        closeForm(True)
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        If form.Save Then
            closeForm(False)
        End If
    End Sub

End Class
