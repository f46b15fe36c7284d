''' <summary>
''' Hosts a report view and a wizard view as child controls and shows one at a time. The customer
''' store's state-change event, subscribed on load, and the public render both lead to RenderLayout.
''' Unless a wizard is open, RenderLayout closes dialogs, re-renders the report view and shows it
''' alone. showWizardView hides every child, sets the wizard flag and initializes the wizard with
''' this layout. closeWizardView clears the flag and renders the report again, so store changes that
''' arrive during a wizard leave the wizard on screen.
''' </summary>
Public Class ReportLayout
    Implements HasForms

    Dim reportView As ReportView = New ReportView()
    Public wizardView As WizardView = New WizardView()
    ''' <summary>
    ''' While True, RenderLayout does nothing, so the wizard is not replaced by the report view.
    ''' </summary>
    Dim inAWizard As Boolean = False

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        'Add all the views to the controls array

        Controls.Add(reportView)
        Controls.Add(wizardView)

        inAWizard = False

    End Sub


    Private Sub ReportLayout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EventInit()
    End Sub

    Sub showWizardView(ByVal forms As List(Of UserControl), ByVal title As String, ByVal breadCrumbs As String())
        For Each control As Control In Controls
            control.Hide()
        Next
        inAWizard = True
        wizardView.Init(forms, title, breadCrumbs, Me)
        wizardView.Show()
    End Sub

    Sub closeWizardView()
        inAWizard = False
        render()
    End Sub

    Private Sub EventInit()
        ' From Load onward, every customer store change re-renders the layout.
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(ByVal customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    Private Sub showCurrent(ByVal controlToShow As Control)

        ' Only the given control stays visible; every other child, including designer-added
        ' controls, is hidden.
        For Each control As Control In Controls
            If (control Is controlToShow) Then
                control.Show()
            Else
                control.Hide()
            End If
        Next

    End Sub

    Public Sub render()
        RenderLayout(CustomerStore.GetState())
    End Sub


    Private Sub RenderLayout(ByVal customerState As CustomerState)
        If Not inAWizard Then
            'close any lingering dialogs
            DialogHelper.CloseDialogs()

            reportView.render()
            showCurrent(reportView)
        End If
    End Sub

    ''' <summary>
    ''' Shows the wizard alone and leaves inAWizard unchanged.
    ''' </summary>
    Sub renderWizard()
        showCurrent(wizardView)
    End Sub

    Public Sub CloseForm() Implements HasForms.CloseForm

    End Sub

End Class
