<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductConfigForm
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
        Me.ProductListView = New BrightIdeasSoftware.ObjectListView()
        Me.ProductNameColumn = New BrightIdeasSoftware.OLVColumn()
        Me.ProductTypeColumn = New BrightIdeasSoftware.OLVColumn()
        Me.Manufacturer = New BrightIdeasSoftware.OLVColumn()
        Me.ProductUnitsColumn = New BrightIdeasSoftware.OLVColumn()
        Me.StatusColumn = New BrightIdeasSoftware.OLVColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.AddJobRecordButton = New System.Windows.Forms.Button()
        Me.ProductsLabel = New System.Windows.Forms.Label()
        CType(Me.ProductListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProductListView
        '
        Me.ProductListView.AllColumns.Add(Me.ProductNameColumn)
        Me.ProductListView.AllColumns.Add(Me.ProductTypeColumn)
        Me.ProductListView.AllColumns.Add(Me.Manufacturer)
        Me.ProductListView.AllColumns.Add(Me.ProductUnitsColumn)
        Me.ProductListView.AllColumns.Add(Me.StatusColumn)
        Me.ProductListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductListView.CellEditUseWholeCell = False
        Me.ProductListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ProductNameColumn, Me.ProductTypeColumn, Me.Manufacturer, Me.ProductUnitsColumn, Me.StatusColumn})
        Me.ProductListView.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProductListView.HideSelection = False
        Me.ProductListView.Location = New System.Drawing.Point(5, 49)
        Me.ProductListView.Name = "ProductListView"
        Me.ProductListView.Size = New System.Drawing.Size(1404, 265)
        Me.ProductListView.SortGroupItemsByPrimaryColumn = False
        Me.ProductListView.TabIndex = 10
        Me.ProductListView.UseCompatibleStateImageBehavior = False
        Me.ProductListView.View = System.Windows.Forms.View.Details
        '
        'ProductNameColumn
        '
        Me.ProductNameColumn.AspectName = "name"
        Me.ProductNameColumn.FillsFreeSpace = True
        Me.ProductNameColumn.Groupable = False
        Me.ProductNameColumn.Sortable = False
        Me.ProductNameColumn.Text = "Product Name"
        '
        'ProductTypeColumn
        '
        Me.ProductTypeColumn.AspectName = "productTypeReadable"
        Me.ProductTypeColumn.FillsFreeSpace = True
        Me.ProductTypeColumn.Groupable = False
        Me.ProductTypeColumn.Sortable = False
        Me.ProductTypeColumn.Text = "Product Type"
        '
        'Manufacturer
        '
        Me.Manufacturer.AspectName = "manufacturer"
        Me.Manufacturer.FillsFreeSpace = True
        Me.Manufacturer.Sortable = False
        Me.Manufacturer.Text = "Manufacturer"
        '
        'ProductUnitsColumn
        '
        Me.ProductUnitsColumn.AspectName = "unitReadable"
        Me.ProductUnitsColumn.Sortable = False
        Me.ProductUnitsColumn.Text = "Units"
        '
        'StatusColumn
        '
        Me.StatusColumn.AspectName = "statusReadable"
        Me.StatusColumn.FillsFreeSpace = True
        Me.StatusColumn.Sortable = False
        Me.StatusColumn.Text = "Status"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel4.Controls.Add(Me.AddJobRecordButton)
        Me.Panel4.Controls.Add(Me.ProductsLabel)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1418, 43)
        Me.Panel4.TabIndex = 23
        '
        'AddJobRecordButton
        '
        Me.AddJobRecordButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AddJobRecordButton.Location = New System.Drawing.Point(1345, 12)
        Me.AddJobRecordButton.Name = "AddJobRecordButton"
        Me.AddJobRecordButton.Size = New System.Drawing.Size(60, 23)
        Me.AddJobRecordButton.TabIndex = 18
        Me.AddJobRecordButton.Text = "Add"
        Me.AddJobRecordButton.UseVisualStyleBackColor = True
        '
        'ProductsLabel
        '
        Me.ProductsLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProductsLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductsLabel.Location = New System.Drawing.Point(0, 0)
        Me.ProductsLabel.Name = "ProductsLabel"
        Me.ProductsLabel.Size = New System.Drawing.Size(1418, 43)
        Me.ProductsLabel.TabIndex = 17
        Me.ProductsLabel.Text = "Products"
        Me.ProductsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.ProductListView)
        Me.Margin = New System.Windows.Forms.Padding(10)
        Me.Name = "ProductConfigForm"
        Me.Size = New System.Drawing.Size(1418, 328)
        CType(Me.ProductListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProductNameColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents ProductTypeColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents AddJobRecordButton As Button
    Friend WithEvents ProductsLabel As System.Windows.Forms.Label
    Friend WithEvents Manufacturer As BrightIdeasSoftware.OLVColumn
    Friend WithEvents ProductUnitsColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents StatusColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents ProductListView As BrightIdeasSoftware.ObjectListView
End Class
