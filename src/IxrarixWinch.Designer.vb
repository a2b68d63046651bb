<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IxrarixWinch
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IxrarixWinch))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BoolIndicator6 = New Ixrarix.BoolIndicator()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.BoolIndicator8 = New Ixrarix.BoolIndicator()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.BoolIndicator7 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator5 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator4 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator3 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator2 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator1 = New Ixrarix.BoolIndicator()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.IxrarixDeadmanButton2 = New Ixrarix.IxrarixDeadmanButton()
        Me.IxrarixDeadmanButton1 = New Ixrarix.IxrarixDeadmanButton()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.IxrarixDeadmanButton3 = New Ixrarix.IxrarixDeadmanButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.BoolIndicator6)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator8)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator7)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator5)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator4)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator3)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator2)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator1)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 53)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(169, 316)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Drive Status"
        '
        'BoolIndicator6
        '
        Me.BoolIndicator6.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator6.IndicatorState = False
        Me.BoolIndicator6.IndicatorText = "Stopped on error"
        Me.BoolIndicator6.Location = New System.Drawing.Point(10, 207)
        Me.BoolIndicator6.Margin = New System.Windows.Forms.Padding(16, 2, 16, 2)
        Me.BoolIndicator6.Name = "BoolIndicator6"
        Me.BoolIndicator6.Size = New System.Drawing.Size(140, 17)
        Me.BoolIndicator6.TabIndex = 95
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(83, 250)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 22)
        Me.Label9.TabIndex = 94
        Me.Label9.Text = "-"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 251)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 16)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "Error code"
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(121, 279)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 22)
        Me.Label14.TabIndex = 87
        Me.Label14.Text = "---"
        '
        'BoolIndicator8
        '
        Me.BoolIndicator8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator8.IndicatorColor = System.Drawing.Color.GreenYellow
        Me.BoolIndicator8.IndicatorState = False
        Me.BoolIndicator8.IndicatorText = ""
        Me.BoolIndicator8.Location = New System.Drawing.Point(145, 20)
        Me.BoolIndicator8.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.BoolIndicator8.Name = "BoolIndicator8"
        Me.BoolIndicator8.Size = New System.Drawing.Size(22, 20)
        Me.BoolIndicator8.TabIndex = 92
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(7, 282)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(106, 16)
        Me.Label21.TabIndex = 88
        Me.Label21.Text = "Actual frequency"
        '
        'BoolIndicator7
        '
        Me.BoolIndicator7.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator7.IndicatorState = False
        Me.BoolIndicator7.IndicatorText = "Y DIR Output (1=up)"
        Me.BoolIndicator7.Location = New System.Drawing.Point(10, 183)
        Me.BoolIndicator7.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.BoolIndicator7.Name = "BoolIndicator7"
        Me.BoolIndicator7.Size = New System.Drawing.Size(145, 17)
        Me.BoolIndicator7.TabIndex = 18
        '
        'BoolIndicator5
        '
        Me.BoolIndicator5.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator5.IndicatorState = False
        Me.BoolIndicator5.IndicatorText = "HDI Run Preview"
        Me.BoolIndicator5.Location = New System.Drawing.Point(10, 160)
        Me.BoolIndicator5.Margin = New System.Windows.Forms.Padding(9, 2, 9, 2)
        Me.BoolIndicator5.Name = "BoolIndicator5"
        Me.BoolIndicator5.Size = New System.Drawing.Size(134, 17)
        Me.BoolIndicator5.TabIndex = 17
        '
        'BoolIndicator4
        '
        Me.BoolIndicator4.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator4.IndicatorState = False
        Me.BoolIndicator4.IndicatorText = "S4 DrvEna Signal"
        Me.BoolIndicator4.Location = New System.Drawing.Point(10, 137)
        Me.BoolIndicator4.Margin = New System.Windows.Forms.Padding(9, 2, 9, 2)
        Me.BoolIndicator4.Name = "BoolIndicator4"
        Me.BoolIndicator4.Size = New System.Drawing.Size(134, 17)
        Me.BoolIndicator4.TabIndex = 16
        '
        'BoolIndicator3
        '
        Me.BoolIndicator3.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator3.IndicatorState = False
        Me.BoolIndicator3.IndicatorText = "S3 Direction (1=up)"
        Me.BoolIndicator3.Location = New System.Drawing.Point(10, 115)
        Me.BoolIndicator3.Margin = New System.Windows.Forms.Padding(9, 2, 9, 2)
        Me.BoolIndicator3.Name = "BoolIndicator3"
        Me.BoolIndicator3.Size = New System.Drawing.Size(145, 17)
        Me.BoolIndicator3.TabIndex = 15
        '
        'BoolIndicator2
        '
        Me.BoolIndicator2.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator2.IndicatorState = False
        Me.BoolIndicator2.IndicatorText = "S2 Run Signal"
        Me.BoolIndicator2.Location = New System.Drawing.Point(10, 91)
        Me.BoolIndicator2.Margin = New System.Windows.Forms.Padding(9, 2, 9, 2)
        Me.BoolIndicator2.Name = "BoolIndicator2"
        Me.BoolIndicator2.Size = New System.Drawing.Size(120, 17)
        Me.BoolIndicator2.TabIndex = 14
        '
        'BoolIndicator1
        '
        Me.BoolIndicator1.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator1.IndicatorState = False
        Me.BoolIndicator1.IndicatorText = "S1 Limit Switch"
        Me.BoolIndicator1.Location = New System.Drawing.Point(10, 70)
        Me.BoolIndicator1.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator1.Name = "BoolIndicator1"
        Me.BoolIndicator1.Size = New System.Drawing.Size(120, 17)
        Me.BoolIndicator1.TabIndex = 13
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(6, 22)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(117, 39)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Read"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(3, 375)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(169, 33)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Clear Errors"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.SystemColors.Control
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Firebrick
        Me.Button7.Location = New System.Drawing.Point(355, 295)
        Me.Button7.Margin = New System.Windows.Forms.Padding(2)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(146, 48)
        Me.Button7.TabIndex = 11
        Me.Button7.Text = "ESC Limit Switch"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.IxrarixDeadmanButton2)
        Me.GroupBox1.Controls.Add(Me.IxrarixDeadmanButton1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(354, 74)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(149, 121)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Modbus Drive-CMD"
        '
        'IxrarixDeadmanButton2
        '
        Me.IxrarixDeadmanButton2.Image = CType(resources.GetObject("IxrarixDeadmanButton2.Image"), System.Drawing.Image)
        Me.IxrarixDeadmanButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IxrarixDeadmanButton2.Location = New System.Drawing.Point(13, 82)
        Me.IxrarixDeadmanButton2.Name = "IxrarixDeadmanButton2"
        Me.IxrarixDeadmanButton2.Size = New System.Drawing.Size(119, 36)
        Me.IxrarixDeadmanButton2.TabIndex = 3
        Me.IxrarixDeadmanButton2.Text = "  DOWN"
        Me.IxrarixDeadmanButton2.UseVisualStyleBackColor = True
        '
        'IxrarixDeadmanButton1
        '
        Me.IxrarixDeadmanButton1.Image = CType(resources.GetObject("IxrarixDeadmanButton1.Image"), System.Drawing.Image)
        Me.IxrarixDeadmanButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IxrarixDeadmanButton1.Location = New System.Drawing.Point(13, 30)
        Me.IxrarixDeadmanButton1.Name = "IxrarixDeadmanButton1"
        Me.IxrarixDeadmanButton1.Size = New System.Drawing.Size(119, 36)
        Me.IxrarixDeadmanButton1.TabIndex = 2
        Me.IxrarixDeadmanButton1.Text = "UP"
        Me.IxrarixDeadmanButton1.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Khaki
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Red
        Me.Button6.Location = New System.Drawing.Point(354, 347)
        Me.Button6.Margin = New System.Windows.Forms.Padding(2)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(146, 83)
        Me.Button6.TabIndex = 2
        Me.Button6.Text = "S T O P"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Actual Pos mm"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Pot raw mV"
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
        Me.ImageList1.Images.SetKeyName(7, "Jam32.ico")
        Me.ImageList1.Images.SetKeyName(8, "Jam.ico")
        Me.ImageList1.Images.SetKeyName(9, "warning.ico")
        Me.ImageList1.Images.SetKeyName(10, "WarningGray.ico")
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DimGray
        Me.Label22.Location = New System.Drawing.Point(286, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(214, 22)
        Me.Label22.TabIndex = 71
        Me.Label22.Text = "- - -"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Slave Adr"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(196, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 16)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Inverter Serial"
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(75, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 22)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "- - -"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 16)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "SCL"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 16)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "OFS"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(178, 53)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(170, 142)
        Me.GroupBox3.TabIndex = 76
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Calibration"
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Location = New System.Drawing.Point(99, 110)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(55, 22)
        Me.Label24.TabIndex = 77
        Me.Label24.Text = "-"
        '
        'Label20
        '
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Location = New System.Drawing.Point(99, 88)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(55, 22)
        Me.Label20.TabIndex = 77
        Me.Label20.Text = "-"
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Location = New System.Drawing.Point(99, 66)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(55, 22)
        Me.Label19.TabIndex = 77
        Me.Label19.Text = "-"
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Location = New System.Drawing.Point(99, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 22)
        Me.Label18.TabIndex = 77
        Me.Label18.Text = "-"
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(99, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 22)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "-"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(6, 67)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 16)
        Me.Label26.TabIndex = 73
        Me.Label26.Text = "MinPos"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(6, 111)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 16)
        Me.Label27.TabIndex = 73
        Me.Label27.Text = "Tolerance"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(6, 89)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(56, 16)
        Me.Label25.TabIndex = 73
        Me.Label25.Text = "MaxPos"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(178, 201)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(170, 97)
        Me.GroupBox4.TabIndex = 77
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Position Measurement"
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(109, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 22)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "-"
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(109, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 22)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "-"
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'TextBox8
        '
        Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(111, 128)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(55, 22)
        Me.TextBox8.TabIndex = 81
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 16)
        Me.Label10.TabIndex = 79
        Me.Label10.Text = "Analog Out mV"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 99)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 16)
        Me.Label11.TabIndex = 79
        Me.Label11.Text = "Set Pos mm"
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(6, 127)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(93, 23)
        Me.Button8.TabIndex = 83
        Me.Button8.Text = "SetPos mm"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(112, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 22)
        Me.Label12.TabIndex = 84
        Me.Label12.Text = "---"
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(112, 98)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 22)
        Me.Label13.TabIndex = 85
        Me.Label13.Text = "---"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Gold
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(354, 42)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(146, 22)
        Me.Label23.TabIndex = 90
        Me.Label23.Text = "SETUP WARNING"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.IxrarixDeadmanButton3)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(355, 210)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(146, 80)
        Me.GroupBox5.TabIndex = 91
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "2-Wire Mode"
        '
        'IxrarixDeadmanButton3
        '
        Me.IxrarixDeadmanButton3.Image = CType(resources.GetObject("IxrarixDeadmanButton3.Image"), System.Drawing.Image)
        Me.IxrarixDeadmanButton3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IxrarixDeadmanButton3.Location = New System.Drawing.Point(12, 26)
        Me.IxrarixDeadmanButton3.Name = "IxrarixDeadmanButton3"
        Me.IxrarixDeadmanButton3.Size = New System.Drawing.Size(128, 43)
        Me.IxrarixDeadmanButton3.TabIndex = 1
        Me.IxrarixDeadmanButton3.Text = "     To Setpos"
        Me.IxrarixDeadmanButton3.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.TextBox8)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.Button8)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(178, 304)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(170, 162)
        Me.GroupBox6.TabIndex = 93
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Position Setpoint"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(6, 51)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(89, 16)
        Me.Label29.TabIndex = 79
        Me.Label29.Text = "Scaled to mm"
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(112, 50)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(54, 22)
        Me.Label28.TabIndex = 84
        Me.Label28.Text = "---"
        '
        'IxrarixWinch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "IxrarixWinch"
        Me.Size = New System.Drawing.Size(515, 477)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button4 As Button

    Friend WithEvents Button2 As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Label22 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BoolIndicator1 As BoolIndicator
    Friend WithEvents BoolIndicator5 As BoolIndicator
    Friend WithEvents BoolIndicator4 As BoolIndicator
    Friend WithEvents BoolIndicator3 As BoolIndicator
    Friend WithEvents BoolIndicator2 As BoolIndicator
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Button8 As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents BoolIndicator7 As BoolIndicator
    Friend WithEvents Label18 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents BoolIndicator8 As BoolIndicator
    Friend WithEvents Label24 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents IxrarixDeadmanButton1 As IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton2 As IxrarixDeadmanButton
    Friend WithEvents IxrarixDeadmanButton3 As IxrarixDeadmanButton
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents BoolIndicator6 As BoolIndicator
End Class
