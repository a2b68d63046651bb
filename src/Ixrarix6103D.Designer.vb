<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ixrarix6103D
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ixrarix6103D))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.IxrarixDeadmanButton3 = New Ixrarix.IxrarixDeadmanButton()
        Me.IxrarixDeadmanButton2 = New Ixrarix.IxrarixDeadmanButton()
        Me.StatusStrip3 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.IxrarixDeadmanButton7 = New Ixrarix.IxrarixDeadmanButton()
        Me.IxrarixDeadmanButton6 = New Ixrarix.IxrarixDeadmanButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel21 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel22 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel23 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel24 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel25 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel26 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.IxrarixDeadmanButton5 = New Ixrarix.IxrarixDeadmanButton()
        Me.IxrarixDeadmanButton1 = New Ixrarix.IxrarixDeadmanButton()
        Me.IxrarixDeadmanButton4 = New Ixrarix.IxrarixDeadmanButton()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatusStrip3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.CheckBox2)
        Me.Panel1.Controls.Add(Me.CheckBox3)
        Me.Panel1.Controls.Add(Me.CheckBox11)
        Me.Panel1.Controls.Add(Me.CheckBox12)
        Me.Panel1.Controls.Add(Me.CheckBox4)
        Me.Panel1.Controls.Add(Me.CheckBox10)
        Me.Panel1.Controls.Add(Me.CheckBox15)
        Me.Panel1.Controls.Add(Me.CheckBox8)
        Me.Panel1.Controls.Add(Me.CheckBox14)
        Me.Panel1.Controls.Add(Me.CheckBox13)
        Me.Panel1.Controls.Add(Me.CheckBox5)
        Me.Panel1.Controls.Add(Me.CheckBox7)
        Me.Panel1.Controls.Add(Me.Button18)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.CheckBox26)
        Me.Panel1.Controls.Add(Me.CheckBox25)
        Me.Panel1.Controls.Add(Me.CheckBox24)
        Me.Panel1.Controls.Add(Me.CheckBox23)
        Me.Panel1.Controls.Add(Me.CheckBox22)
        Me.Panel1.Controls.Add(Me.CheckBox17)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.CheckBox18)
        Me.Panel1.Controls.Add(Me.CheckBox9)
        Me.Panel1.Controls.Add(Me.CheckBox16)
        Me.Panel1.Controls.Add(Me.CheckBox21)
        Me.Panel1.Controls.Add(Me.CheckBox19)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.TextBox15)
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.TextBox10)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.TextBox11)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.TextBox12)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox13)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.Button20)
        Me.Panel1.Controls.Add(Me.Button19)
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(485, 496)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.Label47)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.Label44)
        Me.Panel2.Controls.Add(Me.Label41)
        Me.Panel2.Controls.Add(Me.Label42)
        Me.Panel2.Controls.Add(Me.Label36)
        Me.Panel2.Controls.Add(Me.Label38)
        Me.Panel2.Controls.Add(Me.TextBox17)
        Me.Panel2.Controls.Add(Me.Button31)
        Me.Panel2.Controls.Add(Me.Button30)
        Me.Panel2.Controls.Add(Me.Button29)
        Me.Panel2.Controls.Add(Me.Button28)
        Me.Panel2.Controls.Add(Me.Button27)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton3)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton2)
        Me.Panel2.Controls.Add(Me.StatusStrip3)
        Me.Panel2.Controls.Add(Me.Label39)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.Label35)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.Label37)
        Me.Panel2.Controls.Add(Me.TextBox16)
        Me.Panel2.Controls.Add(Me.Button25)
        Me.Panel2.Controls.Add(Me.Button24)
        Me.Panel2.Controls.Add(Me.Button23)
        Me.Panel2.Controls.Add(Me.Button22)
        Me.Panel2.Controls.Add(Me.Button21)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton7)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton6)
        Me.Panel2.Controls.Add(Me.StatusStrip1)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton5)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton1)
        Me.Panel2.Controls.Add(Me.IxrarixDeadmanButton4)
        Me.Panel2.Controls.Add(Me.Button26)
        Me.Panel2.Location = New System.Drawing.Point(491, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(437, 462)
        Me.Panel2.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(2, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "GMDV front"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(86, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "-"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(146, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 20)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "-"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(2, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 24)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "-"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(102, 29)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 24)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Clear Status"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Location = New System.Drawing.Point(4, 58)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 5
        Me.CheckBox2.Text = "IsMoving"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Enabled = False
        Me.CheckBox3.Location = New System.Drawing.Point(4, 77)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 6
        Me.CheckBox3.Text = "Reached"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Enabled = False
        Me.CheckBox11.Location = New System.Drawing.Point(4, 96)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.TabIndex = 7
        Me.CheckBox11.Text = "SoftLim FWD"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Enabled = False
        Me.CheckBox12.Location = New System.Drawing.Point(4, 115)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.TabIndex = 8
        Me.CheckBox12.Text = "SoftLim RVS"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Enabled = False
        Me.CheckBox4.Location = New System.Drawing.Point(4, 134)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 9
        Me.CheckBox4.Text = "DrvEna"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Enabled = False
        Me.CheckBox10.Location = New System.Drawing.Point(4, 153)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.TabIndex = 10
        Me.CheckBox10.Text = "HardLim"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Enabled = False
        Me.CheckBox15.Location = New System.Drawing.Point(104, 58)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.TabIndex = 11
        Me.CheckBox15.Text = "CTL FWD"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Enabled = False
        Me.CheckBox8.Location = New System.Drawing.Point(104, 77)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.TabIndex = 12
        Me.CheckBox8.Text = "CTL RVS"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Enabled = False
        Me.CheckBox14.Location = New System.Drawing.Point(104, 96)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.TabIndex = 13
        Me.CheckBox14.Text = "Jam"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Enabled = False
        Me.CheckBox13.Location = New System.Drawing.Point(104, 115)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.TabIndex = 14
        Me.CheckBox13.Text = "OvrTime"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Enabled = False
        Me.CheckBox5.Location = New System.Drawing.Point(104, 134)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 15
        Me.CheckBox5.Text = "OvrCur"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Enabled = False
        Me.CheckBox7.Location = New System.Drawing.Point(104, 153)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.TabIndex = 16
        Me.CheckBox7.Text = "OvrTmpr"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(208, 2)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(80, 23)
        Me.Button18.TabIndex = 17
        Me.Button18.Text = "GMDV rear"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(292, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 20)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "-"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(352, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 20)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "-"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(208, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 24)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "-"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(308, 29)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(100, 24)
        Me.Button9.TabIndex = 21
        Me.Button9.Text = "Clear Status"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.Enabled = False
        Me.CheckBox26.Location = New System.Drawing.Point(210, 58)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.TabIndex = 22
        Me.CheckBox26.Text = "IsMoving"
        Me.CheckBox26.UseVisualStyleBackColor = True
        '
        'CheckBox25
        '
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.Enabled = False
        Me.CheckBox25.Location = New System.Drawing.Point(210, 77)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.TabIndex = 23
        Me.CheckBox25.Text = "Reached"
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Enabled = False
        Me.CheckBox24.Location = New System.Drawing.Point(210, 96)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.TabIndex = 24
        Me.CheckBox24.Text = "SoftLim FWD"
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Enabled = False
        Me.CheckBox23.Location = New System.Drawing.Point(210, 115)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.TabIndex = 25
        Me.CheckBox23.Text = "SoftLim RVS"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Enabled = False
        Me.CheckBox22.Location = New System.Drawing.Point(210, 134)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.TabIndex = 26
        Me.CheckBox22.Text = "DrvEna"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Enabled = False
        Me.CheckBox17.Location = New System.Drawing.Point(210, 153)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.TabIndex = 27
        Me.CheckBox17.Text = "HardLim"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(310, 58)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 28
        Me.CheckBox1.Text = "CTL FWD"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Enabled = False
        Me.CheckBox18.Location = New System.Drawing.Point(310, 77)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.TabIndex = 29
        Me.CheckBox18.Text = "CTL RVS"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Enabled = False
        Me.CheckBox9.Location = New System.Drawing.Point(310, 96)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.TabIndex = 30
        Me.CheckBox9.Text = "Jam"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Enabled = False
        Me.CheckBox16.Location = New System.Drawing.Point(310, 115)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.TabIndex = 31
        Me.CheckBox16.Text = "OvrTime"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Enabled = False
        Me.CheckBox21.Location = New System.Drawing.Point(310, 134)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.TabIndex = 32
        Me.CheckBox21.Text = "OvrCur"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Enabled = False
        Me.CheckBox19.Location = New System.Drawing.Point(310, 153)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.TabIndex = 33
        Me.CheckBox19.Text = "OvrTmpr"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(96, 180)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(50, 20)
        Me.TextBox6.TabIndex = 34
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(150, 180)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 20)
        Me.Label14.TabIndex = 35
        Me.Label14.Text = "Scale"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(262, 180)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(50, 20)
        Me.TextBox15.TabIndex = 36
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(96, 202)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(50, 20)
        Me.TextBox8.TabIndex = 37
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(150, 202)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(108, 20)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Offset"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(262, 202)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(50, 20)
        Me.TextBox7.TabIndex = 39
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(96, 224)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(50, 20)
        Me.TextBox9.TabIndex = 40
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(150, 224)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(108, 20)
        Me.Label23.TabIndex = 41
        Me.Label23.Text = "MinPos"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(262, 224)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(50, 20)
        Me.TextBox5.TabIndex = 42
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(96, 246)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(50, 20)
        Me.TextBox10.TabIndex = 43
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(150, 246)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(108, 20)
        Me.Label24.TabIndex = 44
        Me.Label24.Text = "MaxPos"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(262, 246)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(50, 20)
        Me.TextBox4.TabIndex = 45
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(96, 268)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(50, 20)
        Me.TextBox11.TabIndex = 46
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(150, 268)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(108, 20)
        Me.Label25.TabIndex = 47
        Me.Label25.Text = "ParkPos"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(262, 268)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(50, 20)
        Me.TextBox3.TabIndex = 48
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(96, 290)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(50, 20)
        Me.TextBox12.TabIndex = 49
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(150, 290)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(108, 20)
        Me.Label26.TabIndex = 50
        Me.Label26.Text = "Reached Tol"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(262, 290)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(50, 20)
        Me.TextBox2.TabIndex = 51
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(96, 312)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(50, 20)
        Me.TextBox13.TabIndex = 52
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(150, 312)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(108, 20)
        Me.Label27.TabIndex = 53
        Me.Label27.Text = "FeatureBits"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(262, 312)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(50, 20)
        Me.TextBox1.TabIndex = 54
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(2, 180)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 36)
        Me.Button5.TabIndex = 55
        Me.Button5.Text = "Read config" & ChrW(13) & ChrW(10) & "front"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(2, 220)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(90, 36)
        Me.Button6.TabIndex = 56
        Me.Button6.Text = "Write config" & ChrW(13) & ChrW(10) & "front"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(2, 260)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(90, 36)
        Me.Button10.TabIndex = 57
        Me.Button10.Text = "From TBK" & ChrW(13) & ChrW(10) & "front"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(318, 180)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(90, 36)
        Me.Button20.TabIndex = 58
        Me.Button20.Text = "Read config" & ChrW(13) & ChrW(10) & "rear"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(318, 220)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(90, 36)
        Me.Button19.TabIndex = 59
        Me.Button19.Text = "Write config" & ChrW(13) & ChrW(10) & "rear"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(318, 260)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(90, 36)
        Me.Button11.TabIndex = 60
        Me.Button11.Text = "From TBK" & ChrW(13) & ChrW(10) & "rear"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Khaki
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Red
        Me.Button7.Location = New System.Drawing.Point(2, 342)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(96, 56)
        Me.Button7.TabIndex = 61
        Me.Button7.Text = "STOP"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.Red
        Me.Button8.Location = New System.Drawing.Point(106, 342)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(96, 56)
        Me.Button8.TabIndex = 62
        Me.Button8.Text = "ESC Limit" & ChrW(13) & ChrW(10) & "front"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Khaki
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Red
        Me.Button3.Location = New System.Drawing.Point(208, 342)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(96, 56)
        Me.Button3.TabIndex = 63
        Me.Button3.Text = "STOP"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Red
        Me.Button2.Location = New System.Drawing.Point(312, 342)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 56)
        Me.Button2.TabIndex = 64
        Me.Button2.Text = "ESC Limit" & ChrW(13) & ChrW(10) & "rear"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label40
        '
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.DimGray
        Me.Label40.Location = New System.Drawing.Point(2, 2)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(180, 25)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "- - -"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(2, 33)
        Me.Label46.Name = "Label46"
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "MIN"
        '
        'Label47
        '
        Me.Label47.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label47.Location = New System.Drawing.Point(32, 30)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(54, 20)
        Me.Label47.TabIndex = 2
        Me.Label47.Text = "----"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(94, 33)
        Me.Label45.Name = "Label45"
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "MAX"
        '
        'Label44
        '
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label44.Location = New System.Drawing.Point(128, 30)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(54, 20)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "----"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(2, 64)
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 5
        Me.Label41.Text = "Actual Pos"
        '
        'Label42
        '
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label42.Location = New System.Drawing.Point(66, 56)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(116, 30)
        Me.Label42.TabIndex = 6
        Me.Label42.Text = "----"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(2, 94)
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 7
        Me.Label36.Text = "Set Pos"
        '
        'Label38
        '
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(66, 90)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(116, 22)
        Me.Label38.TabIndex = 8
        Me.Label38.Text = "----"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(2, 118)
        Me.TextBox17.MaxLength = 10
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(58, 20)
        Me.TextBox17.TabIndex = 9
        Me.TextBox17.Text = "0"
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(66, 117)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(116, 24)
        Me.Button31.TabIndex = 10
        Me.Button31.Text = "Set"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(2, 146)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(42, 24)
        Me.Button30.TabIndex = 11
        Me.Button30.Text = "+100"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(48, 146)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(42, 24)
        Me.Button29.TabIndex = 12
        Me.Button29.Text = "+500"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(94, 146)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(42, 24)
        Me.Button28.TabIndex = 13
        Me.Button28.Text = "-100"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(140, 146)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(42, 24)
        Me.Button27.TabIndex = 14
        Me.Button27.Text = "-500"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton3
        '
        Me.IxrarixDeadmanButton3.Location = New System.Drawing.Point(2, 176)
        Me.IxrarixDeadmanButton3.Name = "IxrarixDeadmanButton3"
        Me.IxrarixDeadmanButton3.Size = New System.Drawing.Size(88, 50)
        Me.IxrarixDeadmanButton3.TabIndex = 15
        Me.IxrarixDeadmanButton3.Text = "<< to MIN" & ChrW(13) & ChrW(10) & "front"
        Me.IxrarixDeadmanButton3.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton2
        '
        Me.IxrarixDeadmanButton2.Location = New System.Drawing.Point(94, 176)
        Me.IxrarixDeadmanButton2.Name = "IxrarixDeadmanButton2"
        Me.IxrarixDeadmanButton2.Size = New System.Drawing.Size(88, 50)
        Me.IxrarixDeadmanButton2.TabIndex = 16
        Me.IxrarixDeadmanButton2.Text = "to MAX >>" & ChrW(13) & ChrW(10) & "front"
        Me.IxrarixDeadmanButton2.UseVisualStyleBackColor = True
        '
        'StatusStrip3
        '
        Me.StatusStrip3.AutoSize = False
        Me.StatusStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip3.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel6})
        Me.StatusStrip3.Location = New System.Drawing.Point(2, 232)
        Me.StatusStrip3.Name = "StatusStrip3"
        Me.StatusStrip3.ShowItemToolTips = True
        Me.StatusStrip3.Size = New System.Drawing.Size(180, 32)
        Me.StatusStrip3.SizingGrip = False
        Me.StatusStrip3.TabIndex = 17
        Me.StatusStrip3.Text = "StatusStrip3"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.ToolTipText = "DestinationReached"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.ToolTipText = "IsMoving"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.ToolTipText = "StopLimit"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.AutoSize = False
        Me.ToolStripStatusLabel4.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel4.Text = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.ToolTipText = "StopJam"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.AutoSize = False
        Me.ToolStripStatusLabel5.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel5.Text = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.ToolTipText = "StopCollision"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.AutoSize = False
        Me.ToolStripStatusLabel6.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel6.Text = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.ToolTipText = "Deadman missing"
        '
        'Label39
        '
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.DimGray
        Me.Label39.Location = New System.Drawing.Point(188, 2)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(180, 25)
        Me.Label39.TabIndex = 18
        Me.Label39.Text = "- - -"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(188, 33)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 19
        Me.Label30.Text = "MIN"
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Location = New System.Drawing.Point(218, 30)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(54, 20)
        Me.Label31.TabIndex = 20
        Me.Label31.Text = "----"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(280, 33)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 21
        Me.Label35.Text = "MAX"
        '
        'Label34
        '
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(314, 30)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(54, 20)
        Me.Label34.TabIndex = 22
        Me.Label34.Text = "----"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(188, 64)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 23
        Me.Label32.Text = "Actual Pos"
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label33.Location = New System.Drawing.Point(252, 56)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(116, 30)
        Me.Label33.TabIndex = 24
        Me.Label33.Text = "----"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(188, 94)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 25
        Me.Label29.Text = "Set Pos"
        '
        'Label37
        '
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(252, 90)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(116, 22)
        Me.Label37.TabIndex = 26
        Me.Label37.Text = "----"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(188, 118)
        Me.TextBox16.MaxLength = 10
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(58, 20)
        Me.TextBox16.TabIndex = 27
        Me.TextBox16.Text = "0"
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(252, 117)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(116, 24)
        Me.Button25.TabIndex = 28
        Me.Button25.Text = "Set"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(188, 146)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(42, 24)
        Me.Button24.TabIndex = 29
        Me.Button24.Text = "+100"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(234, 146)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(42, 24)
        Me.Button23.TabIndex = 30
        Me.Button23.Text = "+500"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(280, 146)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(42, 24)
        Me.Button22.TabIndex = 31
        Me.Button22.Text = "-100"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(326, 146)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(42, 24)
        Me.Button21.TabIndex = 32
        Me.Button21.Text = "-500"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton7
        '
        Me.IxrarixDeadmanButton7.Location = New System.Drawing.Point(188, 176)
        Me.IxrarixDeadmanButton7.Name = "IxrarixDeadmanButton7"
        Me.IxrarixDeadmanButton7.Size = New System.Drawing.Size(88, 50)
        Me.IxrarixDeadmanButton7.TabIndex = 33
        Me.IxrarixDeadmanButton7.Text = "<< to MIN" & ChrW(13) & ChrW(10) & "rear"
        Me.IxrarixDeadmanButton7.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton6
        '
        Me.IxrarixDeadmanButton6.Location = New System.Drawing.Point(280, 176)
        Me.IxrarixDeadmanButton6.Name = "IxrarixDeadmanButton6"
        Me.IxrarixDeadmanButton6.Size = New System.Drawing.Size(88, 50)
        Me.IxrarixDeadmanButton6.TabIndex = 34
        Me.IxrarixDeadmanButton6.Text = "to MAX >>" & ChrW(13) & ChrW(10) & "rear"
        Me.IxrarixDeadmanButton6.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel21, Me.ToolStripStatusLabel22, Me.ToolStripStatusLabel23, Me.ToolStripStatusLabel24, Me.ToolStripStatusLabel25, Me.ToolStripStatusLabel26, Me.ToolStripStatusLabel8})
        Me.StatusStrip1.Location = New System.Drawing.Point(188, 232)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(180, 32)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 35
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel21
        '
        Me.ToolStripStatusLabel21.AutoSize = False
        Me.ToolStripStatusLabel21.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel21.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel21.Name = "ToolStripStatusLabel21"
        Me.ToolStripStatusLabel21.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel21.Text = "ToolStripStatusLabel21"
        Me.ToolStripStatusLabel21.ToolTipText = "DestinationReached"
        '
        'ToolStripStatusLabel22
        '
        Me.ToolStripStatusLabel22.AutoSize = False
        Me.ToolStripStatusLabel22.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel22.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel22.Name = "ToolStripStatusLabel22"
        Me.ToolStripStatusLabel22.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel22.Text = "ToolStripStatusLabel22"
        Me.ToolStripStatusLabel22.ToolTipText = "IsMoving"
        '
        'ToolStripStatusLabel23
        '
        Me.ToolStripStatusLabel23.AutoSize = False
        Me.ToolStripStatusLabel23.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel23.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel23.Name = "ToolStripStatusLabel23"
        Me.ToolStripStatusLabel23.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel23.Text = "ToolStripStatusLabel23"
        Me.ToolStripStatusLabel23.ToolTipText = "StopLimit"
        '
        'ToolStripStatusLabel24
        '
        Me.ToolStripStatusLabel24.AutoSize = False
        Me.ToolStripStatusLabel24.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel24.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel24.Name = "ToolStripStatusLabel24"
        Me.ToolStripStatusLabel24.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel24.Text = "ToolStripStatusLabel24"
        Me.ToolStripStatusLabel24.ToolTipText = "StopJam"
        '
        'ToolStripStatusLabel25
        '
        Me.ToolStripStatusLabel25.AutoSize = False
        Me.ToolStripStatusLabel25.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel25.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel25.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel25.Name = "ToolStripStatusLabel25"
        Me.ToolStripStatusLabel25.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel25.Text = "ToolStripStatusLabel25"
        Me.ToolStripStatusLabel25.ToolTipText = "StopCollision"
        '
        'ToolStripStatusLabel26
        '
        Me.ToolStripStatusLabel26.AutoSize = False
        Me.ToolStripStatusLabel26.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel26.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel26.Name = "ToolStripStatusLabel26"
        Me.ToolStripStatusLabel26.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripStatusLabel26.Text = "ToolStripStatusLabel26"
        Me.ToolStripStatusLabel26.ToolTipText = "Deadman missing"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(0, 27)
        Me.ToolStripStatusLabel8.Spring = True
        Me.ToolStripStatusLabel8.Text = ""
        '
        'IxrarixDeadmanButton5
        '
        Me.IxrarixDeadmanButton5.Location = New System.Drawing.Point(2, 272)
        Me.IxrarixDeadmanButton5.Name = "IxrarixDeadmanButton5"
        Me.IxrarixDeadmanButton5.Size = New System.Drawing.Size(120, 54)
        Me.IxrarixDeadmanButton5.TabIndex = 36
        Me.IxrarixDeadmanButton5.Text = "<< both to MIN"
        Me.IxrarixDeadmanButton5.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton1
        '
        Me.IxrarixDeadmanButton1.Location = New System.Drawing.Point(125, 272)
        Me.IxrarixDeadmanButton1.Name = "IxrarixDeadmanButton1"
        Me.IxrarixDeadmanButton1.Size = New System.Drawing.Size(120, 54)
        Me.IxrarixDeadmanButton1.TabIndex = 37
        Me.IxrarixDeadmanButton1.Text = "both to target"
        Me.IxrarixDeadmanButton1.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton4
        '
        Me.IxrarixDeadmanButton4.Location = New System.Drawing.Point(248, 272)
        Me.IxrarixDeadmanButton4.Name = "IxrarixDeadmanButton4"
        Me.IxrarixDeadmanButton4.Size = New System.Drawing.Size(120, 54)
        Me.IxrarixDeadmanButton4.TabIndex = 38
        Me.IxrarixDeadmanButton4.Text = "both to MAX >>"
        Me.IxrarixDeadmanButton4.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.Color.Khaki
        Me.Button26.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button26.ForeColor = System.Drawing.Color.Red
        Me.Button26.Location = New System.Drawing.Point(2, 334)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(366, 44)
        Me.Button26.TabIndex = 39
        Me.Button26.Text = "STOP"
        Me.Button26.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "nonegray.ico")
        Me.ImageList2.Images.SetKeyName(1, "Reached.ico")
        Me.ImageList2.Images.SetKeyName(2, "NotReached.ico")
        Me.ImageList2.Images.SetKeyName(3, "IsMoving.ico")
        Me.ImageList2.Images.SetKeyName(4, "IsNotMoving.ico")
        Me.ImageList2.Images.SetKeyName(5, "StopLimit.ico")
        Me.ImageList2.Images.SetKeyName(6, "StopLimitGray.ico")
        Me.ImageList2.Images.SetKeyName(7, "Jam32.ico")
        Me.ImageList2.Images.SetKeyName(8, "Jam.ico")
        Me.ImageList2.Images.SetKeyName(9, "warning.ico")
        Me.ImageList2.Images.SetKeyName(10, "WarningGray.ico")
        Me.ImageList2.Images.SetKeyName(11, "DeadmanMissing.ico")
        Me.ImageList2.Images.SetKeyName(12, "DeadmanGray.ico")
        '
        'Ixrarix6103D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Ixrarix6103D"
        Me.Size = New System.Drawing.Size(934, 496)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatusStrip3.ResumeLayout(False)
        Me.StatusStrip3.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents IxrarixDeadmanButton7 As Ixrarix.IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton6 As Ixrarix.IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton5 As Ixrarix.IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton4 As Ixrarix.IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton3 As Ixrarix.IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton2 As Ixrarix.IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton1 As Ixrarix.IxrarixDeadmanButton
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel21 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel22 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel23 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel24 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel25 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel26 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip3 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList

End Class
