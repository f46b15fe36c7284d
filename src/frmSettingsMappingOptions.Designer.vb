<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingsMappingOptions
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
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.drpMapProvider = New System.Windows.Forms.ComboBox()
        Me.chkCacheMaps = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(100, 102)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(182, 102)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Map Provider"
        '
        'drpMapProvider
        '
        Me.drpMapProvider.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpMapProvider.FormattingEnabled = True
        Me.drpMapProvider.Items.AddRange(New Object() {"Google Maps", "Bing Maps"})
        Me.drpMapProvider.Location = New System.Drawing.Point(94, 28)
        Me.drpMapProvider.Name = "drpMapProvider"
        Me.drpMapProvider.Size = New System.Drawing.Size(248, 21)
        Me.drpMapProvider.TabIndex = 3
        '
        'chkCacheMaps
        '
        Me.chkCacheMaps.AutoSize = True
        Me.chkCacheMaps.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCacheMaps.Location = New System.Drawing.Point(19, 65)
        Me.chkCacheMaps.Name = "chkCacheMaps"
        Me.chkCacheMaps.Size = New System.Drawing.Size(86, 17)
        Me.chkCacheMaps.TabIndex = 4
        Me.chkCacheMaps.Text = "Cache Maps"
        Me.chkCacheMaps.UseVisualStyleBackColor = True
        '
        'frmSettingsMappingOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 146)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkCacheMaps)
        Me.Controls.Add(Me.drpMapProvider)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Name = "frmSettingsMappingOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mapping Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents drpMapProvider As System.Windows.Forms.ComboBox
    Friend WithEvents chkCacheMaps As System.Windows.Forms.CheckBox
End Class
