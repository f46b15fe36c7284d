<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldRecordingView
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
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dataPanel = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FieldNameLabel = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FieldInfoEdit = New System.Windows.Forms.Button()
        Me.FieldInfoLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FieldReferenceLabel = New System.Windows.Forms.Label()
        Me.FieldAreaLabel = New System.Windows.Forms.Label()
        Me.SoilTypeLabel = New System.Windows.Forms.Label()
        Me.SoilTextureLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CropAreaLabel = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.AddCroppingFieldButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CropFieldObjectListView = New BrightIdeasSoftware.ObjectListView()
        Me.CropColumn = New BrightIdeasSoftware.OLVColumn()
        Me.VarietyColumn = New BrightIdeasSoftware.OLVColumn()
        Me.CropAreaColumn = New BrightIdeasSoftware.OLVColumn()
        Me.PlannedDateColumn = New BrightIdeasSoftware.OLVColumn()
        Me.PlantedDate = New BrightIdeasSoftware.OLVColumn()
        Me.wholeFieldColumn = New BrightIdeasSoftware.OLVColumn()
        Me.suffixColumn = New BrightIdeasSoftware.OLVColumn()
        Me.editColumn = New BrightIdeasSoftware.OLVColumn()
        Me.cropPanel = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CropSeasonCombo = New System.Windows.Forms.ComboBox()
        Me.MapPanel = New System.Windows.Forms.Panel()
        Me.MapMessageLabel = New System.Windows.Forms.Label()
        Me.JobRecordObjectListView = New BrightIdeasSoftware.ObjectListView()
        Me.EndDateColumn = New BrightIdeasSoftware.OLVColumn()
        Me.JobTypeColumn = New BrightIdeasSoftware.OLVColumn()
        Me.JobSubTypeColumn = New BrightIdeasSoftware.OLVColumn()
        Me.OperatorColumn = New BrightIdeasSoftware.OLVColumn()
        Me.StatusColumn = New BrightIdeasSoftware.OLVColumn()
        Me.PercentCoveredColumn = New BrightIdeasSoftware.OLVColumn()
        Me.SourceColumn = New BrightIdeasSoftware.OLVColumn()
        Me.EditJobColumn = New BrightIdeasSoftware.OLVColumn()
        Me.DeleteJobColumn = New BrightIdeasSoftware.OLVColumn()
        Me.OlvColumn1 = New BrightIdeasSoftware.OLVColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.AddJobRecordButton = New System.Windows.Forms.Button()
        Me.JobRecordsLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.dataPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.CropFieldObjectListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cropPanel.SuspendLayout()
        Me.MapPanel.SuspendLayout()
        CType(Me.JobRecordObjectListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(4, 4)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel2.TabIndex = 5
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1569, 415)
        Me.TableLayoutPanel1.TabIndex = 27
        '
        'dataPanel
        '
        Me.dataPanel.Controls.Add(Me.Panel1)
        Me.dataPanel.Controls.Add(Me.Panel2)
        Me.dataPanel.Controls.Add(Me.TableLayoutPanel4)
        Me.dataPanel.Controls.Add(Me.Panel3)
        Me.dataPanel.Controls.Add(Me.CropFieldObjectListView)
        Me.dataPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataPanel.Location = New System.Drawing.Point(3, 3)
        Me.dataPanel.Name = "dataPanel"
        Me.dataPanel.Size = New System.Drawing.Size(935, 409)
        Me.dataPanel.TabIndex = 28
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.FieldNameLabel)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(929, 47)
        Me.Panel1.TabIndex = 25
        '
        'FieldNameLabel
        '
        Me.FieldNameLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FieldNameLabel.AutoSize = True
        Me.FieldNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldNameLabel.Location = New System.Drawing.Point(418, 12)
        Me.FieldNameLabel.Name = "FieldNameLabel"
        Me.FieldNameLabel.Size = New System.Drawing.Size(121, 25)
        Me.FieldNameLabel.TabIndex = 14
        Me.FieldNameLabel.Text = "Field Name"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.FieldInfoEdit)
        Me.Panel2.Controls.Add(Me.FieldInfoLabel)
        Me.Panel2.Location = New System.Drawing.Point(3, 56)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(929, 44)
        Me.Panel2.TabIndex = 20
        '
        'FieldInfoEdit
        '
        Me.FieldInfoEdit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldInfoEdit.Location = New System.Drawing.Point(856, 10)
        Me.FieldInfoEdit.Name = "FieldInfoEdit"
        Me.FieldInfoEdit.Size = New System.Drawing.Size(60, 23)
        Me.FieldInfoEdit.TabIndex = 21
        Me.FieldInfoEdit.Text = "Edit"
        Me.FieldInfoEdit.UseVisualStyleBackColor = True
        '
        'FieldInfoLabel
        '
        Me.FieldInfoLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FieldInfoLabel.AutoSize = True
        Me.FieldInfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldInfoLabel.Location = New System.Drawing.Point(379, 10)
        Me.FieldInfoLabel.Name = "FieldInfoLabel"
        Me.FieldInfoLabel.Size = New System.Drawing.Size(171, 25)
        Me.FieldInfoLabel.TabIndex = 20
        Me.FieldInfoLabel.Text = "Field Information"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel4.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel4.ColumnCount = 5
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 4, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.FieldReferenceLabel, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.FieldAreaLabel, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.SoilTypeLabel, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.SoilTextureLabel, 4, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.CropAreaLabel, 2, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 106)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 36.66667!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 63.33333!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(929, 127)
        Me.TableLayoutPanel4.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(51, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Reference"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(237, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Field Area"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(788, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Soil Texture"
        '
        'FieldReferenceLabel
        '
        Me.FieldReferenceLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FieldReferenceLabel.AutoSize = True
        Me.FieldReferenceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldReferenceLabel.Location = New System.Drawing.Point(93, 76)
        Me.FieldReferenceLabel.Name = "FieldReferenceLabel"
        Me.FieldReferenceLabel.Size = New System.Drawing.Size(0, 20)
        Me.FieldReferenceLabel.TabIndex = 4
        '
        'FieldAreaLabel
        '
        Me.FieldAreaLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FieldAreaLabel.AutoSize = True
        Me.FieldAreaLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldAreaLabel.Location = New System.Drawing.Point(278, 76)
        Me.FieldAreaLabel.Name = "FieldAreaLabel"
        Me.FieldAreaLabel.Size = New System.Drawing.Size(0, 20)
        Me.FieldAreaLabel.TabIndex = 5
        '
        'SoilTypeLabel
        '
        Me.SoilTypeLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SoilTypeLabel.AutoSize = True
        Me.SoilTypeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SoilTypeLabel.Location = New System.Drawing.Point(648, 76)
        Me.SoilTypeLabel.Name = "SoilTypeLabel"
        Me.SoilTypeLabel.Size = New System.Drawing.Size(0, 20)
        Me.SoilTypeLabel.TabIndex = 6
        '
        'SoilTextureLabel
        '
        Me.SoilTextureLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SoilTextureLabel.AutoSize = True
        Me.SoilTextureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SoilTextureLabel.Location = New System.Drawing.Point(834, 76)
        Me.SoilTextureLabel.Name = "SoilTextureLabel"
        Me.SoilTextureLabel.Size = New System.Drawing.Size(0, 20)
        Me.SoilTextureLabel.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(611, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Soil Type"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label7.Location = New System.Drawing.Point(410, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 20)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Working Area"
        '
        'CropAreaLabel
        '
        Me.CropAreaLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CropAreaLabel.AutoSize = True
        Me.CropAreaLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CropAreaLabel.Location = New System.Drawing.Point(463, 76)
        Me.CropAreaLabel.Name = "CropAreaLabel"
        Me.CropAreaLabel.Size = New System.Drawing.Size(0, 20)
        Me.CropAreaLabel.TabIndex = 9
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel3.Controls.Add(Me.AddCroppingFieldButton)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(6, 239)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(929, 43)
        Me.Panel3.TabIndex = 21
        '
        'AddCroppingFieldButton
        '
        Me.AddCroppingFieldButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AddCroppingFieldButton.Location = New System.Drawing.Point(856, 12)
        Me.AddCroppingFieldButton.Name = "AddCroppingFieldButton"
        Me.AddCroppingFieldButton.Size = New System.Drawing.Size(60, 23)
        Me.AddCroppingFieldButton.TabIndex = 18
        Me.AddCroppingFieldButton.Text = "Add"
        Me.AddCroppingFieldButton.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(384, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 25)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Cropping Fields"
        '
        'CropFieldObjectListView
        '
        Me.CropFieldObjectListView.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.CropFieldObjectListView.AllColumns.Add(Me.CropColumn)
        Me.CropFieldObjectListView.AllColumns.Add(Me.VarietyColumn)
        Me.CropFieldObjectListView.AllColumns.Add(Me.CropAreaColumn)
        Me.CropFieldObjectListView.AllColumns.Add(Me.PlannedDateColumn)
        Me.CropFieldObjectListView.AllColumns.Add(Me.PlantedDate)
        Me.CropFieldObjectListView.AllColumns.Add(Me.wholeFieldColumn)
        Me.CropFieldObjectListView.AllColumns.Add(Me.suffixColumn)
        Me.CropFieldObjectListView.AllColumns.Add(Me.editColumn)
        Me.CropFieldObjectListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CropFieldObjectListView.BackColor = System.Drawing.SystemColors.Window
        Me.CropFieldObjectListView.CellEditUseWholeCell = False
        Me.CropFieldObjectListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CropColumn, Me.VarietyColumn, Me.CropAreaColumn, Me.PlannedDateColumn, Me.PlantedDate, Me.wholeFieldColumn, Me.suffixColumn, Me.editColumn})
        Me.CropFieldObjectListView.Cursor = System.Windows.Forms.Cursors.Default
        Me.CropFieldObjectListView.EmptyListMsg = "Please add cropping fields"
        Me.CropFieldObjectListView.FullRowSelect = True
        Me.CropFieldObjectListView.HideSelection = False
        Me.CropFieldObjectListView.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CropFieldObjectListView.Location = New System.Drawing.Point(6, 288)
        Me.CropFieldObjectListView.MultiSelect = False
        Me.CropFieldObjectListView.Name = "CropFieldObjectListView"
        Me.CropFieldObjectListView.RowHeight = 20
        Me.CropFieldObjectListView.Size = New System.Drawing.Size(929, 115)
        Me.CropFieldObjectListView.TabIndex = 22
        Me.CropFieldObjectListView.UnfocusedSelectedBackColor = System.Drawing.SystemColors.Highlight
        Me.CropFieldObjectListView.UnfocusedSelectedForeColor = System.Drawing.SystemColors.HighlightText
        Me.CropFieldObjectListView.UseCompatibleStateImageBehavior = False
        Me.CropFieldObjectListView.View = System.Windows.Forms.View.Details
        '
        'CropColumn
        '
        Me.CropColumn.AspectName = "crop.cropName"
        Me.CropColumn.FillsFreeSpace = True
        Me.CropColumn.Groupable = False
        Me.CropColumn.IsEditable = False
        Me.CropColumn.MaximumWidth = 150
        Me.CropColumn.MinimumWidth = 50
        Me.CropColumn.Sortable = False
        Me.CropColumn.Text = "Crop"
        Me.CropColumn.Width = 150
        '
        'VarietyColumn
        '
        Me.VarietyColumn.AspectName = "crop.variety"
        Me.VarietyColumn.AspectToStringFormat = ""
        Me.VarietyColumn.FillsFreeSpace = True
        Me.VarietyColumn.Groupable = False
        Me.VarietyColumn.IsEditable = False
        Me.VarietyColumn.MaximumWidth = 150
        Me.VarietyColumn.MinimumWidth = 50
        Me.VarietyColumn.Sortable = False
        Me.VarietyColumn.Text = "Variety"
        Me.VarietyColumn.Width = 150
        '
        'CropAreaColumn
        '
        Me.CropAreaColumn.AspectName = "cropArea"
        Me.CropAreaColumn.AspectToStringFormat = ""
        Me.CropAreaColumn.FillsFreeSpace = True
        Me.CropAreaColumn.Groupable = False
        Me.CropAreaColumn.IsEditable = False
        Me.CropAreaColumn.MaximumWidth = 150
        Me.CropAreaColumn.MinimumWidth = 50
        Me.CropAreaColumn.Sortable = False
        Me.CropAreaColumn.Text = "Crop Area"
        Me.CropAreaColumn.Width = 150
        '
        'PlannedDateColumn
        '
        Me.PlannedDateColumn.AspectName = "getPlannedDate"
        Me.PlannedDateColumn.AspectToStringFormat = "{0:d}"
        Me.PlannedDateColumn.ButtonSizing = BrightIdeasSoftware.OLVColumn.ButtonSizingMode.FixedBounds
        Me.PlannedDateColumn.FillsFreeSpace = True
        Me.PlannedDateColumn.Groupable = False
        Me.PlannedDateColumn.IsEditable = False
        Me.PlannedDateColumn.MaximumWidth = 150
        Me.PlannedDateColumn.MinimumWidth = 50
        Me.PlannedDateColumn.Sortable = False
        Me.PlannedDateColumn.Text = "Planned Date"
        Me.PlannedDateColumn.Width = 150
        '
        'PlantedDate
        '
        Me.PlantedDate.AspectName = "getActualDate"
        Me.PlantedDate.AspectToStringFormat = "{0:d}"
        Me.PlantedDate.FillsFreeSpace = True
        Me.PlantedDate.Groupable = False
        Me.PlantedDate.IsEditable = False
        Me.PlantedDate.MaximumWidth = 150
        Me.PlantedDate.MinimumWidth = 50
        Me.PlantedDate.Sortable = False
        Me.PlantedDate.Text = "Planted Date"
        Me.PlantedDate.Width = 150
        '
        'wholeFieldColumn
        '
        Me.wholeFieldColumn.AspectName = "getWholeField"
        Me.wholeFieldColumn.FillsFreeSpace = True
        Me.wholeFieldColumn.IsEditable = False
        Me.wholeFieldColumn.MaximumWidth = 150
        Me.wholeFieldColumn.MinimumWidth = 50
        Me.wholeFieldColumn.Sortable = False
        Me.wholeFieldColumn.Text = "Field Type"
        Me.wholeFieldColumn.Width = 100
        '
        'suffixColumn
        '
        Me.suffixColumn.AspectName = "getSuffix"
        Me.suffixColumn.FillsFreeSpace = True
        Me.suffixColumn.Groupable = False
        Me.suffixColumn.MaximumWidth = 150
        Me.suffixColumn.MinimumWidth = 50
        Me.suffixColumn.Sortable = False
        Me.suffixColumn.Text = "Suffix"
        Me.suffixColumn.Width = 150
        '
        'editColumn
        '
        Me.editColumn.AspectName = "editText"
        Me.editColumn.ButtonMaxWidth = 100
        Me.editColumn.ButtonPadding = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(3, 3))
        Me.editColumn.ButtonSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(75, 20))
        Me.editColumn.ButtonSizing = BrightIdeasSoftware.OLVColumn.ButtonSizingMode.TextBounds
        Me.editColumn.FillsFreeSpace = True
        Me.editColumn.Groupable = False
        Me.editColumn.IsButton = True
        Me.editColumn.IsEditable = False
        Me.editColumn.MaximumWidth = 150
        Me.editColumn.MinimumWidth = 50
        Me.editColumn.Sortable = False
        Me.editColumn.Text = ""
        Me.editColumn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.editColumn.Width = 50
        '
        'cropPanel
        '
        Me.cropPanel.Controls.Add(Me.Label5)
        Me.cropPanel.Controls.Add(Me.CropSeasonCombo)
        Me.cropPanel.Controls.Add(Me.MapPanel)
        Me.cropPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cropPanel.Location = New System.Drawing.Point(944, 3)
        Me.cropPanel.Name = "cropPanel"
        Me.cropPanel.Size = New System.Drawing.Size(622, 409)
        Me.cropPanel.TabIndex = 27
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Crop Season:"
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
        Me.CropSeasonCombo.Size = New System.Drawing.Size(522, 24)
        Me.CropSeasonCombo.TabIndex = 15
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
        Me.MapPanel.Size = New System.Drawing.Size(601, 347)
        Me.MapPanel.TabIndex = 23
        '
        'MapMessageLabel
        '
        Me.MapMessageLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MapMessageLabel.AutoSize = True
        Me.MapMessageLabel.Location = New System.Drawing.Point(210, 168)
        Me.MapMessageLabel.Name = "MapMessageLabel"
        Me.MapMessageLabel.Size = New System.Drawing.Size(180, 13)
        Me.MapMessageLabel.TabIndex = 0
        Me.MapMessageLabel.Text = "Not enough information to show map"
        Me.MapMessageLabel.Visible = False
        '
        'JobRecordObjectListView
        '
        Me.JobRecordObjectListView.AllColumns.Add(Me.EndDateColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.JobTypeColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.JobSubTypeColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.OperatorColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.StatusColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.PercentCoveredColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.SourceColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.EditJobColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.DeleteJobColumn)
        Me.JobRecordObjectListView.AllColumns.Add(Me.OlvColumn1)
        Me.JobRecordObjectListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JobRecordObjectListView.CellEditUseWholeCell = False
        Me.JobRecordObjectListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.EndDateColumn, Me.JobTypeColumn, Me.JobSubTypeColumn, Me.OperatorColumn, Me.StatusColumn, Me.PercentCoveredColumn, Me.SourceColumn, Me.EditJobColumn, Me.DeleteJobColumn})
        Me.JobRecordObjectListView.Cursor = System.Windows.Forms.Cursors.Default
        Me.JobRecordObjectListView.EmptyListMsg = "Please select a Cropping Field"
        Me.JobRecordObjectListView.FullRowSelect = True
        Me.JobRecordObjectListView.HideSelection = False
        Me.JobRecordObjectListView.Location = New System.Drawing.Point(16, 473)
        Me.JobRecordObjectListView.MultiSelect = False
        Me.JobRecordObjectListView.Name = "JobRecordObjectListView"
        Me.JobRecordObjectListView.RowHeight = 30
        Me.JobRecordObjectListView.Size = New System.Drawing.Size(1548, 335)
        Me.JobRecordObjectListView.TabIndex = 28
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
        'JobTypeColumn
        '
        Me.JobTypeColumn.AspectName = "jobTypeValue"
        Me.JobTypeColumn.FillsFreeSpace = True
        Me.JobTypeColumn.Text = "Job type"
        Me.JobTypeColumn.Width = 95
        '
        'JobSubTypeColumn
        '
        Me.JobSubTypeColumn.AspectName = "subType"
        Me.JobSubTypeColumn.FillsFreeSpace = True
        Me.JobSubTypeColumn.Text = "Sub Type"
        Me.JobSubTypeColumn.Width = 95
        '
        'OperatorColumn
        '
        Me.OperatorColumn.AspectName = "operatorName"
        Me.OperatorColumn.FillsFreeSpace = True
        Me.OperatorColumn.Text = "Operator"
        '
        'StatusColumn
        '
        Me.StatusColumn.AspectName = "status"
        Me.StatusColumn.FillsFreeSpace = True
        Me.StatusColumn.Text = "Status"
        '
        'PercentCoveredColumn
        '
        Me.PercentCoveredColumn.AspectName = "percentCovered"
        Me.PercentCoveredColumn.FillsFreeSpace = True
        Me.PercentCoveredColumn.Text = "% covered"
        '
        'SourceColumn
        '
        Me.SourceColumn.AspectName = "source"
        Me.SourceColumn.FillsFreeSpace = True
        Me.SourceColumn.Text = "Source"
        '
        'EditJobColumn
        '
        Me.EditJobColumn.AspectName = "canEdit"
        Me.EditJobColumn.ButtonSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(100, 30))
        Me.EditJobColumn.ButtonSizing = BrightIdeasSoftware.OLVColumn.ButtonSizingMode.TextBounds
        Me.EditJobColumn.IsButton = True
        Me.EditJobColumn.IsEditable = False
        Me.EditJobColumn.Text = ""
        Me.EditJobColumn.Width = 100
        '
        'DeleteJobColumn
        '
        Me.DeleteJobColumn.AspectName = "canDelete"
        Me.DeleteJobColumn.ButtonSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(100, 30))
        Me.DeleteJobColumn.ButtonSizing = BrightIdeasSoftware.OLVColumn.ButtonSizingMode.TextBounds
        Me.DeleteJobColumn.IsButton = True
        Me.DeleteJobColumn.Text = ""
        Me.DeleteJobColumn.Width = 100
        '
        'OlvColumn1
        '
        Me.OlvColumn1.AspectName = "id"
        Me.OlvColumn1.DisplayIndex = 0
        Me.OlvColumn1.Groupable = False
        Me.OlvColumn1.IsVisible = False
        Me.OlvColumn1.Text = ""
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel4.Controls.Add(Me.AddJobRecordButton)
        Me.Panel4.Controls.Add(Me.JobRecordsLabel)
        Me.Panel4.Location = New System.Drawing.Point(16, 424)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1548, 43)
        Me.Panel4.TabIndex = 22
        '
        'AddJobRecordButton
        '
        Me.AddJobRecordButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AddJobRecordButton.Location = New System.Drawing.Point(1475, 12)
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
        Me.JobRecordsLabel.Size = New System.Drawing.Size(1548, 43)
        Me.JobRecordsLabel.TabIndex = 17
        Me.JobRecordsLabel.Text = "Job Records"
        Me.JobRecordsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FieldRecordingView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.JobRecordObjectListView)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Name = "FieldRecordingView"
        Me.Size = New System.Drawing.Size(1579, 822)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.dataPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.CropFieldObjectListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cropPanel.ResumeLayout(False)
        Me.cropPanel.PerformLayout()
        Me.MapPanel.ResumeLayout(False)
        Me.MapPanel.PerformLayout()
        CType(Me.JobRecordObjectListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dataPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FieldNameLabel As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents FieldInfoEdit As System.Windows.Forms.Button
    Friend WithEvents FieldInfoLabel As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FieldReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents FieldAreaLabel As System.Windows.Forms.Label
    Friend WithEvents SoilTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SoilTextureLabel As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CropAreaLabel As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents AddCroppingFieldButton As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CropFieldObjectListView As BrightIdeasSoftware.ObjectListView
    Friend WithEvents CropColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents VarietyColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents CropAreaColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents PlannedDateColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents PlantedDate As BrightIdeasSoftware.OLVColumn
    Friend WithEvents wholeFieldColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents suffixColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents editColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents cropPanel As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CropSeasonCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MapPanel As System.Windows.Forms.Panel
    Friend WithEvents MapMessageLabel As System.Windows.Forms.Label
    Friend WithEvents JobRecordObjectListView As BrightIdeasSoftware.ObjectListView
    Friend WithEvents EndDateColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents JobTypeColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OperatorColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents StatusColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents PercentCoveredColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents SourceColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents AddJobRecordButton As System.Windows.Forms.Button
    Friend WithEvents JobRecordsLabel As System.Windows.Forms.Label
    Friend WithEvents JobSubTypeColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents EditJobColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvColumn1 As BrightIdeasSoftware.OLVColumn
    Friend WithEvents DeleteJobColumn As BrightIdeasSoftware.OLVColumn

End Class
