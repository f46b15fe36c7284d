<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportView))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RhizaButton = New System.Windows.Forms.PictureBox()
        Me.ShapeFileButton = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ISOXMLButton = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CSVFileButton = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.RhizaButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShapeFileButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ISOXMLButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CSVFileButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.RhizaButton, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ShapeFileButton, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ISOXMLButton, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CSVFileButton, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 38.46154!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 38.46154!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 23.07692!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(851, 586)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 156)
        Me.Label1.Margin = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(243, 60)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Export data to Rhiza Digital"
        '
        'RhizaButton
        '
        Me.RhizaButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RhizaButton.BackColor = System.Drawing.Color.White
        Me.RhizaButton.Image = CType(resources.GetObject("RhizaButton.Image"), System.Drawing.Image)
        Me.RhizaButton.Location = New System.Drawing.Point(20, 20)
        Me.RhizaButton.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.RhizaButton.Name = "RhizaButton"
        Me.RhizaButton.Size = New System.Drawing.Size(243, 126)
        Me.RhizaButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.RhizaButton.TabIndex = 2
        Me.RhizaButton.TabStop = False
        '
        'ShapeFileButton
        '
        Me.ShapeFileButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShapeFileButton.BackColor = System.Drawing.Color.White
        Me.ShapeFileButton.Image = CType(resources.GetObject("ShapeFileButton.Image"), System.Drawing.Image)
        Me.ShapeFileButton.Location = New System.Drawing.Point(303, 20)
        Me.ShapeFileButton.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.ShapeFileButton.Name = "ShapeFileButton"
        Me.ShapeFileButton.Size = New System.Drawing.Size(243, 126)
        Me.ShapeFileButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ShapeFileButton.TabIndex = 3
        Me.ShapeFileButton.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(303, 156)
        Me.Label2.Margin = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(243, 60)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Export data to Shape File"
        '
        'ISOXMLButton
        '
        Me.ISOXMLButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ISOXMLButton.BackColor = System.Drawing.Color.White
        Me.ISOXMLButton.Image = CType(resources.GetObject("ISOXMLButton.Image"), System.Drawing.Image)
        Me.ISOXMLButton.Location = New System.Drawing.Point(586, 20)
        Me.ISOXMLButton.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.ISOXMLButton.Name = "ISOXMLButton"
        Me.ISOXMLButton.Size = New System.Drawing.Size(245, 126)
        Me.ISOXMLButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ISOXMLButton.TabIndex = 5
        Me.ISOXMLButton.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(586, 156)
        Me.Label3.Margin = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(245, 60)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Export data to ISO XML"
        '
        'CSVFileButton
        '
        Me.CSVFileButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSVFileButton.BackColor = System.Drawing.Color.White
        Me.CSVFileButton.Image = CType(resources.GetObject("CSVFileButton.Image"), System.Drawing.Image)
        Me.CSVFileButton.Location = New System.Drawing.Point(20, 236)
        Me.CSVFileButton.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.CSVFileButton.Name = "CSVFileButton"
        Me.CSVFileButton.Size = New System.Drawing.Size(243, 126)
        Me.CSVFileButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.CSVFileButton.TabIndex = 7
        Me.CSVFileButton.TabStop = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(20, 372)
        Me.Label4.Margin = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(243, 60)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Export data to CSV"
        '
        'ExportView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ExportView"
        Me.Size = New System.Drawing.Size(851, 586)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.RhizaButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShapeFileButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ISOXMLButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CSVFileButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents RhizaButton As PictureBox
    Friend WithEvents ShapeFileButton As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ISOXMLButton As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents CSVFileButton As PictureBox
    Friend WithEvents Label4 As Label
End Class
