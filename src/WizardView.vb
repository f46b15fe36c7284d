Public Class WizardView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub WizardView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Dock = DockStyle.Fill
        ButtonHelper.UpdateGeneralButtonStyle(PreviousButton)
        ButtonHelper.UpdateSuccessButtonStyle(NextButton)
        ButtonHelper.UpdateCancelButtonStyle(CancelButton)
    End Sub

    Public Sub Init(ByVal forms As List(Of UserControl), ByVal title As String, ByVal crumbs As String(), ByVal parent As DataExchangeLayout)
        parentDataExchangeControl = parent
        parentReportsControl = Nothing  'ensure only one parent control ever gets set
        ' The parent must sit exactly two levels inside a TabControl, or the assignment fails.
        tabControl = parent.Parent.Parent 'Parent is the left panel, Parent is the TableLayoutPanel, Parent is the tabControl
        AddForms(forms)
        SetTitle(title)
        SetBreadcrumbs(crumbs)
        ShowCurrentForm()
    End Sub

    Public Sub Init(ByVal forms As List(Of UserControl), ByVal title As String, ByVal crumbs As String(), ByVal parent As ReportLayout)
        parentReportsControl = parent
        parentDataExchangeControl = Nothing  'ensure only one parent control ever gets set
        tabControl = parent.Parent.Parent 'Parent is the left panel, Parent is the TableLayoutPanel, Parent is the tabControl
        AddForms(forms)
        SetTitle(title)
        SetBreadcrumbs(crumbs)
        ShowCurrentForm()
    End Sub

    Private Sub SetBreadcrumbs(crumbs As String())
        ' For example, {"Reports", "Yield"} shows as "Reports > Yield".
        Dim breadcrumbText As String = String.Join(" > ", crumbs)
        breadCrumbLabel.Text = breadcrumbText
    End Sub

    Private Sub SetTitle(title As String)
        titleLabel.Text = title
    End Sub

    Private Sub AddForms(forms As List(Of UserControl))
        ' The forms list must hold at least one step, since ShowCurrentForm reads index 0.
        wizardForms.Clear()
        For Each f In forms
            wizardForms.Add(f)
        Next
        currentFormIndex = 0
    End Sub

    Private Sub ShowCurrentForm()
        My.Forms.frmMain.treFarmFieldList.Enabled = True

        Dim form = wizardForms.Item(currentFormIndex)
        form.Dock = DockStyle.Top
        form.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        ' A step shown while the wizard is open loads here, with the wizard as its parent. The
        ' first step, added while the wizard is hidden, must load inside formContent; Mono loads a
        ' control under a hidden parent at once, so it goes straight into formContent.
        If Me.Visible Then form.Parent = Me
        ' Every step must implement IsWizardForm or this cast throws. The step decides how the
        ' Next button looks.
        Me.UpdateWizardButton(CType(form, IsWizardForm))
        ' Clearing only detaches the previous step without disposing it, so Previous can show it
        ' again with its state intact. Steps are disposed in CloseAllForms.
        formContent.Controls.Clear()
        formContent.Controls.Add(form)
        formContent.Invalidate()
    End Sub

    Public Sub ShowPreviousForm()
        If (currentFormIndex > 0) Then
            currentFormIndex -= 1
            ShowCurrentForm()
        End If
    End Sub

    Public Sub ShowNextForm()
        ' On the last step this leaves the index unchanged.
        If (currentFormIndex < (wizardForms.Count - 1)) Then
            currentFormIndex += 1
            ShowCurrentForm()
        End If
    End Sub

    Private Sub PreviousButton_Click(sender As Object, e As EventArgs) Handles PreviousButton.Click
        ShowPreviousForm()
    End Sub

    Private Sub NextButton_Click(sender As Object, e As EventArgs) Handles NextButton.Click
        ' The step validates itself here. Only a True result advances, and on the last step
        ' ShowNextForm does nothing.
        Dim result = Me.ProcessNextButton(CType(wizardForms.Item(currentFormIndex), IsWizardForm))
        If result Then
            ShowNextForm()
        End If
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' The current step is told about the cancel before CloseAllForms disposes every step.
        Me.ProcessCancelButton(CType(wizardForms.Item(currentFormIndex), IsWizardForm))
        CloseAllForms()
    End Sub

    Private Sub UpdateWizardButton(wizardForm As IsWizardForm)
        wizardForm.UpdateNextButton(NextButton)
    End Sub

    Private Function ProcessNextButton(wizardForm As IsWizardForm) As Boolean
        Return wizardForm.ProcessNextButton()
    End Function

    Private Sub ProcessCancelButton(wizardForm As IsWizardForm)
        wizardForm.ProcessCancelButton()
    End Sub

    Private wizardForms As List(Of UserControl) = New List(Of UserControl)
    Private currentFormIndex As Short = 0
    Private parentDataExchangeControl As DataExchangeLayout
    Private parentReportsControl As ReportLayout
    Private tabControl As TabControl = Nothing
    Public wizardData As List(Of Object) = New List(Of Object)

    ''' <summary>
    ''' Each Init overload clears the other parent, so at most one closeWizardView call runs.
    ''' </summary>
    Public Sub CloseAllForms()
        For Each f In wizardForms
            f.Dispose()
        Next
        My.Forms.frmMain.treFarmFieldList.Enabled = True
        If parentDataExchangeControl IsNot Nothing Then
            parentDataExchangeControl.closeWizardView()
        End If
        If parentReportsControl IsNot Nothing Then
            parentReportsControl.closeWizardView()
        End If
    End Sub

    Public Sub CloseAllFormsAndSelectMappingTab()
        CloseAllForms()
        If tabControl IsNot Nothing Then
            tabControl.SelectedIndex = 0 'selects the Mapping tab
        End If
    End Sub

End Class
