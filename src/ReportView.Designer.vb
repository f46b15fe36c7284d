<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ConfigPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.MappingReportButton = New System.Windows.Forms.Button()
        Me.pHReportButton = New System.Windows.Forms.Button()
        Me.PKReportButton = New System.Windows.Forms.Button()
        Me.ReportPanel = New System.Windows.Forms.Panel()
        Me.CarbonButton = New System.Windows.Forms.Button()
        Me.ConfigPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ConfigPanel
        '
        Me.ConfigPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConfigPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.ConfigPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConfigPanel.Location = New System.Drawing.Point(0, 0)
        Me.ConfigPanel.Name = "ConfigPanel"
        Me.ConfigPanel.Size = New System.Drawing.Size(957, 725)
        Me.ConfigPanel.TabIndex = 8
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.AliceBlue
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 83.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.MappingReportButton, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pHReportButton, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PKReportButton, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ReportPanel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CarbonButton, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(955, 723)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'MappingReportButton
        '
        Me.MappingReportButton.BackColor = System.Drawing.Color.AliceBlue
        Me.MappingReportButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MappingReportButton.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.MappingReportButton.FlatAppearance.BorderSize = 2
        Me.MappingReportButton.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.MappingReportButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.MappingReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MappingReportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MappingReportButton.Location = New System.Drawing.Point(3, 3)
        Me.MappingReportButton.Name = "MappingReportButton"
        Me.MappingReportButton.Size = New System.Drawing.Size(153, 54)
        Me.MappingReportButton.TabIndex = 0
        Me.MappingReportButton.Text = "Mapping"
        Me.MappingReportButton.UseVisualStyleBackColor = False
        '
        'pHReportButton
        '
        Me.pHReportButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pHReportButton.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.pHReportButton.FlatAppearance.BorderSize = 2
        Me.pHReportButton.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.pHReportButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.pHReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pHReportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pHReportButton.Location = New System.Drawing.Point(3, 63)
        Me.pHReportButton.Name = "pHReportButton"
        Me.pHReportButton.Size = New System.Drawing.Size(153, 54)
        Me.pHReportButton.TabIndex = 1
        Me.pHReportButton.Text = "pH"
        Me.pHReportButton.UseVisualStyleBackColor = True
        '
        'PKReportButton
        '
        Me.PKReportButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PKReportButton.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.PKReportButton.FlatAppearance.BorderSize = 2
        Me.PKReportButton.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.PKReportButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.PKReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PKReportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PKReportButton.Location = New System.Drawing.Point(3, 123)
        Me.PKReportButton.Name = "PKReportButton"
        Me.PKReportButton.Size = New System.Drawing.Size(153, 54)
        Me.PKReportButton.TabIndex = 2
        Me.PKReportButton.Text = "P+K"
        Me.PKReportButton.UseVisualStyleBackColor = True
        '
        'ReportPanel
        '
        Me.ReportPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReportPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportPanel.Location = New System.Drawing.Point(162, 3)
        Me.ReportPanel.Name = "ReportPanel"
        Me.TableLayoutPanel1.SetRowSpan(Me.ReportPanel, 5)
        Me.ReportPanel.Size = New System.Drawing.Size(790, 717)
        Me.ReportPanel.TabIndex = 6
        '
        'CarbonButton
        '
        Me.CarbonButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CarbonButton.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.CarbonButton.FlatAppearance.BorderSize = 2
        Me.CarbonButton.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.CarbonButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.CarbonButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CarbonButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CarbonButton.Location = New System.Drawing.Point(3, 183)
        Me.CarbonButton.Name = "CarbonButton"
        Me.CarbonButton.Size = New System.Drawing.Size(153, 54)
        Me.CarbonButton.TabIndex = 7
        Me.CarbonButton.Text = "Carbon"
        Me.CarbonButton.UseVisualStyleBackColor = True
        '
        'ReportView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ConfigPanel)
        Me.Name = "ReportView"
        Me.Size = New System.Drawing.Size(957, 725)
        Me.ConfigPanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ConfigPanel As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MappingReportButton As System.Windows.Forms.Button
    Friend WithEvents pHReportButton As System.Windows.Forms.Button
    Friend WithEvents PKReportButton As System.Windows.Forms.Button
    Friend WithEvents ReportPanel As System.Windows.Forms.Panel
    Friend WithEvents CarbonButton As System.Windows.Forms.Button

End Class
