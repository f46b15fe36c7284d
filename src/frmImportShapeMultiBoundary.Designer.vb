<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportShapeMultiBoundary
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnConvertAndUpload = New System.Windows.Forms.Button()
        Me.pnlMap = New System.Windows.Forms.Panel()
        Me.drpFieldSize = New System.Windows.Forms.ComboBox()
        Me.drpEasting = New System.Windows.Forms.ComboBox()
        Me.drpNorthing = New System.Windows.Forms.ComboBox()
        Me.progStatus = New System.Windows.Forms.ProgressBar()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAddCustomer = New System.Windows.Forms.Button()
        Me.drpCustomers = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnAddFarm = New System.Windows.Forms.Button()
        Me.drpFarms = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.drpFieldName = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(277, 51)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(52, 13)
        Me.lblFilename.TabIndex = 43
        Me.lblFilename.Text = "Filename:"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(376, 560)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(209, 42)
        Me.btnCancel.TabIndex = 42
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnConvertAndUpload
        '
        Me.btnConvertAndUpload.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.btnConvertAndUpload.FlatAppearance.BorderSize = 2
        Me.btnConvertAndUpload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConvertAndUpload.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConvertAndUpload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnConvertAndUpload.Location = New System.Drawing.Point(161, 560)
        Me.btnConvertAndUpload.Name = "btnConvertAndUpload"
        Me.btnConvertAndUpload.Size = New System.Drawing.Size(209, 42)
        Me.btnConvertAndUpload.TabIndex = 41
        Me.btnConvertAndUpload.Text = "Import"
        Me.btnConvertAndUpload.UseVisualStyleBackColor = True
        '
        'pnlMap
        '
        Me.pnlMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMap.Location = New System.Drawing.Point(280, 67)
        Me.pnlMap.Name = "pnlMap"
        Me.pnlMap.Size = New System.Drawing.Size(451, 434)
        Me.pnlMap.TabIndex = 36
        '
        'drpFieldSize
        '
        Me.drpFieldSize.BackColor = System.Drawing.Color.White
        Me.drpFieldSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpFieldSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.drpFieldSize.FormattingEnabled = True
        Me.drpFieldSize.Location = New System.Drawing.Point(16, 28)
        Me.drpFieldSize.Name = "drpFieldSize"
        Me.drpFieldSize.Size = New System.Drawing.Size(221, 21)
        Me.drpFieldSize.TabIndex = 48
        '
        'drpEasting
        '
        Me.drpEasting.BackColor = System.Drawing.Color.White
        Me.drpEasting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpEasting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.drpEasting.FormattingEnabled = True
        Me.drpEasting.Location = New System.Drawing.Point(16, 28)
        Me.drpEasting.Name = "drpEasting"
        Me.drpEasting.Size = New System.Drawing.Size(221, 21)
        Me.drpEasting.TabIndex = 50
        '
        'drpNorthing
        '
        Me.drpNorthing.BackColor = System.Drawing.Color.White
        Me.drpNorthing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpNorthing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.drpNorthing.FormattingEnabled = True
        Me.drpNorthing.Location = New System.Drawing.Point(16, 29)
        Me.drpNorthing.Name = "drpNorthing"
        Me.drpNorthing.Size = New System.Drawing.Size(221, 21)
        Me.drpNorthing.TabIndex = 52
        '
        'progStatus
        '
        Me.progStatus.Location = New System.Drawing.Point(12, 520)
        Me.progStatus.Name = "progStatus"
        Me.progStatus.Size = New System.Drawing.Size(719, 17)
        Me.progStatus.TabIndex = 54
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(747, 40)
        Me.TableLayoutPanel1.TabIndex = 55
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(249, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(249, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Import Multi Field Shape File"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAddCustomer)
        Me.GroupBox1.Controls.Add(Me.drpCustomers)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(253, 70)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Customer Name"
        '
        'btnAddCustomer
        '
        Me.btnAddCustomer.BackColor = System.Drawing.Color.AliceBlue
        Me.btnAddCustomer.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.btnAddCustomer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddCustomer.Location = New System.Drawing.Point(168, 25)
        Me.btnAddCustomer.Name = "btnAddCustomer"
        Me.btnAddCustomer.Size = New System.Drawing.Size(69, 23)
        Me.btnAddCustomer.TabIndex = 49
        Me.btnAddCustomer.Text = "Add"
        Me.btnAddCustomer.UseVisualStyleBackColor = False
        '
        'drpCustomers
        '
        Me.drpCustomers.BackColor = System.Drawing.Color.White
        Me.drpCustomers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpCustomers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.drpCustomers.FormattingEnabled = True
        Me.drpCustomers.Location = New System.Drawing.Point(16, 27)
        Me.drpCustomers.Name = "drpCustomers"
        Me.drpCustomers.Size = New System.Drawing.Size(146, 21)
        Me.drpCustomers.TabIndex = 48
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAddFarm)
        Me.GroupBox2.Controls.Add(Me.drpFarms)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 127)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(253, 70)
        Me.GroupBox2.TabIndex = 57
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Field Name"
        '
        'btnAddFarm
        '
        Me.btnAddFarm.BackColor = System.Drawing.Color.AliceBlue
        Me.btnAddFarm.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.btnAddFarm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddFarm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddFarm.Location = New System.Drawing.Point(168, 25)
        Me.btnAddFarm.Name = "btnAddFarm"
        Me.btnAddFarm.Size = New System.Drawing.Size(69, 23)
        Me.btnAddFarm.TabIndex = 48
        Me.btnAddFarm.Text = "Add"
        Me.btnAddFarm.UseVisualStyleBackColor = False
        '
        'drpFarms
        '
        Me.drpFarms.BackColor = System.Drawing.Color.White
        Me.drpFarms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpFarms.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.drpFarms.FormattingEnabled = True
        Me.drpFarms.Location = New System.Drawing.Point(16, 27)
        Me.drpFarms.Name = "drpFarms"
        Me.drpFarms.Size = New System.Drawing.Size(146, 21)
        Me.drpFarms.TabIndex = 47
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.drpFieldName)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 203)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(253, 70)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Field Name Column"
        '
        'drpFieldName
        '
        Me.drpFieldName.BackColor = System.Drawing.Color.White
        Me.drpFieldName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpFieldName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.drpFieldName.FormattingEnabled = True
        Me.drpFieldName.Location = New System.Drawing.Point(16, 30)
        Me.drpFieldName.Name = "drpFieldName"
        Me.drpFieldName.Size = New System.Drawing.Size(221, 21)
        Me.drpFieldName.TabIndex = 45
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.drpFieldSize)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 279)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(253, 70)
        Me.GroupBox4.TabIndex = 59
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Field Size Column"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.drpEasting)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 355)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(253, 70)
        Me.GroupBox5.TabIndex = 60
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Easting Column"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.drpNorthing)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 431)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(253, 70)
        Me.GroupBox6.TabIndex = 61
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Northing Column"
        '
        'frmImportShapeMultiBoundary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(747, 614)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.progStatus)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConvertAndUpload)
        Me.Controls.Add(Me.pnlMap)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportShapeMultiBoundary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnConvertAndUpload As System.Windows.Forms.Button
    Friend WithEvents pnlMap As System.Windows.Forms.Panel
    Friend WithEvents drpFieldSize As System.Windows.Forms.ComboBox
    Friend WithEvents drpEasting As System.Windows.Forms.ComboBox
    Friend WithEvents drpNorthing As System.Windows.Forms.ComboBox
    Friend WithEvents progStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddCustomer As System.Windows.Forms.Button
    Friend WithEvents drpCustomers As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddFarm As System.Windows.Forms.Button
    Friend WithEvents drpFarms As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents drpFieldName As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
End Class
