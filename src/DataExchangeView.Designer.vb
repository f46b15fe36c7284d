<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataExchangeView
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
        Me.ImportLabel = New System.Windows.Forms.Label()
        Me.ShapeImportButton = New System.Windows.Forms.Button()
        Me.ExportLabel = New System.Windows.Forms.Label()
        Me.ExportView = New BlackBoxCore.ExportView()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ImportLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ShapeImportButton, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ExportLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ExportView, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1041, 718)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ImportLabel
        '
        Me.ImportLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImportLabel.Location = New System.Drawing.Point(17, 0)
        Me.ImportLabel.Name = "ImportLabel"
        Me.ImportLabel.Margin = New System.Windows.Forms.Padding(17, 0, 3, 0)
        Me.ImportLabel.Size = New System.Drawing.Size(1021, 41)
        Me.ImportLabel.TabIndex = 0
        Me.ImportLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ImportLabel.Text = "Import"
        '
        'ShapeImportButton
        '
        Me.ShapeImportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShapeImportButton.Location = New System.Drawing.Point(20, 10)
        Me.ShapeImportButton.Margin = New System.Windows.Forms.Padding(20, 10, 20, 10)
        Me.ShapeImportButton.Name = "ShapeImportButton"
        Me.ShapeImportButton.Size = New System.Drawing.Size(243, 45)
        Me.ShapeImportButton.TabIndex = 1
        Me.ShapeImportButton.Text = "Import data from Shape File"
        Me.ShapeImportButton.UseVisualStyleBackColor = True
        '
        'ExportLabel
        '
        Me.ExportLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExportLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportLabel.Location = New System.Drawing.Point(17, 106)
        Me.ExportLabel.Name = "ExportLabel"
        Me.ExportLabel.Margin = New System.Windows.Forms.Padding(17, 0, 3, 0)
        Me.ExportLabel.Size = New System.Drawing.Size(1021, 41)
        Me.ExportLabel.TabIndex = 2
        Me.ExportLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ExportLabel.Text = "Export"
        '
        'ExportView
        '
        Me.ExportView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExportView.Location = New System.Drawing.Point(3, 150)
        Me.ExportView.Name = "ExportView"
        Me.ExportView.Size = New System.Drawing.Size(1035, 565)
        Me.ExportView.TabIndex = 3
        '
        'DataExchangeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "DataExchangeView"
        Me.Size = New System.Drawing.Size(1041, 718)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ImportLabel As Label
    Friend WithEvents ShapeImportButton As Button
    Friend WithEvents ExportLabel As Label
    Friend WithEvents ExportView As ExportView
End Class
