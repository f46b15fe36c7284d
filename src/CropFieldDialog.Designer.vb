<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CropFieldDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.InputLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CropGroupBox = New System.Windows.Forms.GroupBox()
        Me.CropComboBox = New System.Windows.Forms.ComboBox()
        Me.CropAreaGroupBox = New System.Windows.Forms.GroupBox()
        Me.CropAreaInput = New System.Windows.Forms.TextBox()
        Me.FieldTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.WholeFieldCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuffixGroupBox = New System.Windows.Forms.GroupBox()
        Me.SuffixInput = New System.Windows.Forms.TextBox()
        Me.PlannedDateGroupBox = New System.Windows.Forms.GroupBox()
        Me.PlannedDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.ActualDateGroupBox = New System.Windows.Forms.GroupBox()
        Me.ActualDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.InputLayoutPanel.SuspendLayout()
        Me.CropGroupBox.SuspendLayout()
        Me.CropAreaGroupBox.SuspendLayout()
        Me.FieldTypeGroupBox.SuspendLayout()
        Me.SuffixGroupBox.SuspendLayout()
        Me.PlannedDateGroupBox.SuspendLayout()
        Me.ActualDateGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(646, 212)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Save"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'InputLayoutPanel
        '
        Me.InputLayoutPanel.ColumnCount = 3
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.InputLayoutPanel.Controls.Add(Me.CropGroupBox, 0, 0)
        Me.InputLayoutPanel.Controls.Add(Me.CropAreaGroupBox, 1, 0)
        Me.InputLayoutPanel.Controls.Add(Me.FieldTypeGroupBox, 2, 0)
        Me.InputLayoutPanel.Controls.Add(Me.SuffixGroupBox, 0, 2)
        Me.InputLayoutPanel.Controls.Add(Me.PlannedDateGroupBox, 1, 2)
        Me.InputLayoutPanel.Controls.Add(Me.ActualDateGroupBox, 2, 2)
        Me.InputLayoutPanel.Location = New System.Drawing.Point(12, 12)
        Me.InputLayoutPanel.Name = "InputLayoutPanel"
        Me.InputLayoutPanel.RowCount = 4
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.InputLayoutPanel.Size = New System.Drawing.Size(780, 190)
        Me.InputLayoutPanel.TabIndex = 0
        '
        'CropGroupBox
        '
        Me.CropGroupBox.Controls.Add(Me.CropComboBox)
        Me.CropGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CropGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CropGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.CropGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CropGroupBox.Name = "CropGroupBox"
        Me.CropGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.CropGroupBox.TabIndex = 0
        Me.CropGroupBox.TabStop = False
        Me.CropGroupBox.Text = "Crop*"
        '
        'CropComboBox
        '
        Me.CropComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CropComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CropComboBox.FormattingEnabled = True
        Me.CropComboBox.Location = New System.Drawing.Point(3, 22)
        Me.CropComboBox.Name = "CropComboBox"
        Me.CropComboBox.Size = New System.Drawing.Size(244, 28)
        Me.CropComboBox.TabIndex = 0
        '
        'CropAreaGroupBox
        '
        Me.CropAreaGroupBox.Controls.Add(Me.CropAreaInput)
        Me.CropAreaGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CropAreaGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CropAreaGroupBox.Location = New System.Drawing.Point(265, 5)
        Me.CropAreaGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CropAreaGroupBox.Name = "CropAreaGroupBox"
        Me.CropAreaGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.CropAreaGroupBox.TabIndex = 1
        Me.CropAreaGroupBox.TabStop = False
        Me.CropAreaGroupBox.Text = "Crop Area* (ha)"
        '
        'CropAreaInput
        '
        Me.CropAreaInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CropAreaInput.Location = New System.Drawing.Point(3, 22)
        Me.CropAreaInput.Name = "CropAreaInput"
        Me.CropAreaInput.Size = New System.Drawing.Size(244, 26)
        Me.CropAreaInput.TabIndex = 0
        '
        'FieldTypeGroupBox
        '
        Me.FieldTypeGroupBox.Controls.Add(Me.WholeFieldCheckBox)
        Me.FieldTypeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldTypeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldTypeGroupBox.Location = New System.Drawing.Point(525, 5)
        Me.FieldTypeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.FieldTypeGroupBox.Name = "FieldTypeGroupBox"
        Me.FieldTypeGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.FieldTypeGroupBox.TabIndex = 2
        Me.FieldTypeGroupBox.TabStop = False
        Me.FieldTypeGroupBox.Text = "Field Type"
        '
        'WholeFieldCheckBox
        '
        Me.WholeFieldCheckBox.AutoSize = True
        Me.WholeFieldCheckBox.Location = New System.Drawing.Point(10, 22)
        Me.WholeFieldCheckBox.Name = "WholeFieldCheckBox"
        Me.WholeFieldCheckBox.Size = New System.Drawing.Size(110, 24)
        Me.WholeFieldCheckBox.TabIndex = 0
        Me.WholeFieldCheckBox.Text = "Whole Field"
        Me.WholeFieldCheckBox.UseVisualStyleBackColor = True
        '
        'SuffixGroupBox
        '
        Me.SuffixGroupBox.Controls.Add(Me.SuffixInput)
        Me.SuffixGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuffixGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuffixGroupBox.Location = New System.Drawing.Point(5, 100)
        Me.SuffixGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SuffixGroupBox.Name = "SuffixGroupBox"
        Me.SuffixGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.SuffixGroupBox.TabIndex = 3
        Me.SuffixGroupBox.TabStop = False
        Me.SuffixGroupBox.Text = "Suffix"
        '
        'SuffixInput
        '
        Me.SuffixInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuffixInput.Location = New System.Drawing.Point(3, 22)
        Me.SuffixInput.Name = "SuffixInput"
        Me.SuffixInput.Size = New System.Drawing.Size(244, 26)
        Me.SuffixInput.TabIndex = 0
        '
        'PlannedDateGroupBox
        '
        Me.PlannedDateGroupBox.Controls.Add(Me.PlannedDatePicker)
        Me.PlannedDateGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlannedDateGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlannedDateGroupBox.Location = New System.Drawing.Point(265, 100)
        Me.PlannedDateGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.PlannedDateGroupBox.Name = "PlannedDateGroupBox"
        Me.PlannedDateGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.PlannedDateGroupBox.TabIndex = 4
        Me.PlannedDateGroupBox.TabStop = False
        Me.PlannedDateGroupBox.Text = "Planned Date"
        '
        'PlannedDatePicker
        '
        Me.PlannedDatePicker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlannedDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.PlannedDatePicker.ShowCheckBox = True
        Me.PlannedDatePicker.Checked = False
        Me.PlannedDatePicker.Location = New System.Drawing.Point(3, 22)
        Me.PlannedDatePicker.Name = "PlannedDatePicker"
        Me.PlannedDatePicker.Size = New System.Drawing.Size(244, 26)
        Me.PlannedDatePicker.TabIndex = 0
        '
        'ActualDateGroupBox
        '
        Me.ActualDateGroupBox.Controls.Add(Me.ActualDatePicker)
        Me.ActualDateGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActualDateGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActualDateGroupBox.Location = New System.Drawing.Point(525, 100)
        Me.ActualDateGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ActualDateGroupBox.Name = "ActualDateGroupBox"
        Me.ActualDateGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.ActualDateGroupBox.TabIndex = 5
        Me.ActualDateGroupBox.TabStop = False
        Me.ActualDateGroupBox.Text = "Planted Date"
        '
        'ActualDatePicker
        '
        Me.ActualDatePicker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActualDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.ActualDatePicker.ShowCheckBox = True
        Me.ActualDatePicker.Checked = False
        Me.ActualDatePicker.Location = New System.Drawing.Point(3, 22)
        Me.ActualDatePicker.Name = "ActualDatePicker"
        Me.ActualDatePicker.Size = New System.Drawing.Size(244, 26)
        Me.ActualDatePicker.TabIndex = 0
        '
        'CropFieldDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(804, 253)
        Me.Controls.Add(Me.InputLayoutPanel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CropFieldDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cropping Field"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.InputLayoutPanel.ResumeLayout(False)
        Me.CropGroupBox.ResumeLayout(False)
        Me.CropAreaGroupBox.ResumeLayout(False)
        Me.CropAreaGroupBox.PerformLayout()
        Me.FieldTypeGroupBox.ResumeLayout(False)
        Me.FieldTypeGroupBox.PerformLayout()
        Me.SuffixGroupBox.ResumeLayout(False)
        Me.SuffixGroupBox.PerformLayout()
        Me.PlannedDateGroupBox.ResumeLayout(False)
        Me.ActualDateGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents InputLayoutPanel As TableLayoutPanel
    Friend WithEvents CropGroupBox As GroupBox
    Friend WithEvents CropComboBox As ComboBox
    Friend WithEvents CropAreaGroupBox As GroupBox
    Friend WithEvents CropAreaInput As TextBox
    Friend WithEvents FieldTypeGroupBox As GroupBox
    Friend WithEvents WholeFieldCheckBox As CheckBox
    Friend WithEvents SuffixGroupBox As GroupBox
    Friend WithEvents SuffixInput As TextBox
    Friend WithEvents PlannedDateGroupBox As GroupBox
    Friend WithEvents PlannedDatePicker As DateTimePicker
    Friend WithEvents ActualDateGroupBox As GroupBox
    Friend WithEvents ActualDatePicker As DateTimePicker
End Class
