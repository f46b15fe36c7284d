<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateSamplePlan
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
        Me.grpGridOptions = New System.Windows.Forms.GroupBox()
        Me.radManual = New System.Windows.Forms.RadioButton()
        Me.txtGridSize = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radHorizontalAlternating = New System.Windows.Forms.RadioButton()
        Me.radVerticalShuffle = New System.Windows.Forms.RadioButton()
        Me.radHorizontalShuffle = New System.Windows.Forms.RadioButton()
        Me.radNormalGrid = New System.Windows.Forms.RadioButton()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.radRotated = New System.Windows.Forms.RadioButton()
        Me.radRotatedWithZoneMap = New System.Windows.Forms.RadioButton()
        Me.grpGridOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpGridOptions
        '
        Me.grpGridOptions.Controls.Add(Me.radRotatedWithZoneMap)
        Me.grpGridOptions.Controls.Add(Me.radRotated)
        Me.grpGridOptions.Controls.Add(Me.radManual)
        Me.grpGridOptions.Controls.Add(Me.txtGridSize)
        Me.grpGridOptions.Controls.Add(Me.Label1)
        Me.grpGridOptions.Controls.Add(Me.radHorizontalAlternating)
        Me.grpGridOptions.Controls.Add(Me.radVerticalShuffle)
        Me.grpGridOptions.Controls.Add(Me.radHorizontalShuffle)
        Me.grpGridOptions.Controls.Add(Me.radNormalGrid)
        Me.grpGridOptions.Location = New System.Drawing.Point(12, 12)
        Me.grpGridOptions.Name = "grpGridOptions"
        Me.grpGridOptions.Size = New System.Drawing.Size(254, 241)
        Me.grpGridOptions.TabIndex = 1
        Me.grpGridOptions.TabStop = False
        Me.grpGridOptions.Text = "Plan Options"
        '
        'radManual
        '
        Me.radManual.AutoSize = True
        Me.radManual.Checked = True
        Me.radManual.Location = New System.Drawing.Point(34, 34)
        Me.radManual.Name = "radManual"
        Me.radManual.Size = New System.Drawing.Size(84, 17)
        Me.radManual.TabIndex = 0
        Me.radManual.TabStop = True
        Me.radManual.Text = "Manual Plan"
        Me.radManual.UseVisualStyleBackColor = True
        '
        'txtGridSize
        '
        Me.txtGridSize.Enabled = False
        Me.txtGridSize.Location = New System.Drawing.Point(133, 204)
        Me.txtGridSize.Name = "txtGridSize"
        Me.txtGridSize.Size = New System.Drawing.Size(82, 20)
        Me.txtGridSize.TabIndex = 5
        Me.txtGridSize.Text = "100"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 207)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Grid Size In Meters"
        '
        'radHorizontalAlternating
        '
        Me.radHorizontalAlternating.AutoSize = True
        Me.radHorizontalAlternating.Location = New System.Drawing.Point(34, 129)
        Me.radHorizontalAlternating.Name = "radHorizontalAlternating"
        Me.radHorizontalAlternating.Size = New System.Drawing.Size(125, 17)
        Me.radHorizontalAlternating.TabIndex = 4
        Me.radHorizontalAlternating.Text = "Horizontal Alternating"
        Me.radHorizontalAlternating.UseVisualStyleBackColor = True
        '
        'radVerticalShuffle
        '
        Me.radVerticalShuffle.AutoSize = True
        Me.radVerticalShuffle.Location = New System.Drawing.Point(34, 105)
        Me.radVerticalShuffle.Name = "radVerticalShuffle"
        Me.radVerticalShuffle.Size = New System.Drawing.Size(96, 17)
        Me.radVerticalShuffle.TabIndex = 3
        Me.radVerticalShuffle.Text = "Vertical Shuffle"
        Me.radVerticalShuffle.UseVisualStyleBackColor = True
        '
        'radHorizontalShuffle
        '
        Me.radHorizontalShuffle.AutoSize = True
        Me.radHorizontalShuffle.Location = New System.Drawing.Point(34, 81)
        Me.radHorizontalShuffle.Name = "radHorizontalShuffle"
        Me.radHorizontalShuffle.Size = New System.Drawing.Size(108, 17)
        Me.radHorizontalShuffle.TabIndex = 2
        Me.radHorizontalShuffle.Text = "Horizontal Shuffle"
        Me.radHorizontalShuffle.UseVisualStyleBackColor = True
        '
        'radNormalGrid
        '
        Me.radNormalGrid.AutoSize = True
        Me.radNormalGrid.Location = New System.Drawing.Point(34, 57)
        Me.radNormalGrid.Name = "radNormalGrid"
        Me.radNormalGrid.Size = New System.Drawing.Size(80, 17)
        Me.radNormalGrid.TabIndex = 1
        Me.radNormalGrid.Text = "Normal Grid"
        Me.radNormalGrid.UseVisualStyleBackColor = True
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(64, 274)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(75, 23)
        Me.btnCreate.TabIndex = 6
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(145, 274)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'radRotated
        '
        Me.radRotated.AutoSize = True
        Me.radRotated.Location = New System.Drawing.Point(34, 152)
        Me.radRotated.Name = "radRotated"
        Me.radRotated.Size = New System.Drawing.Size(85, 17)
        Me.radRotated.TabIndex = 6
        Me.radRotated.Text = "Rotated Grid"
        Me.radRotated.UseVisualStyleBackColor = True
        '
        'radRotatedWithZoneMap
        '
        Me.radRotatedWithZoneMap.AutoSize = True
        Me.radRotatedWithZoneMap.Location = New System.Drawing.Point(34, 175)
        Me.radRotatedWithZoneMap.Name = "radRotatedWithZoneMap"
        Me.radRotatedWithZoneMap.Size = New System.Drawing.Size(199, 17)
        Me.radRotatedWithZoneMap.TabIndex = 7
        Me.radRotatedWithZoneMap.Text = "Rotated Grid with Gridded Zone Map"
        Me.radRotatedWithZoneMap.UseVisualStyleBackColor = True
        '
        'frmCreateSamplePlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(278, 313)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.grpGridOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateSamplePlan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Sample Plan"
        Me.grpGridOptions.ResumeLayout(False)
        Me.grpGridOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpGridOptions As System.Windows.Forms.GroupBox
    Friend WithEvents txtGridSize As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radHorizontalAlternating As System.Windows.Forms.RadioButton
    Friend WithEvents radVerticalShuffle As System.Windows.Forms.RadioButton
    Friend WithEvents radHorizontalShuffle As System.Windows.Forms.RadioButton
    Friend WithEvents radNormalGrid As System.Windows.Forms.RadioButton
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents radManual As System.Windows.Forms.RadioButton
    Friend WithEvents radRotatedWithZoneMap As System.Windows.Forms.RadioButton
    Friend WithEvents radRotated As System.Windows.Forms.RadioButton
End Class
