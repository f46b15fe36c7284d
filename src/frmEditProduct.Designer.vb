<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditProduct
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.numAmountPerPointOne = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.numTargetpH = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.numHighestRate = New System.Windows.Forms.NumericUpDown()
        Me.grpMethod = New System.Windows.Forms.GroupBox()
        Me.radAmountPerPointOne = New System.Windows.Forms.RadioButton()
        Me.radRanges = New System.Windows.Forms.RadioButton()
        Me.gridRanges = New System.Windows.Forms.DataGridView()
        Me.colLower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHigher = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colColour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkCustomColours = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numAmountPerPointOne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTargetpH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHighestRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMethod.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(190, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(195, 20)
        Me.txtName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Amount per 0.1 pH"
        '
        'numAmountPerPointOne
        '
        Me.numAmountPerPointOne.DecimalPlaces = 2
        Me.numAmountPerPointOne.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numAmountPerPointOne.Location = New System.Drawing.Point(190, 38)
        Me.numAmountPerPointOne.Name = "numAmountPerPointOne"
        Me.numAmountPerPointOne.Size = New System.Drawing.Size(100, 20)
        Me.numAmountPerPointOne.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Target pH"
        '
        'numTargetpH
        '
        Me.numTargetpH.DecimalPlaces = 1
        Me.numTargetpH.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numTargetpH.Maximum = New Decimal(New Integer() {14, 0, 0, 0})
        Me.numTargetpH.Location = New System.Drawing.Point(190, 64)
        Me.numTargetpH.Name = "numTargetpH"
        Me.numTargetpH.Size = New System.Drawing.Size(100, 20)
        Me.numTargetpH.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Highest rate before a second map"
        '
        'numHighestRate
        '
        Me.numHighestRate.DecimalPlaces = 2
        Me.numHighestRate.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numHighestRate.Location = New System.Drawing.Point(190, 90)
        Me.numHighestRate.Name = "numHighestRate"
        Me.numHighestRate.Size = New System.Drawing.Size(100, 20)
        Me.numHighestRate.TabIndex = 7
        '
        'grpMethod
        '
        Me.grpMethod.Controls.Add(Me.radAmountPerPointOne)
        Me.grpMethod.Controls.Add(Me.radRanges)
        Me.grpMethod.Location = New System.Drawing.Point(12, 120)
        Me.grpMethod.Name = "grpMethod"
        Me.grpMethod.Size = New System.Drawing.Size(373, 70)
        Me.grpMethod.TabIndex = 8
        Me.grpMethod.Text = "Method"
        '
        'radAmountPerPointOne
        '
        Me.radAmountPerPointOne.AutoSize = True
        Me.radAmountPerPointOne.Location = New System.Drawing.Point(10, 19)
        Me.radAmountPerPointOne.Name = "radAmountPerPointOne"
        Me.radAmountPerPointOne.Size = New System.Drawing.Size(250, 17)
        Me.radAmountPerPointOne.TabIndex = 0
        Me.radAmountPerPointOne.Text = "Amount per 0.1 pH below the target"
        Me.radAmountPerPointOne.UseVisualStyleBackColor = True
        '
        'radRanges
        '
        Me.radRanges.AutoSize = True
        Me.radRanges.Location = New System.Drawing.Point(10, 42)
        Me.radRanges.Name = "radRanges"
        Me.radRanges.Size = New System.Drawing.Size(250, 17)
        Me.radRanges.TabIndex = 1
        Me.radRanges.Text = "Rate for each pH range"
        Me.radRanges.UseVisualStyleBackColor = True
        '
        'gridRanges
        '
        Me.gridRanges.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridRanges.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLower, Me.colHigher, Me.colRate, Me.colColour})
        Me.gridRanges.Location = New System.Drawing.Point(12, 200)
        Me.gridRanges.Name = "gridRanges"
        Me.gridRanges.Size = New System.Drawing.Size(373, 200)
        Me.gridRanges.TabIndex = 9
        '
        'colLower
        '
        Me.colLower.HeaderText = "Lower pH"
        Me.colLower.Name = "colLower"
        Me.colLower.Width = 75
        '
        'colHigher
        '
        Me.colHigher.HeaderText = "Higher pH"
        Me.colHigher.Name = "colHigher"
        Me.colHigher.Width = 75
        '
        'colRate
        '
        Me.colRate.HeaderText = "Rate"
        Me.colRate.Name = "colRate"
        Me.colRate.Width = 75
        '
        'colColour
        '
        Me.colColour.HeaderText = "Colour (#RRGGBB)"
        Me.colColour.Name = "colColour"
        Me.colColour.Width = 105
        '
        'chkCustomColours
        '
        Me.chkCustomColours.AutoSize = True
        Me.chkCustomColours.Location = New System.Drawing.Point(12, 410)
        Me.chkCustomColours.Name = "chkCustomColours"
        Me.chkCustomColours.Size = New System.Drawing.Size(160, 17)
        Me.chkCustomColours.TabIndex = 10
        Me.chkCustomColours.Text = "Use the range colours"
        Me.chkCustomColours.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(199, 440)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 28)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(295, 440)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmEditProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 480)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkCustomColours)
        Me.Controls.Add(Me.gridRanges)
        Me.Controls.Add(Me.grpMethod)
        Me.Controls.Add(Me.numHighestRate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.numTargetpH)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.numAmountPerPointOne)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditProduct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lime Product"
        CType(Me.numAmountPerPointOne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTargetpH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHighestRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridRanges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMethod.ResumeLayout(False)
        Me.grpMethod.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents numAmountPerPointOne As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numTargetpH As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents numHighestRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpMethod As System.Windows.Forms.GroupBox
    Friend WithEvents radAmountPerPointOne As System.Windows.Forms.RadioButton
    Friend WithEvents radRanges As System.Windows.Forms.RadioButton
    Friend WithEvents gridRanges As System.Windows.Forms.DataGridView
    Friend WithEvents colLower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHigher As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colColour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkCustomColours As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
