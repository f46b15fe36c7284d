<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditFarmInfoForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FarmLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.SameAsCustomerGroupBox = New System.Windows.Forms.GroupBox()
        Me.SameAsCustomerNoButton = New System.Windows.Forms.RadioButton()
        Me.SameAsCustomerYesButton = New System.Windows.Forms.RadioButton()
        Me.FarmNameGroupBox = New System.Windows.Forms.GroupBox()
        Me.FarmNameInput = New System.Windows.Forms.TextBox()
        Me.AddressLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CountyGroupBox = New System.Windows.Forms.GroupBox()
        Me.CountyInput = New System.Windows.Forms.TextBox()
        Me.CountryGroupBox = New System.Windows.Forms.GroupBox()
        Me.CountryInput = New System.Windows.Forms.TextBox()
        Me.PostcodeGroupBox = New System.Windows.Forms.GroupBox()
        Me.PostCodeInput = New System.Windows.Forms.TextBox()
        Me.AddressLine2GroupBox = New System.Windows.Forms.GroupBox()
        Me.AddressLine2Input = New System.Windows.Forms.TextBox()
        Me.CityGroupBox = New System.Windows.Forms.GroupBox()
        Me.CityInput = New System.Windows.Forms.TextBox()
        Me.AddressLine1GroupBox = New System.Windows.Forms.GroupBox()
        Me.AddressLine1Input = New System.Windows.Forms.TextBox()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.FarmLayoutPanel.SuspendLayout()
        Me.SameAsCustomerGroupBox.SuspendLayout()
        Me.FarmNameGroupBox.SuspendLayout()
        Me.AddressLayoutPanel.SuspendLayout()
        Me.CountyGroupBox.SuspendLayout()
        Me.CountryGroupBox.SuspendLayout()
        Me.PostcodeGroupBox.SuspendLayout()
        Me.AddressLine2GroupBox.SuspendLayout()
        Me.CityGroupBox.SuspendLayout()
        Me.AddressLine1GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 24)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Farm Details:"
        '
        'FarmLayoutPanel
        '
        Me.FarmLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FarmLayoutPanel.ColumnCount = 3
        Me.FarmLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.FarmLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.FarmLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.FarmLayoutPanel.Controls.Add(Me.SameAsCustomerGroupBox, 1, 0)
        Me.FarmLayoutPanel.Controls.Add(Me.FarmNameGroupBox, 0, 0)
        Me.FarmLayoutPanel.Location = New System.Drawing.Point(3, 30)
        Me.FarmLayoutPanel.Name = "FarmLayoutPanel"
        Me.FarmLayoutPanel.RowCount = 2
        Me.FarmLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.FarmLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.FarmLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FarmLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FarmLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FarmLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FarmLayoutPanel.Size = New System.Drawing.Size(1465, 94)
        Me.FarmLayoutPanel.TabIndex = 11
        '
        'SameAsCustomerGroupBox
        '
        Me.SameAsCustomerGroupBox.Controls.Add(Me.SameAsCustomerNoButton)
        Me.SameAsCustomerGroupBox.Controls.Add(Me.SameAsCustomerYesButton)
        Me.SameAsCustomerGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SameAsCustomerGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SameAsCustomerGroupBox.Location = New System.Drawing.Point(493, 5)
        Me.SameAsCustomerGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SameAsCustomerGroupBox.Name = "SameAsCustomerGroupBox"
        Me.SameAsCustomerGroupBox.Size = New System.Drawing.Size(478, 55)
        Me.SameAsCustomerGroupBox.TabIndex = 1
        Me.SameAsCustomerGroupBox.TabStop = False
        Me.SameAsCustomerGroupBox.Text = "Address same as Customer"
        '
        'SameAsCustomerNoButton
        '
        Me.SameAsCustomerNoButton.AutoSize = True
        Me.SameAsCustomerNoButton.Checked = True
        Me.SameAsCustomerNoButton.Location = New System.Drawing.Point(78, 22)
        Me.SameAsCustomerNoButton.Name = "SameAsCustomerNoButton"
        Me.SameAsCustomerNoButton.Size = New System.Drawing.Size(47, 24)
        Me.SameAsCustomerNoButton.TabIndex = 1
        Me.SameAsCustomerNoButton.TabStop = True
        Me.SameAsCustomerNoButton.Text = "No"
        Me.SameAsCustomerNoButton.UseVisualStyleBackColor = True
        '
        'SameAsCustomerYesButton
        '
        Me.SameAsCustomerYesButton.AutoSize = True
        Me.SameAsCustomerYesButton.Location = New System.Drawing.Point(17, 22)
        Me.SameAsCustomerYesButton.Name = "SameAsCustomerYesButton"
        Me.SameAsCustomerYesButton.Size = New System.Drawing.Size(55, 24)
        Me.SameAsCustomerYesButton.TabIndex = 0
        Me.SameAsCustomerYesButton.Text = "Yes"
        Me.SameAsCustomerYesButton.UseVisualStyleBackColor = True
        '
        'FarmNameGroupBox
        '
        Me.FarmNameGroupBox.Controls.Add(Me.FarmNameInput)
        Me.FarmNameGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FarmNameGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FarmNameGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.FarmNameGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.FarmNameGroupBox.Name = "FarmNameGroupBox"
        Me.FarmNameGroupBox.Size = New System.Drawing.Size(478, 55)
        Me.FarmNameGroupBox.TabIndex = 0
        Me.FarmNameGroupBox.TabStop = False
        Me.FarmNameGroupBox.Text = "Farm Name*"
        '
        'FarmNameInput
        '
        Me.FarmNameInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FarmNameInput.Location = New System.Drawing.Point(3, 22)
        Me.FarmNameInput.Name = "FarmNameInput"
        Me.FarmNameInput.Size = New System.Drawing.Size(472, 26)
        Me.FarmNameInput.TabIndex = 0
        '
        'AddressLayoutPanel
        '
        Me.AddressLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressLayoutPanel.ColumnCount = 3
        Me.AddressLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.AddressLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.AddressLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.AddressLayoutPanel.Controls.Add(Me.CountyGroupBox, 0, 2)
        Me.AddressLayoutPanel.Controls.Add(Me.CountryGroupBox, 1, 2)
        Me.AddressLayoutPanel.Controls.Add(Me.PostcodeGroupBox, 2, 2)
        Me.AddressLayoutPanel.Controls.Add(Me.AddressLine2GroupBox, 1, 0)
        Me.AddressLayoutPanel.Controls.Add(Me.CityGroupBox, 2, 0)
        Me.AddressLayoutPanel.Controls.Add(Me.AddressLine1GroupBox, 0, 0)
        Me.AddressLayoutPanel.Location = New System.Drawing.Point(3, 154)
        Me.AddressLayoutPanel.Name = "AddressLayoutPanel"
        Me.AddressLayoutPanel.RowCount = 4
        Me.AddressLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.AddressLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.AddressLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.AddressLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.AddressLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.AddressLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.AddressLayoutPanel.Size = New System.Drawing.Size(1465, 187)
        Me.AddressLayoutPanel.TabIndex = 12
        '
        'CountyGroupBox
        '
        Me.CountyGroupBox.Controls.Add(Me.CountyInput)
        Me.CountyGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountyGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountyGroupBox.Location = New System.Drawing.Point(5, 100)
        Me.CountyGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CountyGroupBox.Name = "CountyGroupBox"
        Me.CountyGroupBox.Size = New System.Drawing.Size(478, 55)
        Me.CountyGroupBox.TabIndex = 4
        Me.CountyGroupBox.TabStop = False
        Me.CountyGroupBox.Text = "County"
        '
        'CountyInput
        '
        Me.CountyInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountyInput.Location = New System.Drawing.Point(3, 22)
        Me.CountyInput.Name = "CountyInput"
        Me.CountyInput.Size = New System.Drawing.Size(472, 26)
        Me.CountyInput.TabIndex = 1
        '
        'CountryGroupBox
        '
        Me.CountryGroupBox.Controls.Add(Me.CountryInput)
        Me.CountryGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountryGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountryGroupBox.Location = New System.Drawing.Point(493, 100)
        Me.CountryGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CountryGroupBox.Name = "CountryGroupBox"
        Me.CountryGroupBox.Size = New System.Drawing.Size(478, 55)
        Me.CountryGroupBox.TabIndex = 5
        Me.CountryGroupBox.TabStop = False
        Me.CountryGroupBox.Text = "Country"
        '
        'CountryInput
        '
        Me.CountryInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountryInput.Location = New System.Drawing.Point(3, 22)
        Me.CountryInput.Name = "CountryInput"
        Me.CountryInput.Size = New System.Drawing.Size(472, 26)
        Me.CountryInput.TabIndex = 1
        '
        'PostcodeGroupBox
        '
        Me.PostcodeGroupBox.Controls.Add(Me.PostCodeInput)
        Me.PostcodeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PostcodeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PostcodeGroupBox.Location = New System.Drawing.Point(981, 100)
        Me.PostcodeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.PostcodeGroupBox.Name = "PostcodeGroupBox"
        Me.PostcodeGroupBox.Size = New System.Drawing.Size(479, 55)
        Me.PostcodeGroupBox.TabIndex = 6
        Me.PostcodeGroupBox.TabStop = False
        Me.PostcodeGroupBox.Text = "Postcode*"
        '
        'PostCodeInput
        '
        Me.PostCodeInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PostCodeInput.Location = New System.Drawing.Point(3, 22)
        Me.PostCodeInput.Name = "PostCodeInput"
        Me.PostCodeInput.Size = New System.Drawing.Size(473, 26)
        Me.PostCodeInput.TabIndex = 1
        '
        'AddressLine2GroupBox
        '
        Me.AddressLine2GroupBox.Controls.Add(Me.AddressLine2Input)
        Me.AddressLine2GroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine2GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressLine2GroupBox.Location = New System.Drawing.Point(493, 5)
        Me.AddressLine2GroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.AddressLine2GroupBox.Name = "AddressLine2GroupBox"
        Me.AddressLine2GroupBox.Size = New System.Drawing.Size(478, 55)
        Me.AddressLine2GroupBox.TabIndex = 2
        Me.AddressLine2GroupBox.TabStop = False
        Me.AddressLine2GroupBox.Text = "Address Line 2"
        '
        'AddressLine2Input
        '
        Me.AddressLine2Input.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine2Input.Location = New System.Drawing.Point(3, 22)
        Me.AddressLine2Input.Name = "AddressLine2Input"
        Me.AddressLine2Input.Size = New System.Drawing.Size(472, 26)
        Me.AddressLine2Input.TabIndex = 1
        '
        'CityGroupBox
        '
        Me.CityGroupBox.Controls.Add(Me.CityInput)
        Me.CityGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CityGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CityGroupBox.Location = New System.Drawing.Point(981, 5)
        Me.CityGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CityGroupBox.Name = "CityGroupBox"
        Me.CityGroupBox.Size = New System.Drawing.Size(479, 55)
        Me.CityGroupBox.TabIndex = 3
        Me.CityGroupBox.TabStop = False
        Me.CityGroupBox.Text = "City*"
        '
        'CityInput
        '
        Me.CityInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CityInput.Location = New System.Drawing.Point(3, 22)
        Me.CityInput.Name = "CityInput"
        Me.CityInput.Size = New System.Drawing.Size(473, 26)
        Me.CityInput.TabIndex = 1
        '
        'AddressLine1GroupBox
        '
        Me.AddressLine1GroupBox.Controls.Add(Me.AddressLine1Input)
        Me.AddressLine1GroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine1GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressLine1GroupBox.Location = New System.Drawing.Point(5, 5)
        Me.AddressLine1GroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.AddressLine1GroupBox.Name = "AddressLine1GroupBox"
        Me.AddressLine1GroupBox.Size = New System.Drawing.Size(478, 55)
        Me.AddressLine1GroupBox.TabIndex = 1
        Me.AddressLine1GroupBox.TabStop = False
        Me.AddressLine1GroupBox.Text = "Address Line 1*"
        '
        'AddressLine1Input
        '
        Me.AddressLine1Input.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine1Input.Location = New System.Drawing.Point(3, 22)
        Me.AddressLine1Input.Name = "AddressLine1Input"
        Me.AddressLine1Input.Size = New System.Drawing.Size(472, 26)
        Me.AddressLine1Input.TabIndex = 1
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressLabel.Location = New System.Drawing.Point(3, 127)
        Me.AddressLabel.Name = "AddressLabel"
        Me.AddressLabel.Size = New System.Drawing.Size(85, 24)
        Me.AddressLabel.TabIndex = 13
        Me.AddressLabel.Text = "Address:"
        '
        'EditFarmInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.AddressLabel)
        Me.Controls.Add(Me.AddressLayoutPanel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FarmLayoutPanel)
        Me.Name = "EditFarmInfoForm"
        Me.Size = New System.Drawing.Size(1471, 599)
        Me.FarmLayoutPanel.ResumeLayout(False)
        Me.SameAsCustomerGroupBox.ResumeLayout(False)
        Me.SameAsCustomerGroupBox.PerformLayout()
        Me.FarmNameGroupBox.ResumeLayout(False)
        Me.FarmNameGroupBox.PerformLayout()
        Me.AddressLayoutPanel.ResumeLayout(False)
        Me.CountyGroupBox.ResumeLayout(False)
        Me.CountyGroupBox.PerformLayout()
        Me.CountryGroupBox.ResumeLayout(False)
        Me.CountryGroupBox.PerformLayout()
        Me.PostcodeGroupBox.ResumeLayout(False)
        Me.PostcodeGroupBox.PerformLayout()
        Me.AddressLine2GroupBox.ResumeLayout(False)
        Me.AddressLine2GroupBox.PerformLayout()
        Me.CityGroupBox.ResumeLayout(False)
        Me.CityGroupBox.PerformLayout()
        Me.AddressLine1GroupBox.ResumeLayout(False)
        Me.AddressLine1GroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents FarmLayoutPanel As TableLayoutPanel
    Friend WithEvents SameAsCustomerGroupBox As GroupBox
    Friend WithEvents FarmNameGroupBox As GroupBox
    Friend WithEvents FarmNameInput As TextBox
    Friend WithEvents SameAsCustomerNoButton As RadioButton
    Friend WithEvents SameAsCustomerYesButton As RadioButton
    Friend WithEvents AddressLayoutPanel As TableLayoutPanel
    Friend WithEvents CountyGroupBox As GroupBox
    Friend WithEvents CountyInput As TextBox
    Friend WithEvents CountryGroupBox As GroupBox
    Friend WithEvents CountryInput As TextBox
    Friend WithEvents PostcodeGroupBox As GroupBox
    Friend WithEvents PostCodeInput As TextBox
    Friend WithEvents AddressLine2GroupBox As GroupBox
    Friend WithEvents AddressLine2Input As TextBox
    Friend WithEvents CityGroupBox As GroupBox
    Friend WithEvents CityInput As TextBox
    Friend WithEvents AddressLine1GroupBox As GroupBox
    Friend WithEvents AddressLine1Input As TextBox
    Friend WithEvents AddressLabel As Label
End Class
