<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuildRecommendation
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkYear1 = New System.Windows.Forms.CheckBox()
        Me.drpCrop1 = New System.Windows.Forms.ComboBox()
        Me.numYield1 = New System.Windows.Forms.NumericUpDown()
        Me.drpOrganic1 = New System.Windows.Forms.ComboBox()
        Me.numRate1 = New System.Windows.Forms.NumericUpDown()
        Me.chkYear2 = New System.Windows.Forms.CheckBox()
        Me.drpCrop2 = New System.Windows.Forms.ComboBox()
        Me.numYield2 = New System.Windows.Forms.NumericUpDown()
        Me.drpOrganic2 = New System.Windows.Forms.ComboBox()
        Me.numRate2 = New System.Windows.Forms.NumericUpDown()
        Me.chkYear3 = New System.Windows.Forms.CheckBox()
        Me.drpCrop3 = New System.Windows.Forms.ComboBox()
        Me.numYield3 = New System.Windows.Forms.NumericUpDown()
        Me.drpOrganic3 = New System.Windows.Forms.ComboBox()
        Me.numRate3 = New System.Windows.Forms.NumericUpDown()
        Me.chkYear4 = New System.Windows.Forms.CheckBox()
        Me.drpCrop4 = New System.Windows.Forms.ComboBox()
        Me.numYield4 = New System.Windows.Forms.NumericUpDown()
        Me.drpOrganic4 = New System.Windows.Forms.ComboBox()
        Me.numRate4 = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.drpPProduct = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.drpKProduct = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.drpMgProduct = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.drpLimeProduct = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numYield1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYield2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYield3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRate3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYield4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRate4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(90, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Crop"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Yield (t/ha)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(340, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Organic manure"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(510, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Rate (t/ha)"
        '
        'chkYear1
        '
        Me.chkYear1.AutoSize = True
        Me.chkYear1.Checked = True
        Me.chkYear1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkYear1.Location = New System.Drawing.Point(12, 42)
        Me.chkYear1.Name = "chkYear1"
        Me.chkYear1.Size = New System.Drawing.Size(60, 17)
        Me.chkYear1.TabIndex = 4
        Me.chkYear1.Text = "Year 1"
        Me.chkYear1.UseVisualStyleBackColor = True
        '
        'drpCrop1
        '
        Me.drpCrop1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpCrop1.FormattingEnabled = True
        Me.drpCrop1.Location = New System.Drawing.Point(90, 40)
        Me.drpCrop1.Name = "drpCrop1"
        Me.drpCrop1.Size = New System.Drawing.Size(160, 21)
        Me.drpCrop1.TabIndex = 5
        '
        'numYield1
        '
        Me.numYield1.DecimalPlaces = 1
        Me.numYield1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numYield1.Location = New System.Drawing.Point(260, 40)
        Me.numYield1.Name = "numYield1"
        Me.numYield1.Size = New System.Drawing.Size(70, 20)
        Me.numYield1.TabIndex = 6
        '
        'drpOrganic1
        '
        Me.drpOrganic1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpOrganic1.FormattingEnabled = True
        Me.drpOrganic1.Location = New System.Drawing.Point(340, 40)
        Me.drpOrganic1.Name = "drpOrganic1"
        Me.drpOrganic1.Size = New System.Drawing.Size(160, 21)
        Me.drpOrganic1.TabIndex = 7
        '
        'numRate1
        '
        Me.numRate1.DecimalPlaces = 1
        Me.numRate1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numRate1.Location = New System.Drawing.Point(510, 40)
        Me.numRate1.Name = "numRate1"
        Me.numRate1.Size = New System.Drawing.Size(70, 20)
        Me.numRate1.TabIndex = 8
        '
        'chkYear2
        '
        Me.chkYear2.AutoSize = True
        Me.chkYear2.Location = New System.Drawing.Point(12, 72)
        Me.chkYear2.Name = "chkYear2"
        Me.chkYear2.Size = New System.Drawing.Size(60, 17)
        Me.chkYear2.TabIndex = 9
        Me.chkYear2.Text = "Year 2"
        Me.chkYear2.UseVisualStyleBackColor = True
        '
        'drpCrop2
        '
        Me.drpCrop2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpCrop2.FormattingEnabled = True
        Me.drpCrop2.Location = New System.Drawing.Point(90, 70)
        Me.drpCrop2.Name = "drpCrop2"
        Me.drpCrop2.Size = New System.Drawing.Size(160, 21)
        Me.drpCrop2.TabIndex = 10
        '
        'numYield2
        '
        Me.numYield2.DecimalPlaces = 1
        Me.numYield2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numYield2.Location = New System.Drawing.Point(260, 70)
        Me.numYield2.Name = "numYield2"
        Me.numYield2.Size = New System.Drawing.Size(70, 20)
        Me.numYield2.TabIndex = 11
        '
        'drpOrganic2
        '
        Me.drpOrganic2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpOrganic2.FormattingEnabled = True
        Me.drpOrganic2.Location = New System.Drawing.Point(340, 70)
        Me.drpOrganic2.Name = "drpOrganic2"
        Me.drpOrganic2.Size = New System.Drawing.Size(160, 21)
        Me.drpOrganic2.TabIndex = 12
        '
        'numRate2
        '
        Me.numRate2.DecimalPlaces = 1
        Me.numRate2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numRate2.Location = New System.Drawing.Point(510, 70)
        Me.numRate2.Name = "numRate2"
        Me.numRate2.Size = New System.Drawing.Size(70, 20)
        Me.numRate2.TabIndex = 13
        '
        'chkYear3
        '
        Me.chkYear3.AutoSize = True
        Me.chkYear3.Location = New System.Drawing.Point(12, 102)
        Me.chkYear3.Name = "chkYear3"
        Me.chkYear3.Size = New System.Drawing.Size(60, 17)
        Me.chkYear3.TabIndex = 14
        Me.chkYear3.Text = "Year 3"
        Me.chkYear3.UseVisualStyleBackColor = True
        '
        'drpCrop3
        '
        Me.drpCrop3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpCrop3.FormattingEnabled = True
        Me.drpCrop3.Location = New System.Drawing.Point(90, 100)
        Me.drpCrop3.Name = "drpCrop3"
        Me.drpCrop3.Size = New System.Drawing.Size(160, 21)
        Me.drpCrop3.TabIndex = 15
        '
        'numYield3
        '
        Me.numYield3.DecimalPlaces = 1
        Me.numYield3.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numYield3.Location = New System.Drawing.Point(260, 100)
        Me.numYield3.Name = "numYield3"
        Me.numYield3.Size = New System.Drawing.Size(70, 20)
        Me.numYield3.TabIndex = 16
        '
        'drpOrganic3
        '
        Me.drpOrganic3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpOrganic3.FormattingEnabled = True
        Me.drpOrganic3.Location = New System.Drawing.Point(340, 100)
        Me.drpOrganic3.Name = "drpOrganic3"
        Me.drpOrganic3.Size = New System.Drawing.Size(160, 21)
        Me.drpOrganic3.TabIndex = 17
        '
        'numRate3
        '
        Me.numRate3.DecimalPlaces = 1
        Me.numRate3.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numRate3.Location = New System.Drawing.Point(510, 100)
        Me.numRate3.Name = "numRate3"
        Me.numRate3.Size = New System.Drawing.Size(70, 20)
        Me.numRate3.TabIndex = 18
        '
        'chkYear4
        '
        Me.chkYear4.AutoSize = True
        Me.chkYear4.Location = New System.Drawing.Point(12, 132)
        Me.chkYear4.Name = "chkYear4"
        Me.chkYear4.Size = New System.Drawing.Size(60, 17)
        Me.chkYear4.TabIndex = 19
        Me.chkYear4.Text = "Year 4"
        Me.chkYear4.UseVisualStyleBackColor = True
        '
        'drpCrop4
        '
        Me.drpCrop4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpCrop4.FormattingEnabled = True
        Me.drpCrop4.Location = New System.Drawing.Point(90, 130)
        Me.drpCrop4.Name = "drpCrop4"
        Me.drpCrop4.Size = New System.Drawing.Size(160, 21)
        Me.drpCrop4.TabIndex = 20
        '
        'numYield4
        '
        Me.numYield4.DecimalPlaces = 1
        Me.numYield4.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numYield4.Location = New System.Drawing.Point(260, 130)
        Me.numYield4.Name = "numYield4"
        Me.numYield4.Size = New System.Drawing.Size(70, 20)
        Me.numYield4.TabIndex = 21
        '
        'drpOrganic4
        '
        Me.drpOrganic4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpOrganic4.FormattingEnabled = True
        Me.drpOrganic4.Location = New System.Drawing.Point(340, 130)
        Me.drpOrganic4.Name = "drpOrganic4"
        Me.drpOrganic4.Size = New System.Drawing.Size(160, 21)
        Me.drpOrganic4.TabIndex = 22
        '
        'numRate4
        '
        Me.numRate4.DecimalPlaces = 1
        Me.numRate4.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numRate4.Location = New System.Drawing.Point(510, 130)
        Me.numRate4.Name = "numRate4"
        Me.numRate4.Size = New System.Drawing.Size(70, 20)
        Me.numRate4.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 183)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "P product"
        '
        'drpPProduct
        '
        Me.drpPProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpPProduct.FormattingEnabled = True
        Me.drpPProduct.Location = New System.Drawing.Point(90, 180)
        Me.drpPProduct.Name = "drpPProduct"
        Me.drpPProduct.Size = New System.Drawing.Size(250, 21)
        Me.drpPProduct.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 210)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "K product"
        '
        'drpKProduct
        '
        Me.drpKProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpKProduct.FormattingEnabled = True
        Me.drpKProduct.Location = New System.Drawing.Point(90, 207)
        Me.drpKProduct.Name = "drpKProduct"
        Me.drpKProduct.Size = New System.Drawing.Size(250, 21)
        Me.drpKProduct.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 237)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Mg product"
        '
        'drpMgProduct
        '
        Me.drpMgProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpMgProduct.FormattingEnabled = True
        Me.drpMgProduct.Location = New System.Drawing.Point(90, 234)
        Me.drpMgProduct.Name = "drpMgProduct"
        Me.drpMgProduct.Size = New System.Drawing.Size(250, 21)
        Me.drpMgProduct.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 264)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Lime product"
        '
        'drpLimeProduct
        '
        Me.drpLimeProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpLimeProduct.FormattingEnabled = True
        Me.drpLimeProduct.Location = New System.Drawing.Point(90, 261)
        Me.drpLimeProduct.Name = "drpLimeProduct"
        Me.drpLimeProduct.Size = New System.Drawing.Size(250, 21)
        Me.drpLimeProduct.TabIndex = 31
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(390, 300)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 28)
        Me.btnOK.TabIndex = 32
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(490, 300)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.btnCancel.TabIndex = 33
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmBuildRecommendation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 340)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.drpLimeProduct)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.drpMgProduct)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.drpKProduct)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.drpPProduct)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.numRate4)
        Me.Controls.Add(Me.drpOrganic4)
        Me.Controls.Add(Me.numYield4)
        Me.Controls.Add(Me.drpCrop4)
        Me.Controls.Add(Me.chkYear4)
        Me.Controls.Add(Me.numRate3)
        Me.Controls.Add(Me.drpOrganic3)
        Me.Controls.Add(Me.numYield3)
        Me.Controls.Add(Me.drpCrop3)
        Me.Controls.Add(Me.chkYear3)
        Me.Controls.Add(Me.numRate2)
        Me.Controls.Add(Me.drpOrganic2)
        Me.Controls.Add(Me.numYield2)
        Me.Controls.Add(Me.drpCrop2)
        Me.Controls.Add(Me.chkYear2)
        Me.Controls.Add(Me.numRate1)
        Me.Controls.Add(Me.drpOrganic1)
        Me.Controls.Add(Me.numYield1)
        Me.Controls.Add(Me.drpCrop1)
        Me.Controls.Add(Me.chkYear1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.ControlBox = False
        Me.Name = "frmBuildRecommendation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Build Recommendation"
        CType(Me.numYield1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYield2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYield3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRate3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYield4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRate4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkYear1 As System.Windows.Forms.CheckBox
    Friend WithEvents drpCrop1 As System.Windows.Forms.ComboBox
    Friend WithEvents numYield1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents drpOrganic1 As System.Windows.Forms.ComboBox
    Friend WithEvents numRate1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkYear2 As System.Windows.Forms.CheckBox
    Friend WithEvents drpCrop2 As System.Windows.Forms.ComboBox
    Friend WithEvents numYield2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents drpOrganic2 As System.Windows.Forms.ComboBox
    Friend WithEvents numRate2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkYear3 As System.Windows.Forms.CheckBox
    Friend WithEvents drpCrop3 As System.Windows.Forms.ComboBox
    Friend WithEvents numYield3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents drpOrganic3 As System.Windows.Forms.ComboBox
    Friend WithEvents numRate3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkYear4 As System.Windows.Forms.CheckBox
    Friend WithEvents drpCrop4 As System.Windows.Forms.ComboBox
    Friend WithEvents numYield4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents drpOrganic4 As System.Windows.Forms.ComboBox
    Friend WithEvents numRate4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents drpPProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents drpKProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents drpMgProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents drpLimeProduct As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
