<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldInfoDialog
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
        Me.ReferenceGroupBox = New System.Windows.Forms.GroupBox()
        Me.ReferenceInput = New System.Windows.Forms.TextBox()
        Me.AreaGroupBox = New System.Windows.Forms.GroupBox()
        Me.AreaInput = New System.Windows.Forms.TextBox()
        Me.SoilTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.SoilTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.SoilTextureGroupBox = New System.Windows.Forms.GroupBox()
        Me.SoilTextureComboBox = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.InputLayoutPanel.SuspendLayout()
        Me.ReferenceGroupBox.SuspendLayout()
        Me.AreaGroupBox.SuspendLayout()
        Me.SoilTypeGroupBox.SuspendLayout()
        Me.SoilTextureGroupBox.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(386, 212)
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
        Me.InputLayoutPanel.ColumnCount = 2
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.InputLayoutPanel.Controls.Add(Me.ReferenceGroupBox, 0, 0)
        Me.InputLayoutPanel.Controls.Add(Me.AreaGroupBox, 1, 0)
        Me.InputLayoutPanel.Controls.Add(Me.SoilTypeGroupBox, 0, 2)
        Me.InputLayoutPanel.Controls.Add(Me.SoilTextureGroupBox, 1, 2)
        Me.InputLayoutPanel.Location = New System.Drawing.Point(12, 12)
        Me.InputLayoutPanel.Name = "InputLayoutPanel"
        Me.InputLayoutPanel.RowCount = 4
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.InputLayoutPanel.Size = New System.Drawing.Size(520, 190)
        Me.InputLayoutPanel.TabIndex = 0
        '
        'ReferenceGroupBox
        '
        Me.ReferenceGroupBox.Controls.Add(Me.ReferenceInput)
        Me.ReferenceGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReferenceGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReferenceGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.ReferenceGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ReferenceGroupBox.Name = "ReferenceGroupBox"
        Me.ReferenceGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.ReferenceGroupBox.TabIndex = 0
        Me.ReferenceGroupBox.TabStop = False
        Me.ReferenceGroupBox.Text = "Field Reference* (e.g. SU 123 456)"
        '
        'ReferenceInput
        '
        Me.ReferenceInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReferenceInput.Location = New System.Drawing.Point(3, 22)
        Me.ReferenceInput.Name = "ReferenceInput"
        Me.ReferenceInput.Size = New System.Drawing.Size(244, 26)
        Me.ReferenceInput.TabIndex = 0
        '
        'AreaGroupBox
        '
        Me.AreaGroupBox.Controls.Add(Me.AreaInput)
        Me.AreaGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AreaGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AreaGroupBox.Location = New System.Drawing.Point(265, 5)
        Me.AreaGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.AreaGroupBox.Name = "AreaGroupBox"
        Me.AreaGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.AreaGroupBox.TabIndex = 1
        Me.AreaGroupBox.TabStop = False
        Me.AreaGroupBox.Text = "Field Area* (ha)"
        '
        'AreaInput
        '
        Me.AreaInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AreaInput.Location = New System.Drawing.Point(3, 22)
        Me.AreaInput.Name = "AreaInput"
        Me.AreaInput.Size = New System.Drawing.Size(244, 26)
        Me.AreaInput.TabIndex = 0
        '
        'SoilTypeGroupBox
        '
        Me.SoilTypeGroupBox.Controls.Add(Me.SoilTypeComboBox)
        Me.SoilTypeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SoilTypeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SoilTypeGroupBox.Location = New System.Drawing.Point(5, 100)
        Me.SoilTypeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SoilTypeGroupBox.Name = "SoilTypeGroupBox"
        Me.SoilTypeGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.SoilTypeGroupBox.TabIndex = 2
        Me.SoilTypeGroupBox.TabStop = False
        Me.SoilTypeGroupBox.Text = "Soil Type"
        '
        'SoilTypeComboBox
        '
        Me.SoilTypeComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SoilTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoilTypeComboBox.FormattingEnabled = True
        Me.SoilTypeComboBox.Location = New System.Drawing.Point(3, 22)
        Me.SoilTypeComboBox.Name = "SoilTypeComboBox"
        Me.SoilTypeComboBox.Size = New System.Drawing.Size(244, 28)
        Me.SoilTypeComboBox.TabIndex = 0
        '
        'SoilTextureGroupBox
        '
        Me.SoilTextureGroupBox.Controls.Add(Me.SoilTextureComboBox)
        Me.SoilTextureGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SoilTextureGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SoilTextureGroupBox.Location = New System.Drawing.Point(265, 100)
        Me.SoilTextureGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SoilTextureGroupBox.Name = "SoilTextureGroupBox"
        Me.SoilTextureGroupBox.Size = New System.Drawing.Size(250, 55)
        Me.SoilTextureGroupBox.TabIndex = 3
        Me.SoilTextureGroupBox.TabStop = False
        Me.SoilTextureGroupBox.Text = "Soil Texture"
        '
        'SoilTextureComboBox
        '
        Me.SoilTextureComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SoilTextureComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoilTextureComboBox.FormattingEnabled = True
        Me.SoilTextureComboBox.Location = New System.Drawing.Point(3, 22)
        Me.SoilTextureComboBox.Name = "SoilTextureComboBox"
        Me.SoilTextureComboBox.Size = New System.Drawing.Size(244, 28)
        Me.SoilTextureComboBox.TabIndex = 0
        '
        'FieldInfoDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(544, 253)
        Me.Controls.Add(Me.InputLayoutPanel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FieldInfoDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Field Information"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.InputLayoutPanel.ResumeLayout(False)
        Me.ReferenceGroupBox.ResumeLayout(False)
        Me.ReferenceGroupBox.PerformLayout()
        Me.AreaGroupBox.ResumeLayout(False)
        Me.AreaGroupBox.PerformLayout()
        Me.SoilTypeGroupBox.ResumeLayout(False)
        Me.SoilTextureGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents InputLayoutPanel As TableLayoutPanel
    Friend WithEvents ReferenceGroupBox As GroupBox
    Friend WithEvents ReferenceInput As TextBox
    Friend WithEvents AreaGroupBox As GroupBox
    Friend WithEvents AreaInput As TextBox
    Friend WithEvents SoilTypeGroupBox As GroupBox
    Friend WithEvents SoilTypeComboBox As ComboBox
    Friend WithEvents SoilTextureGroupBox As GroupBox
    Friend WithEvents SoilTextureComboBox As ComboBox
End Class
