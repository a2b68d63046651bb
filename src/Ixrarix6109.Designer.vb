<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ixrarix6109
    Inherits Ixrarix.RenmeRixlerBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BoolIndicator1 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator2 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator3 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator4 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator5 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator6 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator7 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator8 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator9 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator10 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator11 = New Ixrarix.BoolIndicator()
        Me.BoolIndicator12 = New Ixrarix.BoolIndicator()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(11, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 37)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Get Status"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(11, 98)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(105, 37)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Set positions"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(9, 262)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "RUN"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(90, 262)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "STOP"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(9, 262)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "RUN"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(94, 262)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "STOP"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(11, 55)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(105, 37)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "Clear errors"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(9, 119)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 22)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = "0"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(9, 119)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 22)
        Me.TextBox2.TabIndex = 8
        Me.TextBox2.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "SetPos"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 22)
        Me.Label2.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "SetPos"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 22)
        Me.Label4.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(53, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tempr"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 20)
        Me.Label6.TabIndex = 14
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Actual Pos"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(9, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 26)
        Me.Label8.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Actual Pos"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(9, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 26)
        Me.Label10.TabIndex = 18
        '
        'BoolIndicator1
        '
        Me.BoolIndicator1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator1.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator1.IndicatorState = False
        Me.BoolIndicator1.IndicatorText = "IsMoving"
        Me.BoolIndicator1.Location = New System.Drawing.Point(10, 152)
        Me.BoolIndicator1.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator1.Name = "BoolIndicator1"
        Me.BoolIndicator1.Size = New System.Drawing.Size(105, 19)
        Me.BoolIndicator1.TabIndex = 19
        '
        'BoolIndicator2
        '
        Me.BoolIndicator2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator2.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator2.IndicatorState = False
        Me.BoolIndicator2.IndicatorText = "OvrCur"
        Me.BoolIndicator2.Location = New System.Drawing.Point(10, 198)
        Me.BoolIndicator2.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator2.Name = "BoolIndicator2"
        Me.BoolIndicator2.Size = New System.Drawing.Size(100, 19)
        Me.BoolIndicator2.TabIndex = 20
        '
        'BoolIndicator3
        '
        Me.BoolIndicator3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator3.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator3.IndicatorState = False
        Me.BoolIndicator3.IndicatorText = "OvrTime"
        Me.BoolIndicator3.Location = New System.Drawing.Point(10, 221)
        Me.BoolIndicator3.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator3.Name = "BoolIndicator3"
        Me.BoolIndicator3.Size = New System.Drawing.Size(90, 19)
        Me.BoolIndicator3.TabIndex = 21
        '
        'BoolIndicator4
        '
        Me.BoolIndicator4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator4.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator4.IndicatorState = False
        Me.BoolIndicator4.IndicatorText = "IsMoving"
        Me.BoolIndicator4.Location = New System.Drawing.Point(9, 151)
        Me.BoolIndicator4.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator4.Name = "BoolIndicator4"
        Me.BoolIndicator4.Size = New System.Drawing.Size(96, 19)
        Me.BoolIndicator4.TabIndex = 22
        '
        'BoolIndicator5
        '
        Me.BoolIndicator5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator5.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator5.IndicatorState = False
        Me.BoolIndicator5.IndicatorText = "OvrCur"
        Me.BoolIndicator5.Location = New System.Drawing.Point(9, 197)
        Me.BoolIndicator5.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator5.Name = "BoolIndicator5"
        Me.BoolIndicator5.Size = New System.Drawing.Size(91, 19)
        Me.BoolIndicator5.TabIndex = 23
        '
        'BoolIndicator6
        '
        Me.BoolIndicator6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator6.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator6.IndicatorState = False
        Me.BoolIndicator6.IndicatorText = "OvrTime"
        Me.BoolIndicator6.Location = New System.Drawing.Point(9, 220)
        Me.BoolIndicator6.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator6.Name = "BoolIndicator6"
        Me.BoolIndicator6.Size = New System.Drawing.Size(102, 19)
        Me.BoolIndicator6.TabIndex = 24
        '
        'BoolIndicator7
        '
        Me.BoolIndicator7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator7.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator7.IndicatorState = False
        Me.BoolIndicator7.IndicatorText = "DrvEna"
        Me.BoolIndicator7.Location = New System.Drawing.Point(11, 207)
        Me.BoolIndicator7.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator7.Name = "BoolIndicator7"
        Me.BoolIndicator7.Size = New System.Drawing.Size(100, 19)
        Me.BoolIndicator7.TabIndex = 25
        '
        'BoolIndicator8
        '
        Me.BoolIndicator8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator8.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator8.IndicatorState = False
        Me.BoolIndicator8.IndicatorText = "OvrTempr"
        Me.BoolIndicator8.Location = New System.Drawing.Point(11, 230)
        Me.BoolIndicator8.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator8.Name = "BoolIndicator8"
        Me.BoolIndicator8.Size = New System.Drawing.Size(109, 19)
        Me.BoolIndicator8.TabIndex = 26
        '
        'BoolIndicator9
        '
        Me.BoolIndicator9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator9.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator9.IndicatorState = False
        Me.BoolIndicator9.IndicatorText = "Switch1"
        Me.BoolIndicator9.Location = New System.Drawing.Point(11, 253)
        Me.BoolIndicator9.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator9.Name = "BoolIndicator9"
        Me.BoolIndicator9.Size = New System.Drawing.Size(100, 19)
        Me.BoolIndicator9.TabIndex = 27
        '
        'BoolIndicator10
        '
        Me.BoolIndicator10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator10.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator10.IndicatorState = False
        Me.BoolIndicator10.IndicatorText = "Switch2"
        Me.BoolIndicator10.Location = New System.Drawing.Point(11, 276)
        Me.BoolIndicator10.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator10.Name = "BoolIndicator10"
        Me.BoolIndicator10.Size = New System.Drawing.Size(100, 19)
        Me.BoolIndicator10.TabIndex = 28
        '
        'BoolIndicator11
        '
        Me.BoolIndicator11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator11.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator11.IndicatorState = False
        Me.BoolIndicator11.IndicatorText = "Reached"
        Me.BoolIndicator11.Location = New System.Drawing.Point(10, 175)
        Me.BoolIndicator11.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator11.Name = "BoolIndicator11"
        Me.BoolIndicator11.Size = New System.Drawing.Size(116, 19)
        Me.BoolIndicator11.TabIndex = 29
        '
        'BoolIndicator12
        '
        Me.BoolIndicator12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoolIndicator12.IndicatorColor = System.Drawing.Color.CornflowerBlue
        Me.BoolIndicator12.IndicatorState = False
        Me.BoolIndicator12.IndicatorText = "Reached"
        Me.BoolIndicator12.Location = New System.Drawing.Point(9, 174)
        Me.BoolIndicator12.Margin = New System.Windows.Forms.Padding(7, 2, 7, 2)
        Me.BoolIndicator12.Name = "BoolIndicator12"
        Me.BoolIndicator12.Size = New System.Drawing.Size(160, 19)
        Me.BoolIndicator12.TabIndex = 30
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.BoolIndicator11)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.BoolIndicator1)
        Me.GroupBox1.Controls.Add(Me.BoolIndicator3)
        Me.GroupBox1.Controls.Add(Me.BoolIndicator2)
        Me.GroupBox1.Location = New System.Drawing.Point(135, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(179, 296)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Axis 1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.BoolIndicator6)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator12)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator4)
        Me.GroupBox2.Controls.Add(Me.BoolIndicator5)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(320, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(185, 296)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Axis 2"
        '
        'Ixrarix6109
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BoolIndicator10)
        Me.Controls.Add(Me.BoolIndicator9)
        Me.Controls.Add(Me.BoolIndicator8)
        Me.Controls.Add(Me.BoolIndicator7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Ixrarix6109"
        Me.Size = New System.Drawing.Size(520, 320)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents BoolIndicator1 As BoolIndicator
    Friend WithEvents BoolIndicator2 As BoolIndicator
    Friend WithEvents BoolIndicator3 As BoolIndicator
    Friend WithEvents BoolIndicator4 As BoolIndicator
    Friend WithEvents BoolIndicator5 As BoolIndicator
    Friend WithEvents BoolIndicator6 As BoolIndicator
    Friend WithEvents BoolIndicator7 As BoolIndicator
    Friend WithEvents BoolIndicator8 As BoolIndicator
    Friend WithEvents BoolIndicator9 As BoolIndicator
    Friend WithEvents BoolIndicator10 As BoolIndicator
    Friend WithEvents BoolIndicator11 As BoolIndicator
    Friend WithEvents BoolIndicator12 As BoolIndicator
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
End Class
