<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FarmpHDetailReportDialog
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
        Me.CheckedListBoxOfFields = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.RunReportButton = New System.Windows.Forms.Button()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.MapPanel = New System.Windows.Forms.Panel()
        Me.SelectNoneButton = New System.Windows.Forms.Button()
        Me.SelectAllButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CheckedListBoxOfFields
        '
        Me.CheckedListBoxOfFields.CheckOnClick = True
        Me.CheckedListBoxOfFields.FormattingEnabled = True
        Me.CheckedListBoxOfFields.Location = New System.Drawing.Point(12, 34)
        Me.CheckedListBoxOfFields.Name = "CheckedListBoxOfFields"
        Me.CheckedListBoxOfFields.Size = New System.Drawing.Size(299, 589)
        Me.CheckedListBoxOfFields.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fields with pH Results"
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(849, 629)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 38)
        Me.CancelButton.TabIndex = 6
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'RunReportButton
        '
        Me.RunReportButton.Location = New System.Drawing.Point(768, 629)
        Me.RunReportButton.Name = "RunReportButton"
        Me.RunReportButton.Size = New System.Drawing.Size(75, 38)
        Me.RunReportButton.TabIndex = 5
        Me.RunReportButton.Text = "Run Report"
        Me.RunReportButton.UseVisualStyleBackColor = True
        '
        'ErrorLabel
        '
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.ErrorLabel.Location = New System.Drawing.Point(15, 34)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(295, 63)
        Me.ErrorLabel.TabIndex = 7
        Me.ErrorLabel.Visible = False
        '
        'MapPanel
        '
        Me.MapPanel.Location = New System.Drawing.Point(324, 23)
        Me.MapPanel.Name = "MapPanel"
        Me.MapPanel.Size = New System.Drawing.Size(600, 600)
        Me.MapPanel.TabIndex = 8
        '
        'SelectNoneButton
        '
        Me.SelectNoneButton.Location = New System.Drawing.Point(93, 629)
        Me.SelectNoneButton.Name = "SelectNoneButton"
        Me.SelectNoneButton.Size = New System.Drawing.Size(75, 38)
        Me.SelectNoneButton.TabIndex = 9
        Me.SelectNoneButton.Text = "Select None"
        Me.SelectNoneButton.UseVisualStyleBackColor = True
        '
        'SelectAllButton
        '
        Me.SelectAllButton.Location = New System.Drawing.Point(12, 629)
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.Size = New System.Drawing.Size(75, 38)
        Me.SelectAllButton.TabIndex = 10
        Me.SelectAllButton.Text = "Select All"
        Me.SelectAllButton.UseVisualStyleBackColor = True
        '
        'FarmpHDetailReportDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 674)
        Me.ControlBox = False
        Me.Controls.Add(Me.SelectAllButton)
        Me.Controls.Add(Me.SelectNoneButton)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.RunReportButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckedListBoxOfFields)
        Me.Controls.Add(Me.MapPanel)
        Me.Name = "FarmpHDetailReportDialog"
        Me.Text = "Select fields for the pH Detail Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckedListBoxOfFields As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents RunReportButton As System.Windows.Forms.Button
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents MapPanel As System.Windows.Forms.Panel
    Friend WithEvents SelectNoneButton As System.Windows.Forms.Button
    Friend WithEvents SelectAllButton As System.Windows.Forms.Button
End Class
