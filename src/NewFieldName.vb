''' <summary>
''' Asks the user for a new field name and rejects an empty name or one that already exists for the
''' currently selected customer and farm. OK with a valid name stores it in newFieldName and closes.
''' Cancel stores an empty string and closes. Because OK never stores empty text, callers read
''' newFieldName after the dialog closes to tell an accepted name from a cancellation.
''' </summary>
Public Class NewFieldName
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain, .anchorPoint = AnchorPoint.MIDDLE_CENTER}
    Public newFieldName As String

    Private Sub NewFieldName_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        If FieldNameTextBox.Text = "" Then
            ValidationLabel.Visible = True
            Exit Sub
        End If
        ' check the database for this field name...
        Dim customer As Customer = CustomerStore.GetState().selectedCustomer
        Dim farm As Farm = CustomerStore.GetState().selectedFarm
        ' A True result leaves the dialog open with the text unchanged, so the user can edit it
        ' and press OK again.
        Dim result As Boolean = CustomerData.CheckFieldNameExists(customer.Guid, farm.Guid, FieldNameTextBox.Text)
        If result = True Then
            MsgBox("This field name already exists, please enter a different name.", , "Duplicate field name")
        Else
            Me.newFieldName = FieldNameTextBox.Text
            Me.Close()
        End If
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.newFieldName = ""
        Me.Close()
    End Sub
End Class
