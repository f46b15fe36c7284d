<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplayDeviceStatus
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
        Me.grdStatus = New System.Windows.Forms.DataGridView()
        Me.StatusDevice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusLastUpdate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusLatitude = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusLongitude = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusWaiting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdStatus
        '
        Me.grdStatus.AllowUserToAddRows = False
        Me.grdStatus.AllowUserToDeleteRows = False
        Me.grdStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdStatus.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StatusDevice, Me.StatusLastUpdate, Me.StatusLatitude, Me.StatusLongitude, Me.StatusSpeed, Me.StatusWaiting})
        Me.grdStatus.Location = New System.Drawing.Point(12, 12)
        Me.grdStatus.Name = "grdStatus"
        Me.grdStatus.ReadOnly = True
        Me.grdStatus.RowHeadersVisible = False
        Me.grdStatus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdStatus.Size = New System.Drawing.Size(593, 210)
        Me.grdStatus.TabIndex = 0
        '
        'StatusDevice
        '
        Me.StatusDevice.HeaderText = "Device"
        Me.StatusDevice.Name = "StatusDevice"
        Me.StatusDevice.ReadOnly = True
        Me.StatusDevice.Width = 120
        '
        'StatusLastUpdate
        '
        Me.StatusLastUpdate.HeaderText = "Last Update"
        Me.StatusLastUpdate.Name = "StatusLastUpdate"
        Me.StatusLastUpdate.ReadOnly = True
        Me.StatusLastUpdate.Width = 110
        '
        'StatusLatitude
        '
        Me.StatusLatitude.HeaderText = "Latitude"
        Me.StatusLatitude.Name = "StatusLatitude"
        Me.StatusLatitude.ReadOnly = True
        Me.StatusLatitude.Width = 80
        '
        'StatusLongitude
        '
        Me.StatusLongitude.HeaderText = "Longitude"
        Me.StatusLongitude.Name = "StatusLongitude"
        Me.StatusLongitude.ReadOnly = True
        Me.StatusLongitude.Width = 80
        '
        'StatusSpeed
        '
        Me.StatusSpeed.HeaderText = "Speed"
        Me.StatusSpeed.Name = "StatusSpeed"
        Me.StatusSpeed.ReadOnly = True
        Me.StatusSpeed.Width = 50
        '
        'StatusWaiting
        '
        Me.StatusWaiting.HeaderText = "Waiting For Sync"
        Me.StatusWaiting.Name = "StatusWaiting"
        Me.StatusWaiting.ReadOnly = True
        Me.StatusWaiting.Width = 150
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(530, 232)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmDisplayDeviceStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 267)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grdStatus)
        Me.Name = "frmDisplayDeviceStatus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Device Status"
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdStatus As System.Windows.Forms.DataGridView
    Friend WithEvents StatusDevice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusLastUpdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusLatitude As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusLongitude As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusSpeed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusWaiting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
