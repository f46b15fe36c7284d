<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CropSeasonDialog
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.NameInput = New System.Windows.Forms.TextBox()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.InputLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AddCropSesasonButton = New System.Windows.Forms.Button()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CropSeasonObjectListView = New BrightIdeasSoftware.ObjectListView()
        Me.NameColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.StartDateColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.EndDateColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.DeleteColumn = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.InputLayoutPanel.SuspendLayout()
        CType(Me.CropSeasonObjectListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(6, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(705, 382)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(79, 30)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'NameInput
        '
        Me.NameInput.Location = New System.Drawing.Point(3, 36)
        Me.NameInput.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.NameInput.Name = "NameInput"
        Me.NameInput.Size = New System.Drawing.Size(210, 20)
        Me.NameInput.TabIndex = 1
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Location = New System.Drawing.Point(219, 36)
        Me.StartDatePicker.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Size = New System.Drawing.Size(228, 20)
        Me.StartDatePicker.TabIndex = 4
        '
        'InputLayoutPanel
        '
        Me.InputLayoutPanel.ColumnCount = 4
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.02632!))
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.97368!))
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 232.0!))
        Me.InputLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 89.0!))
        Me.InputLayoutPanel.Controls.Add(Me.NameInput, 0, 1)
        Me.InputLayoutPanel.Controls.Add(Me.StartDatePicker, 1, 1)
        Me.InputLayoutPanel.Controls.Add(Me.Label2, 1, 0)
        Me.InputLayoutPanel.Controls.Add(Me.Label3, 2, 0)
        Me.InputLayoutPanel.Controls.Add(Me.AddCropSesasonButton, 3, 1)
        Me.InputLayoutPanel.Controls.Add(Me.EndDatePicker, 2, 1)
        Me.InputLayoutPanel.Controls.Add(Me.Label1, 0, 0)
        Me.InputLayoutPanel.Location = New System.Drawing.Point(12, 12)
        Me.InputLayoutPanel.Name = "InputLayoutPanel"
        Me.InputLayoutPanel.RowCount = 3
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.InputLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.InputLayoutPanel.Size = New System.Drawing.Size(772, 87)
        Me.InputLayoutPanel.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(219, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Start date"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(453, 8)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "End date"
        '
        'AddCropSesasonButton
        '
        Me.AddCropSesasonButton.Location = New System.Drawing.Point(685, 33)
        Me.AddCropSesasonButton.Name = "AddCropSesasonButton"
        Me.AddCropSesasonButton.Size = New System.Drawing.Size(69, 24)
        Me.AddCropSesasonButton.TabIndex = 9
        Me.AddCropSesasonButton.Text = "Add"
        Me.AddCropSesasonButton.UseVisualStyleBackColor = True
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Location = New System.Drawing.Point(453, 36)
        Me.EndDatePicker.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Size = New System.Drawing.Size(226, 20)
        Me.EndDatePicker.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Name"
        '
        'CropSeasonObjectListView
        '
        Me.CropSeasonObjectListView.AllColumns.Add(Me.NameColumn)
        Me.CropSeasonObjectListView.AllColumns.Add(Me.StartDateColumn)
        Me.CropSeasonObjectListView.AllColumns.Add(Me.EndDateColumn)
        Me.CropSeasonObjectListView.AllColumns.Add(Me.DeleteColumn)
        Me.CropSeasonObjectListView.CellEditUseWholeCell = False
        Me.CropSeasonObjectListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.StartDateColumn, Me.EndDateColumn, Me.DeleteColumn})
        Me.CropSeasonObjectListView.Cursor = System.Windows.Forms.Cursors.Default
        Me.CropSeasonObjectListView.HideSelection = False
        Me.CropSeasonObjectListView.Location = New System.Drawing.Point(12, 105)
        Me.CropSeasonObjectListView.Name = "CropSeasonObjectListView"
        Me.CropSeasonObjectListView.RowHeight = 20
        Me.CropSeasonObjectListView.Size = New System.Drawing.Size(772, 251)
        Me.CropSeasonObjectListView.TabIndex = 8
        Me.CropSeasonObjectListView.UseCompatibleStateImageBehavior = False
        Me.CropSeasonObjectListView.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.AspectName = "Name"
        Me.NameColumn.Groupable = False
        Me.NameColumn.IsEditable = False
        Me.NameColumn.MaximumWidth = 300
        Me.NameColumn.MinimumWidth = 300
        Me.NameColumn.Sortable = False
        Me.NameColumn.Text = "Name"
        Me.NameColumn.Width = 300
        '
        'StartDateColumn
        '
        Me.StartDateColumn.AspectName = "FromDate"
        Me.StartDateColumn.AspectToStringFormat = "{0:d}"
        Me.StartDateColumn.IsEditable = False
        Me.StartDateColumn.MaximumWidth = 127
        Me.StartDateColumn.MinimumWidth = 127
        Me.StartDateColumn.Sortable = False
        Me.StartDateColumn.Text = "Start date"
        Me.StartDateColumn.Width = 127
        '
        'EndDateColumn
        '
        Me.EndDateColumn.AspectName = "ToDate"
        Me.EndDateColumn.AspectToStringFormat = "{0:d}"
        Me.EndDateColumn.IsEditable = False
        Me.EndDateColumn.MaximumWidth = 114
        Me.EndDateColumn.MinimumWidth = 114
        Me.EndDateColumn.Sortable = False
        Me.EndDateColumn.Text = "End date"
        Me.EndDateColumn.Width = 114
        '
        'DeleteColumn
        '
        Me.DeleteColumn.AspectName = "isDeletable"
        Me.DeleteColumn.ButtonSizing = BrightIdeasSoftware.OLVColumn.ButtonSizingMode.CellBounds
        Me.DeleteColumn.IsButton = True
        Me.DeleteColumn.IsEditable = False
        Me.DeleteColumn.MaximumWidth = 50
        Me.DeleteColumn.MinimumWidth = 50
        Me.DeleteColumn.Sortable = False
        Me.DeleteColumn.Text = ""
        Me.DeleteColumn.Width = 50
        '
        'CropSeasonDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 424)
        Me.Controls.Add(Me.CropSeasonObjectListView)
        Me.Controls.Add(Me.InputLayoutPanel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CropSeasonDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Crop Seasons"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.InputLayoutPanel.ResumeLayout(False)
        Me.InputLayoutPanel.PerformLayout()
        CType(Me.CropSeasonObjectListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OK_Button As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents NameInput As TextBox
    Friend WithEvents StartDatePicker As DateTimePicker
    Friend WithEvents InputLayoutPanel As TableLayoutPanel
    Friend WithEvents EndDatePicker As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents AddCropSesasonButton As Button
    Friend WithEvents CropSeasonObjectListView As BrightIdeasSoftware.ObjectListView
    Friend WithEvents NameColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents StartDateColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents EndDateColumn As BrightIdeasSoftware.OLVColumn
    Friend WithEvents DeleteColumn As BrightIdeasSoftware.OLVColumn
End Class
