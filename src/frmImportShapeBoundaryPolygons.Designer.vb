<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportShapeBoundaryPolygons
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
        Me.lblColumn1 = New System.Windows.Forms.Label()
        Me.drpColumn1 = New System.Windows.Forms.ComboBox()
        Me.btnAddField = New System.Windows.Forms.Button()
        Me.drpDataTypes = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.drpFields = New System.Windows.Forms.ComboBox()
        Me.drpFarms = New System.Windows.Forms.ComboBox()
        Me.drpCustomers = New System.Windows.Forms.ComboBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnConvertAndUpload = New System.Windows.Forms.Button()
        Me.btnAddFarm = New System.Windows.Forms.Button()
        Me.btnAddCustomer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pnlMap
        '
        Me.pnlMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMap.Location = New System.Drawing.Point(275, 35)
        Me.pnlMap.Name = "pnlMap"
        Me.pnlMap.Size = New System.Drawing.Size(491, 460)
        Me.pnlMap.TabIndex = 1
        '
        'lblColumn1
        '
        Me.lblColumn1.AutoSize = True
        Me.lblColumn1.Location = New System.Drawing.Point(22, 239)
        Me.lblColumn1.Name = "lblColumn1"
        Me.lblColumn1.Size = New System.Drawing.Size(68, 13)
        Me.lblColumn1.TabIndex = 31
        Me.lblColumn1.Text = "Data Column"
        Me.lblColumn1.Visible = False
        '
        'drpColumn1
        '
        Me.drpColumn1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpColumn1.FormattingEnabled = True
        Me.drpColumn1.Location = New System.Drawing.Point(25, 255)
        Me.drpColumn1.Name = "drpColumn1"
        Me.drpColumn1.Size = New System.Drawing.Size(146, 21)
        Me.drpColumn1.TabIndex = 30
        Me.drpColumn1.Visible = False
        '
        'btnAddField
        '
        Me.btnAddField.Location = New System.Drawing.Point(178, 142)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Size = New System.Drawing.Size(69, 23)
        Me.btnAddField.TabIndex = 28
        Me.btnAddField.Text = "Add"
        Me.btnAddField.UseVisualStyleBackColor = True
        '
        'drpDataTypes
        '
        Me.drpDataTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpDataTypes.FormattingEnabled = True
        Me.drpDataTypes.Location = New System.Drawing.Point(25, 198)
        Me.drpDataTypes.Name = "drpDataTypes"
        Me.drpDataTypes.Size = New System.Drawing.Size(146, 21)
        Me.drpDataTypes.TabIndex = 27
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Data Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Field Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Farm Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Customer Name"
        '
        'drpFields
        '
        Me.drpFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpFields.FormattingEnabled = True
        Me.drpFields.Location = New System.Drawing.Point(25, 142)
        Me.drpFields.Name = "drpFields"
        Me.drpFields.Size = New System.Drawing.Size(146, 21)
        Me.drpFields.TabIndex = 20
        '
        'drpFarms
        '
        Me.drpFarms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpFarms.FormattingEnabled = True
        Me.drpFarms.Location = New System.Drawing.Point(25, 89)
        Me.drpFarms.Name = "drpFarms"
        Me.drpFarms.Size = New System.Drawing.Size(146, 21)
        Me.drpFarms.TabIndex = 19
        '
        'drpCustomers
        '
        Me.drpCustomers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpCustomers.FormattingEnabled = True
        Me.drpCustomers.Location = New System.Drawing.Point(25, 35)
        Me.drpCustomers.Name = "drpCustomers"
        Me.drpCustomers.Size = New System.Drawing.Size(146, 21)
        Me.drpCustomers.TabIndex = 18
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(272, 19)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(52, 13)
        Me.lblFilename.TabIndex = 32
        Me.lblFilename.Text = "Filename:"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(381, 524)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(209, 42)
        Me.btnCancel.TabIndex = 34
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnConvertAndUpload
        '
        Me.btnConvertAndUpload.Location = New System.Drawing.Point(155, 524)
        Me.btnConvertAndUpload.Name = "btnConvertAndUpload"
        Me.btnConvertAndUpload.Size = New System.Drawing.Size(209, 42)
        Me.btnConvertAndUpload.TabIndex = 33
        Me.btnConvertAndUpload.Text = "Import"
        Me.btnConvertAndUpload.UseVisualStyleBackColor = True
        '
        'btnAddFarm
        '
        Me.btnAddFarm.Location = New System.Drawing.Point(178, 89)
        Me.btnAddFarm.Name = "btnAddFarm"
        Me.btnAddFarm.Size = New System.Drawing.Size(69, 23)
        Me.btnAddFarm.TabIndex = 35
        Me.btnAddFarm.Text = "Add"
        Me.btnAddFarm.UseVisualStyleBackColor = True
        '
        'btnAddCustomer
        '
        Me.btnAddCustomer.Location = New System.Drawing.Point(178, 33)
        Me.btnAddCustomer.Name = "btnAddCustomer"
        Me.btnAddCustomer.Size = New System.Drawing.Size(69, 23)
        Me.btnAddCustomer.TabIndex = 36
        Me.btnAddCustomer.Text = "Add"
        Me.btnAddCustomer.UseVisualStyleBackColor = True
        '
        'frmImportShapeBoundaryPolygons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(787, 589)
        Me.Controls.Add(Me.btnAddCustomer)
        Me.Controls.Add(Me.btnAddFarm)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConvertAndUpload)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.lblColumn1)
        Me.Controls.Add(Me.drpColumn1)
        Me.Controls.Add(Me.btnAddField)
        Me.Controls.Add(Me.drpDataTypes)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.drpFields)
        Me.Controls.Add(Me.drpFarms)
        Me.Controls.Add(Me.drpCustomers)
        Me.Controls.Add(Me.pnlMap)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportShapeBoundaryPolygons"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Shape File"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlMap As Panel
    Friend WithEvents lblColumn1 As Label
    Friend WithEvents drpColumn1 As ComboBox
    Friend WithEvents btnAddField As Button
    Friend WithEvents drpDataTypes As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents drpFields As ComboBox
    Friend WithEvents drpFarms As ComboBox
    Friend WithEvents drpCustomers As ComboBox
    Friend WithEvents lblFilename As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnConvertAndUpload As Button
    Friend WithEvents btnAddFarm As Button
    Friend WithEvents btnAddCustomer As Button
End Class
