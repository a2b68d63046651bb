' Drives a single-axis device over a text command bus and shows it as a setup panel or an operator
' panel. Each command is built as "#" + bus address + mnemonic + line feed and sent through
' mComInterface.RemoteCmd, and hex answers are decoded at fixed character offsets into the first
' axis and into fields such as UserScl and mFeatureBits. Polling comes either from TickTimer on
' the UI thread or from UpdateDrive through a BackgroundWorker; both end in UpdateDriveBusAsync.
' That method also steps countdowns that idle the companion tensioner Ixrarix61161 after a stop
' and delay the motor start after tension is switched on. Status and config reads touch no
' controls: they store the last answer, raise a MustUpdateGui flag and call Invalidate, and the
' Paint handler copies the data to the controls.
Imports System.ComponentModel
Public Class Ixrarix6117
    Inherits RenmeRixlerBase

#Region "Members"

    ''' <summary>
    ''' Raised at the end of InitializeBusHardwareAsync and consumed once by the Paint handler,
    ''' which then seeds TextBox14 with the current position.
    ''' </summary>
    Private MustUpdateGuiAfterInitialize As Boolean = False
    ''' <summary>
    ''' Raised after each GSTS exchange. Paint clears it and redraws from LastGstsAnswer, so only
    ''' the newest answer is shown, however many polls happened between two paints.
    ''' </summary>
    Private MustUpdateGuiAfterGetStatus As Boolean = False
    ''' <summary>
    ''' Raised by DeviceReadConfig. Paint clears it and refills the setup text boxes from
    ''' LastRdcfAnswer.
    ''' </summary>
    Private MustUpdateGuiAfterReadConfig As Boolean = False

    'Last answer values returned by device, taken over to GUI when changed
    Private LastGstsAnswer As String
    ''' <summary>
    ''' Raw RDCF answer, kept for the Paint handler and returned by ReadTedsBackupString.
    ''' </summary>
    Private LastRdcfAnswer As String
    Private mSetupDirection As Byte
    ''' <summary>
    ''' Decoded from the RDCF answer at offsets 16, 20 and 22. The setup panel shows all three, and
    ''' CheckPotRange uses UserScl and UserDir.
    ''' </summary>
    Private UserScl As Short
    Private UserOfs As Short
    Private UserDir As Byte

    'Tensioner members
    Private TensionOffCountdown As Integer = -1
    Private TensionOnCountdown As Integer = -1
    ''' <summary>
    ''' Mode handed to the tensioner by DeviceMotorRun. With Position, a position set point is also
    ''' sent.
    ''' </summary>
    Private TensionMode As Ixrarix6116.eTensionControlMode = Ixrarix6116.eTensionControlMode.Position

    ''' <summary>
    ''' Keeps StopLimit raised for 5000 ms after the limit switch trips. Only
    ''' StopSwitchElongationTimer_Elapsed clears it.
    ''' </summary>
    Private StopSwitchElongationFlag As Boolean = False

    ''' <summary>
    ''' TickTimer is a Forms timer, so its Tick runs on the UI thread. The two System.Timers.Timer
    ''' instances have no SynchronizingObject set, so Elapsed runs on a thread-pool thread.
    ''' </summary>
    Private WithEvents TickTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Armed for 1000 ms at the start of each worker pass and stopped at the end of a pass that
    ''' completes without an exception. If it elapses first, SupervisorTimeout is set.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer
    Private WithEvents StopSwitchElongationTimer As New System.Timers.Timer
    ''' <summary>
    ''' Created in the constructor. Its DoWork loop drains RequestedAction until no request is
    ''' pending.
    ''' </summary>
    Private WithEvents UpdateAsyncWorker As BackgroundWorker
    ''' <summary>
    ''' Times one worker pass. The elapsed milliseconds become mBusTimeForStatusUpdate.
    ''' </summary>
    Private stpw As New Stopwatch

    ''' <summary>
    ''' Only the newest request survives: each UpdateDrive call overwrites it, and DoWork resets it
    ''' to Idle when it takes the value.
    ''' </summary>
    Private RequestedAction As eDriveAction
    ''' <summary>
    ''' Makes the read-and-reset in DoWork atomic with respect to concurrent UpdateDrive calls.
    ''' </summary>
    Private ReadOnly ActionLock As New Object

