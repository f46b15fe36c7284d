<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditPointJob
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
        Me.btnAddPoint = New System.Windows.Forms.Button()
        Me.btnMovePoint = New System.Windows.Forms.Button()
        Me.btnDeletePoint = New System.Windows.Forms.Button()
        Me.btnFinished = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnAddPoint
        '
        Me.btnAddPoint.Location = New System.Drawing.Point(12, 4)
        Me.btnAddPoint.Name = "btnAddPoint"
        Me.btnAddPoint.Size = New System.Drawing.Size(69, 30)
        Me.btnAddPoint.TabIndex = 0
        Me.btnAddPoint.Text = "Add"
        Me.btnAddPoint.UseVisualStyleBackColor = True
        '
        'btnMovePoint
        '
        Me.btnMovePoint.Location = New System.Drawing.Point(87, 4)
        Me.btnMovePoint.Name = "btnMovePoint"
        Me.btnMovePoint.Size = New System.Drawing.Size(69, 30)
        Me.btnMovePoint.TabIndex = 1
        Me.btnMovePoint.Text = "Move"
        Me.btnMovePoint.UseVisualStyleBackColor = True
        '
        'btnDeletePoint
        '
        Me.btnDeletePoint.Location = New System.Drawing.Point(162, 4)
        Me.btnDeletePoint.Name = "btnDeletePoint"
        Me.btnDeletePoint.Size = New System.Drawing.Size(69, 30)
        Me.btnDeletePoint.TabIndex = 2
        Me.btnDeletePoint.Text = "Delete"
        Me.btnDeletePoint.UseVisualStyleBackColor = True
        '
        'btnFinished
        '
        Me.btnFinished.Location = New System.Drawing.Point(12, 40)
        Me.btnFinished.Name = "btnFinished"
        Me.btnFinished.Size = New System.Drawing.Size(219, 30)
        Me.btnFinished.TabIndex = 3
        Me.btnFinished.Text = "Finished"
        Me.btnFinished.UseVisualStyleBackColor = True
        '
        'frmEditPointJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(238, 75)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnFinished)
        Me.Controls.Add(Me.btnDeletePoint)
        Me.Controls.Add(Me.btnMovePoint)
        Me.Controls.Add(Me.btnAddPoint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmEditPointJob"
        Me.Text = "Edit Point Job"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAddPoint As System.Windows.Forms.Button
    Friend WithEvents btnMovePoint As System.Windows.Forms.Button
    Friend WithEvents btnDeletePoint As System.Windows.Forms.Button
    Friend WithEvents btnFinished As System.Windows.Forms.Button
End Class
