<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ixrarix6105S
    Inherits Ixrarix.RenmeRixlerBase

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ixrarix6105S))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.IxrarixWinch1 = New Ixrarix.IxrarixWinch()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.IxrarixDeadmanButton3 = New Ixrarix.IxrarixDeadmanButton()
        Me.IxrarixDeadmanButton2 = New Ixrarix.IxrarixDeadmanButton()
        Me.IxrarixDeadmanButton1 = New Ixrarix.IxrarixDeadmanButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel14 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel15 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel16 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(514, 505)
        Me.Panel1.TabIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(2, 2)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(509, 501)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.IxrarixWinch1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Size = New System.Drawing.Size(501, 473)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Winch"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'IxrarixWinch1
        '
        Me.IxrarixWinch1.ComInterface = Nothing
        Me.IxrarixWinch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IxrarixWinch1.Location = New System.Drawing.Point(0, 0)
        Me.IxrarixWinch1.Name = "IxrarixWinch1"
        Me.IxrarixWinch1.Size = New System.Drawing.Size(515, 477)
        Me.IxrarixWinch1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton3)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton2)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton1)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Button11)
        Me.Panel2.Controls.Add(Me.Button12)
        Me.Panel2.Controls.Add(Me.Button14)
        Me.Panel2.Controls.Add(Me.Button15)
        Me.Panel2.Controls.Add(Me.Label132)
        Me.Panel2.Controls.Add(Me.Button17)
        Me.Panel2.Controls.Add(Me.Label131)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.StatusStrip1)
        Me.Panel2.Controls.Add(Me.Label130)
        Me.Panel2.Controls.Add(Me.Label129)
        Me.Panel2.Controls.Add(Me.TextBox14)
        Me.Panel2.Controls.Add(Me.Label121)
        Me.Panel2.Controls.Add(Me.Label122)
        Me.Panel2.Controls.Add(Me.Label124)
        Me.Panel2.Controls.Add(Me.Label123)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Location = New System.Drawing.Point(524, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(291, 485)
        Me.Panel2.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 459)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 24)
        Me.Label10.TabIndex = 107
        '
        'IxrarixDeadmanButton3
        '
        Me.IxrarixDeadmanButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IxrarixDeadmanButton3.Image = CType(resources.GetObject("IxrarixDeadmanButton3.Image"), System.Drawing.Image)
        Me.IxrarixDeadmanButton3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IxrarixDeadmanButton3.Location = New System.Drawing.Point(189, 30)
        Me.IxrarixDeadmanButton3.Name = "IxrarixDeadmanButton3"
        Me.IxrarixDeadmanButton3.Size = New System.Drawing.Size(89, 42)
        Me.IxrarixDeadmanButton3.TabIndex = 101
        Me.IxrarixDeadmanButton3.Text = "DN"
        Me.IxrarixDeadmanButton3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IxrarixDeadmanButton3.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton2
        '
        Me.IxrarixDeadmanButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IxrarixDeadmanButton2.Image = CType(resources.GetObject("IxrarixDeadmanButton2.Image"), System.Drawing.Image)
        Me.IxrarixDeadmanButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IxrarixDeadmanButton2.Location = New System.Drawing.Point(97, 29)
        Me.IxrarixDeadmanButton2.Name = "IxrarixDeadmanButton2"
        Me.IxrarixDeadmanButton2.Size = New System.Drawing.Size(86, 43)
        Me.IxrarixDeadmanButton2.TabIndex = 100
        Me.IxrarixDeadmanButton2.Text = "UP"
        Me.IxrarixDeadmanButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IxrarixDeadmanButton2.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton1
        '
        Me.IxrarixDeadmanButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IxrarixDeadmanButton1.Image = CType(resources.GetObject("IxrarixDeadmanButton1.Image"), System.Drawing.Image)
        Me.IxrarixDeadmanButton1.Location = New System.Drawing.Point(138, 246)
        Me.IxrarixDeadmanButton1.Name = "IxrarixDeadmanButton1"
        Me.IxrarixDeadmanButton1.Size = New System.Drawing.Size(140, 96)
        Me.IxrarixDeadmanButton1.TabIndex = 98
        Me.IxrarixDeadmanButton1.Text = "Move to Pos"
        Me.IxrarixDeadmanButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.IxrarixDeadmanButton1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Khaki
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Red
        Me.Button1.Location = New System.Drawing.Point(138, 348)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 93)
        Me.Button1.TabIndex = 82
        Me.Button1.Text = "S T O P"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Location = New System.Drawing.Point(66, 381)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(55, 27)
        Me.Button11.TabIndex = 78
        Me.Button11.Text = "-1000"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(8, 381)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(52, 27)
        Me.Button12.TabIndex = 77
        Me.Button12.Text = "-200"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Location = New System.Drawing.Point(66, 414)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(55, 27)
        Me.Button14.TabIndex = 75
        Me.Button14.Text = "+1000"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Location = New System.Drawing.Point(8, 414)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(52, 27)
        Me.Button15.TabIndex = 74
        Me.Button15.Text = "+200"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.Location = New System.Drawing.Point(5, 320)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(54, 16)
        Me.Label132.TabIndex = 69
        Me.Label132.Text = "Set Pos"
        '
        'Button17
        '
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.Location = New System.Drawing.Point(66, 348)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(55, 27)
        Me.Button17.TabIndex = 71
        Me.Button17.Text = "Set"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Label131
        '
        Me.Label131.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label131.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label131.Location = New System.Drawing.Point(64, 315)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(57, 26)
        Me.Label131.TabIndex = 70
        Me.Label131.Text = "----"
        Me.Label131.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DimGray
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(426, 26)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "- - -"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel11, Me.ToolStripStatusLabel12, Me.ToolStripStatusLabel13, Me.ToolStripStatusLabel14, Me.ToolStripStatusLabel15, Me.ToolStripStatusLabel16})
        Me.StatusStrip1.Location = New System.Drawing.Point(43, 452)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(200, 32)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.AutoSize = False
        Me.ToolStripStatusLabel11.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel11.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Size = New System.Drawing.Size(32, 27)
        Me.ToolStripStatusLabel11.Text = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.ToolTipText = "DestinationReached"
        '
        'ToolStripStatusLabel12
        '
        Me.ToolStripStatusLabel12.AutoSize = False
        Me.ToolStripStatusLabel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel12.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.Size = New System.Drawing.Size(32, 27)
        Me.ToolStripStatusLabel12.Text = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.ToolTipText = "IsMoving"
        '
        'ToolStripStatusLabel13
        '
        Me.ToolStripStatusLabel13.AutoSize = False
        Me.ToolStripStatusLabel13.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel13.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel13.Name = "ToolStripStatusLabel13"
        Me.ToolStripStatusLabel13.Size = New System.Drawing.Size(32, 27)
        Me.ToolStripStatusLabel13.Text = "ToolStripStatusLabel13"
        Me.ToolStripStatusLabel13.ToolTipText = "StopLimit"
        '
        'ToolStripStatusLabel14
        '
        Me.ToolStripStatusLabel14.AutoSize = False
        Me.ToolStripStatusLabel14.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel14.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel14.Name = "ToolStripStatusLabel14"
        Me.ToolStripStatusLabel14.Size = New System.Drawing.Size(32, 27)
        Me.ToolStripStatusLabel14.Text = "ToolStripStatusLabel14"
        Me.ToolStripStatusLabel14.ToolTipText = "DeviceError"
        '
        'ToolStripStatusLabel15
        '
        Me.ToolStripStatusLabel15.AutoSize = False
        Me.ToolStripStatusLabel15.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel15.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel15.Name = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel15.Size = New System.Drawing.Size(32, 27)
        Me.ToolStripStatusLabel15.Text = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel15.ToolTipText = "OvrTime"
        '
        'ToolStripStatusLabel16
        '
        Me.ToolStripStatusLabel16.AutoSize = False
        Me.ToolStripStatusLabel16.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel16.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel16.Name = "ToolStripStatusLabel16"
        Me.ToolStripStatusLabel16.Size = New System.Drawing.Size(32, 27)
        Me.ToolStripStatusLabel16.Text = "ToolStripStatusLabel16"
        Me.ToolStripStatusLabel16.ToolTipText = "DrvE"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.Location = New System.Drawing.Point(5, 226)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(71, 16)
        Me.Label130.TabIndex = 67
        Me.Label130.Text = "Actual Pos"
        '
        'Label129
        '
        Me.Label129.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label129.Location = New System.Drawing.Point(5, 246)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(116, 36)
        Me.Label129.TabIndex = 68
        Me.Label129.Text = "----"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox14
        '
        Me.TextBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox14.Location = New System.Drawing.Point(8, 349)
        Me.TextBox14.MaxLength = 10
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(52, 26)
        Me.TextBox14.TabIndex = 55
        Me.TextBox14.Text = "0"
        '
        'Label121
        '
        Me.Label121.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label121.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(43, 30)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(45, 18)
        Me.Label121.TabIndex = 60
        Me.Label121.Text = "----"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(5, 31)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(32, 16)
        Me.Label122.TabIndex = 59
        Me.Label122.Text = "Max"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(5, 56)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(28, 16)
        Me.Label124.TabIndex = 61
        Me.Label124.Text = "Min"
        '
        'Label123
        '
        Me.Label123.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label123.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.Location = New System.Drawing.Point(43, 55)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(46, 18)
        Me.Label123.TabIndex = 62
        Me.Label123.Text = "----"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 112)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(270, 100)
        Me.PictureBox1.TabIndex = 106
        Me.PictureBox1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ErrorGray.ico")
        Me.ImageList1.Images.SetKeyName(1, "Reached.ico")
        Me.ImageList1.Images.SetKeyName(2, "NotReached.ico")
        Me.ImageList1.Images.SetKeyName(3, "IsMoving.ico")
        Me.ImageList1.Images.SetKeyName(4, "IsNotMoving.ico")
        Me.ImageList1.Images.SetKeyName(5, "StopLimit.ico")
        Me.ImageList1.Images.SetKeyName(6, "StopLimitGray.ico")
        Me.ImageList1.Images.SetKeyName(7, "warning.ico")
        Me.ImageList1.Images.SetKeyName(8, "WarningGray.ico")
        Me.ImageList1.Images.SetKeyName(9, "Jam32.ico")
        Me.ImageList1.Images.SetKeyName(10, "Jam.ico")
        Me.ImageList1.Images.SetKeyName(11, "Ampelgrün48.ico")
        Me.ImageList1.Images.SetKeyName(12, "Ampelrot48.ico")
        '
        'Ixrarix6105S
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Ixrarix6105S"
        Me.Size = New System.Drawing.Size(966, 514)
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Button11 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents Label132 As Label
    Friend WithEvents Button17 As Button
    Friend WithEvents Label131 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel11 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel12 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel13 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel14 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel15 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel16 As ToolStripStatusLabel
    Friend WithEvents Label130 As Label
    Friend WithEvents Label129 As Label
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label121 As Label
    Friend WithEvents Label122 As Label
    Friend WithEvents Label124 As Label
    Friend WithEvents Label123 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Button1 As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents IxrarixWinch1 As IxrarixWinch
    Friend WithEvents IxrarixDeadmanButton1 As IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton3 As IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton2 As IxrarixDeadmanButton
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label10 As Label
End Class
