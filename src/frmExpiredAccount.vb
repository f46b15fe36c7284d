''' <summary>
''' Lets the user unlock with a voucher code, open a purchase page, or continue free. The chosen
''' outcome is stored in ExpiryResult just before the form closes. If the form is closed any other
''' way, ExpiryResult stays Nothing.
''' </summary>
Public Class frmExpiredAccount

    Public ExpiryResult As ExpiryFormResult = Nothing

    Private Sub frmExpiredAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ApplyButton_Click(sender As Object, e As EventArgs) Handles ApplyButton.Click

        ' A valid code has 11 characters with dashes in positions 4 and 8, such as ABC-123-XY9.
        ' The web service is called only after this check passes.
        If VoucherTextBox.Text.Length <> 11 Or Not ValidateVocuherCode(VoucherTextBox.Text) Then
            ShowError("The voucher code is invalid")
            Return
        End If

        Dim result As BBCoreWS.VoucherResponse = BBCoreWSHelper.UnlockWithVoucherCode(VoucherTextBox.Text)
        If Not result.IsSuccess Then
            ShowError(result.ErrorMessage)
            Return
        End If

        ExpiryResult = ExpiryFormResult.VOUCHER_ADDED
        Close()

    End Sub

    Private Function ValidateVocuherCode(voucher As String) As Boolean
        ' Mid is 1-based, so these are the fourth and eighth characters.
        If Mid(voucher, 4, 1) <> "-" Or Mid(voucher, 8, 1) <> "-" Then
            Return False
        End If

        Return True
    End Function

    Private Sub PurchaseButton_Click(sender As Object, e As EventArgs) Handles PurchaseButton.Click
        FileHelper.OpenInDesktop("https://www.fieldrecorder.example/farm-data-recording")
    End Sub

    Private Sub ContinueButton_Click(sender As Object, e As EventArgs) Handles ContinueButton.Click
        ExpiryResult = ExpiryFormResult.CONTINUE_FREE
        Close()
    End Sub

    Private Sub ShowError(Message As String)
        ErrorLabel.Text = Message
        ErrorLabel.Visible = True
    End Sub

    Private Sub VoucherTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles VoucherTextBox.KeyPress
        Dim upperChar As Char = UCase(e.KeyChar)

        ' Letters are uppercased, and dash, A-Z, 0-9 and backspace pass through. Setting Handled
        ' swallows any other key.
        If CStr(upperChar) = "-" Or (Asc(upperChar) >= Asc("A") And Asc(upperChar) <= Asc("Z")) Or (Asc(upperChar) >= Asc("0") And Asc(upperChar) <= Asc("9")) Or CStr(upperChar) = vbBack Then 'L'entrée est valide
            e.KeyChar = upperChar
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class
