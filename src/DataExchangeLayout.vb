''' <summary>
''' Shows exactly one of three child views: data exchange, a license purchase prompt, or a wizard.
''' Both render and customer store state changes go through RenderLayout, which does nothing while a
''' wizard is open. Otherwise RenderLayout closes dialogs and picks the license prompt or the data
''' exchange view based on the license check. showWizardView sets the wizard flag and
''' closeWizardView clears it and re-renders, so store updates cannot replace an open wizard.
''' </summary>
Public Class DataExchangeLayout : Implements HasForms

    Private dataExchangeView As New DataExchangeView
    Private buyALicenseView As New BuyALicence("Please purchase a mapping license")
    Public wizardView As New WizardView
    Dim inAWizard As Boolean = False


    Sub New()
        InitializeComponent()
        Me.Controls.Add(dataExchangeView)
        Me.Controls.Add(wizardView)
        Me.Controls.Add(buyALicenseView)
        inAWizard = False
    End Sub

    Private Sub DataExchangeLayout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EventInit()
    End Sub

    Public Sub showWizardView(forms As List(Of UserControl), title As String, breadCrumbs As String())

        ' Hides every child before the wizard is initialised and shown.
        For Each Control As Control In Me.Controls
            Control.Hide()
        Next
        inAWizard = True

        wizardView.Init(forms, title, breadCrumbs, Me)
        wizardView.Show()
    End Sub

    Public Sub closeWizardView()
        inAWizard = False
        render()
    End Sub

    Private Sub EventInit()
        ' The store subscription is made on Load, so state changes raised before Load do not
        ' trigger a render.
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub


    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    Private Sub showCurrent(controlToShow As Control)
        For Each control As Control In Me.Controls
            If control Is controlToShow Then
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
            DialogHelper.CloseDialogs()

            ' Without the license, the prompt replaces the data exchange view, and that view is
            ' not rendered.
            If Not License.CheckFieldManagement Then
                showCurrent(buyALicenseView)
                Exit Sub
            End If


            dataExchangeView.render()
            showCurrent(dataExchangeView)
        End If

    End Sub

    Public Sub renderWizard()
        ' Shows the wizard without touching inAWizard.
        showCurrent(wizardView)
    End Sub

    Public Sub CloseForm() Implements HasForms.CloseForm

    End Sub
End Class
