<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterpHResults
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.drpSamplePlan = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gridResults = New System.Windows.Forms.DataGridView()
        Me.colSampleNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colpHResult = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnProcess = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.drpLimeProduct = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.txtCustomer = New System.Windows.Forms.TextBox()
        Me.txtFarm = New System.Windows.Forms.TextBox()
        Me.txtField = New System.Windows.Forms.TextBox()
        Me.chkSavepHMap = New System.Windows.Forms.CheckBox()
        CType(Me.gridResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Customer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Farm"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Field"
        '
        'drpSamplePlan
        '
        Me.drpSamplePlan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpSamplePlan.FormattingEnabled = True
        Me.drpSamplePlan.Location = New System.Drawing.Point(16, 158)
        Me.drpSamplePlan.Name = "drpSamplePlan"
        Me.drpSamplePlan.Size = New System.Drawing.Size(207, 21)
        Me.drpSamplePlan.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Sample Plan"
        '
        'gridResults
        '
        Me.gridResults.AllowUserToAddRows = False
        Me.gridResults.AllowUserToDeleteRows = False
        Me.gridResults.AllowUserToResizeColumns = False
        Me.gridResults.AllowUserToResizeRows = False
        Me.gridResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gridResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSampleNumber, Me.colpHResult})
        Me.gridResults.Location = New System.Drawing.Point(16, 219)
        Me.gridResults.MultiSelect = False
        Me.gridResults.Name = "gridResults"
        Me.gridResults.RowHeadersVisible = False
        Me.gridResults.Size = New System.Drawing.Size(270, 279)
        Me.gridResults.TabIndex = 8
        '
        'colSampleNumber
        '
        Me.colSampleNumber.HeaderText = "Sample No."
        Me.colSampleNumber.Name = "colSampleNumber"
        '
        'colpHResult
        '
        Me.colpHResult.HeaderText = "pHResult"
        Me.colpHResult.Name = "colpHResult"
        '
        'btnProcess
        '
        Me.btnProcess.Location = New System.Drawing.Point(16, 574)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(130, 33)
        Me.btnProcess.TabIndex = 9
        Me.btnProcess.Text = "Process"
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(156, 574)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 33)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'drpLimeProduct
        '
        Me.drpLimeProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpLimeProduct.FormattingEnabled = True
        Me.drpLimeProduct.Location = New System.Drawing.Point(16, 530)
        Me.drpLimeProduct.Name = "drpLimeProduct"
        Me.drpLimeProduct.Size = New System.Drawing.Size(270, 21)
        Me.drpLimeProduct.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 513)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Lime Product"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(230, 158)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(56, 23)
        Me.btnNew.TabIndex = 13
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'txtCustomer
        '
        Me.txtCustomer.Location = New System.Drawing.Point(16, 31)
        Me.txtCustomer.Name = "txtCustomer"
        Me.txtCustomer.Size = New System.Drawing.Size(270, 20)
        Me.txtCustomer.TabIndex = 14
        '
        'txtFarm
        '
        Me.txtFarm.Location = New System.Drawing.Point(16, 72)
        Me.txtFarm.Name = "txtFarm"
        Me.txtFarm.Size = New System.Drawing.Size(270, 20)
        Me.txtFarm.TabIndex = 15
        '
        'txtField
        '
        Me.txtField.Location = New System.Drawing.Point(16, 111)
        Me.txtField.Name = "txtField"
        Me.txtField.Size = New System.Drawing.Size(270, 20)
        Me.txtField.TabIndex = 16
        '
        'chkSavepHMap
        '
        Me.chkSavepHMap.AutoSize = True
        Me.chkSavepHMap.Checked = True
        Me.chkSavepHMap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSavepHMap.Location = New System.Drawing.Point(16, 190)
        Me.chkSavepHMap.Name = "chkSavepHMap"
        Me.chkSavepHMap.Size = New System.Drawing.Size(92, 17)
        Me.chkSavepHMap.TabIndex = 17
        Me.chkSavepHMap.Text = "Save pH Map"
        Me.chkSavepHMap.UseVisualStyleBackColor = True
        '
        'frmEnterpHResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(303, 625)
        Me.Controls.Add(Me.chkSavepHMap)
        Me.Controls.Add(Me.txtField)
        Me.Controls.Add(Me.txtFarm)
        Me.Controls.Add(Me.txtCustomer)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.drpLimeProduct)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.gridResults)
        Me.Controls.Add(Me.drpSamplePlan)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnterpHResults"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter pH Results"
        CType(Me.gridResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents drpSamplePlan As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gridResults As System.Windows.Forms.DataGridView
    Friend WithEvents colSampleNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colpHResult As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnProcess As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents drpLimeProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents txtCustomer As System.Windows.Forms.TextBox
    Friend WithEvents txtFarm As System.Windows.Forms.TextBox
    Friend WithEvents txtField As System.Windows.Forms.TextBox
    Friend WithEvents chkSavepHMap As System.Windows.Forms.CheckBox
End Class
