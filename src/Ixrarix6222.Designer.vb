<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ixrarix6222
    Inherits IxrarixCraneController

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
        Me.CheckBox31 = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckBox41 = New System.Windows.Forms.CheckBox()
        Me.CheckBox40 = New System.Windows.Forms.CheckBox()
        Me.CheckBox39 = New System.Windows.Forms.CheckBox()
        Me.CheckBox38 = New System.Windows.Forms.CheckBox()
        Me.CheckBox37 = New System.Windows.Forms.CheckBox()
        Me.CheckBox36 = New System.Windows.Forms.CheckBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.CheckBox34 = New System.Windows.Forms.CheckBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.CheckBox32 = New System.Windows.Forms.CheckBox()
        Me.CheckBox30 = New System.Windows.Forms.CheckBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.CheckBox69 = New System.Windows.Forms.CheckBox()
        Me.CheckBox68 = New System.Windows.Forms.CheckBox()
        Me.CheckBox67 = New System.Windows.Forms.CheckBox()
        Me.CheckBox66 = New System.Windows.Forms.CheckBox()
        Me.CheckBox65 = New System.Windows.Forms.CheckBox()
        Me.CheckBox64 = New System.Windows.Forms.CheckBox()
        Me.CheckBox63 = New System.Windows.Forms.CheckBox()
        Me.CheckBox62 = New System.Windows.Forms.CheckBox()
        Me.CheckBox61 = New System.Windows.Forms.CheckBox()
        Me.CheckBox60 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.IxrarixCraneAxis3 = New Ixrarix.IxrarixCraneAxis()
        Me.IxrarixCraneAxis2 = New Ixrarix.IxrarixCraneAxis()
        Me.IxrarixCraneAxis1 = New Ixrarix.IxrarixCraneAxis()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.IxrarixCraneAxis6 = New Ixrarix.IxrarixCraneAxis()
        Me.IxrarixCraneAxis5 = New Ixrarix.IxrarixCraneAxis()
        Me.IxrarixCraneAxis4 = New Ixrarix.IxrarixCraneAxis()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.IxrarixCraneAxis9 = New Ixrarix.IxrarixCraneAxis()
        Me.IxrarixCraneAxis8 = New Ixrarix.IxrarixCraneAxis()
        Me.IxrarixCraneAxis7 = New Ixrarix.IxrarixCraneAxis()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox49 = New System.Windows.Forms.CheckBox()
        Me.CheckBox48 = New System.Windows.Forms.CheckBox()
        Me.CheckBox59 = New System.Windows.Forms.CheckBox()
        Me.CheckBox58 = New System.Windows.Forms.CheckBox()
        Me.CheckBox57 = New System.Windows.Forms.CheckBox()
        Me.CheckBox56 = New System.Windows.Forms.CheckBox()
        Me.CheckBox55 = New System.Windows.Forms.CheckBox()
        Me.CheckBox54 = New System.Windows.Forms.CheckBox()
        Me.CheckBox53 = New System.Windows.Forms.CheckBox()
        Me.CheckBox52 = New System.Windows.Forms.CheckBox()
        Me.CheckBox50 = New System.Windows.Forms.CheckBox()
        Me.CheckBox51 = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.CheckBox84 = New System.Windows.Forms.CheckBox()
        Me.CheckBox83 = New System.Windows.Forms.CheckBox()
        Me.CheckBox82 = New System.Windows.Forms.CheckBox()
        Me.CheckBox81 = New System.Windows.Forms.CheckBox()
        Me.CheckBox80 = New System.Windows.Forms.CheckBox()
        Me.BtnCraneHorn = New Ixrarix.IxrarixDeadmanButton()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.IxrarixDeadmanButton1 = New Ixrarix.IxrarixDeadmanButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox31
        '
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Enabled = False
        Me.CheckBox31.Location = New System.Drawing.Point(16, 67)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(109, 20)
        Me.CheckBox31.TabIndex = 9
        Me.CheckBox31.Text = "Anwahl Kran 2"
        Me.CheckBox31.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox41)
        Me.GroupBox5.Controls.Add(Me.CheckBox40)
        Me.GroupBox5.Controls.Add(Me.CheckBox39)
        Me.GroupBox5.Controls.Add(Me.CheckBox38)
        Me.GroupBox5.Controls.Add(Me.CheckBox37)
        Me.GroupBox5.Controls.Add(Me.CheckBox36)
        Me.GroupBox5.Controls.Add(Me.CheckBox35)
        Me.GroupBox5.Controls.Add(Me.CheckBox34)
        Me.GroupBox5.Controls.Add(Me.CheckBox33)
        Me.GroupBox5.Controls.Add(Me.CheckBox32)
        Me.GroupBox5.Controls.Add(Me.CheckBox30)
        Me.GroupBox5.Controls.Add(Me.CheckBox31)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(163, 356)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Device Input Bits"
        '
        'CheckBox41
        '
        Me.CheckBox41.AutoSize = True
        Me.CheckBox41.Enabled = False
        Me.CheckBox41.Location = New System.Drawing.Point(16, 327)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Size = New System.Drawing.Size(101, 20)
        Me.CheckBox41.TabIndex = 9
        Me.CheckBox41.Text = "DriveEnable"
        Me.CheckBox41.UseVisualStyleBackColor = True
        '
        'CheckBox40
        '
        Me.CheckBox40.AutoSize = True
        Me.CheckBox40.Enabled = False
        Me.CheckBox40.Location = New System.Drawing.Point(16, 301)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(76, 20)
        Me.CheckBox40.TabIndex = 9
        Me.CheckBox40.Text = "Disaster"
        Me.CheckBox40.UseVisualStyleBackColor = True
        '
        'CheckBox39
        '
        Me.CheckBox39.AutoSize = True
        Me.CheckBox39.Enabled = False
        Me.CheckBox39.Location = New System.Drawing.Point(16, 275)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(46, 20)
        Me.CheckBox39.TabIndex = 9
        Me.CheckBox39.Text = "NN"
        Me.CheckBox39.UseVisualStyleBackColor = True
        '
        'CheckBox38
        '
        Me.CheckBox38.AutoSize = True
        Me.CheckBox38.Enabled = False
        Me.CheckBox38.Location = New System.Drawing.Point(16, 249)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(114, 20)
        Me.CheckBox38.TabIndex = 9
        Me.CheckBox38.Text = "Schlüssel Auto"
        Me.CheckBox38.UseVisualStyleBackColor = True
        '
        'CheckBox37
        '
        Me.CheckBox37.AutoSize = True
        Me.CheckBox37.Enabled = False
        Me.CheckBox37.Location = New System.Drawing.Point(16, 223)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(92, 20)
        Me.CheckBox37.TabIndex = 9
        Me.CheckBox37.Text = "Einrichtlicht"
        Me.CheckBox37.UseVisualStyleBackColor = True
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.Enabled = False
        Me.CheckBox36.Location = New System.Drawing.Point(16, 197)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(107, 20)
        Me.CheckBox36.TabIndex = 9
        Me.CheckBox36.Text = "Anwahl Hub 2"
        Me.CheckBox36.UseVisualStyleBackColor = True
        '
        'CheckBox35
        '
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.Enabled = False
        Me.CheckBox35.Location = New System.Drawing.Point(16, 171)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(107, 20)
        Me.CheckBox35.TabIndex = 9
        Me.CheckBox35.Text = "Anwahl Hub 1"
        Me.CheckBox35.UseVisualStyleBackColor = True
        '
        'CheckBox34
        '
        Me.CheckBox34.AutoSize = True
        Me.CheckBox34.Enabled = False
        Me.CheckBox34.Location = New System.Drawing.Point(16, 145)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(115, 20)
        Me.CheckBox34.TabIndex = 9
        Me.CheckBox34.Text = "Anwahl Katze 2"
        Me.CheckBox34.UseVisualStyleBackColor = True
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Enabled = False
        Me.CheckBox33.Location = New System.Drawing.Point(16, 119)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(115, 20)
        Me.CheckBox33.TabIndex = 9
        Me.CheckBox33.Text = "Anwahl Katze 1"
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'CheckBox32
        '
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.Enabled = False
        Me.CheckBox32.Location = New System.Drawing.Point(16, 93)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(109, 20)
        Me.CheckBox32.TabIndex = 9
        Me.CheckBox32.Text = "Anwahl Kran 3"
        Me.CheckBox32.UseVisualStyleBackColor = True
        '
        'CheckBox30
        '
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.Enabled = False
        Me.CheckBox30.Location = New System.Drawing.Point(16, 41)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(109, 20)
        Me.CheckBox30.TabIndex = 9
        Me.CheckBox30.Text = "Anwahl Kran 1"
        Me.CheckBox30.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(175, 326)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(151, 36)
        Me.Button12.TabIndex = 10
        Me.Button12.Text = "Get/Set Bits"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBox69)
        Me.GroupBox6.Controls.Add(Me.CheckBox68)
        Me.GroupBox6.Controls.Add(Me.CheckBox67)
        Me.GroupBox6.Controls.Add(Me.CheckBox66)
        Me.GroupBox6.Controls.Add(Me.CheckBox65)
        Me.GroupBox6.Controls.Add(Me.CheckBox64)
        Me.GroupBox6.Controls.Add(Me.CheckBox63)
        Me.GroupBox6.Controls.Add(Me.CheckBox62)
        Me.GroupBox6.Controls.Add(Me.CheckBox61)
        Me.GroupBox6.Controls.Add(Me.CheckBox60)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(175, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(157, 314)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Device Output Bits"
        '
        'CheckBox69
        '
        Me.CheckBox69.AutoSize = True
        Me.CheckBox69.Location = New System.Drawing.Point(15, 275)
        Me.CheckBox69.Name = "CheckBox69"
        Me.CheckBox69.Size = New System.Drawing.Size(130, 20)
        Me.CheckBox69.TabIndex = 9
        Me.CheckBox69.Text = "Katze nach rechts"
        Me.CheckBox69.UseVisualStyleBackColor = True
        '
        'CheckBox68
        '
        Me.CheckBox68.AutoSize = True
        Me.CheckBox68.Location = New System.Drawing.Point(15, 249)
        Me.CheckBox68.Name = "CheckBox68"
        Me.CheckBox68.Size = New System.Drawing.Size(121, 20)
        Me.CheckBox68.TabIndex = 9
        Me.CheckBox68.Text = "Katze nach links"
        Me.CheckBox68.UseVisualStyleBackColor = True
        '
        'CheckBox67
        '
        Me.CheckBox67.AutoSize = True
        Me.CheckBox67.Location = New System.Drawing.Point(15, 223)
        Me.CheckBox67.Name = "CheckBox67"
        Me.CheckBox67.Size = New System.Drawing.Size(101, 20)
        Me.CheckBox67.TabIndex = 9
        Me.CheckBox67.Text = "Schnellgang"
        Me.CheckBox67.UseVisualStyleBackColor = True
        '
        'CheckBox66
        '
        Me.CheckBox66.AutoSize = True
        Me.CheckBox66.Location = New System.Drawing.Point(15, 197)
        Me.CheckBox66.Name = "CheckBox66"
        Me.CheckBox66.Size = New System.Drawing.Size(106, 20)
        Me.CheckBox66.TabIndex = 9
        Me.CheckBox66.Text = "Kran vorwärts"
        Me.CheckBox66.UseVisualStyleBackColor = True
        '
        'CheckBox65
        '
        Me.CheckBox65.AutoSize = True
        Me.CheckBox65.Location = New System.Drawing.Point(15, 171)
        Me.CheckBox65.Name = "CheckBox65"
        Me.CheckBox65.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox65.TabIndex = 9
        Me.CheckBox65.Text = "Kran rückwärts"
        Me.CheckBox65.UseVisualStyleBackColor = True
        '
        'CheckBox64
        '
        Me.CheckBox64.AutoSize = True
        Me.CheckBox64.Location = New System.Drawing.Point(15, 145)
        Me.CheckBox64.Name = "CheckBox64"
        Me.CheckBox64.Size = New System.Drawing.Size(115, 20)
        Me.CheckBox64.TabIndex = 9
        Me.CheckBox64.Text = "Anwahl Katze 2"
        Me.CheckBox64.UseVisualStyleBackColor = True
        '
        'CheckBox63
        '
        Me.CheckBox63.AutoSize = True
        Me.CheckBox63.Location = New System.Drawing.Point(15, 119)
        Me.CheckBox63.Name = "CheckBox63"
        Me.CheckBox63.Size = New System.Drawing.Size(115, 20)
        Me.CheckBox63.TabIndex = 9
        Me.CheckBox63.Text = "Anwahl Katze 1"
        Me.CheckBox63.UseVisualStyleBackColor = True
        '
        'CheckBox62
        '
        Me.CheckBox62.AutoSize = True
        Me.CheckBox62.Location = New System.Drawing.Point(15, 93)
        Me.CheckBox62.Name = "CheckBox62"
        Me.CheckBox62.Size = New System.Drawing.Size(109, 20)
        Me.CheckBox62.TabIndex = 9
        Me.CheckBox62.Text = "Anwahl Kran 3"
        Me.CheckBox62.UseVisualStyleBackColor = True
        '
        'CheckBox61
        '
        Me.CheckBox61.AutoSize = True
        Me.CheckBox61.Location = New System.Drawing.Point(15, 67)
        Me.CheckBox61.Name = "CheckBox61"
        Me.CheckBox61.Size = New System.Drawing.Size(109, 20)
        Me.CheckBox61.TabIndex = 9
        Me.CheckBox61.Text = "Anwahl Kran 2"
        Me.CheckBox61.UseVisualStyleBackColor = True
        '
        'CheckBox60
        '
        Me.CheckBox60.AutoSize = True
        Me.CheckBox60.Location = New System.Drawing.Point(15, 41)
        Me.CheckBox60.Name = "CheckBox60"
        Me.CheckBox60.Size = New System.Drawing.Size(109, 20)
        Me.CheckBox60.TabIndex = 9
        Me.CheckBox60.Text = "Anwahl Kran 1"
        Me.CheckBox60.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox4.Location = New System.Drawing.Point(7, 425)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(140, 20)
        Me.CheckBox4.TabIndex = 12
        Me.CheckBox4.Text = "ErrNoProcessData"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox10.Location = New System.Drawing.Point(149, 425)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(166, 24)
        Me.CheckBox10.TabIndex = 13
        Me.CheckBox10.Text = "Periodic update"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(440, 420)
        Me.TabControl1.TabIndex = 14
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.IxrarixCraneAxis3)
        Me.TabPage1.Controls.Add(Me.IxrarixCraneAxis2)
        Me.TabPage1.Controls.Add(Me.IxrarixCraneAxis1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(432, 394)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Kran 1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'IxrarixCraneAxis3
        '
        Me.IxrarixCraneAxis3.Location = New System.Drawing.Point(278, 6)
        Me.IxrarixCraneAxis3.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis3.Name = "IxrarixCraneAxis3"
        Me.IxrarixCraneAxis3.Size = New System.Drawing.Size(130, 381)
        Me.IxrarixCraneAxis3.TabIndex = 2
        '
        'IxrarixCraneAxis2
        '
        Me.IxrarixCraneAxis2.Location = New System.Drawing.Point(142, 6)
        Me.IxrarixCraneAxis2.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis2.Name = "IxrarixCraneAxis2"
        Me.IxrarixCraneAxis2.Size = New System.Drawing.Size(130, 379)
        Me.IxrarixCraneAxis2.TabIndex = 1
        '
        'IxrarixCraneAxis1
        '
        Me.IxrarixCraneAxis1.Location = New System.Drawing.Point(6, 6)
        Me.IxrarixCraneAxis1.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis1.Name = "IxrarixCraneAxis1"
        Me.IxrarixCraneAxis1.Size = New System.Drawing.Size(130, 379)
        Me.IxrarixCraneAxis1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.IxrarixCraneAxis6)
        Me.TabPage2.Controls.Add(Me.IxrarixCraneAxis5)
        Me.TabPage2.Controls.Add(Me.IxrarixCraneAxis4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(192, 74)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Kran 2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'IxrarixCraneAxis6
        '
        Me.IxrarixCraneAxis6.Location = New System.Drawing.Point(278, 8)
        Me.IxrarixCraneAxis6.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis6.Name = "IxrarixCraneAxis6"
        Me.IxrarixCraneAxis6.Size = New System.Drawing.Size(130, 383)
        Me.IxrarixCraneAxis6.TabIndex = 2
        '
        'IxrarixCraneAxis5
        '
        Me.IxrarixCraneAxis5.Location = New System.Drawing.Point(142, 8)
        Me.IxrarixCraneAxis5.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis5.Name = "IxrarixCraneAxis5"
        Me.IxrarixCraneAxis5.Size = New System.Drawing.Size(130, 380)
        Me.IxrarixCraneAxis5.TabIndex = 1
        '
        'IxrarixCraneAxis4
        '
        Me.IxrarixCraneAxis4.Location = New System.Drawing.Point(6, 8)
        Me.IxrarixCraneAxis4.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis4.Name = "IxrarixCraneAxis4"
        Me.IxrarixCraneAxis4.Size = New System.Drawing.Size(130, 380)
        Me.IxrarixCraneAxis4.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.IxrarixCraneAxis9)
        Me.TabPage3.Controls.Add(Me.IxrarixCraneAxis8)
        Me.TabPage3.Controls.Add(Me.IxrarixCraneAxis7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(192, 74)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Kran 3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'IxrarixCraneAxis9
        '
        Me.IxrarixCraneAxis9.Location = New System.Drawing.Point(275, 8)
        Me.IxrarixCraneAxis9.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis9.Name = "IxrarixCraneAxis9"
        Me.IxrarixCraneAxis9.Size = New System.Drawing.Size(130, 381)
        Me.IxrarixCraneAxis9.TabIndex = 2
        '
        'IxrarixCraneAxis8
        '
        Me.IxrarixCraneAxis8.Location = New System.Drawing.Point(139, 8)
        Me.IxrarixCraneAxis8.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis8.Name = "IxrarixCraneAxis8"
        Me.IxrarixCraneAxis8.Size = New System.Drawing.Size(130, 381)
        Me.IxrarixCraneAxis8.TabIndex = 1
        '
        'IxrarixCraneAxis7
        '
        Me.IxrarixCraneAxis7.Location = New System.Drawing.Point(3, 8)
        Me.IxrarixCraneAxis7.Margin = New System.Windows.Forms.Padding(4)
        Me.IxrarixCraneAxis7.Name = "IxrarixCraneAxis7"
        Me.IxrarixCraneAxis7.Size = New System.Drawing.Size(130, 381)
        Me.IxrarixCraneAxis7.TabIndex = 0
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage11)
        Me.TabControl2.Controls.Add(Me.TabPage12)
        Me.TabControl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl2.Location = New System.Drawing.Point(471, 14)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(355, 402)
        Me.TabControl2.TabIndex = 15
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.GroupBox5)
        Me.TabPage11.Controls.Add(Me.GroupBox6)
        Me.TabPage11.Controls.Add(Me.Button12)
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(347, 373)
        Me.TabPage11.TabIndex = 0
        Me.TabPage11.Text = "Web-IO K3"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.Button2)
        Me.TabPage12.Controls.Add(Me.GroupBox1)
        Me.TabPage12.Controls.Add(Me.GroupBox7)
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(347, 373)
        Me.TabPage12.TabIndex = 1
        Me.TabPage12.Text = "Web-IO K4"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(180, 327)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(144, 36)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Get/Set Bits"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox49)
        Me.GroupBox1.Controls.Add(Me.CheckBox48)
        Me.GroupBox1.Controls.Add(Me.CheckBox59)
        Me.GroupBox1.Controls.Add(Me.CheckBox58)
        Me.GroupBox1.Controls.Add(Me.CheckBox57)
        Me.GroupBox1.Controls.Add(Me.CheckBox56)
        Me.GroupBox1.Controls.Add(Me.CheckBox55)
        Me.GroupBox1.Controls.Add(Me.CheckBox54)
        Me.GroupBox1.Controls.Add(Me.CheckBox53)
        Me.GroupBox1.Controls.Add(Me.CheckBox52)
        Me.GroupBox1.Controls.Add(Me.CheckBox50)
        Me.GroupBox1.Controls.Add(Me.CheckBox51)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 356)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Device Input Bits"
        '
        'CheckBox49
        '
        Me.CheckBox49.AutoSize = True
        Me.CheckBox49.Enabled = False
        Me.CheckBox49.Location = New System.Drawing.Point(16, 327)
        Me.CheckBox49.Name = "CheckBox49"
        Me.CheckBox49.Size = New System.Drawing.Size(46, 20)
        Me.CheckBox49.TabIndex = 9
        Me.CheckBox49.Text = "NN"
        Me.CheckBox49.UseVisualStyleBackColor = True
        '
        'CheckBox48
        '
        Me.CheckBox48.AutoSize = True
        Me.CheckBox48.Enabled = False
        Me.CheckBox48.Location = New System.Drawing.Point(16, 301)
        Me.CheckBox48.Name = "CheckBox48"
        Me.CheckBox48.Size = New System.Drawing.Size(96, 20)
        Me.CheckBox48.TabIndex = 9
        Me.CheckBox48.Text = "Funk ist EIN"
        Me.CheckBox48.UseVisualStyleBackColor = True
        '
        'CheckBox59
        '
        Me.CheckBox59.AutoSize = True
        Me.CheckBox59.Enabled = False
        Me.CheckBox59.Location = New System.Drawing.Point(16, 275)
        Me.CheckBox59.Name = "CheckBox59"
        Me.CheckBox59.Size = New System.Drawing.Size(146, 20)
        Me.CheckBox59.TabIndex = 9
        Me.CheckBox59.Text = "Segel drehen rechts"
        Me.CheckBox59.UseVisualStyleBackColor = True
        '
        'CheckBox58
        '
        Me.CheckBox58.AutoSize = True
        Me.CheckBox58.Enabled = False
        Me.CheckBox58.Location = New System.Drawing.Point(16, 249)
        Me.CheckBox58.Name = "CheckBox58"
        Me.CheckBox58.Size = New System.Drawing.Size(137, 20)
        Me.CheckBox58.TabIndex = 9
        Me.CheckBox58.Text = "Segel drehen links"
        Me.CheckBox58.UseVisualStyleBackColor = True
        '
        'CheckBox57
        '
        Me.CheckBox57.AutoSize = True
        Me.CheckBox57.Enabled = False
        Me.CheckBox57.Location = New System.Drawing.Point(16, 223)
        Me.CheckBox57.Name = "CheckBox57"
        Me.CheckBox57.Size = New System.Drawing.Size(109, 20)
        Me.CheckBox57.TabIndex = 9
        Me.CheckBox57.Text = "Segel senken"
        Me.CheckBox57.UseVisualStyleBackColor = True
        '
        'CheckBox56
        '
        Me.CheckBox56.AutoSize = True
        Me.CheckBox56.Enabled = False
        Me.CheckBox56.Location = New System.Drawing.Point(16, 197)
        Me.CheckBox56.Name = "CheckBox56"
        Me.CheckBox56.Size = New System.Drawing.Size(103, 20)
        Me.CheckBox56.TabIndex = 9
        Me.CheckBox56.Text = "Segel heben"
        Me.CheckBox56.UseVisualStyleBackColor = True
        '
        'CheckBox55
        '
        Me.CheckBox55.AutoSize = True
        Me.CheckBox55.Enabled = False
        Me.CheckBox55.Location = New System.Drawing.Point(16, 171)
        Me.CheckBox55.Name = "CheckBox55"
        Me.CheckBox55.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox55.TabIndex = 9
        Me.CheckBox55.Text = "Pos speichern"
        Me.CheckBox55.UseVisualStyleBackColor = True
        '
        'CheckBox54
        '
        Me.CheckBox54.AutoSize = True
        Me.CheckBox54.Enabled = False
        Me.CheckBox54.Location = New System.Drawing.Point(16, 145)
        Me.CheckBox54.Name = "CheckBox54"
        Me.CheckBox54.Size = New System.Drawing.Size(105, 20)
        Me.CheckBox54.TabIndex = 9
        Me.CheckBox54.Text = "Pos anfahren"
        Me.CheckBox54.UseVisualStyleBackColor = True
        '
        'CheckBox53
        '
        Me.CheckBox53.AutoSize = True
        Me.CheckBox53.Enabled = False
        Me.CheckBox53.Location = New System.Drawing.Point(16, 119)
        Me.CheckBox53.Name = "CheckBox53"
        Me.CheckBox53.Size = New System.Drawing.Size(106, 20)
        Me.CheckBox53.TabIndex = 9
        Me.CheckBox53.Text = "Anwahl Pos 4"
        Me.CheckBox53.UseVisualStyleBackColor = True
        '
        'CheckBox52
        '
        Me.CheckBox52.AutoSize = True
        Me.CheckBox52.Enabled = False
        Me.CheckBox52.Location = New System.Drawing.Point(16, 93)
        Me.CheckBox52.Name = "CheckBox52"
        Me.CheckBox52.Size = New System.Drawing.Size(106, 20)
        Me.CheckBox52.TabIndex = 9
        Me.CheckBox52.Text = "Anwahl Pos 3"
        Me.CheckBox52.UseVisualStyleBackColor = True
        '
        'CheckBox50
        '
        Me.CheckBox50.AutoSize = True
        Me.CheckBox50.Enabled = False
        Me.CheckBox50.Location = New System.Drawing.Point(16, 41)
        Me.CheckBox50.Name = "CheckBox50"
        Me.CheckBox50.Size = New System.Drawing.Size(106, 20)
        Me.CheckBox50.TabIndex = 9
        Me.CheckBox50.Text = "Anwahl Pos 1"
        Me.CheckBox50.UseVisualStyleBackColor = True
        '
        'CheckBox51
        '
        Me.CheckBox51.AutoSize = True
        Me.CheckBox51.Enabled = False
        Me.CheckBox51.Location = New System.Drawing.Point(16, 67)
        Me.CheckBox51.Name = "CheckBox51"
        Me.CheckBox51.Size = New System.Drawing.Size(106, 20)
        Me.CheckBox51.TabIndex = 9
        Me.CheckBox51.Text = "Anwahl Pos 2"
        Me.CheckBox51.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBox84)
        Me.GroupBox7.Controls.Add(Me.CheckBox83)
        Me.GroupBox7.Controls.Add(Me.CheckBox82)
        Me.GroupBox7.Controls.Add(Me.CheckBox81)
        Me.GroupBox7.Controls.Add(Me.CheckBox80)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(180, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(161, 295)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Device Output Bits"
        '
        'CheckBox84
        '
        Me.CheckBox84.AutoSize = True
        Me.CheckBox84.Location = New System.Drawing.Point(15, 146)
        Me.CheckBox84.Name = "CheckBox84"
        Me.CheckBox84.Size = New System.Drawing.Size(94, 20)
        Me.CheckBox84.TabIndex = 9
        Me.CheckBox84.Text = "Anlage EIN"
        Me.CheckBox84.UseVisualStyleBackColor = True
        '
        'CheckBox83
        '
        Me.CheckBox83.AutoSize = True
        Me.CheckBox83.Location = New System.Drawing.Point(15, 119)
        Me.CheckBox83.Name = "CheckBox83"
        Me.CheckBox83.Size = New System.Drawing.Size(123, 20)
        Me.CheckBox83.TabIndex = 9
        Me.CheckBox83.Text = "Segel oben KB3"
        Me.CheckBox83.UseVisualStyleBackColor = True
        '
        'CheckBox82
        '
        Me.CheckBox82.AutoSize = True
        Me.CheckBox82.Location = New System.Drawing.Point(15, 93)
        Me.CheckBox82.Name = "CheckBox82"
        Me.CheckBox82.Size = New System.Drawing.Size(123, 20)
        Me.CheckBox82.TabIndex = 9
        Me.CheckBox82.Text = "Segel oben KB2"
        Me.CheckBox82.UseVisualStyleBackColor = True
        '
        'CheckBox81
        '
        Me.CheckBox81.AutoSize = True
        Me.CheckBox81.Location = New System.Drawing.Point(15, 67)
        Me.CheckBox81.Name = "CheckBox81"
        Me.CheckBox81.Size = New System.Drawing.Size(123, 20)
        Me.CheckBox81.TabIndex = 9
        Me.CheckBox81.Text = "Segel oben KB1"
        Me.CheckBox81.UseVisualStyleBackColor = True
        '
        'CheckBox80
        '
        Me.CheckBox80.AutoSize = True
        Me.CheckBox80.Location = New System.Drawing.Point(15, 41)
        Me.CheckBox80.Name = "CheckBox80"
        Me.CheckBox80.Size = New System.Drawing.Size(59, 20)
        Me.CheckBox80.TabIndex = 9
        Me.CheckBox80.Text = "Hupe"
        Me.CheckBox80.UseVisualStyleBackColor = True
        '
        'BtnCraneHorn
        '
        Me.BtnCraneHorn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCraneHorn.Location = New System.Drawing.Point(342, 425)
        Me.BtnCraneHorn.Name = "BtnCraneHorn"
        Me.BtnCraneHorn.Size = New System.Drawing.Size(101, 44)
        Me.BtnCraneHorn.TabIndex = 16
        Me.BtnCraneHorn.Text = "Hupe"
        Me.BtnCraneHorn.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Enabled = False
        Me.CheckBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox6.Location = New System.Drawing.Point(7, 449)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(78, 20)
        Me.CheckBox6.TabIndex = 37
        Me.CheckBox6.Text = "OvrTime"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(475, 436)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(52, 21)
        Me.CheckBox2.TabIndex = 36
        Me.CheckBox2.Text = "ALL"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton1
        '
        Me.IxrarixDeadmanButton1.Enabled = False
        Me.IxrarixDeadmanButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IxrarixDeadmanButton1.Location = New System.Drawing.Point(551, 432)
        Me.IxrarixDeadmanButton1.Name = "IxrarixDeadmanButton1"
        Me.IxrarixDeadmanButton1.Size = New System.Drawing.Size(98, 30)
        Me.IxrarixDeadmanButton1.TabIndex = 35
        Me.IxrarixDeadmanButton1.Text = "MOVE ALL"
        Me.IxrarixDeadmanButton1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(314, 432)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 22)
        Me.Label1.TabIndex = 34
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(699, 432)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(123, 30)
        Me.Button4.TabIndex = 38
        Me.Button4.Text = "Clear Status"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(149, 446)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 23)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Ax"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(185, 446)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "CraneState"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Ixrarix6222
        '
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.IxrarixDeadmanButton1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnCraneHorn)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.CheckBox4)
        Me.Name = "Ixrarix6222"
        Me.Size = New System.Drawing.Size(852, 526)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckBox31 As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button12 As Button
    Friend WithEvents CheckBox41 As CheckBox
    Friend WithEvents CheckBox40 As CheckBox
    Friend WithEvents CheckBox39 As CheckBox
    Friend WithEvents CheckBox38 As CheckBox
    Friend WithEvents CheckBox37 As CheckBox
    Friend WithEvents CheckBox36 As CheckBox
    Friend WithEvents CheckBox35 As CheckBox
    Friend WithEvents CheckBox34 As CheckBox
    Friend WithEvents CheckBox33 As CheckBox
    Friend WithEvents CheckBox32 As CheckBox
    Friend WithEvents CheckBox30 As CheckBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents CheckBox61 As CheckBox
    Friend WithEvents CheckBox60 As CheckBox
    Friend WithEvents Ixrarix6221 As Ixrarix6221
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox62 As CheckBox
    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage11 As TabPage
    Friend WithEvents TabPage12 As TabPage
    Friend WithEvents Button2 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents CheckBox49 As CheckBox
    Friend WithEvents CheckBox48 As CheckBox
    Friend WithEvents CheckBox59 As CheckBox
    Friend WithEvents CheckBox58 As CheckBox
    Friend WithEvents CheckBox57 As CheckBox
    Friend WithEvents CheckBox56 As CheckBox
    Friend WithEvents CheckBox55 As CheckBox
    Friend WithEvents CheckBox54 As CheckBox
    Friend WithEvents CheckBox53 As CheckBox
    Friend WithEvents CheckBox52 As CheckBox
    Friend WithEvents CheckBox50 As CheckBox
    Friend WithEvents CheckBox51 As CheckBox
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents CheckBox82 As CheckBox
    Friend WithEvents CheckBox81 As CheckBox
    Friend WithEvents CheckBox80 As CheckBox
    Friend WithEvents CheckBox69 As CheckBox
    Friend WithEvents CheckBox68 As CheckBox
    Friend WithEvents CheckBox67 As CheckBox
    Friend WithEvents CheckBox66 As CheckBox
    Friend WithEvents CheckBox65 As CheckBox
    Friend WithEvents CheckBox64 As CheckBox
    Friend WithEvents CheckBox63 As CheckBox
    Friend WithEvents CheckBox84 As CheckBox
    Friend WithEvents CheckBox83 As CheckBox
    Friend WithEvents IxrarixCraneAxis1 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis3 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis2 As IxrarixCraneAxis
    Friend WithEvents BtnCraneHorn As IxrarixDeadmanButton
    Friend WithEvents IxrarixCraneAxis6 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis5 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis4 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis9 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis8 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis7 As IxrarixCraneAxis
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents IxrarixDeadmanButton1 As IxrarixDeadmanButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label

End Class
