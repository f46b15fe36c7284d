<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddProductForm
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
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ManufacturerGroupBox = New System.Windows.Forms.GroupBox()
        Me.ManufacturerInput = New System.Windows.Forms.TextBox()
        Me.ProductUnitGroupBox = New System.Windows.Forms.GroupBox()
        Me.ProductUnitCombo = New System.Windows.Forms.ComboBox()
        Me.ProductCodeGroupBox = New System.Windows.Forms.GroupBox()
        Me.ProductCodeInput = New System.Windows.Forms.TextBox()
        Me.ProductNameGroupBox = New System.Windows.Forms.GroupBox()
        Me.ProductNameInput = New System.Windows.Forms.TextBox()
        Me.ProductTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.ProductTypeCombo = New System.Windows.Forms.ComboBox()
        Me.ChemicalValueLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.SulphurGroupBox = New System.Windows.Forms.GroupBox()
        Me.SulphurInput = New System.Windows.Forms.TextBox()
        Me.LimeGroupBox = New System.Windows.Forms.GroupBox()
        Me.LimeInput = New System.Windows.Forms.TextBox()
        Me.PotassiumGroupBox = New System.Windows.Forms.GroupBox()
        Me.PotassiumInput = New System.Windows.Forms.TextBox()
        Me.MagnesiumGroupBox = New System.Windows.Forms.GroupBox()
        Me.MagnesiumInput = New System.Windows.Forms.TextBox()
        Me.NitrogenGroupBox = New System.Windows.Forms.GroupBox()
        Me.NitrogenInput = New System.Windows.Forms.TextBox()
        Me.PhosphorusGroupBox = New System.Windows.Forms.GroupBox()
        Me.PhosphorusInput = New System.Windows.Forms.TextBox()
        Me.MainLayoutPanel.SuspendLayout()
        Me.ManufacturerGroupBox.SuspendLayout()
        Me.ProductUnitGroupBox.SuspendLayout()
        Me.ProductCodeGroupBox.SuspendLayout()
        Me.ProductNameGroupBox.SuspendLayout()
        Me.ProductTypeGroupBox.SuspendLayout()
        Me.ChemicalValueLayout.SuspendLayout()
        Me.SulphurGroupBox.SuspendLayout()
        Me.LimeGroupBox.SuspendLayout()
        Me.PotassiumGroupBox.SuspendLayout()
        Me.MagnesiumGroupBox.SuspendLayout()
        Me.NitrogenGroupBox.SuspendLayout()
        Me.PhosphorusGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainLayoutPanel.ColumnCount = 3
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.MainLayoutPanel.Controls.Add(Me.ManufacturerGroupBox, 1, 2)
        Me.MainLayoutPanel.Controls.Add(Me.ProductUnitGroupBox, 2, 0)
        Me.MainLayoutPanel.Controls.Add(Me.ProductCodeGroupBox, 0, 2)
        Me.MainLayoutPanel.Controls.Add(Me.ProductNameGroupBox, 0, 0)
        Me.MainLayoutPanel.Controls.Add(Me.ProductTypeGroupBox, 1, 0)
        Me.MainLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.MainLayoutPanel.Name = "MainLayoutPanel"
        Me.MainLayoutPanel.RowCount = 4
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(1505, 191)
        Me.MainLayoutPanel.TabIndex = 9
        '
        'ManufacturerGroupBox
        '
        Me.ManufacturerGroupBox.Controls.Add(Me.ManufacturerInput)
        Me.ManufacturerGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ManufacturerGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ManufacturerGroupBox.Location = New System.Drawing.Point(506, 100)
        Me.ManufacturerGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ManufacturerGroupBox.Name = "ManufacturerGroupBox"
        Me.ManufacturerGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.ManufacturerGroupBox.TabIndex = 16
        Me.ManufacturerGroupBox.TabStop = False
        Me.ManufacturerGroupBox.Text = "Manufacturer"
        '
        'ManufacturerInput
        '
        Me.ManufacturerInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ManufacturerInput.Location = New System.Drawing.Point(3, 22)
        Me.ManufacturerInput.Name = "ManufacturerInput"
        Me.ManufacturerInput.Size = New System.Drawing.Size(485, 26)
        Me.ManufacturerInput.TabIndex = 1
        '
        'ProductUnitGroupBox
        '
        Me.ProductUnitGroupBox.Controls.Add(Me.ProductUnitCombo)
        Me.ProductUnitGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductUnitGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductUnitGroupBox.Location = New System.Drawing.Point(1007, 5)
        Me.ProductUnitGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ProductUnitGroupBox.Name = "ProductUnitGroupBox"
        Me.ProductUnitGroupBox.Size = New System.Drawing.Size(493, 55)
        Me.ProductUnitGroupBox.TabIndex = 15
        Me.ProductUnitGroupBox.TabStop = False
        Me.ProductUnitGroupBox.Text = "Product Unit*"
        '
        'ProductUnitCombo
        '
        Me.ProductUnitCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ProductUnitCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductUnitCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProductUnitCombo.FormattingEnabled = True
        Me.ProductUnitCombo.Location = New System.Drawing.Point(3, 22)
        Me.ProductUnitCombo.Name = "ProductUnitCombo"
        Me.ProductUnitCombo.Size = New System.Drawing.Size(487, 28)
        Me.ProductUnitCombo.TabIndex = 1
        '
        'ProductCodeGroupBox
        '
        Me.ProductCodeGroupBox.Controls.Add(Me.ProductCodeInput)
        Me.ProductCodeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductCodeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductCodeGroupBox.Location = New System.Drawing.Point(5, 100)
        Me.ProductCodeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ProductCodeGroupBox.Name = "ProductCodeGroupBox"
        Me.ProductCodeGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.ProductCodeGroupBox.TabIndex = 14
        Me.ProductCodeGroupBox.TabStop = False
        Me.ProductCodeGroupBox.Text = "Product Code"
        '
        'ProductCodeInput
        '
        Me.ProductCodeInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductCodeInput.Location = New System.Drawing.Point(3, 22)
        Me.ProductCodeInput.Name = "ProductCodeInput"
        Me.ProductCodeInput.Size = New System.Drawing.Size(485, 26)
        Me.ProductCodeInput.TabIndex = 1
        '
        'ProductNameGroupBox
        '
        Me.ProductNameGroupBox.Controls.Add(Me.ProductNameInput)
        Me.ProductNameGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductNameGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductNameGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.ProductNameGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ProductNameGroupBox.Name = "ProductNameGroupBox"
        Me.ProductNameGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.ProductNameGroupBox.TabIndex = 13
        Me.ProductNameGroupBox.TabStop = False
        Me.ProductNameGroupBox.Text = "Product Name*"
        '
        'ProductNameInput
        '
        Me.ProductNameInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductNameInput.Location = New System.Drawing.Point(3, 22)
        Me.ProductNameInput.Name = "ProductNameInput"
        Me.ProductNameInput.Size = New System.Drawing.Size(485, 26)
        Me.ProductNameInput.TabIndex = 0
        '
        'ProductTypeGroupBox
        '
        Me.ProductTypeGroupBox.Controls.Add(Me.ProductTypeCombo)
        Me.ProductTypeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductTypeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductTypeGroupBox.Location = New System.Drawing.Point(506, 5)
        Me.ProductTypeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ProductTypeGroupBox.Name = "ProductTypeGroupBox"
        Me.ProductTypeGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.ProductTypeGroupBox.TabIndex = 12
        Me.ProductTypeGroupBox.TabStop = False
        Me.ProductTypeGroupBox.Text = "Product Type*"
        '
        'ProductTypeCombo
        '
        Me.ProductTypeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ProductTypeCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProductTypeCombo.FormattingEnabled = True
        Me.ProductTypeCombo.Location = New System.Drawing.Point(3, 22)
        Me.ProductTypeCombo.Name = "ProductTypeCombo"
        Me.ProductTypeCombo.Size = New System.Drawing.Size(485, 28)
        Me.ProductTypeCombo.TabIndex = 0
        '
        'ChemicalValueLayout
        '
        Me.ChemicalValueLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChemicalValueLayout.ColumnCount = 3
        Me.ChemicalValueLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.ChemicalValueLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.ChemicalValueLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.ChemicalValueLayout.Controls.Add(Me.SulphurGroupBox, 2, 2)
        Me.ChemicalValueLayout.Controls.Add(Me.LimeGroupBox, 1, 2)
        Me.ChemicalValueLayout.Controls.Add(Me.MagnesiumGroupBox, 0, 2)
        Me.ChemicalValueLayout.Controls.Add(Me.NitrogenGroupBox, 0, 0)
        Me.ChemicalValueLayout.Controls.Add(Me.PhosphorusGroupBox, 1, 0)
        Me.ChemicalValueLayout.Controls.Add(Me.PotassiumGroupBox, 2, 0)
        Me.ChemicalValueLayout.Location = New System.Drawing.Point(3, 200)
        Me.ChemicalValueLayout.Name = "ChemicalValueLayout"
        Me.ChemicalValueLayout.RowCount = 4
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ChemicalValueLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ChemicalValueLayout.Size = New System.Drawing.Size(1505, 193)
        Me.ChemicalValueLayout.TabIndex = 17
        Me.ChemicalValueLayout.Visible = False
        '
        'SulphurGroupBox
        '
        Me.SulphurGroupBox.Controls.Add(Me.SulphurInput)
        Me.SulphurGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SulphurGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SulphurGroupBox.Location = New System.Drawing.Point(1007, 100)
        Me.SulphurGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SulphurGroupBox.Name = "SulphurGroupBox"
        Me.SulphurGroupBox.Size = New System.Drawing.Size(493, 55)
        Me.SulphurGroupBox.TabIndex = 17
        Me.SulphurGroupBox.TabStop = False
        Me.SulphurGroupBox.Text = "Sulphur* (%)"
        '
        'SulphurInput
        '
        Me.SulphurInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SulphurInput.Location = New System.Drawing.Point(3, 22)
        Me.SulphurInput.Name = "SulphurInput"
        Me.SulphurInput.Size = New System.Drawing.Size(487, 26)
        Me.SulphurInput.TabIndex = 1
        '
        'LimeGroupBox
        '
        Me.LimeGroupBox.Controls.Add(Me.LimeInput)
        Me.LimeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LimeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimeGroupBox.Location = New System.Drawing.Point(506, 100)
        Me.LimeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.LimeGroupBox.Name = "LimeGroupBox"
        Me.LimeGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.LimeGroupBox.TabIndex = 16
        Me.LimeGroupBox.TabStop = False
        Me.LimeGroupBox.Text = "Lime* (%)"
        '
        'LimeInput
        '
        Me.LimeInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LimeInput.Location = New System.Drawing.Point(3, 22)
        Me.LimeInput.Name = "LimeInput"
        Me.LimeInput.Size = New System.Drawing.Size(485, 26)
        Me.LimeInput.TabIndex = 1
        '
        'PotassiumGroupBox
        '
        Me.PotassiumGroupBox.Controls.Add(Me.PotassiumInput)
        Me.PotassiumGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PotassiumGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PotassiumGroupBox.Location = New System.Drawing.Point(1007, 5)
        Me.PotassiumGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.PotassiumGroupBox.Name = "PotassiumGroupBox"
        Me.PotassiumGroupBox.Size = New System.Drawing.Size(493, 55)
        Me.PotassiumGroupBox.TabIndex = 15
        Me.PotassiumGroupBox.TabStop = False
        Me.PotassiumGroupBox.Text = "Potassium* (%)"
        '
        'PotassiumInput
        '
        Me.PotassiumInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PotassiumInput.Location = New System.Drawing.Point(3, 22)
        Me.PotassiumInput.Name = "PotassiumInput"
        Me.PotassiumInput.Size = New System.Drawing.Size(487, 26)
        Me.PotassiumInput.TabIndex = 2
        '
        'MagnesiumGroupBox
        '
        Me.MagnesiumGroupBox.Controls.Add(Me.MagnesiumInput)
        Me.MagnesiumGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MagnesiumGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MagnesiumGroupBox.Location = New System.Drawing.Point(5, 100)
        Me.MagnesiumGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MagnesiumGroupBox.Name = "MagnesiumGroupBox"
        Me.MagnesiumGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.MagnesiumGroupBox.TabIndex = 14
        Me.MagnesiumGroupBox.TabStop = False
        Me.MagnesiumGroupBox.Text = "Magnesium* (%)"
        '
        'MagnesiumInput
        '
        Me.MagnesiumInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MagnesiumInput.Location = New System.Drawing.Point(3, 22)
        Me.MagnesiumInput.Name = "MagnesiumInput"
        Me.MagnesiumInput.Size = New System.Drawing.Size(485, 26)
        Me.MagnesiumInput.TabIndex = 1
        '
        'NitrogenGroupBox
        '
        Me.NitrogenGroupBox.Controls.Add(Me.NitrogenInput)
        Me.NitrogenGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NitrogenGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrogenGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.NitrogenGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.NitrogenGroupBox.Name = "NitrogenGroupBox"
        Me.NitrogenGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.NitrogenGroupBox.TabIndex = 13
        Me.NitrogenGroupBox.TabStop = False
        Me.NitrogenGroupBox.Text = "Nitrogen* (%)"
        '
        'NitrogenInput
        '
        Me.NitrogenInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NitrogenInput.Location = New System.Drawing.Point(3, 22)
        Me.NitrogenInput.Name = "NitrogenInput"
        Me.NitrogenInput.Size = New System.Drawing.Size(485, 26)
        Me.NitrogenInput.TabIndex = 0
        '
        'PhosphorusGroupBox
        '
        Me.PhosphorusGroupBox.Controls.Add(Me.PhosphorusInput)
        Me.PhosphorusGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PhosphorusGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphorusGroupBox.Location = New System.Drawing.Point(506, 5)
        Me.PhosphorusGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.PhosphorusGroupBox.Name = "PhosphorusGroupBox"
        Me.PhosphorusGroupBox.Size = New System.Drawing.Size(491, 55)
        Me.PhosphorusGroupBox.TabIndex = 12
        Me.PhosphorusGroupBox.TabStop = False
        Me.PhosphorusGroupBox.Text = "Phosphorus* (%)"
        '
        'PhosphorusInput
        '
        Me.PhosphorusInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PhosphorusInput.Location = New System.Drawing.Point(3, 22)
        Me.PhosphorusInput.Name = "PhosphorusInput"
        Me.PhosphorusInput.Size = New System.Drawing.Size(485, 26)
        Me.PhosphorusInput.TabIndex = 2
        '
        'AddProductForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.ChemicalValueLayout)
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.Name = "AddProductForm"
        Me.Size = New System.Drawing.Size(1511, 740)
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.ManufacturerGroupBox.ResumeLayout(False)
        Me.ManufacturerGroupBox.PerformLayout()
        Me.ProductUnitGroupBox.ResumeLayout(False)
        Me.ProductCodeGroupBox.ResumeLayout(False)
        Me.ProductCodeGroupBox.PerformLayout()
        Me.ProductNameGroupBox.ResumeLayout(False)
        Me.ProductNameGroupBox.PerformLayout()
        Me.ProductTypeGroupBox.ResumeLayout(False)
        Me.ChemicalValueLayout.ResumeLayout(False)
        Me.SulphurGroupBox.ResumeLayout(False)
        Me.SulphurGroupBox.PerformLayout()
        Me.LimeGroupBox.ResumeLayout(False)
        Me.LimeGroupBox.PerformLayout()
        Me.PotassiumGroupBox.ResumeLayout(False)
        Me.PotassiumGroupBox.PerformLayout()
        Me.MagnesiumGroupBox.ResumeLayout(False)
        Me.MagnesiumGroupBox.PerformLayout()
        Me.NitrogenGroupBox.ResumeLayout(False)
        Me.NitrogenGroupBox.PerformLayout()
        Me.PhosphorusGroupBox.ResumeLayout(False)
        Me.PhosphorusGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ProductNameGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ProductNameInput As System.Windows.Forms.TextBox
    Friend WithEvents ProductTypeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ProductTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ProductCodeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ProductUnitGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ProductCodeInput As System.Windows.Forms.TextBox
    Friend WithEvents ManufacturerGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ManufacturerInput As System.Windows.Forms.TextBox
    Friend WithEvents ProductUnitCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ChemicalValueLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LimeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LimeInput As System.Windows.Forms.TextBox
    Friend WithEvents PotassiumGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MagnesiumGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MagnesiumInput As System.Windows.Forms.TextBox
    Friend WithEvents NitrogenGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NitrogenInput As System.Windows.Forms.TextBox
    Friend WithEvents PhosphorusGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SulphurGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SulphurInput As System.Windows.Forms.TextBox
    Friend WithEvents PotassiumInput As System.Windows.Forms.TextBox
    Friend WithEvents PhosphorusInput As System.Windows.Forms.TextBox

End Class
