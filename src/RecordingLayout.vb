' Switches one panel between several child views (a licence prompt, an empty view, customer, farm
' and field recording views, and a form host), showing one and hiding the rest. After load it
' renders again on each customer store state change and picks the view from the selected type.
' Without a field-recording licence the licence prompt is shown whatever the selection.
' showFormView hides every view and puts a given form in the form host, and CloseForm returns to
' the view chosen by the current customer state.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms

Public Class RecordingLayout
    Implements HasForms

    Private fieldRecordingView As New FieldRecordingView
    Private farmRecordingView As New FarmRecordingView
    Private customerRecordingView As New CustomerRecordingView
    Private noRecordingView As New NoRecordingView
    Private buyALicenseView As New BuyALicence("Please purchase a recording license")
    Public formView As New FormView(Me, True)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Controls.Add(noRecordingView)
        Me.Controls.Add(customerRecordingView)
        Me.Controls.Add(farmRecordingView)
        Me.Controls.Add(fieldRecordingView)
        Me.Controls.Add(formView)
        Me.Controls.Add(buyALicenseView)
    End Sub

    Private Sub RecordingLayout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The handler is attached on Load, not in the constructor, so changes raised before the
        ' first load are not rendered; render can be called to catch up.
        EventInit()
    End Sub

    Private Sub EventInit()
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(customerState As BlackBoxCore.CustomerState)
        RenderLayout(customerState)
    End Sub

    Private Sub showCurrent(controlToShow As Control)
        For Each child As Control In Controls
            If child Is controlToShow Then
                child.Show()
            Else
                child.Hide()
            End If
        Next
    End Sub

    Public Sub showFormView(newForm As UserControl, title As String, breadCrumbs() As String)
        ' The form host is hidden along with the other views here, then shown again once it holds
        ' the new form.
        For Each child As Control In Controls
            child.Hide()
        Next

        formView.ShowForm(newForm)
        formView.SetBreadcrumbs(breadCrumbs)
        formView.SetTitle(title)
        formView.Show()
    End Sub

    Public Sub render()
        RenderLayout(CustomerStore.GetState())
    End Sub

    Private Sub RenderLayout(customerState As BlackBoxCore.CustomerState)
        ' Open dialogs are closed first so none stays over the view being switched in.
        DialogHelper.CloseDialogs()
        If Not License.FieldRecording Then
            showCurrent(buyALicenseView)
            Return
        End If
        ' The checks are separate Ifs; a selected type matching none of them leaves the current
        ' visibility unchanged.
        If customerState.getSelectedType().Equals(CustomerSelectedType.NONE) Then
            showCurrent(noRecordingView)
        End If
        If customerState.getSelectedType().Equals(CustomerSelectedType.CUSOTMER) Then
            customerRecordingView.render()
            showCurrent(customerRecordingView)
        End If
        If customerState.getSelectedType().Equals(CustomerSelectedType.FARM) Then
            farmRecordingView.render()
            showCurrent(farmRecordingView)
        End If
        If customerState.getSelectedType().Equals(CustomerSelectedType.FIELD) Then
            fieldRecordingView.render()
            showCurrent(fieldRecordingView)
        End If
    End Sub

    Public Sub CloseForm() Implements HasForms.CloseForm
        RenderLayout(CustomerStore.GetState()) 'This is a layer for when a button on a dialog is clicked meaning it will invoke the HasForm's close method
    End Sub
End Class
