<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigColorRange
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
        Me.drpColorRanges = New System.Windows.Forms.ComboBox()
        Me.grdColours = New System.Windows.Forms.DataGridView()
        Me.colColour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpper = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dlgColour = New System.Windows.Forms.ColorDialog()
        CType(Me.grdColours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Colour Range"
        '
        'drpColorRanges
        '
        Me.drpColorRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpColorRanges.FormattingEnabled = True
        Me.drpColorRanges.Location = New System.Drawing.Point(94, 12)
        Me.drpColorRanges.Name = "drpColorRanges"
        Me.drpColorRanges.Size = New System.Drawing.Size(180, 21)
        Me.drpColorRanges.TabIndex = 1
        '
        'grdColours
        '
        Me.grdColours.AllowUserToAddRows = False
        Me.grdColours.AllowUserToDeleteRows = False
        Me.grdColours.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdColours.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colColour, Me.colLower, Me.colUpper, Me.colText})
        Me.grdColours.Location = New System.Drawing.Point(15, 45)
        Me.grdColours.Name = "grdColours"
        Me.grdColours.RowHeadersVisible = False
        Me.grdColours.Size = New System.Drawing.Size(404, 330)
        Me.grdColours.TabIndex = 2
        '
        'colColour
        '
        Me.colColour.HeaderText = "Colour"
        Me.colColour.Name = "colColour"
        Me.colColour.ReadOnly = True
        Me.colColour.Width = 60
        '
        'colLower
        '
        Me.colLower.HeaderText = "From"
        Me.colLower.Name = "colLower"
        Me.colLower.ValueType = GetType(Double)
        Me.colLower.Width = 90
        '
        'colUpper
        '
        Me.colUpper.HeaderText = "To"
        Me.colUpper.Name = "colUpper"
        Me.colUpper.ValueType = GetType(Double)
        Me.colUpper.Width = 90
        '
        'colText
        '
        Me.colText.HeaderText = "Text"
        Me.colText.Name = "colText"
        Me.colText.Width = 140
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(263, 387)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(344, 387)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmConfigColorRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 422)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grdColours)
        Me.Controls.Add(Me.drpColorRanges)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmConfigColorRange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Colours"
        CType(Me.grdColours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents drpColorRanges As System.Windows.Forms.ComboBox
    Friend WithEvents grdColours As System.Windows.Forms.DataGridView
    Friend WithEvents colColour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUpper As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dlgColour As System.Windows.Forms.ColorDialog
End Class
