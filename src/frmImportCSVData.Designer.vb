<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportCSVData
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
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.btnAddField = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnConvertAndUpload = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.drpFields = New System.Windows.Forms.ComboBox()
        Me.drpFarms = New System.Windows.Forms.ComboBox()
        Me.drpCustomers = New System.Windows.Forms.ComboBox()
        Me.pnlMap = New System.Windows.Forms.Panel()
        Me.btnAddCustomer = New System.Windows.Forms.Button()
        Me.btnAddFarm = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(244, 14)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(52, 13)
        Me.lblFilename.TabIndex = 47
        Me.lblFilename.Text = "Filename:"
        '
        'btnAddField
        '
        Me.btnAddField.Location = New System.Drawing.Point(169, 138)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Size = New System.Drawing.Size(69, 23)
        Me.btnAddField.TabIndex = 45
        Me.btnAddField.Text = "Add"
        Me.btnAddField.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(379, 508)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(209, 42)
        Me.btnCancel.TabIndex = 44
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnConvertAndUpload
        '
        Me.btnConvertAndUpload.Location = New System.Drawing.Point(153, 508)
        Me.btnConvertAndUpload.Name = "btnConvertAndUpload"
        Me.btnConvertAndUpload.Size = New System.Drawing.Size(209, 42)
        Me.btnConvertAndUpload.TabIndex = 43
        Me.btnConvertAndUpload.Text = "Import"
        Me.btnConvertAndUpload.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Field Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Farm Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Customer Name"
        '
        'drpFields
        '
        Me.drpFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpFields.FormattingEnabled = True
        Me.drpFields.Location = New System.Drawing.Point(16, 138)
        Me.drpFields.Name = "drpFields"
        Me.drpFields.Size = New System.Drawing.Size(146, 21)
        Me.drpFields.TabIndex = 37
        '
        'drpFarms
        '
        Me.drpFarms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpFarms.FormattingEnabled = True
        Me.drpFarms.Location = New System.Drawing.Point(16, 85)
        Me.drpFarms.Name = "drpFarms"
        Me.drpFarms.Size = New System.Drawing.Size(146, 21)
        Me.drpFarms.TabIndex = 36
        '
        'drpCustomers
        '
        Me.drpCustomers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpCustomers.FormattingEnabled = True
        Me.drpCustomers.Location = New System.Drawing.Point(16, 31)
        Me.drpCustomers.Name = "drpCustomers"
        Me.drpCustomers.Size = New System.Drawing.Size(146, 21)
        Me.drpCustomers.TabIndex = 35
        '
        'pnlMap
        '
        Me.pnlMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMap.Location = New System.Drawing.Point(244, 31)
        Me.pnlMap.Name = "pnlMap"
        Me.pnlMap.Size = New System.Drawing.Size(491, 460)
        Me.pnlMap.TabIndex = 34
        '
        'btnAddCustomer
        '
        Me.btnAddCustomer.Location = New System.Drawing.Point(169, 31)
        Me.btnAddCustomer.Name = "btnAddCustomer"
        Me.btnAddCustomer.Size = New System.Drawing.Size(69, 23)
        Me.btnAddCustomer.TabIndex = 49
        Me.btnAddCustomer.Text = "Add"
        Me.btnAddCustomer.UseVisualStyleBackColor = True
        '
        'btnAddFarm
        '
        Me.btnAddFarm.Location = New System.Drawing.Point(169, 87)
        Me.btnAddFarm.Name = "btnAddFarm"
        Me.btnAddFarm.Size = New System.Drawing.Size(69, 23)
        Me.btnAddFarm.TabIndex = 48
        Me.btnAddFarm.Text = "Add"
        Me.btnAddFarm.UseVisualStyleBackColor = True
        '
        'frmImportCSVData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 571)
        Me.Controls.Add(Me.btnAddCustomer)
        Me.Controls.Add(Me.btnAddFarm)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.btnAddField)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConvertAndUpload)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.drpFields)
        Me.Controls.Add(Me.drpFarms)
        Me.Controls.Add(Me.drpCustomers)
        Me.Controls.Add(Me.pnlMap)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportCSVData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import CSV Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents btnAddField As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnConvertAndUpload As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents drpFields As System.Windows.Forms.ComboBox
    Friend WithEvents drpFarms As System.Windows.Forms.ComboBox
    Friend WithEvents drpCustomers As System.Windows.Forms.ComboBox
    Friend WithEvents pnlMap As System.Windows.Forms.Panel
    Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
    Friend WithEvents btnAddFarm As System.Windows.Forms.Button
End Class
