<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSurfaceMap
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
        Me.pnlMap = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.numGridSize = New System.Windows.Forms.NumericUpDown()
        Me.btnShowGrid = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.numGridSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMap
        '
        Me.pnlMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMap.Location = New System.Drawing.Point(12, 12)
        Me.pnlMap.Name = "pnlMap"
        Me.pnlMap.Size = New System.Drawing.Size(640, 480)
        Me.pnlMap.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 507)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Grid Size (m)"
        '
        'numGridSize
        '
        Me.numGridSize.Location = New System.Drawing.Point(87, 505)
        Me.numGridSize.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numGridSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numGridSize.Name = "numGridSize"
        Me.numGridSize.Size = New System.Drawing.Size(70, 20)
        Me.numGridSize.TabIndex = 2
        Me.numGridSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'btnShowGrid
        '
        Me.btnShowGrid.Location = New System.Drawing.Point(171, 502)
        Me.btnShowGrid.Name = "btnShowGrid"
        Me.btnShowGrid.Size = New System.Drawing.Size(87, 23)
        Me.btnShowGrid.TabIndex = 3
        Me.btnShowGrid.Text = "Show Grid"
        Me.btnShowGrid.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(577, 502)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmSurfaceMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 537)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnShowGrid)
        Me.Controls.Add(Me.numGridSize)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlMap)
        Me.Name = "frmSurfaceMap"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Surface Mapping"
        CType(Me.numGridSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlMap As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numGridSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnShowGrid As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