#End Region

    Public Event OperatorRequest1(ByVal data As Integer)

    ''' <summary>
    ''' Sends GMDV and shows the first 14 answer characters as one byte and three 16-bit values on
    ''' Label5 to Label8. A transport error sets mHasCommunicationError, and an answer shorter than
    ''' 14 characters leaves the labels unchanged.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Answer As String = ""
        Dim Err As String = ""

        mComInterface.RemoteCmd("#" + mBusAddress + "GMDV" + vbLf, Answer, Err)

        If Err <> "" Then
            Log(3, Err + vbNewLine)
            mHasCommunicationError = True
            Exit Sub
        End If
        If Answer.Length < 14 Then Exit Sub

        ' Parsing and re-formatting normalises the text to fixed-width upper-case hex, so an
        ' answer starting "0a" shows as "0A". A non-hex character makes Parse throw a
        ' FormatException.
        Label5.Text = Byte.Parse(Answer.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString("X02")
        Label6.Text = UInt16.Parse(Answer.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
        Label7.Text = UInt16.Parse(Answer.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
        Label8.Text = UInt16.Parse(Answer.Substring(10, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")

    End Sub

    ''' <summary>
    ''' Clears the status of this drive first, then of the tensioner.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        DeviceClearStatus()
        Ixrarix61161.DeviceClearStatus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        DeviceReadConfig()
    End Sub


#Region "TEDS"

    ''' <summary>
    ''' Builds the WRCF payload: a fixed leading "16", then each text box parsed as decimal and
    ''' written as fixed-width upper-case hex (two digits for a Byte, four for a Short), then six
    ''' zero digits, 46 characters in all. The layout matches the offsets read back by Button2_Click
    ''' and DeviceReadConfig: TextBox13 at 2, TextBox6 at 16 (scale), TextBox9 at 26 (MinPos), and
    ''' TextBox12 at 38. Example: TextBox3 = "-2" gives "FFFE". Non-numeric or out-of-range text
    ''' throws, and Button6_Click catches that.
    ''' </summary>
    Private Function GuiToConfigString() As String
        Dim [rem] As String = ""
        Dim B As Byte
        Dim S As Short

        [rem] = "16"
        B = Byte.Parse(TextBox13.Text) : [rem] += B.ToString("X02")

        B = Byte.Parse(TextBox2.Text) : [rem] += B.ToString("X02")
        S = Short.Parse(TextBox3.Text) : [rem] += S.ToString("X04")

        B = Byte.Parse(TextBox4.Text) : [rem] += B.ToString("X02")
        S = Short.Parse(TextBox5.Text) : [rem] += S.ToString("X04")
        S = Short.Parse(TextBox6.Text) : [rem] += S.ToString("X04")

        B = Byte.Parse(TextBox7.Text) : [rem] += B.ToString("X02")
        S = Short.Parse(TextBox8.Text) : [rem] += S.ToString("X04")
        S = Short.Parse(TextBox9.Text) : [rem] += S.ToString("X04")
        S = Short.Parse(TextBox10.Text) : [rem] += S.ToString("X04")
        S = Short.Parse(TextBox11.Text) : [rem] += S.ToString("X04")
        B = Byte.Parse(TextBox12.Text) : [rem] += B.ToString("X02")

        ' Six zero digits pad the payload after the tolerance byte.
        [rem] += "0000"
        [rem] += "00"

        Return [rem]
    End Function

    ''' <summary>
    ''' Reads the configuration fresh from the device and returns the raw answer. If the read fails,
    ''' the previous LastRdcfAnswer is returned, or Nothing if no read has ever succeeded.
    ''' </summary>
    Public Overrides Function ReadTedsBackupString() As String
        DeviceReadConfig()
        Return LastRdcfAnswer
    End Function

    ''' <summary>
    ''' Sends STCF only when WRCF answers exactly "OK", and shows the message box only when STCF
    ''' also answers "OK". An invalid entry aborts before anything is sent. Any other failure ends
    ''' without a message.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim Answer As String = ""
        Dim Err As String = ""

        Dim v As String
        Try
            v = GuiToConfigString()
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        mComInterface.RemoteCmd("#" + mBusAddress + "WRCF" + v + vbLf, Answer, Err)

        If Err = "" AndAlso Answer = "OK" Then

            mComInterface.RemoteCmd("#" + mBusAddress + "STCF" + vbLf, Answer, Err)

            If Answer = "OK" Then
                MsgBox("Config written and flashed.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the setup boxes from the string returned by IxrarixDriveServices.GetTbkString instead
    ''' of from the device. Values are shown in decimal, and Short fields parse hex as signed
    ''' 16-bit, so "FFFE" shows as -2.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim B As Byte
        Dim S As Short
        Dim TBK As String

        TBK = IxrarixDriveServices.GetTbkString(Me)
        ' The file prefix Model & Serial & ":" is dropped. The remaining string uses the same
        ' offsets as the RDCF answer.
        TBK = TBK.Substring(mModel.Length + mSerial.Length + 1)

        ' Offsets match GuiToConfigString, so values loaded here can be written back unchanged
        ' with Button6.
        B = Byte.Parse(TBK.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox13.Text = B.ToString
        B = Byte.Parse(TBK.Substring(4, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox2.Text = B.ToString

        S = Short.Parse(TBK.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox3.Text = S.ToString

        B = Byte.Parse(TBK.Substring(10, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox4.Text = B.ToString

        S = Short.Parse(TBK.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox5.Text = S.ToString
        S = Short.Parse(TBK.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox6.Text = S.ToString

        B = Byte.Parse(TBK.Substring(20, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox7.Text = B.ToString

        S = Short.Parse(TBK.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox8.Text = S.ToString
        S = Short.Parse(TBK.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox9.Text = S.ToString
        S = Short.Parse(TBK.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox10.Text = S.ToString
        S = Short.Parse(TBK.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox11.Text = S.ToString

        B = Byte.Parse(TBK.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox12.Text = B.ToString

    End Sub
#End Region

    ''' <summary>
    ''' Stops the motor. As in any DeviceMotorStop call, the tensioner goes idle on the next bus
    ''' pass.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        DeviceMotorStop()
    End Sub

    ''' <summary>
    ''' Before asking for MIN or MAX, classifies the current position as within 20 % of the travel
    ''' span from either end. Example: MinPos 0, MaxPos 1000 and position 150 give 15 %, so "near to
    ''' MIN end". Position 500 gives 50 % for both ends, so "not near to one end". The chosen
    ''' command runs for 500 ms and is then stopped.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim RamMinDist As Integer
        Dim RamMaxDist As Integer

        RamMinDist = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MinPos)
        RamMaxDist = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MaxPos)

        Dim S1 As String = ""
        Dim Answer As String = ""
        Dim Err As String = ""

        ' The MIN test runs first, so on a span short enough for both ends to lie within 20 %, the
        ' MIN end is reported.
        If (100 * RamMinDist) / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            S1 = "near to MIN end"
        ElseIf (100 * RamMaxDist) / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            S1 = "near to MAX end"
        Else
            S1 = "not near to one end"
        End If

        ' TopMost is switched off around the InputBox so the dialog can appear above the parent
        ' form, then restored to its previous value.
        Dim AllowEnableMentor As Boolean = Me.ParentForm.TopMost
        Me.ParentForm.TopMost = False
        Dim Req1 As String = InputBox("Drive reports its current position is " + S1 + "." + vbNewLine + _
               "To which end should drive move now? Enter MIN or MAX." + vbNewLine + _
               "Be aware that moving to the wrong end can cause damages.", "")
        Me.ParentForm.TopMost = AllowEnableMentor

        ' Writing mEnabled directly skips the Enabled setter, so Panel3 and PictureBox1 keep their
        ' state during the move.
        Dim pEnabled As Boolean = CType(Me, Control).Enabled
        mEnabled = False
        Dim CmdString As String = ""
        ' Only the exact strings "MIN" and "MAX" send a command. Other case, surrounding spaces or
        ' Cancel (an empty string) leave CmdString empty and send nothing.
        If Req1 = "MIN" Then
            If mSetupDirection = 255 Then
                CmdString = "DGMR!!F8"
            ElseIf mSetupDirection = 0 Then
                CmdString = "DGMR!!F8"
            End If
        ElseIf Req1 = "MAX" Then
            If mSetupDirection = 255 Then
                CmdString = "DGMR!!08"
            ElseIf mSetupDirection = 0 Then
                CmdString = "DGMR!!08"
            End If
        End If

        If CmdString <> "" Then
            mComInterface.RemoteCmd("#" + mBusAddress + CmdString + vbLf, Answer, Err)

            ' The drive runs for about 500 ms, with the UI thread blocked, before DeviceMotorStop.
            ' The answer to the move command is not checked.
            Threading.Thread.Sleep(500)

            DeviceMotorStop()

        End If
        mEnabled = pEnabled
    End Sub

    ''' <summary>
    ''' The drive starts in the NotInitialized error state, which InitializeBusHardwareAsync clears.
    ''' Both panels are stacked at the origin with equal size, and Appearance decides which one is
    ''' visible. Assigning OperatorPanel starts TickTimer before its 1000 ms interval is set. Until
    ''' Initialize provides an open interface, the Tick handler returns early.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        SetDeviceError(eDevErr.NotInitialized)

        Panel1.Location = New Point(0, 0)
        Panel2.Location = New Point(0, 0)
        Panel1.Size = New Size(616, 677)
        Panel2.Size = New Size(616, 677)
        Me.Size = Panel1.Size

        Appearance = eAppearance.OperatorPanel
        StatusStrip2.ImageList = ImageList2
        PictureBox1.Image = ImageList1.Images(0)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom

        TickTimer.Interval = 1000
        UpdateAsyncWorker = New BackgroundWorker

    End Sub

    ''' <summary>
    ''' Keeps the operator enable state in mEnabled and reflects it on Panel3 and on the image in
    ''' PictureBox1. The setter does not change the control's own Enabled state.
    ''' </summary>
    Public Overrides Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            mEnabled = value
            If mEnabled Then
                Panel3.Enabled = True
                PictureBox1.Image = ImageList1.Images(0)
            Else
                Panel3.Enabled = False
                PictureBox1.Image = ImageList1.Images(1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter derives the value from visibility: Panel1 means setup, and Panel2 means operator
    ''' when the deadman button is enabled and status otherwise. The setter's Else branch
    ''' (StatusPanel) only stops the timer and leaves panel visibility as it was.
    ''' </summary>
    Public Overrides Property Appearance As eAppearance
        Get
            If Panel1.Visible Then
                Return eAppearance.SetupPanel
            ElseIf Panel2.Visible Then
                If IxrarixDeadmanButton1.Enabled Then
                    Return eAppearance.OperatorPanel
                Else
                    Return eAppearance.StatusPanel
                End If
            Else
                Return eAppearance.Hidden
            End If
        End Get

        Set(Value As eAppearance)
            If Value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()

                TickTimer.Start()

            ElseIf Value = eAppearance.SetupPanel Then
                Panel2.Hide()
                Panel1.Show()

                TickTimer.Start()
            ElseIf Value = eAppearance.Hidden Then
                Panel1.Hide()
                Panel2.Hide()
                TickTimer.Stop()
            Else
                TickTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares the axis limits with the range 50·UserScl to 4045·UserScl and sets PotRangeError
    ''' when MinPos to MaxPos does not fit inside it. Example: UserScl 2 gives 100 to 8090, so
    ''' MaxPos 9000 or MinPos 50 raises the error.
    ''' </summary>
    Private Sub CheckPotRange()

        Dim Answer As String = ""
        Dim Err As String = ""
        Dim CmpMinPos As Integer
        Dim CmpMaxPos As Integer
        Dim PotraH, PotraL As UInt16

        mComInterface.RemoteCmd("#" + mBusAddress + "GMDV" + vbLf, Err, Answer)

        If Answer <> "" Then
            mHasCommunicationError = True
            Exit Sub
        End If
        Dim RawPos As UInt16 = UInt16.Parse(Err.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier)

        If UserDir = 0 Then
            PotraL = RawPos - 50
            PotraH = 4045 - RawPos
        Else
            PotraL = 4045 - RawPos
            PotraH = RawPos - 50
        End If

        CmpMinPos = 50 * UserScl
        CmpMaxPos = 4045 * UserScl

        If mDriveAxis(0).MinPos < CmpMinPos OrElse mDriveAxis(0).MaxPos > CmpMaxPos Then
            SetDeviceError(eDevErr.PotRangeError)
            Log(2, "Position potentiometer hardware adjustment CAN NOT cover MinPos-MaxPos range." + vbNewLine)
        End If

    End Sub

    ''' <summary>
    ''' Copies the declaration into fields, builds one IxrarixDriveAxis per declared axis, and
    ''' initializes the tensioner named by the "CableTensioner" config value. It then starts the
    ''' device dialogue on a task and returns without waiting for it.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)

        Dim i As Integer

        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        ' The serial number equals the bus address. Button2_Click relies on the lengths of mModel
        ' and mSerial to strip the TBK prefix.
        mSerial = mBusAddress
        ' Stays -1 until the first worker pass measures a bus time.
        mBusTimeForStatusUpdate = -1
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder

        ' With no config data, an empty array is used rather than Nothing.
        If DriveSetup.ConfigData IsNot Nothing Then
            mStaticConfigData = DriveSetup.ConfigData.Clone
        Else
            ReDim mStaticConfigData(-1)
        End If

        For i = 0 To DriveSetup.Axes.Length - 1
            Dim NewAxis As New IxrarixDriveAxis

            ' Axes must be declared in index order 0, 1, 2 and so on. The first mismatch throws,
            ' and axes added before it remain in mDriveAxis. A non-zero XML park position is only
            ' logged, because the value comes from the device.
            If DriveSetup.Axes(i).Index = i Then
                NewAxis.mName = DriveSetup.Axes(i).Name
                NewAxis.mLongName = DriveSetup.Axes(i).LongName
                If DriveSetup.Axes(i).ParkPosition <> 0 Then Log(3, "XML-Parkposition is ignored, taken from device." + vbNewLine)
                NewAxis.mIsReadOnlyAxis = False
                mDriveAxis.Add(NewAxis)
            Else
                Throw New System.Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next i
        InitializeCollisionData(DriveSetup)

        mHasCommunicationError = False


        Dim TensionName As String = ""
        FindConfigValue(DriveSetup.ConfigData, "CableTensioner", TensionName)
        Ixrarix61161.Initialize(TensionName, mComInterface, mLogFeeder)
        ' The tensioner force set point is fixed at 100.
        Ixrarix61161.ForceSetPoint = 100
        If Ixrarix61161.HasCommunicationError Then mHasCommunicationError = True

        ' The continuation runs only when the task faults and logs the first inner exception's
        ' message. Initialize itself never sees the failure.
        Dim t As Task = New Task(AddressOf InitializeBusHardwareAsync)
        t.Start()
        t.ContinueWith(Sub(ft) Log(3, ft.Exception.InnerException.Message & vbCrLf), Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted)

    End Sub

    ' Get additional device information from its response, get current status
    Private Sub InitializeBusHardwareAsync()
        ' Runs on a pool thread in this order: IDFY, firmware from characters 11 to 14 of the
        ' answer, RDCF, GSTS without a deadman tick, then the park position check. A transport
        ' error on IDFY returns early and leaves NotInitialized set.
        Dim Answer As String = ""
        Dim Err As String = ""

        ' The Is Nothing test leaves a reused pool thread's existing name untouched.
        If System.Threading.Thread.CurrentThread.Name Is Nothing Then System.Threading.Thread.CurrentThread.Name = "InitAsync-Thread"

        mComInterface.RemoteCmd("#" + mBusAddress + "IDFY" + vbLf, Answer, Err)


        If Err <> "" Then
            'Problems on the bus, set device status
            Log(3, Err + vbNewLine)
            mHasCommunicationError = True
            Exit Sub
        End If

        ' An answer shorter than 15 characters throws here, which faults the task and is logged by
        ' the continuation in Initialize.
        mFirmware = Answer.Substring(11, 4)

        mDriveAxis(0).mUnit = "mm"

        ' The config has to be read before the range check, because it supplies MinPos, MaxPos and
        ' the park position.
        DeviceReadConfig()

        DeviceGetStatus(False)

        If mDriveAxis(0).mParkPosition < mDriveAxis(0).mMinPos OrElse mDriveAxis(0).mParkPosition > mDriveAxis(0).mMaxPos Then
            SetDeviceError(eDevErr.ConfigRangeError)
            Log(2, "Park-Position is outside MinPos-MaxPos range." + vbNewLine)
        End If

        MustUpdateGuiAfterInitialize = True
        Invalidate()

        ClearDeviceError(eDevErr.NotInitialized)
    End Sub

    ''' <summary>
    ''' The communication error flag is cleared only if a fresh IDFY gets through. The error bits
    ''' are zeroed regardless, and the device is then asked to clear its status.
    ''' </summary>
    Public Overrides Sub ClearErrors()

        Dim Answer As String = ""
        Dim Err As String = ""

        If mHasCommunicationError Then
            mComInterface.RemoteCmd("#" + mBusAddress + "IDFY" + vbLf, Answer, Err)
            If Err = "" Then mHasCommunicationError = False
        End If

        mErrorBits = 0

        DeviceClearStatus()

    End Sub

    ''' <summary>
    ''' Does not block: it records the action and starts the worker only if it is idle. A busy
    ''' worker picks up the new action in its loop or through RunWorkerCompleted. Returns False only
    ''' when CanUpdate is false.
    ''' </summary>
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean

        If Not CanUpdate Then Return False

        SyncLock ActionLock
            RequestedAction = Action
        End SyncLock

        If Not UpdateAsyncWorker.IsBusy Then UpdateAsyncWorker.RunWorkerAsync()

        Return True

    End Function
    ''' <summary>
    ''' Holds the action the worker took from RequestedAction. Only DoWork writes it.
    ''' </summary>
    Private TmpAction As eDriveAction

    ''' <summary>
    ''' Catches a request that arrived after DoWork's loop test saw Idle but before the worker
    ''' finished. IsBusy is already false in this handler, so the worker can be restarted.
    ''' </summary>
    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        If RequestedAction <> eDriveAction.Idle AndAlso Not UpdateAsyncWorker.IsBusy Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Each pass takes the newest action under the lock, restarts the stopwatch and re-arms the
    ''' 1000 ms supervisor before running the bus exchange.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        Do While RequestedAction <> eDriveAction.Idle
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock
            stpw.Reset()
            stpw.Start()
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()
            UpdateDriveBusAsync(TmpAction)
        Loop
    End Sub

    ''' <summary>
    ''' One bus pass, shared by the worker and TickTimer. The order is: pending set position,
    ''' countdown steps, the commands for the action, then collision data. The supervisor stop and
    ''' the bus-time update are skipped when an exception occurs, but DriveStatusUpdated is raised
    ''' in every case.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)
        Try
            If mDriveAxis(0).SetPositionChangeFlag Then
                DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
                mDriveAxis(0).SetPositionChangeFlag = False
            End If

            ' Trace: DeviceMotorStop sets TensionOffCountdown to 1, and the next pass decrements
            ' it to 0 and idles the tensioner. DeviceMotorRun sets TensionOnCountdown to 2 late in
            ' a pass; the following pass brings it to 1 and the one after to 0, which sends the
            ' run command.
            If Me.TensionOffCountdown > 0 Then TensionOffCountdown -= 1

            If TensionOffCountdown = 0 Then
                TensionOffCountdown = -1
                Ixrarix61161.TensionControlMode = Ixrarix6116.eTensionControlMode.Idle
                System.Diagnostics.Debug.WriteLine("Tension OFF")
            End If

            If Me.TensionOnCountdown > 0 Then TensionOnCountdown -= 1

            If TensionOnCountdown = 0 Then
                TensionOnCountdown = -1
                DeviceMotorRunDelayed()
            End If

            ' StartMove reads status with a deadman tick first and calls DeviceMotorRun only when
            ' the axis is neither moving nor at its destination. Any action not listed, Idle
            ' included, stops the motor.
            Select Case Action
                Case eDriveAction.GetStatus
                    DeviceGetStatus(False)
                Case eDriveAction.ContinueMove
                    DeviceGetStatus(True)
                Case eDriveAction.StopMoving
                    DeviceMotorStop()
                    DeviceGetStatus(False)
                Case eDriveAction.StartMove
                    DeviceGetStatus(True)
                    With Me.mDriveAxis(0)
                        If Not .IsMoving And Not .DestinationReached Then DeviceMotorRun()
                    End With
                Case Else
                    DeviceMotorStop()
                    DeviceGetStatus(False)
            End Select
            UpdateCollisionData()

            SupervisorTimer.Stop()
            stpw.Stop()
            mBusTimeForStatusUpdate = stpw.ElapsedMilliseconds

        Catch ex As Exception
            Log(3, "Exception from " + ex.Source + ", " + ex.Message)
            SetDeviceError(eDevErr.Exception)
        End Try

        RaiseEventDriveStatusUpdated(Me)

    End Sub


    ''' <summary>
    ''' A reply other than "OK" is logged and passed to RaiseAnswerErrorFlags, and a transport error
    ''' sets mHasCommunicationError. DeviceMotorStop, DeviceMotorRunDelayed and DeviceSetPosition
    ''' handle their answers the same way.
    ''' </summary>
    Private Sub DeviceClearStatus()
        Dim Answer As String = ""
        Dim Err As String = ""

        mComInterface.RemoteCmd("#" + mBusAddress + "CLRS" + vbLf, Answer, Err)

        If Err = "" Then
            'prompt device answer to open shell error window
            If Answer <> "OK" Then
                Log(3, Answer + vbNewLine)
                RaiseAnswerErrorFlags(Answer)
            End If
        Else
            Log(3, Err + vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Decodes the RDCF answer at fixed offsets: feature bits at 2, scale at 16, direction at 20,
    ''' offset at 22, MinPos at 26, MaxPos at 30, park position at 34 and tolerance at 38. Shorts
    ''' are signed 16-bit hex, so "FF9C" gives -100. An answer shorter than 40 characters throws,
    ''' and the exception is not caught here.
    ''' </summary>
    Private Sub DeviceReadConfig()
        Dim Answer As String = ""
        Dim Err As String = ""

        mComInterface.RemoteCmd("#" + mBusAddress + "RDCF" + vbLf, Answer, Err)

        If Err <> "" Then
            Log(3, Err + vbNewLine)
            mHasCommunicationError = True
            Return
        End If

        Dim S As Short

        mFeatureBits = Byte.Parse(Answer.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)

        S = Short.Parse(Answer.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mMinPos = S
        S = Short.Parse(Answer.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mMaxPos = S
        S = Short.Parse(Answer.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mParkPosition = S
        Dim b As Byte = Byte.Parse(Answer.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mTolerance = b

        UserScl = Short.Parse(Answer.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier)
        UserDir = Byte.Parse(Answer.Substring(20, 2), Globalization.NumberStyles.AllowHexSpecifier)
        UserOfs = Short.Parse(Answer.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier)


        ' Stored only after every field has been decoded, so a failed decode leaves the previous
        ' answer for Paint and ReadTedsBackupString.
        LastRdcfAnswer = Answer

        MustUpdateGuiAfterReadConfig = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' The tensioner is not stopped here. TensionOffCountdown = 1 idles it on the next pass, and
    ''' any pending delayed start is cancelled. DeadmanCounter returns to 0, so the next tick
    ''' sequence starts fresh. All of this happens even when MSTP fails.
    ''' </summary>
    Private Sub DeviceMotorStop()
        Dim Answer As String = ""
        Dim Err As String = ""

        mDriveAxis(0).OperatingStopwatch.Stop()

        mComInterface.RemoteCmd("#" + mBusAddress + "MSTP" + vbLf, Answer, Err)
        TensionOffCountdown = 1
        TensionOnCountdown = -1
        DeadmanCounter = 0

        If Err = "" Then
            'prompt device answer to open shell error window
            If Answer <> "OK" Then
                Log(3, Answer + vbNewLine)
                RaiseAnswerErrorFlags(Answer)
            End If
        Else
            Log(3, Err + vbNewLine)
            mHasCommunicationError = True
        End If

    End Sub

    ''' <summary>
    ''' Sends nothing to the drive. It arms the tensioner, in Position mode with a set point of
    ''' |CurrentPosition / 4| (CUShort rounds ties to even, so position 1002 gives 250), and sets
    ''' TensionOnCountdown so that DeviceMotorRunDelayed sends the run command two passes later.
    ''' </summary>
    Private Sub DeviceMotorRun()

        mDriveAxis(0).OperatingStopwatch.Start()

        If TensionMode = Ixrarix6116.eTensionControlMode.Position Then
            Ixrarix61161.PositionSetPoint = CUShort(Math.Abs(mDriveAxis(0).CurrentPosition / 4))
        End If

        System.Diagnostics.Debug.WriteLine("Tension ON")

        Ixrarix61161.TensionControlMode = TensionMode

        TensionOnCountdown = 2

    End Sub

    ''' <summary>
    ''' After "OK", DeadmanCounter is set to 1, and DeviceGetStatus's deadman ticks continue
    ''' counting from there.
    ''' </summary>
    Private Sub DeviceMotorRunDelayed()

        Dim Answer As String = ""
        Dim Err As String = ""

        System.Diagnostics.Debug.WriteLine("Motor RUN")

        mComInterface.RemoteCmd("#" + mBusAddress + "MRUN0A" + vbLf, Answer, Err)

        If Err = "" Then
            'prompt device answer to open shell error window
            If Answer <> "OK" Then
                Log(3, Answer + vbNewLine)
                RaiseAnswerErrorFlags(Answer)
            Else
                DeadmanCounter = 1
            End If
        Else
            Log(3, Err + vbNewLine)
            mHasCommunicationError = True
        End If

    End Sub

    ''' <summary>
    ''' The position is sent as four hex digits, two's complement for negatives: 300 gives "012C"
    ''' and -1 gives "FFFF".
    ''' </summary>
    Private Sub DeviceSetPosition(ByVal p As Short)
        Dim Answer As String = ""
        Dim Err As String = ""

        mComInterface.RemoteCmd("#" + mBusAddress + "SPOS" + p.ToString("X04") + vbLf, Answer, Err)

        If Err = "" Then
            'prompt device answer to open shell error window
            If Answer <> "OK" Then
                Log(3, Answer + vbNewLine)
                RaiseAnswerErrorFlags(Answer)
            End If
        Else
            Log(3, Err + vbNewLine)
            mHasCommunicationError = True
        End If

    End Sub

    ''' <summary>
    ''' The first five boxes come straight from the answer. The rest come from fields
    ''' DeviceReadConfig already decoded, so they show exactly what was stored.
    ''' </summary>
    Private Sub UpdateGuiReadConfig(ByVal ans As String)
        Dim B As Byte
        Dim S As Short

        B = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox13.Text = B.ToString
        B = Byte.Parse(ans.Substring(4, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox2.Text = B.ToString

        S = Short.Parse(ans.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox3.Text = S.ToString

        B = Byte.Parse(ans.Substring(10, 2), Globalization.NumberStyles.AllowHexSpecifier) : TextBox4.Text = B.ToString

        S = Short.Parse(ans.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier) : TextBox5.Text = S.ToString

        TextBox6.Text = UserScl.ToString
        TextBox7.Text = UserDir.ToString
        TextBox8.Text = UserOfs.ToString

        TextBox9.Text = mDriveAxis(0).mMinPos.ToString
        TextBox10.Text = mDriveAxis(0).mMaxPos.ToString

        TextBox11.Text = CStr(mDriveAxis(0).mParkPosition)
        TextBox12.Text = CStr(mDriveAxis(0).mTolerance)

        ' The TrackBar range follows the axis limits, and UpdateOperatorPanel clamps the position
        ' into this range.
        TrackBar1.Minimum = mDriveAxis(0).mMinPos
        TrackBar1.Maximum = mDriveAxis(0).mMaxPos
    End Sub

    ''' <summary>
    ''' Mirrors status bits of the first two answer bytes on check boxes. Bits 8, 32, 64 and 128 of
    ''' the first byte and bits 4 and 8 of the second are not shown. The position label shows "-
    ''' Error -" in red when bit 32 of the second byte is set.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ByVal ans As String)
        Dim B As Byte

        B = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (B And 1) <> 0 Then CheckBox2.Checked = True Else CheckBox2.Checked = False
        If (B And 2) <> 0 Then CheckBox3.Checked = True Else CheckBox3.Checked = False
        If (B And 4) <> 0 Then CheckBox11.Checked = True Else CheckBox11.Checked = False
        If (B And 16) <> 0 Then CheckBox4.Checked = True Else CheckBox4.Checked = False
        B = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (B And 1) <> 0 Then CheckBox5.Checked = True Else CheckBox5.Checked = False
        If (B And 2) <> 0 Then CheckBox6.Checked = True Else CheckBox6.Checked = False
        If (B And 16) <> 0 Then CheckBox7.Checked = True Else CheckBox7.Checked = False
        If (B And 32) <> 0 Then CheckBox8.Checked = True Else CheckBox8.Checked = False
        If (B And 64) <> 0 Then CheckBox9.Checked = True Else CheckBox9.Checked = False
        If (B And 128) <> 0 Then CheckBox10.Checked = True Else CheckBox10.Checked = False

        If Not CheckBox8.Checked Then
            Label10.Text = Short.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
            Label10.ForeColor = System.Drawing.SystemColors.ControlText

        Else
            Label10.Text = "- Error -"
            Label10.ForeColor = System.Drawing.Color.Red
        End If
        UpdateOperatorPanel()
    End Sub

    ''' <summary>
    ''' Sends GSTS with DeadmanCounter as two hex digits. A non-tick call sends "00".
    ''' </summary>
    Private Sub DeviceGetStatus(ByVal IsDeadManTick As Boolean)
        Dim Answer As String = ""
        Dim Err As String = ""
        Dim DevStsByte0 As Byte
        Dim DevStsByte1 As Byte
        Dim IsOutOfRange As Boolean
        ' Static, so the previous switch state survives between calls and the 5000 ms hold starts
        ' only on a rising edge.
        Static LastStopSwitchStatus As Boolean = False
        Dim Axis As IxrarixDriveAxis
        Dim ActualHysteresis As Boolean

        Axis = mDriveAxis(0)

        If IsDeadManTick Then
            ' Tick counting runs 1 to 255 and wraps to 1, never 0: 254 sends "FE", then "FF", then
            ' "01".
            If DeadmanCounter = 255 Then DeadmanCounter = 1 Else DeadmanCounter += CByte(1)
        Else
            DeadmanCounter = 0
        End If

        mComInterface.RemoteCmd("#" + mBusAddress + "GSTS" + DeadmanCounter.ToString("X02") + vbLf, Answer, Err)

        If Err = "" Then

            Try
                ' First byte: 1 moving, 2 destination reached, 4 limit switch (counted only when
                ' feature bit &H80 is set), 16 drive enabled. Second byte: 1 jam, 2 collision; a
                ' collision is latched as a device error and is never cleared in this method.
                DevStsByte0 = Byte.Parse(Answer.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)

                If (DevStsByte0 And &H1) = 0 Then
                    Axis.mIsMoving = False
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    Axis.mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If

                If (DevStsByte0 And &H2) = 0 Then
                    Axis.mDestinationReached = False
                Else
                    Axis.mDestinationReached = True
                End If

                If (DevStsByte0 And &H4) <> 0 AndAlso (Me.mFeatureBits And &H80) <> 0 Then
                    ActualHysteresis = True
                Else
                    ActualHysteresis = False
                End If

                If ActualHysteresis AndAlso Not LastStopSwitchStatus Then
                    ' Keeps StopLimit raised for 5000 ms after the switch trips, even if the
                    ' switch bit clears on the next poll. StopSwitchElongationTimer_Elapsed clears
                    ' the flag.
                    StopSwitchElongationTimer.Interval = 5000
                    Me.StopSwitchElongationFlag = True
                    StopSwitchElongationTimer.Start()
                    Log(2, "Limit switch activated at position " + Axis.CurrentPosition.ToString + " mm." + vbCrLf)
                End If
                LastStopSwitchStatus = ActualHysteresis

                If (DevStsByte0 And &H10) <> 0 Then
                    mDriveEnableStatus = True
                Else
                    mDriveEnableStatus = False
                End If

                DevStsByte1 = Byte.Parse(Answer.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                If (DevStsByte1 And &H1) = 0 Then
                    Axis.mStopJam = False
                Else
                    Axis.mStopJam = True
                End If

                If (DevStsByte1 And &H2) = 0 Then
                Else
                    SetDeviceError(eDevErr.CollisionOccured)
                End If

                Axis.mCurrentPosition = Short.Parse(Answer.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)

                Axis.mSetPositionFromDevice = Short.Parse(Answer.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)

                ' The bounds are exclusive. With MinPos 0, a position of exactly 0 counts as out
                ' of range and raises StopLimit.
                If Axis.mCurrentPosition < Axis.mMaxPos AndAlso Axis.mCurrentPosition > Axis.mMinPos Then
                    IsOutOfRange = False
                Else
                    IsOutOfRange = True
                End If

                Axis.mStopLimit = (IsOutOfRange Or ActualHysteresis) OrElse Me.StopSwitchElongationFlag

            Catch
                Log(3, "Decode error: " + Answer + vbNewLine)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try

            ' The tensioner status is refreshed after every successful GSTS. In Position mode it
            ' also gets the set point |CurrentPosition / 4|.
            Dim TmpTens As Ixrarix6116.eTensionControlMode = Ixrarix61161.TensionControlMode

            If TmpTens = Ixrarix6116.eTensionControlMode.Position Then
                Dim r1 As UInt16 = CUShort(Math.Abs(mDriveAxis(0).CurrentPosition / 4))
                Ixrarix61161.DeviceUpdateStatus(True, True, r1)
            ElseIf TmpTens = Ixrarix6116.eTensionControlMode.Force Then
                Ixrarix61161.DeviceUpdateStatus(True, False, 0)
            Else
                Ixrarix61161.DeviceUpdateStatus(False, False, 0)
            End If

            ' Tensioner fault test: any ErrorBits, or any StatusBits above the low byte except
            ' &H100. Example: &H140 masks to &H40, so no fault; &H300 masks to &H200 > 255, so
            ' fault. A fault sets TensionDeviceError + ErrorBits and stops the motor.
            Dim IgnoreBitMask1 As UInt32 = &H100UI

            'Shutdown tension if device error is set, but new errors appear)
            If Ixrarix61161.ErrorBits > 0 OrElse (Ixrarix61161.StatusBits And Not IgnoreBitMask1) > 255 Then
                SetDeviceError(eDevErr.TensionDeviceError + Ixrarix61161.ErrorBits)
                DeviceMotorStop()
            End If

            ' Stored for the Paint handler, which decodes the answer again for display.
            LastGstsAnswer = Answer
            MustUpdateGuiAfterGetStatus = True
            Invalidate()
        Else
            mHasCommunicationError = True
            Log(3, Err + vbNewLine)
        End If
    End Sub

#Region "Operator Panel"
    ''' <summary>
    ''' When mEnabled is False, every status icon goes to index 0 and the axis name is blanked,
    ''' while the other labels keep their last values. Otherwise each status uses a pair of images,
    ''' and the tensioner icon uses the same fault test as DeviceGetStatus before checking AtTension
    ''' or ValidTension.
    ''' </summary>
    Private Sub UpdateOperatorPanel()
        Dim Axis As IxrarixDriveAxis
        Dim pos As Integer

        Axis = mDriveAxis(0)

        If Not mEnabled Then
            Label22.Text = ""
            ToolStripStatusLabel11.ImageIndex = 0
            ToolStripStatusLabel12.ImageIndex = 0
            ToolStripStatusLabel13.ImageIndex = 0
            ToolStripStatusLabel14.ImageIndex = 0
            ToolStripStatusLabel15.ImageIndex = 0
            ToolStripStatusLabel16.ImageIndex = 0
        Else
            Label121.Text = Axis.MinPos.ToString
            Label123.Text = Axis.MaxPos.ToString
            Label127.Text = Axis.Unit
            Label129.Text = Axis.CurrentPosition.ToString
            Label131.Text = Axis.SetPosition.ToString
            Label22.Text = Axis.LongName
            If Axis.DestinationReached Then
                ToolStripStatusLabel11.ImageIndex = 1
            Else
                ToolStripStatusLabel11.ImageIndex = 2
            End If
            If Axis.IsMoving Then
                ToolStripStatusLabel12.ImageIndex = 3
            Else
                ToolStripStatusLabel12.ImageIndex = 4
            End If
            If Axis.StopLimit Then
                ToolStripStatusLabel13.ImageIndex = 5
            Else
                ToolStripStatusLabel13.ImageIndex = 6
            End If
            If Axis.StopJam Then
                ToolStripStatusLabel14.ImageIndex = 7
            Else
                ToolStripStatusLabel14.ImageIndex = 8
            End If

            If Axis.StopCollision Then
                ToolStripStatusLabel15.ImageIndex = 9
            Else
                ToolStripStatusLabel15.ImageIndex = 10
            End If

            If IsDeviceErrorBitSet(eDevErr.CollisionOccured) Then
                ToolStripStatusLabel16.ImageIndex = 11
            Else
                ToolStripStatusLabel16.ImageIndex = 12
            End If

            ' Clamped because assigning TrackBar.Value outside Minimum..Maximum throws. With range
            ' 0 to 1000, position 1005 shows as 1000.
            pos = Axis.CurrentPosition
            If pos > TrackBar1.Maximum Then pos = TrackBar1.Maximum
            If pos < TrackBar1.Minimum Then pos = TrackBar1.Minimum
            TrackBar1.Value = pos

            If Ixrarix61161.ErrorBits > 0 OrElse (Ixrarix61161.StatusBits And Not &H100UI) > 255 Then
                ToolStripStatusLabel2.Image = ImageList3.Images(2)
                ToolStripStatusLabel2.ToolTipText = "Tensioner error"

            ElseIf (Ixrarix61161.StatusBits And (eDevSts.AtTension Or eDevSts.ValidTension)) <> 0 Then
                ToolStripStatusLabel2.Image = ImageList3.Images(1)
                ToolStripStatusLabel2.ToolTipText = "Tensioner: " + Ixrarix61161.TensionControlMode.ToString

            Else
                ToolStripStatusLabel2.Image = ImageList3.Images(0)
                ToolStripStatusLabel2.ToolTipText = "Tensioner is idle"
            End If


        End If

    End Sub

    ''' <summary>
    ''' Clamps the entry into MinPos..MaxPos before assigning SetPosition; with MaxPos 800, an entry
    ''' of 950 becomes 800. Each tick and worker pass sends mSetPositionRequested whenever
    ''' SetPositionChangeFlag is raised. The label shows "(not set)" until the next operator panel
    ''' refresh.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            Label131.Text = "(not set)"
            If Pos > Me.mDriveAxis(0).mMaxPos Then Pos = Me.mDriveAxis(0).mMaxPos
            If Pos < Me.mDriveAxis(0).mMinPos Then Pos = Me.mDriveAxis(0).mMinPos
            Me.mDriveAxis(0).SetPosition = Pos
        End If
    End Sub

    ''' <summary>
    ''' A yellow background marks text that Int32.TryParse rejects.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            TextBox14.BackColor = System.Drawing.SystemColors.Window
        Else
            TextBox14.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' This button and Button15, Button14, Button13, Button12 and Button11 only change TextBox14 by
    ''' ±20, ±200 or ±1000. Nothing is sent until Button17 is clicked, and unparsable text is left
    ''' as it is.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            TextBox14.Text = (Pos + 20).ToString
        End If
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            TextBox14.Text = (Pos + 200).ToString
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            TextBox14.Text = (Pos + 1000).ToString
        End If
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            TextBox14.Text = (Pos - 20).ToString
        End If
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            TextBox14.Text = (Pos - 200).ToString
        End If
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim Pos As Integer
        Dim TMP As String

        TMP = TextBox14.Text
        If Int32.TryParse(TMP, Pos) Then
            TextBox14.Text = (Pos - 1000).ToString
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Mode is not used. Example: DeviceBasePoint 100, AxisOffset 10, position 50 and
    ''' GlobalDirection -1 give 60.
    ''' </summary>
    Protected Overrides Sub UpdateAxisBasePoints(Mode As ePosMode)
        mDriveAxis(0).AxisBasePoint = DeviceBasePoint + mDriveAxis(0).AxisOffset + (mDriveAxis(0).mCurrentPosition * mDriveAxis(0).GlobalDirection)
    End Sub

    ''' <summary>
    ''' Skips the pass while the control is disabled, the interface is missing or closed, or a
    ''' communication error stands (until ClearErrors clears it). The deadman state is mapped to a
    ''' bus action, and UpdateDriveBusAsync runs synchronously here, so the UI thread waits for the
    ''' whole bus exchange.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        Debug.WriteLine("+++ Tick 6117")
        If Not CType(Me, Control).Enabled Then Exit Sub
        If mComInterface Is Nothing Then Exit Sub
        If Not mComInterface.IsOpen Then Exit Sub
        If HasCommunicationError Then Exit Sub 'Do not run after any communication timeout


        ' The flag is cleared here, so the same check inside UpdateDriveBusAsync finds it lowered
        ' and does not send the position twice.
        If mDriveAxis(0).SetPositionChangeFlag Then
            DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
            mDriveAxis(0).SetPositionChangeFlag = False
        End If

        Dim ds As eDeadmanState = IxrarixDeadmanButton1.DeadmanState()
        Select Case ds
            Case eDeadmanState.DoOnceAction
                Debug.WriteLine("UpdateDrive Start")
                UpdateDriveBusAsync(eDriveAction.StartMove)
            Case eDeadmanState.Confirmed
                Debug.WriteLine("UpdateDrive Conf")
                UpdateDriveBusAsync(eDriveAction.ContinueMove)
            Case eDeadmanState.NotConfirmed
                Debug.WriteLine("UpdateDrive Stop")
                UpdateDriveBusAsync(eDriveAction.StopMoving)
                ' After a stop caused by a missing confirmation, the button is reset so a new move
                ' needs a fresh start action.
                IxrarixDeadmanButton1.Reset()
            Case eDeadmanState.Idle
                UpdateDriveBusAsync(eDriveAction.GetStatus)
        End Select
    End Sub

    ''' <summary>
    ''' Applies the deferred GUI updates on the UI thread. Each flag is cleared before its update,
    ''' so a new answer flagged during the update is kept for the next paint.
    ''' </summary>
    Private Sub Ixrarix6117_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        If MustUpdateGuiAfterInitialize Then
            MustUpdateGuiAfterInitialize = False
            TextBox14.Text = mDriveAxis(0).CurrentPosition.ToString
        End If

        If MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            UpdateGuiDeviceStatus(LastGstsAnswer)
        End If
        If MustUpdateGuiAfterReadConfig Then
            MustUpdateGuiAfterReadConfig = False
            UpdateGuiReadConfig(Me.LastRdcfAnswer)
        End If

    End Sub

    ''' <summary>
    ''' Only sets SupervisorTimeout; the slow pass keeps running. Stop prevents the error from being
    ''' set again on each further interval.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDevErr.SupervisorTimeout)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Ends the 5000 ms hold. The next GSTS drops StopLimit unless the switch or the range test
    ''' still holds it.
    ''' </summary>
    Private Sub StopSwitchElongationTimer_Elapsed(sender As Object, e As EventArgs) Handles StopSwitchElongationTimer.Elapsed
        StopSwitchElongationTimer.Stop()
        Me.StopSwitchElongationFlag = False
    End Sub

    ''' <summary>
    ''' Stops and disposes the three timers, then disposes the worker.
    ''' </summary>
    Private Sub Ixrarix6117_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        TickTimer.Dispose()
        SupervisorTimer.Stop()
        SupervisorTimer.Dispose()
        StopSwitchElongationTimer.Stop()
        StopSwitchElongationTimer.Dispose()
        Me.UpdateAsyncWorker.Dispose()
    End Sub
End Class
