''' <summary>
''' Cable tensioner of the 6117 carriage. It sits on the 6117's connection under its own bus
''' address. Commands: IDFY (firmware at 11-14); TCTL with mode (00 idle, 01 position, 02 force),
''' position set point and force set point as four hex digits each, answered OK; GSTS answers the
''' status word, error word, actual force and actual position as four hex digits each; CLRS.
''' </summary>
Public Class Ixrarix6116

    ''' <summary>
    ''' Each value goes out as two hex digits in TCTL, so Force is sent as "02".
    ''' </summary>
    Public Enum eTensionControlMode
        Idle = 0
        Position = 1
        Force = 2
    End Enum

    Private mComInterface As IxrarixCmdInterface
    Private mLogFeeder As mLogWithSource
    Private mBusAddress As String = ""
    Private mFirmware As String = ""
    Private mAppearance As eAppearance = eAppearance.SetupPanel
    Private mTensionControlMode As eTensionControlMode = eTensionControlMode.Idle
    ''' <summary>
    ''' Sent as four hex digits in two's complement, so a set point of -5 goes out as "FFFB".
    ''' </summary>
    Private mForceSetPoint As Short
    Private mPositionSetPoint As UShort
    Private mHasCommunicationError As Boolean
    ''' <summary>
    ''' Filled from the four hex digits of GSTS, so only the low 16 bits are ever set.
    ''' </summary>
    Private mErrorBits As UInt32
    Private mStatusBits As UInt32
    Private mActualForce As Short
    Private mActualPosition As UShort
    ''' <summary>
    ''' Set by the setters and the device calls; Paint redraws the labels only while it is set, then
    ''' clears it.
    ''' </summary>
    Private MustUpdateGui As Boolean = False

    Public Property Appearance As eAppearance
        Get
            Return mAppearance
        End Get
        Set(value As eAppearance)
            mAppearance = value
            ' Only the group box is hidden; the control itself stays visible.
            Me.GroupBox1.Visible = (value <> eAppearance.Hidden)
        End Set
    End Property

    Public Property ForceSetPoint As Short
        Get
            Return mForceSetPoint
        End Get
        Set(value As Short)
            ' Only stored here; TCTL always sends both set points, whatever the mode.
            mForceSetPoint = value
            MustUpdateGui = True
            Me.Invalidate()
        End Set
    End Property

    Public Property PositionSetPoint As UShort
        Get
            Return mPositionSetPoint
        End Get
        Set(value As UShort)
            mPositionSetPoint = value
            MustUpdateGui = True
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only stores the mode; the next DeviceUpdateStatus sends it.
    ''' </summary>
    Public Property TensionControlMode As eTensionControlMode
        Get
            Return mTensionControlMode
        End Get
        Set(value As eTensionControlMode)
            mTensionControlMode = value
            MustUpdateGui = True
            Me.Invalidate()
        End Set
    End Property

    Public ReadOnly Property HasCommunicationError As Boolean
        Get
            Return mHasCommunicationError
        End Get
    End Property

    Public ReadOnly Property ErrorBits As UInt32
        Get
            Return mErrorBits
        End Get
    End Property

    Public ReadOnly Property StatusBits As UInt32
        Get
            Return mStatusBits
        End Get
    End Property

    Private Sub Log(Level As Integer, Message As String)
        ' With no feeder attached, messages are dropped.
        If mLogFeeder IsNot Nothing Then mLogFeeder(Level, "6116 " & mBusAddress, Message)
    End Sub

    ''' <summary>
    ''' Name is the tensioner's bus address; Com is the connection of its carriage.
    ''' </summary>
    Public Sub Initialize(Name As String, Com As IxrarixCmdInterface, Log As mLogWithSource)
        Dim Answer As String = ""
        Dim Err As String = ""

        ' Clearing the communication flag first lets a repeated Initialize try the unit again.
        mBusAddress = Name
        mComInterface = Com
        mLogFeeder = Log
        mHasCommunicationError = False
        If String.IsNullOrEmpty(mBusAddress) Then
            ' The parameter named Log hides the method, so Me.Log is needed to reach it.
            Me.Log(3, "No cable tensioner address (ConfigData CableTensioner).")
            mHasCommunicationError = True
            Exit Sub
        End If

        mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, Answer, Err)
        ' An answer shorter than 15 characters cannot hold the firmware at 11-14.
        If Err <> "" OrElse Answer.Length < 15 Then
            Me.Log(3, Err & Answer)
            mHasCommunicationError = True
            Exit Sub
        End If
        mFirmware = Answer.Substring(11, 4)
        ' The first status read sends idle mode with the set points already stored.
        Me.DeviceUpdateStatus(False, False, 0)
    End Sub

    Public Sub DeviceClearStatus()
        Dim Answer As String = ""
        Dim Err As String = ""

        ' Without Initialize or a bus address nothing is sent, and the flags stay as they are.
        If mComInterface Is Nothing OrElse String.IsNullOrEmpty(mBusAddress) Then Exit Sub
        mComInterface.RemoteCmd("#" & mBusAddress & "CLRS" & vbLf, Answer, Err)
        If Err <> "" Then
            Me.Log(3, Err)
            mHasCommunicationError = True
        ElseIf Answer = "OK" Then
            mErrorBits = 0
            mHasCommunicationError = False
        Else
            Me.Log(3, Answer)
        End If
        MustUpdateGui = True
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Sends the mode and set points, then reads the status. Not active gives idle; otherwise
    ''' position mode follows Position, force mode holds ForceSetPoint.
    ''' </summary>
    Public Sub DeviceUpdateStatus(Active As Boolean, PositionMode As Boolean, Position As UShort)
        Dim Answer As String = ""
        Dim Err As String = ""
        ' This local mode is not written back to mTensionControlMode, so the displayed mode
        ' follows only the property and SendMode.
        Dim Mode As eTensionControlMode

        If mComInterface Is Nothing OrElse String.IsNullOrEmpty(mBusAddress) Then Exit Sub
        If Not Active Then
            Mode = eTensionControlMode.Idle
        ElseIf PositionMode Then
            Mode = eTensionControlMode.Position
            ' In idle and force mode the previous position set point is kept and still sent.
            mPositionSetPoint = Position
        Else
            Mode = eTensionControlMode.Force
        End If

        ' Example: position mode with position 1000 and force -5 sends TCTL followed by "01",
        ' "03E8" and "FFFB".
        mComInterface.RemoteCmd("#" & mBusAddress & "TCTL" & CInt(Mode).ToString("X02") & mPositionSetPoint.ToString("X04") & mForceSetPoint.ToString("X04") & vbLf, Answer, Err)
        If Err <> "" Then
            Me.Log(3, Err)
            mHasCommunicationError = True
            Exit Sub
        End If
        ' A refused TCTL is only logged; the status is still read.
        If Answer <> "OK" Then Me.Log(3, "TCTL: " & Answer)

        mComInterface.RemoteCmd("#" & mBusAddress & "GSTS" & vbLf, Answer, Err)
        If Err <> "" Then
            Me.Log(3, Err)
            mHasCommunicationError = True
            Exit Sub
        End If
        ' A short answer makes Substring throw partway through, so fields parsed before the
        ' failure keep their new values and the rest keep their old ones. A 10-character answer,
        ' for example, updates only the status and error words.
        Try
            mStatusBits = UInt16.Parse(Answer.Substring(0, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mErrorBits = UInt16.Parse(Answer.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)
            ' Short parsing reads "FFFB" back as -5.
            mActualForce = Short.Parse(Answer.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mActualPosition = UInt16.Parse(Answer.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier)
        Catch ex As Exception
            Me.Log(3, "Decode error: " & Answer)
        End Try
        MustUpdateGui = True
        Me.Invalidate()
    End Sub

    Private Sub SendMode(Mode As eTensionControlMode)
        Me.TensionControlMode = Mode
        ' The stored position is passed back in, so position mode resends it unchanged.
        Me.DeviceUpdateStatus(Mode <> eTensionControlMode.Idle, Mode = eTensionControlMode.Position, mPositionSetPoint)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.SendMode(eTensionControlMode.Idle)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Value As UShort
        ' Text that does not parse leaves the old set point, but the mode is still sent.
        If UShort.TryParse(TextBox2.Text, Value) Then mPositionSetPoint = Value
        Me.SendMode(eTensionControlMode.Position)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Value As Short
        ' Text that does not parse leaves the old force set point, but force mode is still sent.
        If Short.TryParse(TextBox1.Text, Value) Then mForceSetPoint = Value
        Me.SendMode(eTensionControlMode.Force)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.DeviceClearStatus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Resends the current mode and both set points, which also refreshes the status.
        Me.SendMode(mTensionControlMode)
    End Sub

    Private Sub Ixrarix6116_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not MustUpdateGui Then Exit Sub
        MustUpdateGui = False
        GroupBox1.Text = "Cable tensioner " & mBusAddress & " FW:" & mFirmware
        ' A focused text box is not overwritten, so text being typed is kept.
        If Not TextBox1.Focused Then TextBox1.Text = mForceSetPoint.ToString
        If Not TextBox2.Focused Then TextBox2.Text = mPositionSetPoint.ToString
        Label6.Text = mTensionControlMode.ToString
        Label7.Text = mStatusBits.ToString("X04")
        Label8.Text = mErrorBits.ToString("X04") & If(mHasCommunicationError, " (no communication)", "")
        Label9.Text = mActualForce.ToString
        Label10.Text = mActualPosition.ToString
    End Sub

End Class
