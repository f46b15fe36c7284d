<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CustomerRecordingView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FieldReferenceLabel = New System.Windows.Forms.Label()
        Me.FieldAreaLabel = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CropAreaLabel = New System.Windows.Forms.Label()
        Me.SoilTypeLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CompanyNameLabel = New System.Windows.Forms.Label()
        Me.CompanyTelephoneLabel = New System.Windows.Forms.Label()
        Me.CompanyEmailLabel = New System.Windows.Forms.Label()
        Me.ContactNameLabel = New System.Windows.Forms.Label()
        Me.ContactTelephoneLabel = New System.Windows.Forms.Label()
        Me.ContactMobileLabel = New System.Windows.Forms.Label()
        Me.ContactEmailLabel = New System.Windows.Forms.Label()
        Me.Address1Label = New System.Windows.Forms.Label()
        Me.Address2Label = New System.Windows.Forms.Label()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.CountyLabel = New System.Windows.Forms.Label()
        Me.CountryLabel = New System.Windows.Forms.Label()
        Me.PostcodeLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FieldInfoEdit = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CustomerInfoLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel4.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label10, 2, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.FieldReferenceLabel, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.FieldAreaLabel, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.CropAreaLabel, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.SoilTypeLabel, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label7, 2, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label5, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label8, 2, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.CompanyNameLabel, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.CompanyTelephoneLabel, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.CompanyEmailLabel, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.ContactNameLabel, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.ContactTelephoneLabel, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.ContactMobileLabel, 1, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.ContactEmailLabel, 1, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Address1Label, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Address2Label, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.CityLabel, 3, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.CountyLabel, 3, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.CountryLabel, 3, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.PostcodeLabel, 3, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 2, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(130, 53)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 7
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1013, 434)
        Me.TableLayoutPanel4.TabIndex = 21
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(507, 377)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(252, 56)
        Me.Label10.TabIndex = 28
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(1, 377)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(252, 56)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Email"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 253)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(252, 61)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Telephone"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(252, 59)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Company Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FieldReferenceLabel
        '
        Me.FieldReferenceLabel.AutoSize = True
        Me.FieldReferenceLabel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.FieldReferenceLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldReferenceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldReferenceLabel.Location = New System.Drawing.Point(1, 61)
        Me.FieldReferenceLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FieldReferenceLabel.Name = "FieldReferenceLabel"
        Me.FieldReferenceLabel.Size = New System.Drawing.Size(252, 67)
        Me.FieldReferenceLabel.TabIndex = 4
        Me.FieldReferenceLabel.Text = "Telephone"
        Me.FieldReferenceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FieldAreaLabel
        '
        Me.FieldAreaLabel.AutoSize = True
        Me.FieldAreaLabel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.FieldAreaLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldAreaLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldAreaLabel.Location = New System.Drawing.Point(1, 129)
        Me.FieldAreaLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FieldAreaLabel.Name = "FieldAreaLabel"
        Me.FieldAreaLabel.Size = New System.Drawing.Size(252, 63)
        Me.FieldAreaLabel.TabIndex = 5
        Me.FieldAreaLabel.Text = "Email"
        Me.FieldAreaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 193)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(252, 59)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Contact Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(507, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(252, 59)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Address"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CropAreaLabel
        '
        Me.CropAreaLabel.AutoSize = True
        Me.CropAreaLabel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.CropAreaLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CropAreaLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CropAreaLabel.Location = New System.Drawing.Point(507, 129)
        Me.CropAreaLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CropAreaLabel.Name = "CropAreaLabel"
        Me.CropAreaLabel.Size = New System.Drawing.Size(252, 63)
        Me.CropAreaLabel.TabIndex = 9
        Me.CropAreaLabel.Text = "City"
        Me.CropAreaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SoilTypeLabel
        '
        Me.SoilTypeLabel.AutoSize = True
        Me.SoilTypeLabel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SoilTypeLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SoilTypeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SoilTypeLabel.Location = New System.Drawing.Point(507, 193)
        Me.SoilTypeLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SoilTypeLabel.Name = "SoilTypeLabel"
        Me.SoilTypeLabel.Size = New System.Drawing.Size(252, 59)
        Me.SoilTypeLabel.TabIndex = 6
        Me.SoilTypeLabel.Text = "County"
        Me.SoilTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label7.Location = New System.Drawing.Point(507, 253)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(252, 61)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Country"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 315)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(252, 61)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Mobile"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label8.Location = New System.Drawing.Point(507, 315)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(252, 61)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Postcode"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CompanyNameLabel
        '
        Me.CompanyNameLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CompanyNameLabel.AutoSize = True
        Me.CompanyNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyNameLabel.Location = New System.Drawing.Point(380, 20)
        Me.CompanyNameLabel.Name = "CompanyNameLabel"
        Me.CompanyNameLabel.Size = New System.Drawing.Size(0, 20)
        Me.CompanyNameLabel.TabIndex = 14
        '
        'CompanyTelephoneLabel
        '
        Me.CompanyTelephoneLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CompanyTelephoneLabel.AutoSize = True
        Me.CompanyTelephoneLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyTelephoneLabel.Location = New System.Drawing.Point(380, 84)
        Me.CompanyTelephoneLabel.Name = "CompanyTelephoneLabel"
        Me.CompanyTelephoneLabel.Size = New System.Drawing.Size(0, 20)
        Me.CompanyTelephoneLabel.TabIndex = 15
        '
        'CompanyEmailLabel
        '
        Me.CompanyEmailLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CompanyEmailLabel.AutoSize = True
        Me.CompanyEmailLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyEmailLabel.Location = New System.Drawing.Point(380, 150)
        Me.CompanyEmailLabel.Name = "CompanyEmailLabel"
        Me.CompanyEmailLabel.Size = New System.Drawing.Size(0, 20)
        Me.CompanyEmailLabel.TabIndex = 16
        '
        'ContactNameLabel
        '
        Me.ContactNameLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ContactNameLabel.AutoSize = True
        Me.ContactNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactNameLabel.Location = New System.Drawing.Point(380, 212)
        Me.ContactNameLabel.Name = "ContactNameLabel"
        Me.ContactNameLabel.Size = New System.Drawing.Size(0, 20)
        Me.ContactNameLabel.TabIndex = 17
        '
        'ContactTelephoneLabel
        '
        Me.ContactTelephoneLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ContactTelephoneLabel.AutoSize = True
        Me.ContactTelephoneLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactTelephoneLabel.Location = New System.Drawing.Point(380, 273)
        Me.ContactTelephoneLabel.Name = "ContactTelephoneLabel"
        Me.ContactTelephoneLabel.Size = New System.Drawing.Size(0, 20)
        Me.ContactTelephoneLabel.TabIndex = 18
        '
        'ContactMobileLabel
        '
        Me.ContactMobileLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ContactMobileLabel.AutoSize = True
        Me.ContactMobileLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactMobileLabel.Location = New System.Drawing.Point(380, 335)
        Me.ContactMobileLabel.Name = "ContactMobileLabel"
        Me.ContactMobileLabel.Size = New System.Drawing.Size(0, 20)
        Me.ContactMobileLabel.TabIndex = 19
        '
        'ContactEmailLabel
        '
        Me.ContactEmailLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ContactEmailLabel.AutoSize = True
        Me.ContactEmailLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactEmailLabel.Location = New System.Drawing.Point(380, 395)
        Me.ContactEmailLabel.Name = "ContactEmailLabel"
        Me.ContactEmailLabel.Size = New System.Drawing.Size(0, 20)
        Me.ContactEmailLabel.TabIndex = 20
        '
        'Address1Label
        '
        Me.Address1Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Address1Label.AutoSize = True
        Me.Address1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Address1Label.Location = New System.Drawing.Point(886, 20)
        Me.Address1Label.Name = "Address1Label"
        Me.Address1Label.Size = New System.Drawing.Size(0, 20)
        Me.Address1Label.TabIndex = 21
        '
        'Address2Label
        '
        Me.Address2Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Address2Label.AutoSize = True
        Me.Address2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Address2Label.Location = New System.Drawing.Point(886, 84)
        Me.Address2Label.Name = "Address2Label"
        Me.Address2Label.Size = New System.Drawing.Size(0, 20)
        Me.Address2Label.TabIndex = 22
        '
        'CityLabel
        '
        Me.CityLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CityLabel.AutoSize = True
        Me.CityLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CityLabel.Location = New System.Drawing.Point(886, 150)
        Me.CityLabel.Name = "CityLabel"
        Me.CityLabel.Size = New System.Drawing.Size(0, 20)
        Me.CityLabel.TabIndex = 23
        '
        'CountyLabel
        '
        Me.CountyLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CountyLabel.AutoSize = True
        Me.CountyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountyLabel.Location = New System.Drawing.Point(886, 212)
        Me.CountyLabel.Name = "CountyLabel"
        Me.CountyLabel.Size = New System.Drawing.Size(0, 20)
        Me.CountyLabel.TabIndex = 24
        '
        'CountryLabel
        '
        Me.CountryLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CountryLabel.AutoSize = True
        Me.CountryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CountryLabel.Location = New System.Drawing.Point(886, 273)
        Me.CountryLabel.Name = "CountryLabel"
        Me.CountryLabel.Size = New System.Drawing.Size(0, 20)
        Me.CountryLabel.TabIndex = 25
        '
        'PostcodeLabel
        '
        Me.PostcodeLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PostcodeLabel.AutoSize = True
        Me.PostcodeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.PostcodeLabel.Location = New System.Drawing.Point(886, 335)
        Me.PostcodeLabel.Name = "PostcodeLabel"
        Me.PostcodeLabel.Size = New System.Drawing.Size(0, 20)
        Me.PostcodeLabel.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(507, 61)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(252, 67)
        Me.Label9.TabIndex = 27
        '
        'FieldInfoEdit
        '
        Me.FieldInfoEdit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldInfoEdit.Location = New System.Drawing.Point(940, 10)
        Me.FieldInfoEdit.Name = "FieldInfoEdit"
        Me.FieldInfoEdit.Size = New System.Drawing.Size(60, 23)
        Me.FieldInfoEdit.TabIndex = 21
        Me.FieldInfoEdit.Text = "Edit"
        Me.FieldInfoEdit.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.FieldInfoEdit)
        Me.Panel2.Controls.Add(Me.CustomerInfoLabel)
        Me.Panel2.Location = New System.Drawing.Point(130, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1013, 44)
        Me.Panel2.TabIndex = 22
        '
        'CustomerInfoLabel
        '
        Me.CustomerInfoLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CustomerInfoLabel.AutoSize = True
        Me.CustomerInfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomerInfoLabel.Location = New System.Drawing.Point(421, 10)
        Me.CustomerInfoLabel.Name = "CustomerInfoLabel"
        Me.CustomerInfoLabel.Size = New System.Drawing.Size(176, 25)
        Me.CustomerInfoLabel.TabIndex = 20
        Me.CustomerInfoLabel.Text = "Customer Details"
        '
        'CustomerRecordingView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Controls.Add(Me.Panel2)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "CustomerRecordingView"
        Me.Size = New System.Drawing.Size(1273, 689)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents FieldReferenceLabel As Label
    Friend WithEvents FieldAreaLabel As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents CropAreaLabel As Label
    Friend WithEvents SoilTypeLabel As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents FieldInfoEdit As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents CustomerInfoLabel As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents CompanyNameLabel As Label
    Friend WithEvents CompanyTelephoneLabel As Label
    Friend WithEvents CompanyEmailLabel As Label
    Friend WithEvents ContactNameLabel As Label
    Friend WithEvents ContactTelephoneLabel As Label
    Friend WithEvents ContactMobileLabel As Label
    Friend WithEvents ContactEmailLabel As Label
    Friend WithEvents Address1Label As Label
    Friend WithEvents Address2Label As Label
    Friend WithEvents CityLabel As Label
    Friend WithEvents CountyLabel As Label
    Friend WithEvents CountryLabel As Label
    Friend WithEvents PostcodeLabel As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
End Class
