<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplayJobSummary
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
        Me.grdJobs = New System.Windows.Forms.DataGridView()
        Me.JobDevice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobOperator = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobEnd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobRecord = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.grdJobs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdJobs
        '
        Me.grdJobs.AllowUserToAddRows = False
        Me.grdJobs.AllowUserToDeleteRows = False
        Me.grdJobs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdJobs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.JobDevice, Me.JobOperator, Me.JobStart, Me.JobEnd, Me.JobRecord})
        Me.grdJobs.Location = New System.Drawing.Point(12, 12)
        Me.grdJobs.Name = "grdJobs"
        Me.grdJobs.ReadOnly = True
        Me.grdJobs.RowHeadersVisible = False
        Me.grdJobs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdJobs.Size = New System.Drawing.Size(593, 210)
        Me.grdJobs.TabIndex = 0
        '
        'JobDevice
        '
        Me.JobDevice.HeaderText = "Device"
        Me.JobDevice.Name = "JobDevice"
        Me.JobDevice.ReadOnly = True
        Me.JobDevice.Width = 110
        '
        'JobOperator
        '
        Me.JobOperator.HeaderText = "Operator"
        Me.JobOperator.Name = "JobOperator"
        Me.JobOperator.ReadOnly = True
        Me.JobOperator.Width = 110
        '
        'JobStart
        '
        Me.JobStart.HeaderText = "Start"
        Me.JobStart.Name = "JobStart"
        Me.JobStart.ReadOnly = True
        Me.JobStart.Width = 120
        '
        'JobEnd
        '
        Me.JobEnd.HeaderText = "End"
        Me.JobEnd.Name = "JobEnd"
        Me.JobEnd.ReadOnly = True
        Me.JobEnd.Width = 120
        '
        'JobRecord
        '
        Me.JobRecord.HeaderText = "Record"
        Me.JobRecord.Name = "JobRecord"
        Me.JobRecord.ReadOnly = True
        Me.JobRecord.Width = 130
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
        'frmDisplayJobSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 267)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grdJobs)
        Me.Name = "frmDisplayJobSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Job Summary"
        CType(Me.grdJobs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdJobs As System.Windows.Forms.DataGridView
    Friend WithEvents JobDevice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobOperator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobStart As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobEnd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobRecord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
