<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpiredAccount
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PurchaseButton = New System.Windows.Forms.Button()
        Me.ContinueButton = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.VoucherTextBox = New System.Windows.Forms.TextBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(446, 62)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The free version of the BlackBox Core has expired, to continue using please enter" &
    " a voucher code or purchase a subscription."
        '
        'PurchaseButton
        '
        Me.PurchaseButton.BackColor = System.Drawing.Color.Silver
        Me.PurchaseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PurchaseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PurchaseButton.Location = New System.Drawing.Point(12, 137)
        Me.PurchaseButton.Name = "PurchaseButton"
        Me.PurchaseButton.Size = New System.Drawing.Size(216, 45)
        Me.PurchaseButton.TabIndex = 1
        Me.PurchaseButton.Text = "Purchase subscription"
        Me.PurchaseButton.UseVisualStyleBackColor = False
        '
        'ContinueButton
        '
        Me.ContinueButton.BackColor = System.Drawing.Color.Silver
        Me.ContinueButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ContinueButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContinueButton.Location = New System.Drawing.Point(243, 137)
        Me.ContinueButton.Name = "ContinueButton"
        Me.ContinueButton.Size = New System.Drawing.Size(216, 45)
        Me.ContinueButton.TabIndex = 2
        Me.ContinueButton.Text = "Continue free version"
        Me.ContinueButton.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Enter Voucher Code"
        '
        'VoucherTextBox
        '
        Me.VoucherTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.VoucherTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VoucherTextBox.Location = New System.Drawing.Point(173, 80)
        Me.VoucherTextBox.Name = "VoucherTextBox"
        Me.VoucherTextBox.Size = New System.Drawing.Size(176, 26)
        Me.VoucherTextBox.TabIndex = 4
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.Silver
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ApplyButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.Location = New System.Drawing.Point(367, 77)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(92, 32)
        Me.ApplyButton.TabIndex = 5
        Me.ApplyButton.Text = "Apply"
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.ErrorLabel.Location = New System.Drawing.Point(14, 112)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(442, 22)
        Me.ErrorLabel.TabIndex = 6
        Me.ErrorLabel.Text = "Error:"
        Me.ErrorLabel.Visible = False
        '
        'frmExpiredAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 197)
        Me.ControlBox = False
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.VoucherTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ContinueButton)
        Me.Controls.Add(Me.PurchaseButton)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmExpiredAccount"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Billing options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents PurchaseButton As Button
    Friend WithEvents ContinueButton As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents VoucherTextBox As TextBox
    Friend WithEvents ApplyButton As Button
    Friend WithEvents ErrorLabel As Label
End Class
