<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JobInfoForm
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
        Me.SprayJobForm = New BlackBoxCore.SprayJobFormPartial()
        Me.JobLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.JobTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.JobTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.SubTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.SubTypeInput = New System.Windows.Forms.TextBox()
        Me.StatusGroupBox = New System.Windows.Forms.GroupBox()
        Me.StatusComboBox = New System.Windows.Forms.ComboBox()
        Me.StartDateGroupBox = New System.Windows.Forms.GroupBox()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.EndDateGroupBox = New System.Windows.Forms.GroupBox()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.PercentCoveredGroupBox = New System.Windows.Forms.GroupBox()
        Me.PercentCoveredInput = New System.Windows.Forms.TextBox()
        Me.OperatorGroupBox = New System.Windows.Forms.GroupBox()
        Me.OperatorInput = New System.Windows.Forms.TextBox()
        Me.VehicleGroupBox = New System.Windows.Forms.GroupBox()
        Me.VehicleInput = New System.Windows.Forms.TextBox()
        Me.ImplementGroupBox = New System.Windows.Forms.GroupBox()
        Me.ImplementInput = New System.Windows.Forms.TextBox()
        Me.AreaCoveredGroupBox = New System.Windows.Forms.GroupBox()
        Me.AreaCoveredInput = New System.Windows.Forms.TextBox()
        Me.GrowthStageGroupBox = New System.Windows.Forms.GroupBox()
        Me.GrowthStageInput = New System.Windows.Forms.TextBox()
        Me.WindDirectionGroupBox = New System.Windows.Forms.GroupBox()
        Me.WindDirectionComboBox = New System.Windows.Forms.ComboBox()
        Me.WindSpeedGroupBox = New System.Windows.Forms.GroupBox()
        Me.WindSpeedInput = New System.Windows.Forms.TextBox()
        Me.TemperatureGroupBox = New System.Windows.Forms.GroupBox()
        Me.TemperatureInput = New System.Windows.Forms.TextBox()
        Me.HumidityGroupBox = New System.Windows.Forms.GroupBox()
        Me.HumidityInput = New System.Windows.Forms.TextBox()
        Me.NotesGroupBox = New System.Windows.Forms.GroupBox()
        Me.NotesInput = New System.Windows.Forms.TextBox()
        Me.PlantingLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.SeedReferenceGroupBox = New System.Windows.Forms.GroupBox()
        Me.SeedReferenceInput = New System.Windows.Forms.TextBox()
        Me.SeedVarietyGroupBox = New System.Windows.Forms.GroupBox()
        Me.SeedVarietyInput = New System.Windows.Forms.TextBox()
        Me.SeedRateGroupBox = New System.Windows.Forms.GroupBox()
        Me.SeedRateInput = New System.Windows.Forms.TextBox()
        Me.SeedTotalGroupBox = New System.Windows.Forms.GroupBox()
        Me.SeedTotalInput = New System.Windows.Forms.TextBox()
        Me.HarvestLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.HarvestYieldGroupBox = New System.Windows.Forms.GroupBox()
        Me.HarvestYieldInput = New System.Windows.Forms.TextBox()
        Me.HarvestTotalGroupBox = New System.Windows.Forms.GroupBox()
        Me.HarvestTotalInput = New System.Windows.Forms.TextBox()
        Me.JobLayoutPanel.SuspendLayout()
        Me.JobTypeGroupBox.SuspendLayout()
        Me.SubTypeGroupBox.SuspendLayout()
        Me.StatusGroupBox.SuspendLayout()
        Me.StartDateGroupBox.SuspendLayout()
        Me.EndDateGroupBox.SuspendLayout()
        Me.PercentCoveredGroupBox.SuspendLayout()
        Me.OperatorGroupBox.SuspendLayout()
        Me.VehicleGroupBox.SuspendLayout()
        Me.ImplementGroupBox.SuspendLayout()
        Me.AreaCoveredGroupBox.SuspendLayout()
        Me.GrowthStageGroupBox.SuspendLayout()
        Me.WindDirectionGroupBox.SuspendLayout()
        Me.WindSpeedGroupBox.SuspendLayout()
        Me.TemperatureGroupBox.SuspendLayout()
        Me.HumidityGroupBox.SuspendLayout()
        Me.NotesGroupBox.SuspendLayout()
        Me.PlantingLayoutPanel.SuspendLayout()
        Me.SeedReferenceGroupBox.SuspendLayout()
        Me.SeedVarietyGroupBox.SuspendLayout()
        Me.SeedRateGroupBox.SuspendLayout()
        Me.SeedTotalGroupBox.SuspendLayout()
        Me.HarvestLayoutPanel.SuspendLayout()
        Me.HarvestYieldGroupBox.SuspendLayout()
        Me.HarvestTotalGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Job Details:"
        '
        'SprayJobForm
        '
        Me.SprayJobForm.Location = New System.Drawing.Point(0, 605)
        Me.SprayJobForm.Name = "SprayJobForm"
        Me.SprayJobForm.Size = New System.Drawing.Size(1627, 290)
        Me.SprayJobForm.TabIndex = 4
        Me.SprayJobForm.Visible = False
        '
        'JobLayoutPanel
        '
        Me.JobLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JobLayoutPanel.ColumnCount = 3
        Me.JobLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.JobLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.JobLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.JobLayoutPanel.Controls.Add(Me.JobTypeGroupBox, 0, 0)
        Me.JobLayoutPanel.Controls.Add(Me.SubTypeGroupBox, 1, 0)
        Me.JobLayoutPanel.Controls.Add(Me.StatusGroupBox, 2, 0)
        Me.JobLayoutPanel.Controls.Add(Me.StartDateGroupBox, 0, 2)
        Me.JobLayoutPanel.Controls.Add(Me.EndDateGroupBox, 1, 2)
        Me.JobLayoutPanel.Controls.Add(Me.PercentCoveredGroupBox, 2, 2)
        Me.JobLayoutPanel.Controls.Add(Me.OperatorGroupBox, 0, 4)
        Me.JobLayoutPanel.Controls.Add(Me.VehicleGroupBox, 1, 4)
        Me.JobLayoutPanel.Controls.Add(Me.ImplementGroupBox, 2, 4)
        Me.JobLayoutPanel.Controls.Add(Me.AreaCoveredGroupBox, 0, 6)
        Me.JobLayoutPanel.Controls.Add(Me.GrowthStageGroupBox, 1, 6)
        Me.JobLayoutPanel.Controls.Add(Me.WindDirectionGroupBox, 2, 6)
        Me.JobLayoutPanel.Controls.Add(Me.WindSpeedGroupBox, 0, 8)
        Me.JobLayoutPanel.Controls.Add(Me.TemperatureGroupBox, 1, 8)
        Me.JobLayoutPanel.Controls.Add(Me.HumidityGroupBox, 2, 8)
        Me.JobLayoutPanel.Controls.Add(Me.NotesGroupBox, 0, 10)
        Me.JobLayoutPanel.Location = New System.Drawing.Point(3, 30)
        Me.JobLayoutPanel.Name = "JobLayoutPanel"
        Me.JobLayoutPanel.RowCount = 12
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.JobLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.JobLayoutPanel.Size = New System.Drawing.Size(1621, 570)
        Me.JobLayoutPanel.TabIndex = 1
        '
        'JobTypeGroupBox
        '
        Me.JobTypeGroupBox.Controls.Add(Me.JobTypeComboBox)
        Me.JobTypeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JobTypeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JobTypeGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.JobTypeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.JobTypeGroupBox.Name = "JobTypeGroupBox"
        Me.JobTypeGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.JobTypeGroupBox.TabIndex = 0
        Me.JobTypeGroupBox.TabStop = False
        Me.JobTypeGroupBox.Text = "Job Type*"
        '
        'JobTypeComboBox
        '
        Me.JobTypeComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JobTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.JobTypeComboBox.FormattingEnabled = True
        Me.JobTypeComboBox.Location = New System.Drawing.Point(3, 22)
        Me.JobTypeComboBox.Name = "JobTypeComboBox"
        Me.JobTypeComboBox.Size = New System.Drawing.Size(524, 28)
        Me.JobTypeComboBox.TabIndex = 0
        '
        'SubTypeGroupBox
        '
        Me.SubTypeGroupBox.Controls.Add(Me.SubTypeInput)
        Me.SubTypeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubTypeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTypeGroupBox.Location = New System.Drawing.Point(545, 5)
        Me.SubTypeGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SubTypeGroupBox.Name = "SubTypeGroupBox"
        Me.SubTypeGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.SubTypeGroupBox.TabIndex = 1
        Me.SubTypeGroupBox.TabStop = False
        Me.SubTypeGroupBox.Text = "Sub Type"
        '
        'SubTypeInput
        '
        Me.SubTypeInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubTypeInput.Location = New System.Drawing.Point(3, 22)
        Me.SubTypeInput.Name = "SubTypeInput"
        Me.SubTypeInput.Size = New System.Drawing.Size(524, 26)
        Me.SubTypeInput.TabIndex = 0
        '
        'StatusGroupBox
        '
        Me.StatusGroupBox.Controls.Add(Me.StatusComboBox)
        Me.StatusGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusGroupBox.Location = New System.Drawing.Point(1085, 5)
        Me.StatusGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.StatusGroupBox.Name = "StatusGroupBox"
        Me.StatusGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.StatusGroupBox.TabIndex = 2
        Me.StatusGroupBox.TabStop = False
        Me.StatusGroupBox.Text = "Status*"
        '
        'StatusComboBox
        '
        Me.StatusComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusComboBox.FormattingEnabled = True
        Me.StatusComboBox.Location = New System.Drawing.Point(3, 22)
        Me.StatusComboBox.Name = "StatusComboBox"
        Me.StatusComboBox.Size = New System.Drawing.Size(524, 28)
        Me.StatusComboBox.TabIndex = 0
        '
        'StartDateGroupBox
        '
        Me.StartDateGroupBox.Controls.Add(Me.StartDatePicker)
        Me.StartDateGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartDateGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDateGroupBox.Location = New System.Drawing.Point(5, 100)
        Me.StartDateGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.StartDateGroupBox.Name = "StartDateGroupBox"
        Me.StartDateGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.StartDateGroupBox.TabIndex = 3
        Me.StartDateGroupBox.TabStop = False
        Me.StartDateGroupBox.Text = "Start Date*"
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDatePicker.Location = New System.Drawing.Point(3, 22)
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Size = New System.Drawing.Size(524, 26)
        Me.StartDatePicker.TabIndex = 0
        '
        'EndDateGroupBox
        '
        Me.EndDateGroupBox.Controls.Add(Me.EndDatePicker)
        Me.EndDateGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EndDateGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDateGroupBox.Location = New System.Drawing.Point(545, 100)
        Me.EndDateGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.EndDateGroupBox.Name = "EndDateGroupBox"
        Me.EndDateGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.EndDateGroupBox.TabIndex = 4
        Me.EndDateGroupBox.TabStop = False
        Me.EndDateGroupBox.Text = "End Date*"
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDatePicker.Location = New System.Drawing.Point(3, 22)
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Size = New System.Drawing.Size(524, 26)
        Me.EndDatePicker.TabIndex = 0
        '
        'PercentCoveredGroupBox
        '
        Me.PercentCoveredGroupBox.Controls.Add(Me.PercentCoveredInput)
        Me.PercentCoveredGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PercentCoveredGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PercentCoveredGroupBox.Location = New System.Drawing.Point(1085, 100)
        Me.PercentCoveredGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.PercentCoveredGroupBox.Name = "PercentCoveredGroupBox"
        Me.PercentCoveredGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.PercentCoveredGroupBox.TabIndex = 5
        Me.PercentCoveredGroupBox.TabStop = False
        Me.PercentCoveredGroupBox.Text = "% Covered"
        '
        'PercentCoveredInput
        '
        Me.PercentCoveredInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PercentCoveredInput.Location = New System.Drawing.Point(3, 22)
        Me.PercentCoveredInput.Name = "PercentCoveredInput"
        Me.PercentCoveredInput.Size = New System.Drawing.Size(524, 26)
        Me.PercentCoveredInput.TabIndex = 0
        '
        'OperatorGroupBox
        '
        Me.OperatorGroupBox.Controls.Add(Me.OperatorInput)
        Me.OperatorGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OperatorGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OperatorGroupBox.Location = New System.Drawing.Point(5, 195)
        Me.OperatorGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.OperatorGroupBox.Name = "OperatorGroupBox"
        Me.OperatorGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.OperatorGroupBox.TabIndex = 6
        Me.OperatorGroupBox.TabStop = False
        Me.OperatorGroupBox.Text = "Operator"
        '
        'OperatorInput
        '
        Me.OperatorInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OperatorInput.Location = New System.Drawing.Point(3, 22)
        Me.OperatorInput.Name = "OperatorInput"
        Me.OperatorInput.Size = New System.Drawing.Size(524, 26)
        Me.OperatorInput.TabIndex = 0
        '
        'VehicleGroupBox
        '
        Me.VehicleGroupBox.Controls.Add(Me.VehicleInput)
        Me.VehicleGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VehicleGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VehicleGroupBox.Location = New System.Drawing.Point(545, 195)
        Me.VehicleGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.VehicleGroupBox.Name = "VehicleGroupBox"
        Me.VehicleGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.VehicleGroupBox.TabIndex = 7
        Me.VehicleGroupBox.TabStop = False
        Me.VehicleGroupBox.Text = "Vehicle"
        '
        'VehicleInput
        '
        Me.VehicleInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VehicleInput.Location = New System.Drawing.Point(3, 22)
        Me.VehicleInput.Name = "VehicleInput"
        Me.VehicleInput.Size = New System.Drawing.Size(524, 26)
        Me.VehicleInput.TabIndex = 0
        '
        'ImplementGroupBox
        '
        Me.ImplementGroupBox.Controls.Add(Me.ImplementInput)
        Me.ImplementGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImplementGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImplementGroupBox.Location = New System.Drawing.Point(1085, 195)
        Me.ImplementGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ImplementGroupBox.Name = "ImplementGroupBox"
        Me.ImplementGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.ImplementGroupBox.TabIndex = 8
        Me.ImplementGroupBox.TabStop = False
        Me.ImplementGroupBox.Text = "Implement"
        '
        'ImplementInput
        '
        Me.ImplementInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImplementInput.Location = New System.Drawing.Point(3, 22)
        Me.ImplementInput.Name = "ImplementInput"
        Me.ImplementInput.Size = New System.Drawing.Size(524, 26)
        Me.ImplementInput.TabIndex = 0
        '
        'AreaCoveredGroupBox
        '
        Me.AreaCoveredGroupBox.Controls.Add(Me.AreaCoveredInput)
        Me.AreaCoveredGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AreaCoveredGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AreaCoveredGroupBox.Location = New System.Drawing.Point(5, 290)
        Me.AreaCoveredGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.AreaCoveredGroupBox.Name = "AreaCoveredGroupBox"
        Me.AreaCoveredGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.AreaCoveredGroupBox.TabIndex = 9
        Me.AreaCoveredGroupBox.TabStop = False
        Me.AreaCoveredGroupBox.Text = "Area Covered (ha)"
        '
        'AreaCoveredInput
        '
        Me.AreaCoveredInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AreaCoveredInput.Location = New System.Drawing.Point(3, 22)
        Me.AreaCoveredInput.Name = "AreaCoveredInput"
        Me.AreaCoveredInput.Size = New System.Drawing.Size(524, 26)
        Me.AreaCoveredInput.TabIndex = 0
        '
        'GrowthStageGroupBox
        '
        Me.GrowthStageGroupBox.Controls.Add(Me.GrowthStageInput)
        Me.GrowthStageGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrowthStageGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrowthStageGroupBox.Location = New System.Drawing.Point(545, 290)
        Me.GrowthStageGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.GrowthStageGroupBox.Name = "GrowthStageGroupBox"
        Me.GrowthStageGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.GrowthStageGroupBox.TabIndex = 10
        Me.GrowthStageGroupBox.TabStop = False
        Me.GrowthStageGroupBox.Text = "Growth Stage"
        '
        'GrowthStageInput
        '
        Me.GrowthStageInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrowthStageInput.Location = New System.Drawing.Point(3, 22)
        Me.GrowthStageInput.Name = "GrowthStageInput"
        Me.GrowthStageInput.Size = New System.Drawing.Size(524, 26)
        Me.GrowthStageInput.TabIndex = 0
        '
        'WindDirectionGroupBox
        '
        Me.WindDirectionGroupBox.Controls.Add(Me.WindDirectionComboBox)
        Me.WindDirectionGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindDirectionGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindDirectionGroupBox.Location = New System.Drawing.Point(1085, 290)
        Me.WindDirectionGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.WindDirectionGroupBox.Name = "WindDirectionGroupBox"
        Me.WindDirectionGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.WindDirectionGroupBox.TabIndex = 11
        Me.WindDirectionGroupBox.TabStop = False
        Me.WindDirectionGroupBox.Text = "Wind Direction"
        '
        'WindDirectionComboBox
        '
        Me.WindDirectionComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindDirectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WindDirectionComboBox.FormattingEnabled = True
        Me.WindDirectionComboBox.Location = New System.Drawing.Point(3, 22)
        Me.WindDirectionComboBox.Name = "WindDirectionComboBox"
        Me.WindDirectionComboBox.Size = New System.Drawing.Size(524, 28)
        Me.WindDirectionComboBox.TabIndex = 0
        '
        'WindSpeedGroupBox
        '
        Me.WindSpeedGroupBox.Controls.Add(Me.WindSpeedInput)
        Me.WindSpeedGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindSpeedGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindSpeedGroupBox.Location = New System.Drawing.Point(5, 385)
        Me.WindSpeedGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.WindSpeedGroupBox.Name = "WindSpeedGroupBox"
        Me.WindSpeedGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.WindSpeedGroupBox.TabIndex = 12
        Me.WindSpeedGroupBox.TabStop = False
        Me.WindSpeedGroupBox.Text = "Wind Speed"
        '
        'WindSpeedInput
        '
        Me.WindSpeedInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindSpeedInput.Location = New System.Drawing.Point(3, 22)
        Me.WindSpeedInput.Name = "WindSpeedInput"
        Me.WindSpeedInput.Size = New System.Drawing.Size(524, 26)
        Me.WindSpeedInput.TabIndex = 0
        '
        'TemperatureGroupBox
        '
        Me.TemperatureGroupBox.Controls.Add(Me.TemperatureInput)
        Me.TemperatureGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TemperatureGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureGroupBox.Location = New System.Drawing.Point(545, 385)
        Me.TemperatureGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.TemperatureGroupBox.Name = "TemperatureGroupBox"
        Me.TemperatureGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.TemperatureGroupBox.TabIndex = 13
        Me.TemperatureGroupBox.TabStop = False
        Me.TemperatureGroupBox.Text = "Temperature"
        '
        'TemperatureInput
        '
        Me.TemperatureInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TemperatureInput.Location = New System.Drawing.Point(3, 22)
        Me.TemperatureInput.Name = "TemperatureInput"
        Me.TemperatureInput.Size = New System.Drawing.Size(524, 26)
        Me.TemperatureInput.TabIndex = 0
        '
        'HumidityGroupBox
        '
        Me.HumidityGroupBox.Controls.Add(Me.HumidityInput)
        Me.HumidityGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HumidityGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HumidityGroupBox.Location = New System.Drawing.Point(1085, 385)
        Me.HumidityGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.HumidityGroupBox.Name = "HumidityGroupBox"
        Me.HumidityGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.HumidityGroupBox.TabIndex = 14
        Me.HumidityGroupBox.TabStop = False
        Me.HumidityGroupBox.Text = "Humidity"
        '
        'HumidityInput
        '
        Me.HumidityInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HumidityInput.Location = New System.Drawing.Point(3, 22)
        Me.HumidityInput.Name = "HumidityInput"
        Me.HumidityInput.Size = New System.Drawing.Size(524, 26)
        Me.HumidityInput.TabIndex = 0
        '
        'NotesGroupBox
        '
        Me.NotesGroupBox.Controls.Add(Me.NotesInput)
        Me.NotesGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesGroupBox.Location = New System.Drawing.Point(5, 480)
        Me.NotesGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.NotesGroupBox.Name = "NotesGroupBox"
        Me.NotesGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.NotesGroupBox.TabIndex = 15
        Me.NotesGroupBox.TabStop = False
        Me.NotesGroupBox.Text = "Notes"
        '
        'NotesInput
        '
        Me.NotesInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesInput.Location = New System.Drawing.Point(3, 22)
        Me.NotesInput.Name = "NotesInput"
        Me.NotesInput.Size = New System.Drawing.Size(524, 26)
        Me.NotesInput.TabIndex = 0
        '
        'PlantingLayoutPanel
        '
        Me.PlantingLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlantingLayoutPanel.ColumnCount = 4
        Me.PlantingLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.PlantingLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.PlantingLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.PlantingLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.PlantingLayoutPanel.Controls.Add(Me.SeedReferenceGroupBox, 0, 0)
        Me.PlantingLayoutPanel.Controls.Add(Me.SeedVarietyGroupBox, 1, 0)
        Me.PlantingLayoutPanel.Controls.Add(Me.SeedRateGroupBox, 2, 0)
        Me.PlantingLayoutPanel.Controls.Add(Me.SeedTotalGroupBox, 3, 0)
        Me.PlantingLayoutPanel.Location = New System.Drawing.Point(3, 605)
        Me.PlantingLayoutPanel.Name = "PlantingLayoutPanel"
        Me.PlantingLayoutPanel.RowCount = 2
        Me.PlantingLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.PlantingLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.PlantingLayoutPanel.Size = New System.Drawing.Size(1621, 95)
        Me.PlantingLayoutPanel.TabIndex = 2
        Me.PlantingLayoutPanel.Visible = False
        '
        'SeedReferenceGroupBox
        '
        Me.SeedReferenceGroupBox.Controls.Add(Me.SeedReferenceInput)
        Me.SeedReferenceGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedReferenceGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeedReferenceGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.SeedReferenceGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SeedReferenceGroupBox.Name = "SeedReferenceGroupBox"
        Me.SeedReferenceGroupBox.Size = New System.Drawing.Size(395, 55)
        Me.SeedReferenceGroupBox.TabIndex = 0
        Me.SeedReferenceGroupBox.TabStop = False
        Me.SeedReferenceGroupBox.Text = "Seed Reference"
        '
        'SeedReferenceInput
        '
        Me.SeedReferenceInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedReferenceInput.Location = New System.Drawing.Point(3, 22)
        Me.SeedReferenceInput.Name = "SeedReferenceInput"
        Me.SeedReferenceInput.Size = New System.Drawing.Size(389, 26)
        Me.SeedReferenceInput.TabIndex = 0
        '
        'SeedVarietyGroupBox
        '
        Me.SeedVarietyGroupBox.Controls.Add(Me.SeedVarietyInput)
        Me.SeedVarietyGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedVarietyGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeedVarietyGroupBox.Location = New System.Drawing.Point(410, 5)
        Me.SeedVarietyGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SeedVarietyGroupBox.Name = "SeedVarietyGroupBox"
        Me.SeedVarietyGroupBox.Size = New System.Drawing.Size(395, 55)
        Me.SeedVarietyGroupBox.TabIndex = 1
        Me.SeedVarietyGroupBox.TabStop = False
        Me.SeedVarietyGroupBox.Text = "Seed Variety"
        '
        'SeedVarietyInput
        '
        Me.SeedVarietyInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedVarietyInput.Location = New System.Drawing.Point(3, 22)
        Me.SeedVarietyInput.Name = "SeedVarietyInput"
        Me.SeedVarietyInput.Size = New System.Drawing.Size(389, 26)
        Me.SeedVarietyInput.TabIndex = 0
        '
        'SeedRateGroupBox
        '
        Me.SeedRateGroupBox.Controls.Add(Me.SeedRateInput)
        Me.SeedRateGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedRateGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeedRateGroupBox.Location = New System.Drawing.Point(815, 5)
        Me.SeedRateGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SeedRateGroupBox.Name = "SeedRateGroupBox"
        Me.SeedRateGroupBox.Size = New System.Drawing.Size(395, 55)
        Me.SeedRateGroupBox.TabIndex = 2
        Me.SeedRateGroupBox.TabStop = False
        Me.SeedRateGroupBox.Text = "Seed Rate"
        '
        'SeedRateInput
        '
        Me.SeedRateInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedRateInput.Location = New System.Drawing.Point(3, 22)
        Me.SeedRateInput.Name = "SeedRateInput"
        Me.SeedRateInput.Size = New System.Drawing.Size(389, 26)
        Me.SeedRateInput.TabIndex = 0
        '
        'SeedTotalGroupBox
        '
        Me.SeedTotalGroupBox.Controls.Add(Me.SeedTotalInput)
        Me.SeedTotalGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedTotalGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeedTotalGroupBox.Location = New System.Drawing.Point(1220, 5)
        Me.SeedTotalGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SeedTotalGroupBox.Name = "SeedTotalGroupBox"
        Me.SeedTotalGroupBox.Size = New System.Drawing.Size(395, 55)
        Me.SeedTotalGroupBox.TabIndex = 3
        Me.SeedTotalGroupBox.TabStop = False
        Me.SeedTotalGroupBox.Text = "Seed Total"
        '
        'SeedTotalInput
        '
        Me.SeedTotalInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeedTotalInput.Location = New System.Drawing.Point(3, 22)
        Me.SeedTotalInput.Name = "SeedTotalInput"
        Me.SeedTotalInput.Size = New System.Drawing.Size(389, 26)
        Me.SeedTotalInput.TabIndex = 0
        '
        'HarvestLayoutPanel
        '
        Me.HarvestLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HarvestLayoutPanel.ColumnCount = 3
        Me.HarvestLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.HarvestLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.HarvestLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.HarvestLayoutPanel.Controls.Add(Me.HarvestYieldGroupBox, 0, 0)
        Me.HarvestLayoutPanel.Controls.Add(Me.HarvestTotalGroupBox, 1, 0)
        Me.HarvestLayoutPanel.Location = New System.Drawing.Point(3, 605)
        Me.HarvestLayoutPanel.Name = "HarvestLayoutPanel"
        Me.HarvestLayoutPanel.RowCount = 2
        Me.HarvestLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.HarvestLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.HarvestLayoutPanel.Size = New System.Drawing.Size(1621, 95)
        Me.HarvestLayoutPanel.TabIndex = 3
        Me.HarvestLayoutPanel.Visible = False
        '
        'HarvestYieldGroupBox
        '
        Me.HarvestYieldGroupBox.Controls.Add(Me.HarvestYieldInput)
        Me.HarvestYieldGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HarvestYieldGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HarvestYieldGroupBox.Location = New System.Drawing.Point(5, 5)
        Me.HarvestYieldGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.HarvestYieldGroupBox.Name = "HarvestYieldGroupBox"
        Me.HarvestYieldGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.HarvestYieldGroupBox.TabIndex = 0
        Me.HarvestYieldGroupBox.TabStop = False
        Me.HarvestYieldGroupBox.Text = "Yield"
        '
        'HarvestYieldInput
        '
        Me.HarvestYieldInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HarvestYieldInput.Location = New System.Drawing.Point(3, 22)
        Me.HarvestYieldInput.Name = "HarvestYieldInput"
        Me.HarvestYieldInput.Size = New System.Drawing.Size(524, 26)
        Me.HarvestYieldInput.TabIndex = 0
        '
        'HarvestTotalGroupBox
        '
        Me.HarvestTotalGroupBox.Controls.Add(Me.HarvestTotalInput)
        Me.HarvestTotalGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HarvestTotalGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HarvestTotalGroupBox.Location = New System.Drawing.Point(545, 5)
        Me.HarvestTotalGroupBox.Margin = New System.Windows.Forms.Padding(5)
        Me.HarvestTotalGroupBox.Name = "HarvestTotalGroupBox"
        Me.HarvestTotalGroupBox.Size = New System.Drawing.Size(530, 55)
        Me.HarvestTotalGroupBox.TabIndex = 1
        Me.HarvestTotalGroupBox.TabStop = False
        Me.HarvestTotalGroupBox.Text = "Total"
        '
        'HarvestTotalInput
        '
        Me.HarvestTotalInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HarvestTotalInput.Location = New System.Drawing.Point(3, 22)
        Me.HarvestTotalInput.Name = "HarvestTotalInput"
        Me.HarvestTotalInput.Size = New System.Drawing.Size(524, 26)
        Me.HarvestTotalInput.TabIndex = 0
        '
        'JobInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Size = New System.Drawing.Size(1627, 900)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SprayJobForm)
        Me.Controls.Add(Me.JobLayoutPanel)
        Me.Controls.Add(Me.PlantingLayoutPanel)
        Me.Controls.Add(Me.HarvestLayoutPanel)
        Me.Name = "JobInfoForm"
        Me.JobLayoutPanel.ResumeLayout(False)
        Me.JobTypeGroupBox.ResumeLayout(False)
        Me.SubTypeGroupBox.ResumeLayout(False)
        Me.SubTypeGroupBox.PerformLayout()
        Me.StatusGroupBox.ResumeLayout(False)
        Me.StartDateGroupBox.ResumeLayout(False)
        Me.EndDateGroupBox.ResumeLayout(False)
        Me.PercentCoveredGroupBox.ResumeLayout(False)
        Me.PercentCoveredGroupBox.PerformLayout()
        Me.OperatorGroupBox.ResumeLayout(False)
        Me.OperatorGroupBox.PerformLayout()
        Me.VehicleGroupBox.ResumeLayout(False)
        Me.VehicleGroupBox.PerformLayout()
        Me.ImplementGroupBox.ResumeLayout(False)
        Me.ImplementGroupBox.PerformLayout()
        Me.AreaCoveredGroupBox.ResumeLayout(False)
        Me.AreaCoveredGroupBox.PerformLayout()
        Me.GrowthStageGroupBox.ResumeLayout(False)
        Me.GrowthStageGroupBox.PerformLayout()
        Me.WindDirectionGroupBox.ResumeLayout(False)
        Me.WindSpeedGroupBox.ResumeLayout(False)
        Me.WindSpeedGroupBox.PerformLayout()
        Me.TemperatureGroupBox.ResumeLayout(False)
        Me.TemperatureGroupBox.PerformLayout()
        Me.HumidityGroupBox.ResumeLayout(False)
        Me.HumidityGroupBox.PerformLayout()
        Me.NotesGroupBox.ResumeLayout(False)
        Me.NotesGroupBox.PerformLayout()
        Me.PlantingLayoutPanel.ResumeLayout(False)
        Me.SeedReferenceGroupBox.ResumeLayout(False)
        Me.SeedReferenceGroupBox.PerformLayout()
        Me.SeedVarietyGroupBox.ResumeLayout(False)
        Me.SeedVarietyGroupBox.PerformLayout()
        Me.SeedRateGroupBox.ResumeLayout(False)
        Me.SeedRateGroupBox.PerformLayout()
        Me.SeedTotalGroupBox.ResumeLayout(False)
        Me.SeedTotalGroupBox.PerformLayout()
        Me.HarvestLayoutPanel.ResumeLayout(False)
        Me.HarvestYieldGroupBox.ResumeLayout(False)
        Me.HarvestYieldGroupBox.PerformLayout()
        Me.HarvestTotalGroupBox.ResumeLayout(False)
        Me.HarvestTotalGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents SprayJobForm As SprayJobFormPartial
    Friend WithEvents JobLayoutPanel As TableLayoutPanel
    Friend WithEvents JobTypeGroupBox As GroupBox
    Friend WithEvents JobTypeComboBox As ComboBox
    Friend WithEvents SubTypeGroupBox As GroupBox
    Friend WithEvents SubTypeInput As TextBox
    Friend WithEvents StatusGroupBox As GroupBox
    Friend WithEvents StatusComboBox As ComboBox
    Friend WithEvents StartDateGroupBox As GroupBox
    Friend WithEvents StartDatePicker As DateTimePicker
    Friend WithEvents EndDateGroupBox As GroupBox
    Friend WithEvents EndDatePicker As DateTimePicker
    Friend WithEvents PercentCoveredGroupBox As GroupBox
    Friend WithEvents PercentCoveredInput As TextBox
    Friend WithEvents OperatorGroupBox As GroupBox
    Friend WithEvents OperatorInput As TextBox
    Friend WithEvents VehicleGroupBox As GroupBox
    Friend WithEvents VehicleInput As TextBox
    Friend WithEvents ImplementGroupBox As GroupBox
    Friend WithEvents ImplementInput As TextBox
    Friend WithEvents AreaCoveredGroupBox As GroupBox
    Friend WithEvents AreaCoveredInput As TextBox
    Friend WithEvents GrowthStageGroupBox As GroupBox
    Friend WithEvents GrowthStageInput As TextBox
    Friend WithEvents WindDirectionGroupBox As GroupBox
    Friend WithEvents WindDirectionComboBox As ComboBox
    Friend WithEvents WindSpeedGroupBox As GroupBox
    Friend WithEvents WindSpeedInput As TextBox
    Friend WithEvents TemperatureGroupBox As GroupBox
    Friend WithEvents TemperatureInput As TextBox
    Friend WithEvents HumidityGroupBox As GroupBox
    Friend WithEvents HumidityInput As TextBox
    Friend WithEvents NotesGroupBox As GroupBox
    Friend WithEvents NotesInput As TextBox
    Friend WithEvents PlantingLayoutPanel As TableLayoutPanel
    Friend WithEvents SeedReferenceGroupBox As GroupBox
    Friend WithEvents SeedReferenceInput As TextBox
    Friend WithEvents SeedVarietyGroupBox As GroupBox
    Friend WithEvents SeedVarietyInput As TextBox
    Friend WithEvents SeedRateGroupBox As GroupBox
    Friend WithEvents SeedRateInput As TextBox
    Friend WithEvents SeedTotalGroupBox As GroupBox
    Friend WithEvents SeedTotalInput As TextBox
    Friend WithEvents HarvestLayoutPanel As TableLayoutPanel
    Friend WithEvents HarvestYieldGroupBox As GroupBox
    Friend WithEvents HarvestYieldInput As TextBox
    Friend WithEvents HarvestTotalGroupBox As GroupBox
    Friend WithEvents HarvestTotalInput As TextBox
End Class
