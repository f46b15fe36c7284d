<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMinMaxHistogram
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
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.chartShallow = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.txtMinValueShallow = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMaxValueShallow = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chartDeep = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMaxValueDeep = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMinValueDeep = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radAutoAgressiveDeep = New System.Windows.Forms.RadioButton()
        Me.radAutoDeep = New System.Windows.Forms.RadioButton()
        Me.radManualDeep = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radAutoAgressiveShallow = New System.Windows.Forms.RadioButton()
        Me.radAutoShallow = New System.Windows.Forms.RadioButton()
        Me.radManualShallow = New System.Windows.Forms.RadioButton()
        Me.sliderDeep = New BlackBoxCore.DoubleSlider()
        Me.sliderShallow = New BlackBoxCore.DoubleSlider()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PercentageFilterLabel = New System.Windows.Forms.Label()
        Me.FilterPercentageTrackBar = New System.Windows.Forms.TrackBar()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSizeFilter = New System.Windows.Forms.Label()
        Me.SizeFilterTrackBar = New System.Windows.Forms.TrackBar()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.chartShallow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartDeep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.FilterPercentageTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SizeFilterTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chartShallow
        '
        ChartArea1.Name = "ChartArea1"
        Me.chartShallow.ChartAreas.Add(ChartArea1)
        Me.chartShallow.Location = New System.Drawing.Point(154, 49)
        Me.chartShallow.Name = "chartShallow"
        Series1.ChartArea = "ChartArea1"
        Series1.Name = "Series1"
        Me.chartShallow.Series.Add(Series1)
        Me.chartShallow.Size = New System.Drawing.Size(359, 269)
        Me.chartShallow.TabIndex = 0
        Me.chartShallow.Text = "Chart1"
        Title1.Name = "Title1"
        Title1.Text = "Shallow"
        Me.chartShallow.Titles.Add(Title1)
        '
        'txtMinValueShallow
        '
        Me.txtMinValueShallow.Location = New System.Drawing.Point(71, 46)
        Me.txtMinValueShallow.Name = "txtMinValueShallow"
        Me.txtMinValueShallow.Size = New System.Drawing.Size(56, 20)
        Me.txtMinValueShallow.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Min"
        '
        'txtMaxValueShallow
        '
        Me.txtMaxValueShallow.Location = New System.Drawing.Point(71, 72)
        Me.txtMaxValueShallow.Name = "txtMaxValueShallow"
        Me.txtMaxValueShallow.Size = New System.Drawing.Size(56, 20)
        Me.txtMaxValueShallow.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Max"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(412, 643)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 34)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(518, 643)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 34)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chartDeep
        '
        ChartArea2.Name = "ChartArea1"
        Me.chartDeep.ChartAreas.Add(ChartArea2)
        Me.chartDeep.Location = New System.Drawing.Point(154, 352)
        Me.chartDeep.Name = "chartDeep"
        Series2.ChartArea = "ChartArea1"
        Series2.Name = "Series1"
        Me.chartDeep.Series.Add(Series2)
        Me.chartDeep.Size = New System.Drawing.Size(359, 272)
        Me.chartDeep.TabIndex = 9
        Me.chartDeep.Text = "Chart1"
        Title2.Name = "Title1"
        Title2.Text = "Deep"
        Me.chartDeep.Titles.Add(Title2)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 381)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Max"
        '
        'txtMaxValueDeep
        '
        Me.txtMaxValueDeep.Location = New System.Drawing.Point(71, 378)
        Me.txtMaxValueDeep.Name = "txtMaxValueDeep"
        Me.txtMaxValueDeep.Size = New System.Drawing.Size(56, 20)
        Me.txtMaxValueDeep.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 355)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Min"
        '
        'txtMinValueDeep
        '
        Me.txtMinValueDeep.Location = New System.Drawing.Point(71, 352)
        Me.txtMinValueDeep.Name = "txtMinValueDeep"
        Me.txtMinValueDeep.Size = New System.Drawing.Size(56, 20)
        Me.txtMinValueDeep.TabIndex = 17
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radAutoAgressiveDeep)
        Me.GroupBox1.Controls.Add(Me.radAutoDeep)
        Me.GroupBox1.Controls.Add(Me.radManualDeep)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 413)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(118, 100)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filter Selection"
        '
        'radAutoAgressiveDeep
        '
        Me.radAutoAgressiveDeep.AutoSize = True
        Me.radAutoAgressiveDeep.Location = New System.Drawing.Point(6, 65)
        Me.radAutoAgressiveDeep.Name = "radAutoAgressiveDeep"
        Me.radAutoAgressiveDeep.Size = New System.Drawing.Size(96, 17)
        Me.radAutoAgressiveDeep.TabIndex = 26
        Me.radAutoAgressiveDeep.Text = "Auto Agressive"
        Me.radAutoAgressiveDeep.UseVisualStyleBackColor = True
        '
        'radAutoDeep
        '
        Me.radAutoDeep.AutoSize = True
        Me.radAutoDeep.Location = New System.Drawing.Point(6, 42)
        Me.radAutoDeep.Name = "radAutoDeep"
        Me.radAutoDeep.Size = New System.Drawing.Size(47, 17)
        Me.radAutoDeep.TabIndex = 25
        Me.radAutoDeep.Text = "Auto"
        Me.radAutoDeep.UseVisualStyleBackColor = True
        '
        'radManualDeep
        '
        Me.radManualDeep.AutoSize = True
        Me.radManualDeep.Checked = True
        Me.radManualDeep.Location = New System.Drawing.Point(6, 19)
        Me.radManualDeep.Name = "radManualDeep"
        Me.radManualDeep.Size = New System.Drawing.Size(60, 17)
        Me.radManualDeep.TabIndex = 24
        Me.radManualDeep.TabStop = True
        Me.radManualDeep.Text = "Manual"
        Me.radManualDeep.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radAutoAgressiveShallow)
        Me.GroupBox2.Controls.Add(Me.radAutoShallow)
        Me.GroupBox2.Controls.Add(Me.radManualShallow)
        Me.GroupBox2.Location = New System.Drawing.Point(27, 108)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(118, 100)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filter Selection"
        '
        'radAutoAgressiveShallow
        '
        Me.radAutoAgressiveShallow.AutoSize = True
        Me.radAutoAgressiveShallow.Location = New System.Drawing.Point(6, 65)
        Me.radAutoAgressiveShallow.Name = "radAutoAgressiveShallow"
        Me.radAutoAgressiveShallow.Size = New System.Drawing.Size(96, 17)
        Me.radAutoAgressiveShallow.TabIndex = 19
        Me.radAutoAgressiveShallow.Text = "Auto Agressive"
        Me.radAutoAgressiveShallow.UseVisualStyleBackColor = True
        '
        'radAutoShallow
        '
        Me.radAutoShallow.AutoSize = True
        Me.radAutoShallow.Location = New System.Drawing.Point(6, 42)
        Me.radAutoShallow.Name = "radAutoShallow"
        Me.radAutoShallow.Size = New System.Drawing.Size(47, 17)
        Me.radAutoShallow.TabIndex = 18
        Me.radAutoShallow.Text = "Auto"
        Me.radAutoShallow.UseVisualStyleBackColor = True
        '
        'radManualShallow
        '
        Me.radManualShallow.AutoSize = True
        Me.radManualShallow.Checked = True
        Me.radManualShallow.Location = New System.Drawing.Point(6, 19)
        Me.radManualShallow.Name = "radManualShallow"
        Me.radManualShallow.Size = New System.Drawing.Size(60, 17)
        Me.radManualShallow.TabIndex = 17
        Me.radManualShallow.TabStop = True
        Me.radManualShallow.Text = "Manual"
        Me.radManualShallow.UseVisualStyleBackColor = True
        '
        'sliderDeep
        '
        Me.sliderDeep.Location = New System.Drawing.Point(177, 324)
        Me.sliderDeep.Maximum = 100.0R
        Me.sliderDeep.Minimum = -10.0R
        Me.sliderDeep.Name = "sliderDeep"
        Me.sliderDeep.SelectedMaximum = 90.0R
        Me.sliderDeep.SelectedMinimum = 10.0R
        Me.sliderDeep.Size = New System.Drawing.Size(336, 22)
        Me.sliderDeep.TabIndex = 29
        '
        'sliderShallow
        '
        Me.sliderShallow.Location = New System.Drawing.Point(177, 18)
        Me.sliderShallow.Maximum = 100.0R
        Me.sliderShallow.Minimum = -10.0R
        Me.sliderShallow.Name = "sliderShallow"
        Me.sliderShallow.SelectedMaximum = 90.0R
        Me.sliderShallow.SelectedMinimum = 10.0R
        Me.sliderShallow.Size = New System.Drawing.Size(336, 22)
        Me.sliderShallow.TabIndex = 28
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.PercentageFilterLabel)
        Me.GroupBox3.Controls.Add(Me.FilterPercentageTrackBar)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblSizeFilter)
        Me.GroupBox3.Controls.Add(Me.SizeFilterTrackBar)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(536, 49)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(483, 178)
        Me.GroupBox3.TabIndex = 33
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Filter options"
        '
        'PercentageFilterLabel
        '
        Me.PercentageFilterLabel.AutoSize = True
        Me.PercentageFilterLabel.Location = New System.Drawing.Point(47, 117)
        Me.PercentageFilterLabel.Name = "PercentageFilterLabel"
        Me.PercentageFilterLabel.Size = New System.Drawing.Size(21, 13)
        Me.PercentageFilterLabel.TabIndex = 38
        Me.PercentageFilterLabel.Text = "0%"
        '
        'FilterPercentageTrackBar
        '
        Me.FilterPercentageTrackBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FilterPercentageTrackBar.Location = New System.Drawing.Point(133, 96)
        Me.FilterPercentageTrackBar.Name = "FilterPercentageTrackBar"
        Me.FilterPercentageTrackBar.Size = New System.Drawing.Size(333, 45)
        Me.FilterPercentageTrackBar.TabIndex = 37
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Percentage Filter"
        '
        'lblSizeFilter
        '
        Me.lblSizeFilter.AutoSize = True
        Me.lblSizeFilter.Location = New System.Drawing.Point(47, 58)
        Me.lblSizeFilter.Name = "lblSizeFilter"
        Me.lblSizeFilter.Size = New System.Drawing.Size(21, 13)
        Me.lblSizeFilter.TabIndex = 35
        Me.lblSizeFilter.Text = "0%"
        '
        'SizeFilterTrackBar
        '
        Me.SizeFilterTrackBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SizeFilterTrackBar.Location = New System.Drawing.Point(133, 36)
        Me.SizeFilterTrackBar.Maximum = 100
        Me.SizeFilterTrackBar.Name = "SizeFilterTrackBar"
        Me.SizeFilterTrackBar.Size = New System.Drawing.Size(333, 45)
        Me.SizeFilterTrackBar.SmallChange = 25
        Me.SizeFilterTrackBar.TabIndex = 34
        Me.SizeFilterTrackBar.TickFrequency = 25
        Me.SizeFilterTrackBar.Value = 100
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Polygon Size Filter"
        '
        'frmMinMaxHistogram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1031, 690)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.sliderDeep)
        Me.Controls.Add(Me.sliderShallow)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtMaxValueDeep)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtMinValueDeep)
        Me.Controls.Add(Me.chartDeep)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMaxValueShallow)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMinValueShallow)
        Me.Controls.Add(Me.chartShallow)
        Me.Name = "frmMinMaxHistogram"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Min and Max Values"
        CType(Me.chartShallow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartDeep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.FilterPercentageTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SizeFilterTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chartShallow As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents txtMinValueShallow As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxValueShallow As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chartDeep As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMaxValueDeep As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMinValueDeep As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radAutoAgressiveDeep As System.Windows.Forms.RadioButton
    Friend WithEvents radAutoDeep As System.Windows.Forms.RadioButton
    Friend WithEvents radManualDeep As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents radAutoAgressiveShallow As System.Windows.Forms.RadioButton
    Friend WithEvents radAutoShallow As System.Windows.Forms.RadioButton
    Friend WithEvents radManualShallow As System.Windows.Forms.RadioButton
    Friend WithEvents sliderShallow As DoubleSlider
    Friend WithEvents sliderDeep As DoubleSlider
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PercentageFilterLabel As System.Windows.Forms.Label
    Friend WithEvents FilterPercentageTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSizeFilter As System.Windows.Forms.Label
    Friend WithEvents SizeFilterTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
