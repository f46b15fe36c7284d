<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditZoneMap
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ZoneSizeText = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblIsland = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.txtSelectedZone = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNumberOfZones = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnCancelFunction = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSplit = New System.Windows.Forms.Button()
        Me.btnNewPoly = New System.Windows.Forms.Button()
        Me.Finished = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUndoPoint = New System.Windows.Forms.Button()
        Me.btnEditPolygon = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ZoneSizeText)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblIsland)
        Me.GroupBox1.Controls.Add(Me.btnNext)
        Me.GroupBox1.Controls.Add(Me.btnPrevious)
        Me.GroupBox1.Controls.Add(Me.txtSelectedZone)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtNumberOfZones)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(222, 160)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Zone"
        '
        'ZoneSizeText
        '
        Me.ZoneSizeText.Location = New System.Drawing.Point(108, 68)
        Me.ZoneSizeText.Name = "ZoneSizeText"
        Me.ZoneSizeText.Size = New System.Drawing.Size(80, 20)
        Me.ZoneSizeText.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Zone Size (ha)"
        '
        'lblIsland
        '
        Me.lblIsland.AutoSize = True
        Me.lblIsland.Location = New System.Drawing.Point(11, 94)
        Me.lblIsland.Name = "lblIsland"
        Me.lblIsland.Size = New System.Drawing.Size(59, 13)
        Me.lblIsland.TabIndex = 6
        Me.lblIsland.Text = "Island: Yes"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(103, 114)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(88, 33)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(9, 114)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(88, 33)
        Me.btnPrevious.TabIndex = 4
        Me.btnPrevious.Text = "Previous"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'txtSelectedZone
        '
        Me.txtSelectedZone.Location = New System.Drawing.Point(108, 42)
        Me.txtSelectedZone.Name = "txtSelectedZone"
        Me.txtSelectedZone.Size = New System.Drawing.Size(80, 20)
        Me.txtSelectedZone.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Selected Zone"
        '
        'txtNumberOfZones
        '
        Me.txtNumberOfZones.Location = New System.Drawing.Point(108, 17)
        Me.txtNumberOfZones.Name = "txtNumberOfZones"
        Me.txtNumberOfZones.Size = New System.Drawing.Size(80, 20)
        Me.txtNumberOfZones.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Number Of Zones"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnEditPolygon)
        Me.GroupBox2.Controls.Add(Me.btnUndoPoint)
        Me.GroupBox2.Controls.Add(Me.btnCancelFunction)
        Me.GroupBox2.Controls.Add(Me.btnDelete)
        Me.GroupBox2.Controls.Add(Me.btnSplit)
        Me.GroupBox2.Controls.Add(Me.btnNewPoly)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 178)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(222, 146)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Function"
        '
        'btnCancelFunction
        '
        Me.btnCancelFunction.Location = New System.Drawing.Point(111, 97)
        Me.btnCancelFunction.Name = "btnCancelFunction"
        Me.btnCancelFunction.Size = New System.Drawing.Size(96, 33)
        Me.btnCancelFunction.TabIndex = 7
        Me.btnCancelFunction.Text = "Cancel Function"
        Me.btnCancelFunction.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(111, 19)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(96, 33)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnSplit
        '
        Me.btnSplit.Location = New System.Drawing.Point(9, 19)
        Me.btnSplit.Name = "btnSplit"
        Me.btnSplit.Size = New System.Drawing.Size(96, 33)
        Me.btnSplit.TabIndex = 5
        Me.btnSplit.Text = "Split"
        Me.btnSplit.UseVisualStyleBackColor = True
        '
        'btnNewPoly
        '
        Me.btnNewPoly.Location = New System.Drawing.Point(9, 58)
        Me.btnNewPoly.Name = "btnNewPoly"
        Me.btnNewPoly.Size = New System.Drawing.Size(93, 33)
        Me.btnNewPoly.TabIndex = 4
        Me.btnNewPoly.Text = "New Polygon"
        Me.btnNewPoly.UseVisualStyleBackColor = True
        '
        'Finished
        '
        Me.Finished.Location = New System.Drawing.Point(124, 330)
        Me.Finished.Name = "Finished"
        Me.Finished.Size = New System.Drawing.Size(88, 33)
        Me.Finished.TabIndex = 13
        Me.Finished.Text = "Finished"
        Me.Finished.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(28, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 33)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnUndoPoint
        '
        Me.btnUndoPoint.Location = New System.Drawing.Point(111, 58)
        Me.btnUndoPoint.Name = "btnUndoPoint"
        Me.btnUndoPoint.Size = New System.Drawing.Size(96, 33)
        Me.btnUndoPoint.TabIndex = 8
        Me.btnUndoPoint.Text = "Undo Point"
        Me.btnUndoPoint.UseVisualStyleBackColor = True
        '
        'btnEditPolygon
        '
        Me.btnEditPolygon.Location = New System.Drawing.Point(9, 97)
        Me.btnEditPolygon.Name = "btnEditPolygon"
        Me.btnEditPolygon.Size = New System.Drawing.Size(93, 33)
        Me.btnEditPolygon.TabIndex = 9
        Me.btnEditPolygon.Text = "Edit Polygon"
        Me.btnEditPolygon.UseVisualStyleBackColor = True
        '
        'frmEditZoneMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(245, 376)
        Me.ControlBox = False
        Me.Controls.Add(Me.Finished)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmEditZoneMap"
        Me.Text = "Edit Zone Map"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents txtSelectedZone As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNumberOfZones As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelFunction As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSplit As System.Windows.Forms.Button
    Friend WithEvents btnNewPoly As System.Windows.Forms.Button
    Friend WithEvents Finished As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblIsland As System.Windows.Forms.Label
    Friend WithEvents ZoneSizeText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnUndoPoint As System.Windows.Forms.Button
    Friend WithEvents btnEditPolygon As System.Windows.Forms.Button
End Class
