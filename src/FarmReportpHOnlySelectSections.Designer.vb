<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FarmReportpHOnlySelectSections
    Inherits System.Windows.Forms.UserControl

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
        Me.FieldSelectionLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FarmReportSectionCheckBoxes = New System.Windows.Forms.CheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FarmReportOptionsCheckBoxes = New System.Windows.Forms.CheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FarmReportYearCheckBoxes = New System.Windows.Forms.CheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MapStyleComboBox = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FrontPageTextBox = New System.Windows.Forms.TextBox()
        Me.FrontPageButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BackPageTextBox = New System.Windows.Forms.TextBox()
        Me.BackPageButton = New System.Windows.Forms.Button()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.OptionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FieldSelectionLabel
        '
        Me.FieldSelectionLabel.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.FieldSelectionLabel.Location = New System.Drawing.Point(10, 10)
        Me.FieldSelectionLabel.Name = "FieldSelectionLabel"
        Me.FieldSelectionLabel.Size = New System.Drawing.Size(600, 20)
        Me.FieldSelectionLabel.TabIndex = 0
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.Label1)
        Me.OptionsPanel.Controls.Add(Me.FarmReportSectionCheckBoxes)
        Me.OptionsPanel.Controls.Add(Me.Label2)
        Me.OptionsPanel.Controls.Add(Me.FarmReportOptionsCheckBoxes)
        Me.OptionsPanel.Controls.Add(Me.Label3)
        Me.OptionsPanel.Controls.Add(Me.FarmReportYearCheckBoxes)
        Me.OptionsPanel.Controls.Add(Me.Label4)
        Me.OptionsPanel.Controls.Add(Me.MapStyleComboBox)
        Me.OptionsPanel.Controls.Add(Me.Label5)
        Me.OptionsPanel.Controls.Add(Me.FrontPageTextBox)
        Me.OptionsPanel.Controls.Add(Me.FrontPageButton)
        Me.OptionsPanel.Controls.Add(Me.Label6)
        Me.OptionsPanel.Controls.Add(Me.BackPageTextBox)
        Me.OptionsPanel.Controls.Add(Me.BackPageButton)
        Me.OptionsPanel.Location = New System.Drawing.Point(10, 40)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(700, 250)
        Me.OptionsPanel.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sections"
        '
        'FarmReportSectionCheckBoxes
        '
        Me.FarmReportSectionCheckBoxes.CheckOnClick = True
        Me.FarmReportSectionCheckBoxes.FormattingEnabled = True
        Me.FarmReportSectionCheckBoxes.Items.AddRange(New Object() {"Cover Page", "Farm Map", "Farm pH Maps", "Detailed pH Maps", "Lime Maps", "Summary Page"})
        Me.FarmReportSectionCheckBoxes.Location = New System.Drawing.Point(0, 18)
        Me.FarmReportSectionCheckBoxes.Name = "FarmReportSectionCheckBoxes"
        Me.FarmReportSectionCheckBoxes.Size = New System.Drawing.Size(220, 94)
        Me.FarmReportSectionCheckBoxes.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(240, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Map Options"
        '
        'FarmReportOptionsCheckBoxes
        '
        Me.FarmReportOptionsCheckBoxes.CheckOnClick = True
        Me.FarmReportOptionsCheckBoxes.FormattingEnabled = True
        Me.FarmReportOptionsCheckBoxes.Items.AddRange(New Object() {"Display Field Names On Maps", "Display pH On Maps"})
        Me.FarmReportOptionsCheckBoxes.Location = New System.Drawing.Point(240, 18)
        Me.FarmReportOptionsCheckBoxes.Name = "FarmReportOptionsCheckBoxes"
        Me.FarmReportOptionsCheckBoxes.Size = New System.Drawing.Size(220, 34)
        Me.FarmReportOptionsCheckBoxes.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(240, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Lime Years"
        '
        'FarmReportYearCheckBoxes
        '
        Me.FarmReportYearCheckBoxes.CheckOnClick = True
        Me.FarmReportYearCheckBoxes.FormattingEnabled = True
        Me.FarmReportYearCheckBoxes.Items.AddRange(New Object() {"Year 1", "Year 2"})
        Me.FarmReportYearCheckBoxes.Location = New System.Drawing.Point(240, 80)
        Me.FarmReportYearCheckBoxes.Name = "FarmReportYearCheckBoxes"
        Me.FarmReportYearCheckBoxes.Size = New System.Drawing.Size(220, 34)
        Me.FarmReportYearCheckBoxes.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(480, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Map Style"
        '
        'MapStyleComboBox
        '
        Me.MapStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MapStyleComboBox.FormattingEnabled = True
        Me.MapStyleComboBox.Items.AddRange(New Object() {"Satellite", "Road Map"})
        Me.MapStyleComboBox.Location = New System.Drawing.Point(480, 18)
        Me.MapStyleComboBox.Name = "MapStyleComboBox"
        Me.MapStyleComboBox.Size = New System.Drawing.Size(150, 21)
        Me.MapStyleComboBox.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(0, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Front Pages"
        '
        'FrontPageTextBox
        '
        Me.FrontPageTextBox.Location = New System.Drawing.Point(0, 148)
        Me.FrontPageTextBox.Name = "FrontPageTextBox"
        Me.FrontPageTextBox.Size = New System.Drawing.Size(460, 20)
        Me.FrontPageTextBox.TabIndex = 9
        '
        'FrontPageButton
        '
        Me.FrontPageButton.Location = New System.Drawing.Point(470, 146)
        Me.FrontPageButton.Name = "FrontPageButton"
        Me.FrontPageButton.Size = New System.Drawing.Size(75, 23)
        Me.FrontPageButton.TabIndex = 10
        Me.FrontPageButton.Text = "Browse"
        Me.FrontPageButton.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(0, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Back Pages"
        '
        'BackPageTextBox
        '
        Me.BackPageTextBox.Location = New System.Drawing.Point(0, 198)
        Me.BackPageTextBox.Name = "BackPageTextBox"
        Me.BackPageTextBox.Size = New System.Drawing.Size(460, 20)
        Me.BackPageTextBox.TabIndex = 12
        '
        'BackPageButton
        '
        Me.BackPageButton.Location = New System.Drawing.Point(470, 196)
        Me.BackPageButton.Name = "BackPageButton"
        Me.BackPageButton.Size = New System.Drawing.Size(75, 23)
        Me.BackPageButton.TabIndex = 13
        Me.BackPageButton.Text = "Browse"
        Me.BackPageButton.UseVisualStyleBackColor = True
        '
        'ErrorLabel
        '
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.ErrorLabel.Visible = False
        Me.ErrorLabel.Location = New System.Drawing.Point(10, 300)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(700, 40)
        Me.ErrorLabel.TabIndex = 2
        '
        'OpenFileDialog
        '
        '
        'FarmReportpHOnlySelectSections
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.FieldSelectionLabel)
        Me.Name = "FarmReportpHOnlySelectSections"
        Me.Size = New System.Drawing.Size(720, 420)
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FieldSelectionLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FarmReportSectionCheckBoxes As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FarmReportOptionsCheckBoxes As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FarmReportYearCheckBoxes As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MapStyleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FrontPageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FrontPageButton As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BackPageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BackPageButton As System.Windows.Forms.Button
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
End Class
