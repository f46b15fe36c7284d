<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RPAMapForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RPAMapForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.MapPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.RPABoundaryList = New BrightIdeasSoftware.ObjectListView()
        Me.RPAFieldRef = New BrightIdeasSoftware.OLVColumn()
        Me.FieldArea = New BrightIdeasSoftware.OLVColumn()
        Me.BBFieldName = New BrightIdeasSoftware.OLVColumn()
        Me.BBFieldArea = New BrightIdeasSoftware.OLVColumn()
        Me.Import = New BrightIdeasSoftware.OLVColumn()
        Me.ImportImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.UpdateWorkAreaCheckBox = New System.Windows.Forms.CheckBox()
        Me.InfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.InfoToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.RPABoundaryList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 425.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.MapPanel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(809, 556)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'MapPanel
        '
        Me.MapPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MapPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapPanel.Location = New System.Drawing.Point(428, 3)
        Me.MapPanel.Name = "MapPanel"
        Me.MapPanel.Size = New System.Drawing.Size(503, 550)
        Me.MapPanel.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.RPABoundaryList, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 92.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(419, 550)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'RPABoundaryList
        '
        Me.RPABoundaryList.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.RPABoundaryList.AllColumns.Add(Me.RPAFieldRef)
        Me.RPABoundaryList.AllColumns.Add(Me.FieldArea)
        Me.RPABoundaryList.AllColumns.Add(Me.BBFieldName)
        Me.RPABoundaryList.AllColumns.Add(Me.BBFieldArea)
        Me.RPABoundaryList.AllColumns.Add(Me.Import)
        Me.RPABoundaryList.CellEditActivation = BrightIdeasSoftware.ObjectListView.CellEditActivateMode.SingleClick
        Me.RPABoundaryList.CellEditUseWholeCell = False
        Me.RPABoundaryList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.RPAFieldRef, Me.FieldArea, Me.BBFieldName, Me.BBFieldArea, Me.Import})
        Me.RPABoundaryList.Cursor = System.Windows.Forms.Cursors.Default
        Me.RPABoundaryList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RPABoundaryList.FullRowSelect = True
        Me.RPABoundaryList.HideSelection = False
        Me.RPABoundaryList.Location = New System.Drawing.Point(3, 3)
        Me.RPABoundaryList.Name = "RPABoundaryList"
        Me.RPABoundaryList.RowHeight = 20
        Me.RPABoundaryList.Size = New System.Drawing.Size(413, 500)
        Me.RPABoundaryList.SmallImageList = Me.ImportImageList
        Me.RPABoundaryList.TabIndex = 0
        Me.RPABoundaryList.UnfocusedSelectedBackColor = System.Drawing.SystemColors.Highlight
        Me.RPABoundaryList.UnfocusedSelectedForeColor = System.Drawing.SystemColors.HighlightText
        Me.RPABoundaryList.UseCompatibleStateImageBehavior = False
        Me.RPABoundaryList.View = System.Windows.Forms.View.Details
        '
        'RPAFieldRef
        '
        Me.RPAFieldRef.AspectName = "mapReference"
        Me.RPAFieldRef.Groupable = False
        Me.RPAFieldRef.IsEditable = False
        Me.RPAFieldRef.Sortable = False
        Me.RPAFieldRef.Text = "RPA Field Ref"
        Me.RPAFieldRef.Width = 100
        '
        'FieldArea
        '
        Me.FieldArea.AspectName = "getFieldArea"
        Me.FieldArea.Groupable = False
        Me.FieldArea.IsEditable = False
        Me.FieldArea.Sortable = False
        Me.FieldArea.Text = "Field Area"
        '
        'BBFieldName
        '
        Me.BBFieldName.AspectName = "bbFieldName"
        Me.BBFieldName.Groupable = False
        Me.BBFieldName.Sortable = False
        Me.BBFieldName.Text = "BB Field Name"
        Me.BBFieldName.Width = 100
        '
        'BBFieldArea
        '
        Me.BBFieldArea.AspectName = "getBBFieldArea"
        Me.BBFieldArea.Groupable = False
        Me.BBFieldArea.IsEditable = False
        Me.BBFieldArea.Sortable = False
        Me.BBFieldArea.Text = "BB Field Area"
        Me.BBFieldArea.Width = 80
        '
        'Import
        '
        Me.Import.AspectName = "getImport"
        Me.Import.Groupable = False
        Me.Import.IsEditable = False
        Me.Import.Sortable = False
        Me.Import.Text = "Import"
        Me.Import.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Import.Width = 50
        '
        'ImportImageList
        '
        Me.ImportImageList.ImageStream = CType(resources.GetObject("ImportImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImportImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImportImageList.Images.SetKeyName(0, "tick")
        Me.ImportImageList.Images.SetKeyName(1, "untick")
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.UpdateWorkAreaCheckBox, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.InfoPictureBox, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 509)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(413, 38)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'UpdateWorkAreaCheckBox
        '
        Me.UpdateWorkAreaCheckBox.AutoSize = True
        Me.UpdateWorkAreaCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.UpdateWorkAreaCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UpdateWorkAreaCheckBox.Location = New System.Drawing.Point(43, 3)
        Me.UpdateWorkAreaCheckBox.Name = "UpdateWorkAreaCheckBox"
        Me.UpdateWorkAreaCheckBox.Size = New System.Drawing.Size(367, 32)
        Me.UpdateWorkAreaCheckBox.TabIndex = 0
        Me.UpdateWorkAreaCheckBox.Text = "Update the Working Area of my Fields to match the RPA Field Area"
        Me.UpdateWorkAreaCheckBox.UseVisualStyleBackColor = True
        '
        'InfoPictureBox
        '
        Me.InfoPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoPictureBox.Image = My.Resources.Resources.info
        Me.InfoPictureBox.Location = New System.Drawing.Point(3, 3)
        Me.InfoPictureBox.Name = "InfoPictureBox"
        Me.InfoPictureBox.Size = New System.Drawing.Size(34, 32)
        Me.InfoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InfoPictureBox.TabIndex = 1
        Me.InfoPictureBox.TabStop = False
        '
        'InfoToolTip
        '
        Me.InfoToolTip.AutoPopDelay = 10000
        Me.InfoToolTip.InitialDelay = 250
        Me.InfoToolTip.ReshowDelay = 100
        Me.InfoToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.InfoToolTip.ToolTipTitle = "Info"
        '
        'RPAMapForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "RPAMapForm"
        Me.Size = New System.Drawing.Size(809, 556)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.RPABoundaryList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents MapPanel As Panel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents RPABoundaryList As BrightIdeasSoftware.ObjectListView
    Friend WithEvents RPAFieldRef As BrightIdeasSoftware.OLVColumn
    Friend WithEvents FieldArea As BrightIdeasSoftware.OLVColumn
    Friend WithEvents BBFieldName As BrightIdeasSoftware.OLVColumn
    Friend WithEvents BBFieldArea As BrightIdeasSoftware.OLVColumn
    Friend WithEvents Import As BrightIdeasSoftware.OLVColumn
    Friend WithEvents ImportImageList As ImageList
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents UpdateWorkAreaCheckBox As CheckBox
    Friend WithEvents InfoPictureBox As PictureBox
    Friend WithEvents InfoToolTip As ToolTip
End Class
