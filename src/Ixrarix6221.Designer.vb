<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ixrarix6221
    Inherits Ixrarix.RenmeRixlerBase

    'UserControl-Anwender überschreibt die Dispose-Methode, um die Komponentenliste zu bereinigen.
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
        CheckBox31 = New CheckBox()
        GroupBox5 = New GroupBox()
        CheckBox41 = New CheckBox()
        CheckBox40 = New CheckBox()
        CheckBox39 = New CheckBox()
        CheckBox38 = New CheckBox()
        CheckBox37 = New CheckBox()
        CheckBox36 = New CheckBox()
        CheckBox35 = New CheckBox()
        CheckBox34 = New CheckBox()
        CheckBox33 = New CheckBox()
        CheckBox32 = New CheckBox()
        CheckBox30 = New CheckBox()
        Button12 = New Button()
        GroupBox6 = New GroupBox()
        CheckBox8 = New CheckBox()
        CheckBox59 = New CheckBox()
        CheckBox58 = New CheckBox()
        CheckBox4 = New CheckBox()
        IxrarixCraneAxis1 = New IxrarixCraneAxis()
        IxrarixCraneAxis2 = New IxrarixCraneAxis()
        IxrarixCraneAxis3 = New IxrarixCraneAxis()
        CheckBox6 = New CheckBox()
        CheckBox2 = New CheckBox()
        IxrarixDeadmanButton1 = New IxrarixDeadmanButton()
        Button4 = New Button()
        Label1 = New Label()
        BtnCraneHorn = New IxrarixDeadmanButton()
        CheckBox3 = New CheckBox()
        CheckBox9 = New CheckBox()
        GroupBox5.SuspendLayout()
        GroupBox6.SuspendLayout()
        SuspendLayout()
        ' 
        ' CheckBox31
        ' 
        CheckBox31.AutoSize = True
        CheckBox31.Enabled = False
        CheckBox31.Location = New Point(16, 67)
        CheckBox31.Name = "CheckBox31"
        CheckBox31.Size = New Size(106, 20)
        CheckBox31.TabIndex = 9
        CheckBox31.Text = "Anwahl Pos 2"
        CheckBox31.UseVisualStyleBackColor = True
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(CheckBox41)
        GroupBox5.Controls.Add(CheckBox40)
        GroupBox5.Controls.Add(CheckBox39)
        GroupBox5.Controls.Add(CheckBox38)
        GroupBox5.Controls.Add(CheckBox37)
        GroupBox5.Controls.Add(CheckBox36)
        GroupBox5.Controls.Add(CheckBox35)
        GroupBox5.Controls.Add(CheckBox34)
        GroupBox5.Controls.Add(CheckBox33)
        GroupBox5.Controls.Add(CheckBox32)
        GroupBox5.Controls.Add(CheckBox30)
        GroupBox5.Controls.Add(CheckBox31)
        GroupBox5.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox5.Location = New Point(432, 12)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New Size(152, 381)
        GroupBox5.TabIndex = 10
        GroupBox5.TabStop = False
        GroupBox5.Text = "Device Input Bits"
        ' 
        ' CheckBox41
        ' 
        CheckBox41.AutoSize = True
        CheckBox41.Enabled = False
        CheckBox41.Location = New Point(16, 327)
        CheckBox41.Name = "CheckBox41"
        CheckBox41.Size = New Size(71, 20)
        CheckBox41.TabIndex = 9
        CheckBox41.Text = "DrvEna"
        CheckBox41.UseVisualStyleBackColor = True
        ' 
        ' CheckBox40
        ' 
        CheckBox40.AutoSize = True
        CheckBox40.Enabled = False
        CheckBox40.Location = New Point(16, 301)
        CheckBox40.Name = "CheckBox40"
        CheckBox40.Size = New Size(124, 20)
        CheckBox40.TabIndex = 9
        CheckBox40.Text = "Licht einschalten"
        CheckBox40.UseVisualStyleBackColor = True
        ' 
        ' CheckBox39
        ' 
        CheckBox39.AutoSize = True
        CheckBox39.Enabled = False
        CheckBox39.Location = New Point(16, 275)
        CheckBox39.Name = "CheckBox39"
        CheckBox39.Size = New Size(109, 20)
        CheckBox39.TabIndex = 9
        CheckBox39.Text = "Segel senken"
        CheckBox39.UseVisualStyleBackColor = True
        ' 
        ' CheckBox38
        ' 
        CheckBox38.AutoSize = True
        CheckBox38.Enabled = False
        CheckBox38.Location = New Point(16, 249)
        CheckBox38.Name = "CheckBox38"
        CheckBox38.Size = New Size(103, 20)
        CheckBox38.TabIndex = 9
        CheckBox38.Text = "Segel heben"
        CheckBox38.UseVisualStyleBackColor = True
        ' 
        ' CheckBox37
        ' 
        CheckBox37.AutoSize = True
        CheckBox37.Enabled = False
        CheckBox37.Location = New Point(16, 223)
        CheckBox37.Name = "CheckBox37"
        CheckBox37.Size = New Size(136, 20)
        CheckBox37.TabIndex = 9
        CheckBox37.Text = "Anwahl Hub rechts"
        CheckBox37.UseVisualStyleBackColor = True
        ' 
        ' CheckBox36
        ' 
        CheckBox36.AutoSize = True
        CheckBox36.Enabled = False
        CheckBox36.Location = New Point(16, 197)
        CheckBox36.Name = "CheckBox36"
        CheckBox36.Size = New Size(127, 20)
        CheckBox36.TabIndex = 9
        CheckBox36.Text = "Anwahl Hub links"
        CheckBox36.UseVisualStyleBackColor = True
        ' 
        ' CheckBox35
        ' 
        CheckBox35.AutoSize = True
        CheckBox35.Enabled = False
        CheckBox35.Location = New Point(16, 171)
        CheckBox35.Name = "CheckBox35"
        CheckBox35.Size = New Size(105, 20)
        CheckBox35.TabIndex = 9
        CheckBox35.Text = "Pos anfahren"
        CheckBox35.UseVisualStyleBackColor = True
        ' 
        ' CheckBox34
        ' 
        CheckBox34.AutoSize = True
        CheckBox34.Enabled = False
        CheckBox34.Location = New Point(16, 145)
        CheckBox34.Name = "CheckBox34"
        CheckBox34.Size = New Size(112, 20)
        CheckBox34.TabIndex = 9
        CheckBox34.Text = "Pos speichern"
        CheckBox34.UseVisualStyleBackColor = True
        ' 
        ' CheckBox33
        ' 
        CheckBox33.AutoSize = True
        CheckBox33.Enabled = False
        CheckBox33.Location = New Point(16, 119)
        CheckBox33.Name = "CheckBox33"
        CheckBox33.Size = New Size(106, 20)
        CheckBox33.TabIndex = 9
        CheckBox33.Text = "Anwahl Pos 4"
        CheckBox33.UseVisualStyleBackColor = True
        ' 
        ' CheckBox32
        ' 
        CheckBox32.AutoSize = True
        CheckBox32.Enabled = False
        CheckBox32.Location = New Point(16, 93)
        CheckBox32.Name = "CheckBox32"
        CheckBox32.Size = New Size(106, 20)
        CheckBox32.TabIndex = 9
        CheckBox32.Text = "Anwahl Pos 3"
        CheckBox32.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30
        ' 
        CheckBox30.AutoSize = True
        CheckBox30.Enabled = False
        CheckBox30.Location = New Point(16, 41)
        CheckBox30.Name = "CheckBox30"
        CheckBox30.Size = New Size(106, 20)
        CheckBox30.TabIndex = 9
        CheckBox30.Text = "Anwahl Pos 1"
        CheckBox30.UseVisualStyleBackColor = True
        ' 
        ' Button12
        ' 
        Button12.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button12.Location = New Point(611, 339)
        Button12.Name = "Button12"
        Button12.Size = New Size(123, 36)
        Button12.TabIndex = 10
        Button12.Text = "Get/Set Bits"
        Button12.UseVisualStyleBackColor = True
        ' 
        ' GroupBox6
        ' 
        GroupBox6.Controls.Add(CheckBox8)
        GroupBox6.Controls.Add(CheckBox59)
        GroupBox6.Controls.Add(CheckBox58)
        GroupBox6.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox6.Location = New Point(590, 12)
        GroupBox6.Name = "GroupBox6"
        GroupBox6.Size = New Size(144, 321)
        GroupBox6.TabIndex = 11
        GroupBox6.TabStop = False
        GroupBox6.Text = "Device Output Bits"
        ' 
        ' CheckBox8
        ' 
        CheckBox8.AutoSize = True
        CheckBox8.Location = New Point(15, 93)
        CheckBox8.Name = "CheckBox8"
        CheckBox8.Size = New Size(101, 20)
        CheckBox8.TabIndex = 9
        CheckBox8.Text = "Schnellgang"
        CheckBox8.UseVisualStyleBackColor = True
        ' 
        ' CheckBox59
        ' 
        CheckBox59.AutoSize = True
        CheckBox59.Location = New Point(15, 67)
        CheckBox59.Name = "CheckBox59"
        CheckBox59.Size = New Size(124, 20)
        CheckBox59.TabIndex = 9
        CheckBox59.Text = "Segel sind oben"
        CheckBox59.UseVisualStyleBackColor = True
        ' 
        ' CheckBox58
        ' 
        CheckBox58.AutoSize = True
        CheckBox58.Location = New Point(15, 41)
        CheckBox58.Name = "CheckBox58"
        CheckBox58.Size = New Size(59, 20)
        CheckBox58.TabIndex = 9
        CheckBox58.Text = "Hupe"
        CheckBox58.UseVisualStyleBackColor = True
        ' 
        ' CheckBox4
        ' 
        CheckBox4.AutoSize = True
        CheckBox4.Location = New Point(304, 368)
        CheckBox4.Name = "CheckBox4"
        CheckBox4.Size = New Size(114, 17)
        CheckBox4.TabIndex = 12
        CheckBox4.Text = "ErrNoProcessData"
        CheckBox4.UseVisualStyleBackColor = True
        ' 
        ' IxrarixCraneAxis1
        ' 
        IxrarixCraneAxis1.Location = New Point(4, 11)
        IxrarixCraneAxis1.Margin = New Padding(4)
        IxrarixCraneAxis1.Name = "IxrarixCraneAxis1"
        IxrarixCraneAxis1.Size = New Size(130, 382)
        IxrarixCraneAxis1.TabIndex = 14
        ' 
        ' IxrarixCraneAxis2
        ' 
        IxrarixCraneAxis2.Location = New Point(142, 11)
        IxrarixCraneAxis2.Margin = New Padding(4)
        IxrarixCraneAxis2.Name = "IxrarixCraneAxis2"
        IxrarixCraneAxis2.Size = New Size(130, 382)
        IxrarixCraneAxis2.TabIndex = 15
        ' 
        ' IxrarixCraneAxis3
        ' 
        IxrarixCraneAxis3.Location = New Point(280, 11)
        IxrarixCraneAxis3.Margin = New Padding(4)
        IxrarixCraneAxis3.Name = "IxrarixCraneAxis3"
        IxrarixCraneAxis3.Size = New Size(130, 382)
        IxrarixCraneAxis3.TabIndex = 16
        ' 
        ' CheckBox6
        ' 
        CheckBox6.AutoSize = True
        CheckBox6.Enabled = False
        CheckBox6.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox6.Location = New Point(7, 421)
        CheckBox6.Name = "CheckBox6"
        CheckBox6.Size = New Size(78, 20)
        CheckBox6.TabIndex = 33
        CheckBox6.Text = "OvrTime"
        CheckBox6.UseVisualStyleBackColor = True
        ' 
        ' CheckBox2
        ' 
        CheckBox2.AutoSize = True
        CheckBox2.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox2.Location = New Point(435, 409)
        CheckBox2.Name = "CheckBox2"
        CheckBox2.Size = New Size(52, 21)
        CheckBox2.TabIndex = 32
        CheckBox2.Text = "ALL"
        CheckBox2.UseVisualStyleBackColor = True
        ' 
        ' IxrarixDeadmanButton1
        ' 
        IxrarixDeadmanButton1.Enabled = False
        IxrarixDeadmanButton1.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        IxrarixDeadmanButton1.Location = New Point(486, 403)
        IxrarixDeadmanButton1.Name = "IxrarixDeadmanButton1"
        IxrarixDeadmanButton1.Size = New Size(98, 30)
        IxrarixDeadmanButton1.TabIndex = 31
        IxrarixDeadmanButton1.Text = "MOVE ALL"
        IxrarixDeadmanButton1.UseVisualStyleBackColor = True
        ' 
        ' Button4
        ' 
        Button4.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button4.Location = New Point(611, 392)
        Button4.Margin = New Padding(4)
        Button4.Name = "Button4"
        Button4.Size = New Size(123, 41)
        Button4.TabIndex = 30
        Button4.Text = "Clear Status"
        Button4.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label1.Location = New Point(290, 402)
        Label1.Name = "Label1"
        Label1.Size = New Size(22, 22)
        Label1.TabIndex = 29
        ' 
        ' BtnCraneHorn
        ' 
        BtnCraneHorn.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        BtnCraneHorn.Location = New Point(320, 400)
        BtnCraneHorn.Name = "BtnCraneHorn"
        BtnCraneHorn.Size = New Size(90, 30)
        BtnCraneHorn.TabIndex = 28
        BtnCraneHorn.Text = "Hupe"
        BtnCraneHorn.UseVisualStyleBackColor = True
        ' 
        ' CheckBox3
        ' 
        CheckBox3.AutoSize = True
        CheckBox3.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox3.Location = New Point(163, 400)
        CheckBox3.Name = "CheckBox3"
        CheckBox3.Size = New Size(121, 20)
        CheckBox3.TabIndex = 27
        CheckBox3.Text = "Periodic update"
        CheckBox3.UseVisualStyleBackColor = True
        ' 
        ' CheckBox9
        ' 
        CheckBox9.AutoSize = True
        CheckBox9.Enabled = False
        CheckBox9.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox9.Location = New Point(7, 400)
        CheckBox9.Name = "CheckBox9"
        CheckBox9.Size = New Size(140, 20)
        CheckBox9.TabIndex = 26
        CheckBox9.Text = "ErrNoProcessData"
        CheckBox9.UseVisualStyleBackColor = True
        ' 
        ' c
        ' 
        Controls.Add(CheckBox6)
        Controls.Add(CheckBox2)
        Controls.Add(IxrarixDeadmanButton1)
        Controls.Add(Button4)
        Controls.Add(Label1)
        Controls.Add(BtnCraneHorn)
        Controls.Add(CheckBox3)
        Controls.Add(CheckBox9)
        Controls.Add(IxrarixCraneAxis3)
        Controls.Add(IxrarixCraneAxis2)
        Controls.Add(IxrarixCraneAxis1)
        Controls.Add(CheckBox4)
        Controls.Add(GroupBox6)
        Controls.Add(GroupBox5)
        Controls.Add(Button12)
        Name = "Ixrarix6221"
        Size = New Size(746, 444)
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        GroupBox6.ResumeLayout(False)
        GroupBox6.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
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
    Friend WithEvents CheckBox59 As CheckBox
    Friend WithEvents CheckBox58 As CheckBox
    Friend WithEvents Ixrarix6221 As Ixrarix6221
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents IxrarixCraneAxis1 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis2 As IxrarixCraneAxis
    Friend WithEvents IxrarixCraneAxis3 As IxrarixCraneAxis
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents IxrarixDeadmanButton1 As IxrarixDeadmanButton
    Friend WithEvents Button4 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnCraneHorn As IxrarixDeadmanButton
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox9 As CheckBox
End Class
