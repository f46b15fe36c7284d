<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FarmRecordingView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dataPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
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
        Me.FarmNameLabel = New System.Windows.Forms.Label()
        Me.SameAddressLabel = New System.Windows.Forms.Label()
        Me.Address1Label = New System.Windows.Forms.Label()
        Me.Address2Label = New System.Windows.Forms.Label()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.CountyLabel = New System.Windows.Forms.Label()
        Me.CountryLabel = New System.Windows.Forms.Label()
        Me.PostcodeLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FieldInfoEdit = New System.Windows.Forms.Button()
        Me.FarmInfoLabel = New System.Windows.Forms.Label()
        Me.cropPanel = New System.Windows.Forms.Panel()
        Me.MapPanel = New System.Windows.Forms.Panel()
        Me.MapMessageLabel = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CropSeasonCombo = New System.Windows.Forms.ComboBox()
        Me.JobRecordObjectListView = New BrightIdeasSoftware.ObjectListView()
        Me.EndDateColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.CroppingFieldColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.JobTypeColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.ProductColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.RateColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.TotalColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.ReasonColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.EditJobColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.DeleteJobColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.AddJobRecordButton = New System.Windows.Forms.Button()
        Me.JobRecordsLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.dataPanel.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.cropPanel.SuspendLayout()
        Me.MapPanel.SuspendLayout()
        CType(Me.JobRecordObjectListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dataPanel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cropPanel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(7, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1717, 506)
        Me.TableLayoutPanel1.TabIndex = 28
        '
        'dataPanel
        '
        Me.dataPanel.Controls.Add(Me.TableLayoutPanel4)
        Me.dataPanel.Controls.Add(Me.Panel2)
        Me.dataPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataPanel.Location = New System.Drawing.Point(3, 3)
        Me.dataPanel.Name = "dataPanel"
        Me.dataPanel.Size = New System.Drawing.Size(1024, 500)
        Me.dataPanel.TabIndex = 28
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel4.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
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
        Me.TableLayoutPanel4.Controls.Add(Me.FarmNameLabel, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.SameAddressLabel, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Address1Label, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Address2Label, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.CityLabel, 3, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.CountyLabel, 3, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.CountryLabel, 3, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.PostcodeLabel, 3, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 2, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 106)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 6
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1018, 376)
        Me.TableLayoutPanel4.TabIndex = 26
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
        Me.Label4.Size = New System.Drawing.Size(253, 61)
        Me.Label4.TabIndex = 10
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
        Me.Label1.Size = New System.Drawing.Size(253, 59)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Farm Name"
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
        Me.FieldReferenceLabel.Size = New System.Drawing.Size(253, 67)
        Me.FieldReferenceLabel.TabIndex = 4
        Me.FieldReferenceLabel.Text = "Same Address as Customer"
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
        Me.FieldAreaLabel.Size = New System.Drawing.Size(253, 63)
        Me.FieldAreaLabel.TabIndex = 5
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
        Me.Label2.Size = New System.Drawing.Size(253, 59)
        Me.Label2.TabIndex = 1
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(509, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(253, 59)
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
        Me.CropAreaLabel.Location = New System.Drawing.Point(509, 129)
        Me.CropAreaLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CropAreaLabel.Name = "CropAreaLabel"
        Me.CropAreaLabel.Size = New System.Drawing.Size(253, 63)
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
        Me.SoilTypeLabel.Location = New System.Drawing.Point(509, 193)
        Me.SoilTypeLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SoilTypeLabel.Name = "SoilTypeLabel"
        Me.SoilTypeLabel.Size = New System.Drawing.Size(253, 59)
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
        Me.Label7.Location = New System.Drawing.Point(509, 253)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(253, 61)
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
        Me.Label5.Size = New System.Drawing.Size(253, 61)
        Me.Label5.TabIndex = 11
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label8.Location = New System.Drawing.Point(509, 315)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(253, 61)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Postcode"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FarmNameLabel
        '
        Me.FarmNameLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FarmNameLabel.AutoSize = True
        Me.FarmNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FarmNameLabel.Location = New System.Drawing.Point(381, 20)
        Me.FarmNameLabel.Name = "FarmNameLabel"
        Me.FarmNameLabel.Size = New System.Drawing.Size(0, 20)
        Me.FarmNameLabel.TabIndex = 14
        '
        'SameAddressLabel
        '
        Me.SameAddressLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SameAddressLabel.AutoSize = True
        Me.SameAddressLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SameAddressLabel.Location = New System.Drawing.Point(381, 84)
        Me.SameAddressLabel.Name = "SameAddressLabel"
        Me.SameAddressLabel.Size = New System.Drawing.Size(0, 20)
        Me.SameAddressLabel.TabIndex = 15
        '
        'Address1Label
        '
        Me.Address1Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Address1Label.AutoSize = True
        Me.Address1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Address1Label.Location = New System.Drawing.Point(890, 20)
        Me.Address1Label.Name = "Address1Label"
        Me.Address1Label.Size = New System.Drawing.Size(0, 20)
        Me.Address1Label.TabIndex = 21
        '
        'Address2Label
        '
        Me.Address2Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Address2Label.AutoSize = True
        Me.Address2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Address2Label.Location = New System.Drawing.Point(890, 84)
        Me.Address2Label.Name = "Address2Label"
        Me.Address2Label.Size = New System.Drawing.Size(0, 20)
        Me.Address2Label.TabIndex = 22
        '
        'CityLabel
        '
        Me.CityLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CityLabel.AutoSize = True
        Me.CityLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CityLabel.Location = New System.Drawing.Point(890, 150)
        Me.CityLabel.Name = "CityLabel"
        Me.CityLabel.Size = New System.Drawing.Size(0, 20)
        Me.CityLabel.TabIndex = 23
        '
        'CountyLabel
        '
        Me.CountyLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CountyLabel.AutoSize = True
        Me.CountyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountyLabel.Location = New System.Drawing.Point(890, 212)
        Me.CountyLabel.Name = "CountyLabel"
        Me.CountyLabel.Size = New System.Drawing.Size(0, 20)
        Me.CountyLabel.TabIndex = 24
        '
        'CountryLabel
        '
        Me.CountryLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CountryLabel.AutoSize = True
        Me.CountryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CountryLabel.Location = New System.Drawing.Point(890, 273)
        Me.CountryLabel.Name = "CountryLabel"
        Me.CountryLabel.Size = New System.Drawing.Size(0, 20)
        Me.CountryLabel.TabIndex = 25
        '
        'PostcodeLabel
        '
        Me.PostcodeLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PostcodeLabel.AutoSize = True
        Me.PostcodeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.PostcodeLabel.Location = New System.Drawing.Point(890, 335)
        Me.PostcodeLabel.Name = "PostcodeLabel"
        Me.PostcodeLabel.Size = New System.Drawing.Size(0, 20)
        Me.PostcodeLabel.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(509, 61)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(253, 67)
        Me.Label9.TabIndex = 27
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.FieldInfoEdit)
        Me.Panel2.Controls.Add(Me.FarmInfoLabel)
        Me.Panel2.Location = New System.Drawing.Point(3, 56)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1018, 44)
        Me.Panel2.TabIndex = 20
        '
        'FieldInfoEdit
        '
        Me.FieldInfoEdit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldInfoEdit.Location = New System.Drawing.Point(945, 10)
        Me.FieldInfoEdit.Name = "FieldInfoEdit"
        Me.FieldInfoEdit.Size = New System.Drawing.Size(60, 23)
        Me.FieldInfoEdit.TabIndex = 21
        Me.FieldInfoEdit.Text = "Edit"
        Me.FieldInfoEdit.UseVisualStyleBackColor = True
        '
        'FarmInfoLabel
        '
        Me.FarmInfoLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FarmInfoLabel.AutoSize = True
        Me.FarmInfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FarmInfoLabel.Location = New System.Drawing.Point(424, 10)
        Me.FarmInfoLabel.Name = "FarmInfoLabel"
        Me.FarmInfoLabel.Size = New System.Drawing.Size(173, 25)
        Me.FarmInfoLabel.TabIndex = 20
        Me.FarmInfoLabel.Text = "Farm Information"
        '
        'cropPanel
        '
        Me.cropPanel.Controls.Add(Me.MapPanel)
        Me.cropPanel.Controls.Add(Me.Label6)
        Me.cropPanel.Controls.Add(Me.CropSeasonCombo)
        Me.cropPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cropPanel.Location = New System.Drawing.Point(1033, 3)
        Me.cropPanel.Name = "cropPanel"
        Me.cropPanel.Size = New System.Drawing.Size(681, 500)
        Me.cropPanel.TabIndex = 27
        '
        'MapPanel
        '
        Me.MapPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MapPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MapPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MapPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MapPanel.Controls.Add(Me.MapMessageLabel)
        Me.MapPanel.Location = New System.Drawing.Point(12, 56)
        Me.MapPanel.Margin = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.MapPanel.Name = "MapPanel"
        Me.MapPanel.Size = New System.Drawing.Size(660, 426)
        Me.MapPanel.TabIndex = 24
        '
        'MapMessageLabel
        '
        Me.MapMessageLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MapMessageLabel.AutoSize = True
        Me.MapMessageLabel.Location = New System.Drawing.Point(240, 210)
        Me.MapMessageLabel.Name = "MapMessageLabel"
        Me.MapMessageLabel.Size = New System.Drawing.Size(180, 13)
        Me.MapMessageLabel.TabIndex = 0
        Me.MapMessageLabel.Text = "Not enough information to show map"
        Me.MapMessageLabel.Visible = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Crop Season:"
        '
        'CropSeasonCombo
        '
        Me.CropSeasonCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CropSeasonCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CropSeasonCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CropSeasonCombo.FormattingEnabled = True
        Me.CropSeasonCombo.Location = New System.Drawing.Point(91, 10)
        Me.CropSeasonCombo.Name = "CropSeasonCombo"
        Me.CropSeasonCombo.Size = New System.Drawing.Size(581, 24)
        Me.CropSeasonCombo.TabIndex = 17
        '
        'JobRecordObjectListView
        '
        Me.JobRecordObjectListView.AllColumns.Add(Me.EndDateColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.CroppingFieldColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.JobTypeColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.ProductColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.RateColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.TotalColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.ReasonColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.EditJobColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.DeleteJobColumn)
        Me.JobRecordObjectListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JobRecordObjectListView.CellEditUseWholeCell = False
        Me.JobRecordObjectListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.EndDateColumn, Me.CroppingFieldColumn, Me.JobTypeColumn, Me.ProductColumn, Me.RateColumn, Me.TotalColumn, Me.ReasonColumn, Me.EditJobColumn, Me.DeleteJobColumn})
        Me.JobRecordObjectListView.Cursor = System.Windows.Forms.Cursors.Default
        Me.JobRecordObjectListView.EmptyListMsg = "No Jobs for this Crop season"
        Me.JobRecordObjectListView.FullRowSelect = True
        Me.JobRecordObjectListView.HideSelection = False
        Me.JobRecordObjectListView.Location = New System.Drawing.Point(10, 564)
        Me.JobRecordObjectListView.MultiSelect = False
        Me.JobRecordObjectListView.Name = "JobRecordObjectListView"
        Me.JobRecordObjectListView.RowHeight = 30
        Me.JobRecordObjectListView.Size = New System.Drawing.Size(1711, 240)
        Me.JobRecordObjectListView.TabIndex = 29
        Me.JobRecordObjectListView.UnfocusedSelectedBackColor = System.Drawing.SystemColors.Highlight
        Me.JobRecordObjectListView.UnfocusedSelectedForeColor = System.Drawing.Color.White
        Me.JobRecordObjectListView.UseCompatibleStateImageBehavior = False
        Me.JobRecordObjectListView.View = System.Windows.Forms.View.Details
        '
        'EndDateColumn
        '
        Me.EndDateColumn.AspectName = "endDate"
        Me.EndDateColumn.AspectToStringFormat = "{0:d}"
        Me.EndDateColumn.FillsFreeSpace = True
        Me.EndDateColumn.Groupable = False
        Me.EndDateColumn.Hideable = False
        Me.EndDateColumn.IsEditable = False
        Me.EndDateColumn.Sortable = False
        Me.EndDateColumn.Text = "End Date"
        Me.EndDateColumn.Width = 97
        '
        'CroppingFieldColumn
        '
        Me.CroppingFieldColumn.AspectName = "croppingFieldName"
        Me.CroppingFieldColumn.FillsFreeSpace = True
        Me.CroppingFieldColumn.Text = "Cropping Field"
        '
        'JobTypeColumn
        '
        Me.JobTypeColumn.AspectName = "jobTypeValue"
        Me.JobTypeColumn.FillsFreeSpace = True
        Me.JobTypeColumn.Text = "Job type"
        Me.JobTypeColumn.Width = 95
        '
        'ProductColumn
        '
        Me.ProductColumn.AspectName = "productName"
        Me.ProductColumn.FillsFreeSpace = True
        Me.ProductColumn.Text = "Product"
        '
        'RateColumn
        '
        Me.RateColumn.AspectName = "rate"
        Me.RateColumn.FillsFreeSpace = True
        Me.RateColumn.Text = "Rate"
        '
        'TotalColumn
        '
        Me.TotalColumn.AspectName = "total"
        Me.TotalColumn.FillsFreeSpace = True
        Me.TotalColumn.Text = "Total"
        '
        'ReasonColumn
        '
        Me.ReasonColumn.AspectName = "reason"
        Me.ReasonColumn.FillsFreeSpace = True
        Me.ReasonColumn.Text = "Reason"
        '
        'EditJobColumn
        '
        Me.EditJobColumn.AspectName = "canEdit"
        Me.EditJobColumn.ButtonSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(100, 30))
        Me.EditJobColumn.ButtonSizing = BrightIdeasSoftware.OLVColumn.ButtonSizingMode.FixedBounds
        Me.EditJobColumn.IsButton = True
        Me.EditJobColumn.IsEditable = False
        Me.EditJobColumn.Text = ""
        Me.EditJobColumn.Width = 100
        '
        'DeleteJobColumn
        '
        Me.DeleteJobColumn.AspectName = "canDelete"
        Me.DeleteJobColumn.ButtonSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(100, 30))
        Me.DeleteJobColumn.ButtonSizing = BrightIdeasSoftware.OLVColumn.ButtonSizingMode.FixedBounds
        Me.DeleteJobColumn.IsButton = True
        Me.DeleteJobColumn.Text = ""
        Me.DeleteJobColumn.Width = 100
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel4.Controls.Add(Me.AddJobRecordButton)
        Me.Panel4.Controls.Add(Me.JobRecordsLabel)
        Me.Panel4.Location = New System.Drawing.Point(10, 515)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1711, 43)
        Me.Panel4.TabIndex = 30
        '
        'AddJobRecordButton
        '
        Me.AddJobRecordButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AddJobRecordButton.Location = New System.Drawing.Point(1638, 12)
        Me.AddJobRecordButton.Name = "AddJobRecordButton"
        Me.AddJobRecordButton.Size = New System.Drawing.Size(60, 23)
        Me.AddJobRecordButton.TabIndex = 18
        Me.AddJobRecordButton.Text = "Add"
        Me.AddJobRecordButton.UseVisualStyleBackColor = True
        '
        'JobRecordsLabel
        '
        Me.JobRecordsLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.JobRecordsLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JobRecordsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JobRecordsLabel.Location = New System.Drawing.Point(0, 0)
        Me.JobRecordsLabel.Name = "JobRecordsLabel"
        Me.JobRecordsLabel.Size = New System.Drawing.Size(1711, 43)
        Me.JobRecordsLabel.TabIndex = 17
        Me.JobRecordsLabel.Text = "Job Records"
        Me.JobRecordsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FarmRecordingView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.JobRecordObjectListView)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FarmRecordingView"
        Me.Size = New System.Drawing.Size(1727, 807)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.dataPanel.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.cropPanel.ResumeLayout(False)
        Me.cropPanel.PerformLayout()
        Me.MapPanel.ResumeLayout(False)
        Me.MapPanel.PerformLayout()
        CType(Me.JobRecordObjectListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dataPanel As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents FieldInfoEdit As Button
    Friend WithEvents FarmInfoLabel As Label
    Friend WithEvents cropPanel As Panel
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
    Friend WithEvents Label8 As Label
    Friend WithEvents FarmNameLabel As Label
    Friend WithEvents SameAddressLabel As Label
    Friend WithEvents Address1Label As Label
    Friend WithEvents Address2Label As Label
    Friend WithEvents CityLabel As Label
    Friend WithEvents CountyLabel As Label
    Friend WithEvents CountryLabel As Label
    Friend WithEvents PostcodeLabel As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents CropSeasonCombo As ComboBox
    Friend WithEvents MapPanel As Panel
    Friend WithEvents MapMessageLabel As Label
    Friend WithEvents JobRecordObjectListView As BrightIdeasSoftware.ObjectListView
    Friend WithEvents EndDateColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents JobTypeColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents EditJobColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents DeleteJobColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents Panel4 As Panel
    Friend WithEvents AddJobRecordButton As Button
    Friend WithEvents JobRecordsLabel As Label
    Friend WithEvents CroppingFieldColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents ProductColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents RateColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents TotalColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents ReasonColumn As BrightIdeasSoftware.OLVColumn
End Class
