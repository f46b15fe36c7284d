<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportCSVConductivity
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
    Me.btnAddCustomer = New System.Windows.Forms.Button()
    Me.btnAddFarm = New System.Windows.Forms.Button()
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
    Me.drpLongitude = New System.Windows.Forms.ComboBox()
    Me.drpLatitude = New System.Windows.Forms.ComboBox()
    Me.drpAltitude = New System.Windows.Forms.ComboBox()
    Me.drpShallow = New System.Windows.Forms.ComboBox()
    Me.drpDeep = New System.Windows.Forms.ComboBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.btnUpdatePreview = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'btnAddCustomer
    '
    Me.btnAddCustomer.Location = New System.Drawing.Point(172, 34)
    Me.btnAddCustomer.Name = "btnAddCustomer"
    Me.btnAddCustomer.Size = New System.Drawing.Size(69, 23)
    Me.btnAddCustomer.TabIndex = 62
    Me.btnAddCustomer.Text = "Add"
    Me.btnAddCustomer.UseVisualStyleBackColor = True
    '
    'btnAddFarm
    '
    Me.btnAddFarm.Location = New System.Drawing.Point(172, 90)
    Me.btnAddFarm.Name = "btnAddFarm"
    Me.btnAddFarm.Size = New System.Drawing.Size(69, 23)
    Me.btnAddFarm.TabIndex = 61
    Me.btnAddFarm.Text = "Add"
    Me.btnAddFarm.UseVisualStyleBackColor = True
    '
    'lblFilename
    '
    Me.lblFilename.AutoSize = True
    Me.lblFilename.Location = New System.Drawing.Point(247, 17)
    Me.lblFilename.Name = "lblFilename"
    Me.lblFilename.Size = New System.Drawing.Size(52, 13)
    Me.lblFilename.TabIndex = 60
    Me.lblFilename.Text = "Filename:"
    '
    'btnAddField
    '
    Me.btnAddField.Location = New System.Drawing.Point(172, 141)
    Me.btnAddField.Name = "btnAddField"
    Me.btnAddField.Size = New System.Drawing.Size(69, 23)
    Me.btnAddField.TabIndex = 59
    Me.btnAddField.Text = "Add"
    Me.btnAddField.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    Me.btnCancel.Location = New System.Drawing.Point(382, 511)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(209, 42)
    Me.btnCancel.TabIndex = 58
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnConvertAndUpload
    '
    Me.btnConvertAndUpload.Location = New System.Drawing.Point(156, 511)
    Me.btnConvertAndUpload.Name = "btnConvertAndUpload"
    Me.btnConvertAndUpload.Size = New System.Drawing.Size(209, 42)
    Me.btnConvertAndUpload.TabIndex = 57
    Me.btnConvertAndUpload.Text = "Import"
    Me.btnConvertAndUpload.UseVisualStyleBackColor = True
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(16, 125)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(60, 13)
    Me.Label3.TabIndex = 56
    Me.Label3.Text = "Field Name"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(16, 72)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(61, 13)
    Me.Label2.TabIndex = 55
    Me.Label2.Text = "Farm Name"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(16, 18)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(82, 13)
    Me.Label1.TabIndex = 54
    Me.Label1.Text = "Customer Name"
    '
    'drpFields
    '
    Me.drpFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpFields.FormattingEnabled = True
    Me.drpFields.Location = New System.Drawing.Point(19, 141)
    Me.drpFields.Name = "drpFields"
    Me.drpFields.Size = New System.Drawing.Size(146, 21)
    Me.drpFields.TabIndex = 53
    '
    'drpFarms
    '
    Me.drpFarms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpFarms.FormattingEnabled = True
    Me.drpFarms.Location = New System.Drawing.Point(19, 88)
    Me.drpFarms.Name = "drpFarms"
    Me.drpFarms.Size = New System.Drawing.Size(146, 21)
    Me.drpFarms.TabIndex = 52
    '
    'drpCustomers
    '
    Me.drpCustomers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpCustomers.FormattingEnabled = True
    Me.drpCustomers.Location = New System.Drawing.Point(19, 34)
    Me.drpCustomers.Name = "drpCustomers"
    Me.drpCustomers.Size = New System.Drawing.Size(146, 21)
    Me.drpCustomers.TabIndex = 51
    '
    'pnlMap
    '
    Me.pnlMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pnlMap.Location = New System.Drawing.Point(247, 34)
    Me.pnlMap.Name = "pnlMap"
    Me.pnlMap.Size = New System.Drawing.Size(491, 460)
    Me.pnlMap.TabIndex = 50
    '
    'drpLongitude
    '
    Me.drpLongitude.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpLongitude.FormattingEnabled = True
    Me.drpLongitude.Location = New System.Drawing.Point(19, 200)
    Me.drpLongitude.Name = "drpLongitude"
    Me.drpLongitude.Size = New System.Drawing.Size(146, 21)
    Me.drpLongitude.TabIndex = 63
    '
    'drpLatitude
    '
    Me.drpLatitude.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpLatitude.FormattingEnabled = True
    Me.drpLatitude.Location = New System.Drawing.Point(19, 240)
    Me.drpLatitude.Name = "drpLatitude"
    Me.drpLatitude.Size = New System.Drawing.Size(146, 21)
    Me.drpLatitude.TabIndex = 64
    '
    'drpAltitude
    '
    Me.drpAltitude.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpAltitude.FormattingEnabled = True
    Me.drpAltitude.Location = New System.Drawing.Point(20, 280)
    Me.drpAltitude.Name = "drpAltitude"
    Me.drpAltitude.Size = New System.Drawing.Size(146, 21)
    Me.drpAltitude.TabIndex = 65
    '
    'drpShallow
    '
    Me.drpShallow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpShallow.FormattingEnabled = True
    Me.drpShallow.Location = New System.Drawing.Point(19, 320)
    Me.drpShallow.Name = "drpShallow"
    Me.drpShallow.Size = New System.Drawing.Size(146, 21)
    Me.drpShallow.TabIndex = 66
    '
    'drpDeep
    '
    Me.drpDeep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.drpDeep.FormattingEnabled = True
    Me.drpDeep.Location = New System.Drawing.Point(19, 360)
    Me.drpDeep.Name = "drpDeep"
    Me.drpDeep.Size = New System.Drawing.Size(146, 21)
    Me.drpDeep.TabIndex = 67
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(16, 184)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(54, 13)
    Me.Label4.TabIndex = 68
    Me.Label4.Text = "Longitude"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(17, 224)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(45, 13)
    Me.Label5.TabIndex = 69
    Me.Label5.Text = "Latitude"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(17, 264)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(42, 13)
    Me.Label6.TabIndex = 70
    Me.Label6.Text = "Altitude"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(17, 304)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(44, 13)
    Me.Label7.TabIndex = 71
    Me.Label7.Text = "Shallow"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(17, 344)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(33, 13)
    Me.Label8.TabIndex = 72
    Me.Label8.Text = "Deep"
    '
    'btnUpdatePreview
    '
    Me.btnUpdatePreview.Location = New System.Drawing.Point(19, 399)
    Me.btnUpdatePreview.Name = "btnUpdatePreview"
    Me.btnUpdatePreview.Size = New System.Drawing.Size(146, 23)
    Me.btnUpdatePreview.TabIndex = 73
    Me.btnUpdatePreview.Text = "Update Preview"
    Me.btnUpdatePreview.UseVisualStyleBackColor = True
    '
    'frmImportCSVConductivity
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(754, 571)
    Me.Controls.Add(Me.btnUpdatePreview)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.drpDeep)
    Me.Controls.Add(Me.drpShallow)
    Me.Controls.Add(Me.drpAltitude)
    Me.Controls.Add(Me.drpLatitude)
    Me.Controls.Add(Me.drpLongitude)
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
    Me.Name = "frmImportCSVConductivity"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Import CSV Conductivity Data"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
  Friend WithEvents btnAddFarm As System.Windows.Forms.Button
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
  Friend WithEvents drpLongitude As System.Windows.Forms.ComboBox
  Friend WithEvents drpLatitude As System.Windows.Forms.ComboBox
  Friend WithEvents drpAltitude As System.Windows.Forms.ComboBox
  Friend WithEvents drpShallow As System.Windows.Forms.ComboBox
  Friend WithEvents drpDeep As System.Windows.Forms.ComboBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents btnUpdatePreview As System.Windows.Forms.Button
End Class
