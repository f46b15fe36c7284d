<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigView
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ProductsButton = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ConfigPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 83.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.ProductsButton, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Button4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Button5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Button6, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ConfigPanel, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1533, 748)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ProductsButton
        '
        Me.ProductsButton.BackColor = System.Drawing.Color.AliceBlue
        Me.ProductsButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductsButton.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.ProductsButton.FlatAppearance.BorderSize = 2
        Me.ProductsButton.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.ProductsButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.ProductsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ProductsButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductsButton.Location = New System.Drawing.Point(3, 3)
        Me.ProductsButton.Name = "ProductsButton"
        Me.ProductsButton.Size = New System.Drawing.Size(249, 54)
        Me.ProductsButton.TabIndex = 0
        Me.ProductsButton.Text = "Products"
        Me.ProductsButton.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.Button2.FlatAppearance.BorderSize = 2
        Me.Button2.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(3, 63)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(249, 54)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Devices"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.Button3.FlatAppearance.BorderSize = 2
        Me.Button3.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.Button3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(3, 123)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(249, 54)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Vehicles"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.Button4.FlatAppearance.BorderSize = 2
        Me.Button4.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.Button4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(3, 183)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(249, 54)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Operators"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.Button5.FlatAppearance.BorderSize = 2
        Me.Button5.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(3, 243)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(249, 54)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Sub Job Types"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.Button6.FlatAppearance.BorderSize = 2
        Me.Button6.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ControlDark
        Me.Button6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSlateGray
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(3, 303)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(249, 54)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "Settings"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ConfigPanel
        '
        Me.ConfigPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConfigPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConfigPanel.Location = New System.Drawing.Point(258, 3)
        Me.ConfigPanel.Name = "ConfigPanel"
        Me.TableLayoutPanel1.SetRowSpan(Me.ConfigPanel, 7)
        Me.ConfigPanel.Size = New System.Drawing.Size(1272, 742)
        Me.ConfigPanel.TabIndex = 6
        '
        'ConfigView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ConfigView"
        Me.Size = New System.Drawing.Size(1533, 748)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ProductsButton As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents ConfigPanel As Panel
End Class
