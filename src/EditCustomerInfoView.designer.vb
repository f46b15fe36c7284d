<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditCustomerInfoView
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
        Me.CompanyLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CompanyEmailGroupBox = New System.Windows.Forms.GroupBox()
        Me.CompanyEmailInput = New System.Windows.Forms.TextBox()
        Me.CompanyTelephoneGroupBox = New System.Windows.Forms.GroupBox()
        Me.CompanyTelephoneInput = New System.Windows.Forms.TextBox()
        Me.CountyGroupBox = New System.Windows.Forms.GroupBox()
        Me.CountyInput = New System.Windows.Forms.TextBox()
        Me.CountryGroupBox = New System.Windows.Forms.GroupBox()
        Me.CountryInput = New System.Windows.Forms.TextBox()
        Me.PostcodeGroupBox = New System.Windows.Forms.GroupBox()
        Me.PostcodeInput = New System.Windows.Forms.TextBox()
        Me.AddressLine2GroupBox = New System.Windows.Forms.GroupBox()
        Me.AddressLine2Input = New System.Windows.Forms.TextBox()
        Me.CityGroupBox = New System.Windows.Forms.GroupBox()
        Me.CityInput = New System.Windows.Forms.TextBox()
        Me.AddressLine1GroupBox = New System.Windows.Forms.GroupBox()
        Me.AddressLine1Input = New System.Windows.Forms.TextBox()
        Me.CompanyNameGroupBox = New System.Windows.Forms.GroupBox()
        Me.CompanyNameInput = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContactLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.MobileGroupBox = New System.Windows.Forms.GroupBox()
        Me.MobileInput = New System.Windows.Forms.TextBox()
        Me.ContactTelephoneGroupBox = New System.Windows.Forms.GroupBox()
        Me.ContactTelephoneInput = New System.Windows.Forms.TextBox()
        Me.ContactEmailGroupBox = New System.Windows.Forms.GroupBox()
        Me.ContactEmailInput = New System.Windows.Forms.TextBox()
        Me.ContactNameGroupBox = New System.Windows.Forms.GroupBox()
        Me.ContactNameInput = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CompanyLayoutPanel.SuspendLayout()
        Me.CompanyEmailGroupBox.SuspendLayout()
        Me.CompanyTelephoneGroupBox.SuspendLayout()
        Me.CountyGroupBox.SuspendLayout()
        Me.CountryGroupBox.SuspendLayout()
        Me.PostcodeGroupBox.SuspendLayout()
        Me.AddressLine2GroupBox.SuspendLayout()
        Me.CityGroupBox.SuspendLayout()
        Me.AddressLine1GroupBox.SuspendLayout()
        Me.CompanyNameGroupBox.SuspendLayout()
        Me.ContactLayoutPanel.SuspendLayout()
        Me.MobileGroupBox.SuspendLayout()
        Me.ContactTelephoneGroupBox.SuspendLayout()
        Me.ContactEmailGroupBox.SuspendLayout()
        Me.ContactNameGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'CompanyLayoutPanel
        '
        Me.CompanyLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CompanyLayoutPanel.ColumnCount = 3
        Me.CompanyLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.CompanyLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.CompanyLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.CompanyLayoutPanel.Controls.Add(Me.CompanyEmailGroupBox, 2, 0)
        Me.CompanyLayoutPanel.Controls.Add(Me.CompanyTelephoneGroupBox, 1, 0)
        Me.CompanyLayoutPanel.Controls.Add(Me.CountyGroupBox, 0, 4)
        Me.CompanyLayoutPanel.Controls.Add(Me.CountryGroupBox, 1, 4)
        Me.CompanyLayoutPanel.Controls.Add(Me.PostcodeGroupBox, 2, 4)
        Me.CompanyLayoutPanel.Controls.Add(Me.AddressLine2GroupBox, 1, 2)
        Me.CompanyLayoutPanel.Controls.Add(Me.CityGroupBox, 2, 2)
        Me.CompanyLayoutPanel.Controls.Add(Me.AddressLine1GroupBox, 0, 2)
        Me.CompanyLayoutPanel.Controls.Add(Me.CompanyNameGroupBox, 0, 0)
        Me.CompanyLayoutPanel.Location = New System.Drawing.Point(3, 34)
        Me.CompanyLayoutPanel.Name = "CompanyLayoutPanel"
        Me.CompanyLayoutPanel.RowCount = 6
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.CompanyLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.CompanyLayoutPanel.Size = New System.Drawing.Size(1449, 289)
        Me.CompanyLayoutPanel.TabIndex = 9
        '
        'CompanyEmailGroupBox
        '
        Me.CompanyEmailGroupBox.Controls.Add(Me.CompanyEmailInput)
        Me.CompanyEmailGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyEmailGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyEmailGroupBox.Location = New System.Drawing.Point(970, 5)
        Me.CompanyEmailGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CompanyEmailGroupBox.Name = "CompanyEmailGroupBox"
        Me.CompanyEmailGroupBox.Size = New System.Drawing.Size(474, 55)
        Me.CompanyEmailGroupBox.TabIndex = 1
        Me.CompanyEmailGroupBox.TabStop = False
        Me.CompanyEmailGroupBox.Text = "Email"
        '
        'CompanyEmailInput
        '
        Me.CompanyEmailInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyEmailInput.Location = New System.Drawing.Point(3, 22)
        Me.CompanyEmailInput.Name = "CompanyEmailInput"
        Me.CompanyEmailInput.Size = New System.Drawing.Size(468, 26)
        Me.CompanyEmailInput.TabIndex = 1
        '
        'CompanyTelephoneGroupBox
        '
        Me.CompanyTelephoneGroupBox.Controls.Add(Me.CompanyTelephoneInput)
        Me.CompanyTelephoneGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyTelephoneGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyTelephoneGroupBox.Location = New System.Drawing.Point(487, 5)
        Me.CompanyTelephoneGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CompanyTelephoneGroupBox.Name = "CompanyTelephoneGroupBox"
        Me.CompanyTelephoneGroupBox.Size = New System.Drawing.Size(473, 55)
        Me.CompanyTelephoneGroupBox.TabIndex = 1
        Me.CompanyTelephoneGroupBox.TabStop = False
        Me.CompanyTelephoneGroupBox.Text = "Telephone"
        '
        'CompanyTelephoneInput
        '
        Me.CompanyTelephoneInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyTelephoneInput.Location = New System.Drawing.Point(3, 22)
        Me.CompanyTelephoneInput.Name = "CompanyTelephoneInput"
        Me.CompanyTelephoneInput.Size = New System.Drawing.Size(467, 26)
        Me.CompanyTelephoneInput.TabIndex = 1
        '
        'CountyGroupBox
        '
        Me.CountyGroupBox.Controls.Add(Me.CountyInput)
        Me.CountyGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountyGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountyGroupBox.Location = New System.Drawing.Point(5, 195)
        Me.CountyGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CountyGroupBox.Name = "CountyGroupBox"
        Me.CountyGroupBox.Size = New System.Drawing.Size(472, 55)
        Me.CountyGroupBox.TabIndex = 4
        Me.CountyGroupBox.TabStop = False
        Me.CountyGroupBox.Text = "County"
        '
        'CountyInput
        '
        Me.CountyInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountyInput.Location = New System.Drawing.Point(3, 22)
        Me.CountyInput.Name = "CountyInput"
        Me.CountyInput.Size = New System.Drawing.Size(466, 26)
        Me.CountyInput.TabIndex = 1
        '
        'CountryGroupBox
        '
        Me.CountryGroupBox.Controls.Add(Me.CountryInput)
        Me.CountryGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountryGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountryGroupBox.Location = New System.Drawing.Point(487, 195)
        Me.CountryGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CountryGroupBox.Name = "CountryGroupBox"
        Me.CountryGroupBox.Size = New System.Drawing.Size(473, 55)
        Me.CountryGroupBox.TabIndex = 5
        Me.CountryGroupBox.TabStop = False
        Me.CountryGroupBox.Text = "Country"
        '
        'CountryInput
        '
        Me.CountryInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountryInput.Location = New System.Drawing.Point(3, 22)
        Me.CountryInput.Name = "CountryInput"
        Me.CountryInput.Size = New System.Drawing.Size(467, 26)
        Me.CountryInput.TabIndex = 1
        '
        'PostcodeGroupBox
        '
        Me.PostcodeGroupBox.Controls.Add(Me.PostcodeInput)
        Me.PostcodeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PostcodeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PostcodeGroupBox.Location = New System.Drawing.Point(970, 195)
        Me.PostcodeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.PostcodeGroupBox.Name = "PostcodeGroupBox"
        Me.PostcodeGroupBox.Size = New System.Drawing.Size(474, 55)
        Me.PostcodeGroupBox.TabIndex = 6
        Me.PostcodeGroupBox.TabStop = False
        Me.PostcodeGroupBox.Text = "Postcode"
        '
        'PostcodeInput
        '
        Me.PostcodeInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PostcodeInput.Location = New System.Drawing.Point(3, 22)
        Me.PostcodeInput.Name = "PostcodeInput"
        Me.PostcodeInput.Size = New System.Drawing.Size(468, 26)
        Me.PostcodeInput.TabIndex = 1
        '
        'AddressLine2GroupBox
        '
        Me.AddressLine2GroupBox.Controls.Add(Me.AddressLine2Input)
        Me.AddressLine2GroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine2GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressLine2GroupBox.Location = New System.Drawing.Point(487, 100)
        Me.AddressLine2GroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.AddressLine2GroupBox.Name = "AddressLine2GroupBox"
        Me.AddressLine2GroupBox.Size = New System.Drawing.Size(473, 55)
        Me.AddressLine2GroupBox.TabIndex = 2
        Me.AddressLine2GroupBox.TabStop = False
        Me.AddressLine2GroupBox.Text = "Address Line 2"
        '
        'AddressLine2Input
        '
        Me.AddressLine2Input.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine2Input.Location = New System.Drawing.Point(3, 22)
        Me.AddressLine2Input.Name = "AddressLine2Input"
        Me.AddressLine2Input.Size = New System.Drawing.Size(467, 26)
        Me.AddressLine2Input.TabIndex = 1
        '
        'CityGroupBox
        '
        Me.CityGroupBox.Controls.Add(Me.CityInput)
        Me.CityGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CityGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CityGroupBox.Location = New System.Drawing.Point(970, 100)
        Me.CityGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CityGroupBox.Name = "CityGroupBox"
        Me.CityGroupBox.Size = New System.Drawing.Size(474, 55)
        Me.CityGroupBox.TabIndex = 3
        Me.CityGroupBox.TabStop = False
        Me.CityGroupBox.Text = "City*"
        '
        'CityInput
        '
        Me.CityInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CityInput.Location = New System.Drawing.Point(3, 22)
        Me.CityInput.Name = "CityInput"
        Me.CityInput.Size = New System.Drawing.Size(468, 26)
        Me.CityInput.TabIndex = 1
        '
        'AddressLine1GroupBox
        '
        Me.AddressLine1GroupBox.Controls.Add(Me.AddressLine1Input)
        Me.AddressLine1GroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine1GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressLine1GroupBox.Location = New System.Drawing.Point(5, 100)
        Me.AddressLine1GroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.AddressLine1GroupBox.Name = "AddressLine1GroupBox"
        Me.AddressLine1GroupBox.Size = New System.Drawing.Size(472, 55)
        Me.AddressLine1GroupBox.TabIndex = 1
        Me.AddressLine1GroupBox.TabStop = False
        Me.AddressLine1GroupBox.Text = "Address Line 1*"
        '
        'AddressLine1Input
        '
        Me.AddressLine1Input.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressLine1Input.Location = New System.Drawing.Point(3, 22)
        Me.AddressLine1Input.Name = "AddressLine1Input"
        Me.AddressLine1Input.Size = New System.Drawing.Size(466, 26)
        Me.AddressLine1Input.TabIndex = 1
        '
        'CompanyNameGroupBox
        '
        Me.CompanyNameGroupBox.Controls.Add(Me.CompanyNameInput)
        Me.CompanyNameGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyNameGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyNameGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.CompanyNameGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.CompanyNameGroupBox.Name = "CompanyNameGroupBox"
        Me.CompanyNameGroupBox.Size = New System.Drawing.Size(472, 55)
        Me.CompanyNameGroupBox.TabIndex = 0
        Me.CompanyNameGroupBox.TabStop = False
        Me.CompanyNameGroupBox.Text = "Company Name*"
        '
        'CompanyNameInput
        '
        Me.CompanyNameInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyNameInput.Location = New System.Drawing.Point(3, 22)
        Me.CompanyNameInput.Name = "CompanyNameInput"
        Me.CompanyNameInput.Size = New System.Drawing.Size(466, 26)
        Me.CompanyNameInput.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 24)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Customer Details:"
        '
        'ContactLayoutPanel
        '
        Me.ContactLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactLayoutPanel.ColumnCount = 3
        Me.ContactLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.ContactLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.ContactLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.ContactLayoutPanel.Controls.Add(Me.MobileGroupBox, 2, 0)
        Me.ContactLayoutPanel.Controls.Add(Me.ContactTelephoneGroupBox, 1, 0)
        Me.ContactLayoutPanel.Controls.Add(Me.ContactEmailGroupBox, 0, 2)
        Me.ContactLayoutPanel.Controls.Add(Me.ContactNameGroupBox, 0, 0)
        Me.ContactLayoutPanel.Location = New System.Drawing.Point(3, 366)
        Me.ContactLayoutPanel.Name = "ContactLayoutPanel"
        Me.ContactLayoutPanel.RowCount = 4
        Me.ContactLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.ContactLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ContactLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.ContactLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ContactLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ContactLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ContactLayoutPanel.Size = New System.Drawing.Size(1449, 196)
        Me.ContactLayoutPanel.TabIndex = 11
        '
        'MobileGroupBox
        '
        Me.MobileGroupBox.Controls.Add(Me.MobileInput)
        Me.MobileGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MobileGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MobileGroupBox.Location = New System.Drawing.Point(970, 5)
        Me.MobileGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MobileGroupBox.Name = "MobileGroupBox"
        Me.MobileGroupBox.Size = New System.Drawing.Size(474, 55)
        Me.MobileGroupBox.TabIndex = 1
        Me.MobileGroupBox.TabStop = False
        Me.MobileGroupBox.Text = "Mobile"
        '
        'MobileInput
        '
        Me.MobileInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MobileInput.Location = New System.Drawing.Point(3, 22)
        Me.MobileInput.Name = "MobileInput"
        Me.MobileInput.Size = New System.Drawing.Size(468, 26)
        Me.MobileInput.TabIndex = 1
        '
        'ContactTelephoneGroupBox
        '
        Me.ContactTelephoneGroupBox.Controls.Add(Me.ContactTelephoneInput)
        Me.ContactTelephoneGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactTelephoneGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactTelephoneGroupBox.Location = New System.Drawing.Point(487, 5)
        Me.ContactTelephoneGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ContactTelephoneGroupBox.Name = "ContactTelephoneGroupBox"
        Me.ContactTelephoneGroupBox.Size = New System.Drawing.Size(473, 55)
        Me.ContactTelephoneGroupBox.TabIndex = 1
        Me.ContactTelephoneGroupBox.TabStop = False
        Me.ContactTelephoneGroupBox.Text = "Telephone"
        '
        'ContactTelephoneInput
        '
        Me.ContactTelephoneInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactTelephoneInput.Location = New System.Drawing.Point(3, 22)
        Me.ContactTelephoneInput.Name = "ContactTelephoneInput"
        Me.ContactTelephoneInput.Size = New System.Drawing.Size(467, 26)
        Me.ContactTelephoneInput.TabIndex = 1
        '
        'ContactEmailGroupBox
        '
        Me.ContactEmailGroupBox.Controls.Add(Me.ContactEmailInput)
        Me.ContactEmailGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactEmailGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactEmailGroupBox.Location = New System.Drawing.Point(5, 100)
        Me.ContactEmailGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ContactEmailGroupBox.Name = "ContactEmailGroupBox"
        Me.ContactEmailGroupBox.Size = New System.Drawing.Size(472, 55)
        Me.ContactEmailGroupBox.TabIndex = 1
        Me.ContactEmailGroupBox.TabStop = False
        Me.ContactEmailGroupBox.Text = "Email"
        '
        'ContactEmailInput
        '
        Me.ContactEmailInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactEmailInput.Location = New System.Drawing.Point(3, 22)
        Me.ContactEmailInput.Name = "ContactEmailInput"
        Me.ContactEmailInput.Size = New System.Drawing.Size(466, 26)
        Me.ContactEmailInput.TabIndex = 1
        '
        'ContactNameGroupBox
        '
        Me.ContactNameGroupBox.Controls.Add(Me.ContactNameInput)
        Me.ContactNameGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactNameGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactNameGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.ContactNameGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ContactNameGroupBox.Name = "ContactNameGroupBox"
        Me.ContactNameGroupBox.Size = New System.Drawing.Size(472, 55)
        Me.ContactNameGroupBox.TabIndex = 0
        Me.ContactNameGroupBox.TabStop = False
        Me.ContactNameGroupBox.Text = "Name"
        '
        'ContactNameInput
        '
        Me.ContactNameInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactNameInput.Location = New System.Drawing.Point(3, 22)
        Me.ContactNameInput.Name = "ContactNameInput"
        Me.ContactNameInput.Size = New System.Drawing.Size(466, 26)
        Me.ContactNameInput.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 326)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 24)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Contact Details:"
        '
        'EditCustomerInfoView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ContactLayoutPanel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CompanyLayoutPanel)
        Me.Name = "EditCustomerInfoView"
        Me.Size = New System.Drawing.Size(1458, 750)
        Me.CompanyLayoutPanel.ResumeLayout(False)
        Me.CompanyEmailGroupBox.ResumeLayout(False)
        Me.CompanyEmailGroupBox.PerformLayout()
        Me.CompanyTelephoneGroupBox.ResumeLayout(False)
        Me.CompanyTelephoneGroupBox.PerformLayout()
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
        Me.CompanyNameGroupBox.ResumeLayout(False)
        Me.CompanyNameGroupBox.PerformLayout()
        Me.ContactLayoutPanel.ResumeLayout(False)
        Me.MobileGroupBox.ResumeLayout(False)
        Me.MobileGroupBox.PerformLayout()
        Me.ContactTelephoneGroupBox.ResumeLayout(False)
        Me.ContactTelephoneGroupBox.PerformLayout()
        Me.ContactEmailGroupBox.ResumeLayout(False)
        Me.ContactEmailGroupBox.PerformLayout()
        Me.ContactNameGroupBox.ResumeLayout(False)
        Me.ContactNameGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CompanyLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CompanyNameGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CompanyEmailGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CompanyTelephoneGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContactLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MobileGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ContactTelephoneGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ContactEmailGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ContactNameGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CountyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CountryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PostcodeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AddressLine2GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CityGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AddressLine1GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CompanyEmailInput As System.Windows.Forms.TextBox
    Friend WithEvents CompanyTelephoneInput As System.Windows.Forms.TextBox
    Friend WithEvents CountyInput As System.Windows.Forms.TextBox
    Friend WithEvents CountryInput As System.Windows.Forms.TextBox
    Friend WithEvents PostcodeInput As System.Windows.Forms.TextBox
    Friend WithEvents AddressLine2Input As System.Windows.Forms.TextBox
    Friend WithEvents CityInput As System.Windows.Forms.TextBox
    Friend WithEvents AddressLine1Input As System.Windows.Forms.TextBox
    Friend WithEvents CompanyNameInput As System.Windows.Forms.TextBox
    Friend WithEvents MobileInput As System.Windows.Forms.TextBox
    Friend WithEvents ContactTelephoneInput As System.Windows.Forms.TextBox
    Friend WithEvents ContactEmailInput As System.Windows.Forms.TextBox
    Friend WithEvents ContactNameInput As System.Windows.Forms.TextBox

End Class
