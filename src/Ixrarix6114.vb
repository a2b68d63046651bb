' Runs a single-axis drive as a WinForms user control with two stacked panels, a setup panel and
' an operator panel. Every device command is "#", the bus address, a four-letter mnemonic and a
' line feed, sent through mComInterface.RemoteCmd, and the answers are parsed as fixed-offset hex
' fields. Initialize starts a task that reads IDFY, RDCF and GSTS. After that, UpdateDrive passes
' the latest requested action to a BackgroundWorker, and a one-second UI timer runs hold-to-move
' from Button11. Bus code never writes to controls directly: it stores the raw answer, sets a
' MustUpdateGui flag and calls Invalidate, and the Paint handler then copies the data into the
' controls.
Imports System.ComponentModel
Imports System.Math

Public Class Ixrarix6114
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Set by bus code on any thread and consumed and cleared by the Paint handler.
    ''' </summary>
    Private MustUpdateGuiAfterInitialize As Boolean = False
    Private MustUpdateGuiAfterGetStatus As Boolean = False
    Private MustUpdateGuiAfterReadConfig As Boolean = False
    ''' <summary>
    ''' The raw GSTS answer, kept so that UpdateGuiDeviceStatus can decode it later on the UI
    ''' thread.
    ''' </summary>
    Private LastGstsAnswer As String
    ''' <summary>
    ''' The raw RDCF answer from the last successful read; the Paint handler and
    ''' ReadTedsBackupString both use it.
    ''' </summary>
    Private LastRdcfAnswer As String

    ''' <summary>
    ''' A Forms timer, so Tick runs on the UI thread; the Appearance setter starts it for the setup
    ''' and operator panels and stops it for Hidden.
    ''' </summary>
    Private WithEvents TickTimer As New Windows.Forms.Timer
    ''' <summary>
    ''' A System.Timers.Timer whose Elapsed runs on a pool thread; each worker pass starts it, and
    ''' if it fires before the pass stops it, InvokeTimeout is set.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer
    Private WithEvents UpdateAsyncWorker As BackgroundWorker
    ''' <summary>
    ''' Times one worker pass; the result goes to mBusTimeForStatusUpdate.
    ''' </summary>
    Private stpw As New Stopwatch

    Private IsFeatureLimSwitchEnabled As Boolean
    Private BusTask As Threading.Tasks.Task
    ''' <summary>
    ''' Only the newest request is kept; a second UpdateDrive call before the worker takes the first
    ''' one overwrites it.
    ''' </summary>
    Private RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    Private TmpAction As eDriveAction

    Public Enum eOperatorRequest
        ContinueMove
        DoNotMove
    End Enum
    ''' <summary>
    ''' Set on MouseDown and cleared on MouseUp or when CheckOperatorRequestPan finds the pointer
    ''' outside Button11.
    ''' </summary>
    Private MouseIsDownOverButton11 As Boolean = False

    Public Sub New()

        InitializeComponent()

        ' Stays set until InitializeBusHardwareAsync finishes without a communication error.
        Me.SetDeviceError(eErrorBits.DriveNotInitialized)

        ' Both panels sit at the origin with the same size, so switching views only changes
        ' visibility.
        Panel1.Location = New Point(0, 0)
        Panel2.Location = New Point(0, 0)
        Panel1.Size = New Size(624, 500)
        Panel2.Size = New Size(624, 500)

        Me.Size = Panel1.Size

        ' Hidden hides both panels and stops TickTimer, so no bus traffic comes from the timer
        ' before Initialize and a panel switch.
        Me.Appearance = eAppearance.Hidden
        StatusStrip2.ImageList = ImageList2
        PictureBox1.Image = ImageList1.Images(0)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom

        TickTimer.Interval = 1000

        ' Assigning to a WithEvents field attaches the DoWork and RunWorkerCompleted handlers.
        Me.UpdateAsyncWorker = New BackgroundWorker()

    End Sub

    ''' <summary>
    ''' Only mEnabled is stored; UpdateOperatorPanel reads it, and a failed IDFY during
    ''' initialisation clears it.
    ''' </summary>
    Public Overrides Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)

            mEnabled = value

        End Set
    End Property

    ''' <summary>
    ''' The getter reads the state back from visibility: a visible Panel1 gives SetupPanel, a
    ''' visible Panel2 gives OperatorPanel or StatusPanel depending on whether Button11 is enabled,
    ''' and no visible panel gives Hidden.
    ''' </summary>
    Public Overrides Property Appearance As eAppearance
        Get
            If Panel1.Visible = True Then
                Return eAppearance.SetupPanel
            Else
                If Panel2.Visible = True Then
                    If Me.Button11.Enabled = True Then
                        Return eAppearance.OperatorPanel
                    Else
                        Return eAppearance.StatusPanel
                    End If
                Else
                    Return eAppearance.Hidden
                End If

            End If
        End Get
        Set(value As eAppearance)

            If value = eAppearance.OperatorPanel Then

                Panel2.Show()
                Panel1.Hide()

                TickTimer.Start()


            ElseIf value = eAppearance.SetupPanel Then

                Panel2.Hide()
                Panel1.Show()
                TickTimer.Start()

            ElseIf value = eAppearance.Hidden Then

                Panel1.Hide()
                Panel2.Hide()
                TickTimer.Stop()

            Else

                ' StatusPanel and any other value only stop the timer; visibility and Button11
                ' stay as they are.
                TickTimer.Stop()

            End If
        End Set
    End Property

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Me.DeviceClearStatus()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Dropping the "Model & Serial & ":"" prefix of the backup leaves the same field offsets as
        ' the RDCF answer parsed in DeviceReadConfig and UpdateGuiReadConfig.
        Dim TedsString As String = IxrarixDriveServices.GetTbkString(Me).Substring(mModel.Length + mSerial.Length + 1)

        ' The offsets are 2 for the feature byte, 4 and 8 for two Int16 values, 12 for MinPos, 16
        ' for MaxPos, 20 for ParkPosition and 24 for the tolerance byte. Int16 hex parsing is
        ' two's complement, so "FF38" shows as -200.
        TextBox13.Text = Byte.Parse(TedsString.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString()
        TextBox9.Text = Int16.Parse(TedsString.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString()
        TextBox10.Text = Int16.Parse(TedsString.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString()
        TextBox11.Text = Int16.Parse(TedsString.Substring(20, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString()
        TextBox12.Text = Byte.Parse(TedsString.Substring(24, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString()
        TextBox8.Text = CType(Int16.Parse(TedsString.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)
        TextBox6.Text = Int16.Parse(TedsString.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString()
    End Sub

    ''' <summary>
    ''' Runs a fresh RDCF on the caller's thread; if that read fails, the previous answer, or
    ''' Nothing if no read has succeeded, is returned.
    ''' </summary>
    Public Overrides Function ReadTedsBackupString() As String
        Me.DeviceReadConfig()
        Return LastRdcfAnswer
    End Function

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        Me.DeviceReadConfig()
    End Sub

    ''' <summary>
    ''' Builds the WRCF payload in RDCF field order: "11", the feature byte, TextBox8, TextBox6,
    ''' MinPos, MaxPos, ParkPosition and tolerance, then ten zero digits, 36 characters in all. A
    ''' negative MinPos of -200 is sent as "FF38".
    ''' </summary>
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click

        Dim RemoteAnswer As String = ""
        Dim RemoteError As String = ""
        Dim ByteVal As Byte
        Dim Int16Val As Int16
        Dim ConfigValue As String = "11"

        ' Any entry that isn't a number or is out of range for Byte or Int16 ends the method
        ' before anything is sent.
        Try
        ByteVal = Byte.Parse(TextBox13.Text)

        ConfigValue += ByteVal.ToString("X02")
        Int16Val = Int16.Parse(TextBox8.Text) : ConfigValue += Int16Val.ToString("X04")
        Int16Val = Int16.Parse(TextBox6.Text) : ConfigValue += Int16Val.ToString("X04")
        Int16Val = Int16.Parse(TextBox9.Text) : ConfigValue += Int16Val.ToString("X04")
        Int16Val = Int16.Parse(TextBox10.Text) : ConfigValue += Int16Val.ToString("X04")
        Int16Val = Int16.Parse(TextBox11.Text) : ConfigValue += Int16Val.ToString("X04")
        ByteVal = Byte.Parse(TextBox12.Text) : ConfigValue += ByteVal.ToString("X02")
        ConfigValue += "0000"
        ConfigValue += "0000"
        ConfigValue += "00"

        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        mComInterface.RemoteCmd("#" + mBusAddress + "WRCF" + ConfigValue + Chr(10), RemoteAnswer, RemoteError)
        Log(-1, RemoteAnswer + vbCrLf)

        ' STCF is sent only after WRCF answers OK, and success is reported only when both answers
        ' are OK. mDriveAxis keeps its old limits until the next RDCF.
        If RemoteError = "" Then

            If RemoteAnswer = "OK" Then

                mComInterface.RemoteCmd("#" + mBusAddress + "STCF" + Chr(10), RemoteAnswer, RemoteError)
                Log(-1, RemoteAnswer + vbCrLf)
                If RemoteAnswer = "OK" Then
                    MsgBox("Config written and flashed.")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the setup and builds the axes, then returns before the device has answered, because
    ''' the bus reads run in InitTask.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)

        Dim IxrarixDriveAxis1 As IxrarixDriveAxis
        Dim InitTask As Threading.Tasks.Task

        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        ' -1 until the first worker pass measures a real time.
        mBusTimeForStatusUpdate = -1
        mLongName = DriveSetup.LongName
        Appearance = eAppearance.Hidden
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        If DriveSetup.ConfigData IsNot Nothing Then
            ' Clone gives this drive its own array, so later changes to the setup's array don't
            ' reach it.
            mStaticConfigData = DirectCast(DriveSetup.ConfigData.Clone, String())
        Else
            ' ReDim to -1 leaves an empty array rather than Nothing.
            ReDim mStaticConfigData(-1)
        End If

        For i As Int32 = 0 To DriveSetup.Axes.Length() - 1

            IxrarixDriveAxis1 = New IxrarixDriveAxis()

            ' Each XML axis must sit at the position given by its Index; for example Axes(1) with
            ' Index 0 throws.
            If DriveSetup.Axes(i).Index = i Then

                IxrarixDriveAxis1.mName = DriveSetup.Axes(i).Name
                IxrarixDriveAxis1.mLongName = DriveSetup.Axes(i).LongName

                ' The park position always comes from RDCF, so a non-zero XML value is only
                ' logged.
                If DriveSetup.Axes(i).ParkPosition <> 0 Then
                    Log(3, "XML-Parkposition is ignored, taken from device." & vbCrLf)
                End If

                IxrarixDriveAxis1.mIsReadOnlyAxis = False

                ' Later code uses only element 0, so the first axis is the one driven.
                mDriveAxis.Add(IxrarixDriveAxis1)

            Else

                Throw New ArgumentException("XML-File DriveAxis Index mismatch.", "DriveAxis-Index")

            End If

        Next

        mComInterface.IsBusInUse = False

        ' Only the "not initialized" bit 512 from the constructor stays set until the task below
        ' has read IDFY, RDCF and GSTS.
        mErrorBits = 512UI
        mHasCommunicationError = False

        InitTask = New Threading.Tasks.Task(New Action(AddressOf InitializeBusHardwareAsync))
        InitTask.Start()
        ' Only faults are logged, with the inner exception's message, for example the
        ' NotSupportedException from the model check below.
        InitTask.ContinueWith(Sub(ft) Log(3, ft.Exception.InnerException.Message & vbCrLf), Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted)

    End Sub

    ''' <summary>
    ''' The IDFY answer has the model at characters 3 to 6, the serial at 7 to 10, the firmware at
    ''' 11 to 14 and a hex feature byte at 15 to 16. RDCF and then GSTS follow, so the park-position
    ''' check uses the limits that were just read.
    ''' </summary>
    Private Sub InitializeBusHardwareAsync()

        Dim RemoteAnswer As String = ""
        Dim RemoteError As String = ""

        ' A thread's name can only be set once, and pool threads are reused, so the name is set
        ' only if it is still empty.
        If Threading.Thread.CurrentThread.Name Is Nothing Then Threading.Thread.CurrentThread.Name = "InitAsync-Thread"

        'IDFY
        mComInterface.RemoteCmd("#" + mBusAddress + "IDFY" + Chr(10), RemoteAnswer, RemoteError)

        If RemoteError = "" Then

            ' An answer shorter than seven characters throws ArgumentOutOfRangeException, which
            ' also ends in the faulted continuation.
            If RemoteAnswer.Substring(3, 4) <> "6114" Then

                Throw New NotSupportedException("Device is not a model IXRARIX6114. It reports: " + RemoteAnswer.Substring(3, 4))

            End If

            mSerial = RemoteAnswer.Substring(7, 4)
            mFirmware = RemoteAnswer.Substring(11, 4)
            ' RDCF overwrites this value right after, taking it from offset 2 of its own answer.
            mFeatureBits = Byte.Parse(RemoteAnswer.Substring(15, 2), Globalization.NumberStyles.AllowHexSpecifier)

            'RDCF
            DeviceReadConfig()

            'GSTS
            Me.DeviceGetStatus(IsDeadManTick:=False)

            ' If RDCF failed, this check compares against whatever limits the axis already held.
            If mDriveAxis(0).mParkPosition < mDriveAxis(0).mMinPos OrElse mDriveAxis(0).mParkPosition > mDriveAxis(0).mMaxPos Then
                SetDeviceError(eErrorBits.InvalidParkPosition)
            End If

            ' Using the current position as the requested setpoint means a later MRUN has no new
            ' target to move to.
            mDriveAxis(0).mSetPositionRequested = mDriveAxis(0).mCurrentPosition

            MustUpdateGuiAfterInitialize = True
            Me.Invalidate()
            ' If RDCF or GSTS set a communication error, bit 512 stays set. The else branch leaves
            ' it set too, and also clears mEnabled.
            If mHasCommunicationError = False Then Me.ClearDeviceError(eErrorBits.DriveNotInitialized)

        Else

            mHasCommunicationError = True
            mEnabled = False
            Log(3, RemoteError)

        End If


    End Sub

    ''' <summary>
    ''' Returns False without queuing when CanUpdate is False. A busy worker picks up the new
    ''' request in its running loop, so only an idle worker is started.
    ''' </summary>
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean

        If Me.CanUpdate = True Then

            SyncLock ActionLock
                RequestedAction = Action
            End SyncLock

            If UpdateAsyncWorker.IsBusy = False Then
                UpdateAsyncWorker.RunWorkerAsync()
            End If

            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Each pass takes the request and resets it to Idle under the lock, then runs one bus cycle.
    ''' The loop ends when a pass finds Idle, so UpdateDrive(Idle) does no bus work.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork

        Do Until RequestedAction = eDriveAction.Idle

            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock

            stpw.Reset()
            stpw.Start()

            ' Restarted on every pass, so the one-second limit applies to each cycle separately.
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()

            UpdateDriveBusAsync(TmpAction)

        Loop

    End Sub

    Private Sub UpdateAsyncWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        ' A request that arrives after the loop's last check but before completion would be left
        ' waiting, so the worker is restarted.
        If RequestedAction <> eDriveAction.Idle AndAlso UpdateAsyncWorker.IsBusy = False Then
            UpdateAsyncWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' A pending setpoint is sent before the action so that MRUN moves toward it. StopMoving and
    ''' any unlisted action send MSTP and then read status. StartMove decides from the previous
    ''' status and then reads status with a deadman tick.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)

        Try

            'Take over SetPosition if edited
            If mDriveAxis(0).SetPositionChangeFlag = True Then
                DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
                mDriveAxis(0).SetPositionChangeFlag = False
            End If

            Select Case Action

                Case Is = eDriveAction.GetStatus

                    DeviceGetStatus(False)

                Case Is = eDriveAction.ContinueMove

                    Dim WorkBits As Byte = 0

                    ' Read with a deadman tick first, so the run decision below uses fresh status.
                    DeviceGetStatus(True)

                    Dim IsBlocked As Boolean
                    With mDriveAxis(0)
                        ' Collision, jam, limit stop or device error bit 8192 each block a new
                        ' run.
                        IsBlocked = .mCollisionStop Or .mStopJam Or .mStopLimit Or IsDeviceErrorBitSet(8192UI)
                        ' Bit 0 of WorkBits means "run needed"; it is set only if the axis is
                        ' idle, unblocked and not yet at its destination.
                        If ((.IsMoving = False) AndAlso (IsBlocked = False) AndAlso (.DestinationReached = False)) Then WorkBits = WorkBits Or &H1
                    End With

                    If WorkBits > 0 Then

                        DeviceMotorRun()

                    End If


                Case Is = eDriveAction.StopMoving

                    DeviceMotorStop()
                    DeviceGetStatus(False)

                Case Is = eDriveAction.StartMove

                    With mDriveAxis(0)
                        If .IsMoving = False AndAlso .DestinationReached = False Then
                            DeviceMotorRun()
                        End If
                    End With

                    DeviceGetStatus(True)

                Case Else
                    DeviceMotorStop()
                    DeviceGetStatus(False)

            End Select

            ' On an exception these two lines are skipped, so the supervisor keeps running and
            ' sets InvokeTimeout about one second after the pass started.
            SupervisorTimer.Stop()
            stpw.Stop()

            ' Covers the whole pass, including any SPOS sent at the start.
            mBusTimeForStatusUpdate = stpw.ElapsedMilliseconds

        Catch ex As Exception

            Log(3, "Exception from " & ex.Source & ", " & ex.Message)
            Me.SetDeviceError(eDeviceError.ProgramError)

        End Try

        ' Raised after every pass, including one that ended in an exception.
        RaiseEventDriveStatusUpdated(Me)

    End Sub

    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)

    End Sub

    ''' <summary>
    ''' All error bits are zeroed first, including bit 512. If the IDFY probe fails, the method
    ''' returns with the bits still zero and the communication error still set; if it succeeds, CLRS
    ''' follows.
    ''' </summary>
    Public Overrides Sub ClearErrors()

        Dim strAnswer As String = ""
        Dim strError As String = ""


        mErrorBits = 0UI

        'Wenn com nicht ok, kann IDFY verwendet werden
        If mHasCommunicationError = True Then

            mComInterface.RemoteCmd("#" + mBusAddress + "IDFY" + Chr(10), strAnswer, strError)

            If strError = "" Then
                mHasCommunicationError = False
            Else
                Log(3, strError)
                Exit Sub
            End If

        End If

        Me.DeviceClearStatus()

    End Sub

    ''' <summary>
    ''' Only the feature byte, MinPos, MaxPos, ParkPosition and tolerance are stored; the values at
    ''' offsets 4 and 8 are shown in the GUI only. Limits parse as signed Int16, so "FF38" becomes
    ''' -200. On a transport error only the communication error flag changes.
    ''' </summary>
    Private Sub DeviceReadConfig()

        Dim strAnswer As String = ""
        Dim strError As String = ""
        Dim i16 As Int16

        mComInterface.RemoteCmd("#" + mBusAddress + "RDCF" + Chr(10), strAnswer, strError)

        If strError <> "" Then

            Log(3, strError + vbCrLf)
            mHasCommunicationError = True

        Else

            mFeatureBits = Byte.Parse(strAnswer.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)

            i16 = Int16.Parse(strAnswer.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mMinPos = i16

            i16 = Int16.Parse(strAnswer.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mMaxPos = i16

            i16 = Int16.Parse(strAnswer.Substring(20, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mParkPosition = i16

            Dim i8 As Byte

            i8 = Byte.Parse(strAnswer.Substring(24, 2), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mTolerance = i8

            ' Stored before the flag is set, so the Paint handler and ReadTedsBackupString see the
            ' same answer.
            LastRdcfAnswer = strAnswer
            MustUpdateGuiAfterReadConfig = True
            Me.Invalidate()

        End If


    End Sub

    ''' <summary>
    ''' Runs only from the Paint handler, on the UI thread. The limit boxes take their values from
    ''' mDriveAxis, which DeviceReadConfig has already filled.
    ''' </summary>
    Private Sub UpdateGuiReadConfig(ByVal ans As String)

        Dim ConfigA As Byte
        Dim i16 As Int16

        ConfigA = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox13.Text = mFeatureBits.ToString()

        i16 = Int16.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox8.Text = i16.ToString()

        i16 = Int16.Parse(ans.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox6.Text = i16.ToString

        TextBox9.Text = mDriveAxis(0).mMinPos
        TextBox10.Text = mDriveAxis(0).mMaxPos
        TextBox11.Text = mDriveAxis(0).mParkPosition
        TextBox12.Text = mDriveAxis(0).mTolerance

        ' UpdateOperatorPanel clamps the track bar value to these bounds, so they must follow the
        ' RDCF limits.
        TrackBar1.Minimum = mDriveAxis(0).mMinPos
        TrackBar1.Maximum = mDriveAxis(0).mMaxPos

    End Sub

    ''' <summary>
    ''' The operating stopwatch stops even if the command then fails. A transport error sets the
    ''' communication error; an answer other than OK is logged and passed to RaiseAnswerErrorFlags.
    ''' </summary>
    Private Sub DeviceMotorStop()

        Dim strAnswer As String = ""
        Dim strError As String = ""

        mDriveAxis(0).OperatingStopwatch.Stop()

        mComInterface.RemoteCmd("#" + mBusAddress + "MSTP" + Chr(10), strAnswer, strError)
        If strError = "" Then

            If strAnswer <> "OK" Then

                Log(3, strAnswer + vbCrLf)
                Me.RaiseAnswerErrorFlags(strAnswer)

            End If

        Else

            mHasCommunicationError = True
            Log(3, strError + vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' Same answer handling as DeviceMotorStop; the stopwatch starts before MRUN, and the GSTS
    ''' moving bit later corrects it either way.
    ''' </summary>
    Private Sub DeviceMotorRun()

        Dim strAnswer As String = ""
        Dim strError As String = ""

        mDriveAxis(0).OperatingStopwatch.Start()

        mComInterface.RemoteCmd("#" + mBusAddress + "MRUN" + Chr(10), strAnswer, strError)

        If strError = "" Then

            If strAnswer <> "OK" Then

                Log(3, strAnswer + vbCrLf)
                Me.RaiseAnswerErrorFlags(strAnswer)

            End If

        Else

            mHasCommunicationError = True
            Log(3, strError + vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' The target is sent as four hex digits in two's complement: 1500 becomes "05DC" and -200
    ''' becomes "FF38".
    ''' </summary>
    Private Sub DeviceSetPosition(ByVal p0 As Int16)

        Dim strAnswer As String = ""
        Dim strError As String = ""

        mComInterface.RemoteCmd("#" + mBusAddress + "SPOS" + p0.ToString("X04") + Chr(10), strAnswer, strError)

        If strError = "" Then

            If strAnswer <> "OK" Then

                Log(3, strAnswer + vbCrLf)
                Me.RaiseAnswerErrorFlags(strAnswer)

            End If

        Else

            mHasCommunicationError = True
            Log(3, strError + vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' Sends CLRS and handles the answer the same way as MSTP and MRUN.
    ''' </summary>
    Private Sub DeviceClearStatus()

        Dim strAnswer As String = ""
        Dim strError As String = ""

        mComInterface.RemoteCmd("#" + mBusAddress + "CLRS" + Chr(10), strAnswer, strError)

        If strError = "" Then

            If strAnswer <> "OK" Then

                Log(3, strAnswer + vbCrLf)
                Me.RaiseAnswerErrorFlags(strAnswer)

            End If

        Else

            mHasCommunicationError = True
            Log(3, strError + vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' Copies each of the eight bits of the first GSTS byte into its own check box, from 0x1 on
    ''' CheckBox2 up to 0x80 on CheckBox6, shows the position field, and then refreshes the operator
    ''' panel.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ByVal ans As String)

        Dim ByteA As Byte

        ByteA = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)

        If (ByteA And &H1) <> 0 Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If

        If (ByteA And &H2) <> 0 Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If

        If (ByteA And &H4) <> 0 Then
            CheckBox11.Checked = True
        Else
            CheckBox11.Checked = False
        End If

        If (ByteA And &H8) <> 0 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If

        If (ByteA And &H10) <> 0 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        If (ByteA And &H20) <> 0 Then
            CheckBox7.Checked = True
        Else
            CheckBox7.Checked = False
        End If

        If (ByteA And &H40) <> 0 Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        If (ByteA And &H80) <> 0 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If

        ' Characters 2 to 5 of GSTS hold the current position as a signed hex Int16.
        Label10.Text = Int16.Parse(ans.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString()
        UpdateOperatorPanel()
    End Sub
    
    ''' <summary>
    ''' The GSTS answer has a status byte at characters 0 to 1, the current position at 2 to 5 and
    ''' the device's setpoint at 6 to 9. The moving bit drives the operating stopwatch, bit 0x4 sets
    ''' bit 2 of mStatusBits, and bits 0x20, 0x40 and 0x80 set or clear device errors 16, 128 and
    ''' 8192.
    ''' </summary>
    Private Sub DeviceGetStatus(ByVal IsDeadManTick As Boolean)

        Dim RemoteAnswer As String = ""
        Dim strError As String = ""
        Dim ans8 As Byte
        Dim nextStopLimit As Boolean
        Dim nextReachedLimit As Boolean
        Dim axis As IxrarixDriveAxis = mDriveAxis(0)

        ' A plain status read sends a counter of 0. Deadman ticks count 1 to 255 and then wrap
        ' back to 1, so a tick never sends 0: 254, 255, 1.
        If IsDeadManTick = True Then

            If Me.DeadmanCounter = &HFF Then
                Me.DeadmanCounter = 1
            Else
                Me.DeadmanCounter += 1
            End If

        Else

            Me.DeadmanCounter = 0

        End If

        ' The counter goes out as two hex digits; a counter of 10 sends "GSTS0A".
        mComInterface.RemoteCmd("#" + mBusAddress + "GSTS" & DeadmanCounter.ToString("X02") + Chr(10), RemoteAnswer, strError)

        If strError = "" Then

            Try

                ans8 = Byte.Parse(RemoteAnswer.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)

                If (ans8 And &H1) = 0 Then
                    axis.mIsMoving = False
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    axis.mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If

                ' This value is overwritten by the tolerance check further down.
                If (ans8 And &H2) = 0 Then
                    axis.mDestinationReached = False
                Else
                    axis.mDestinationReached = True
                End If

                ' Bit 0x4 counts toward the limit stop only when feature bit 0x80 is set in the
                ' config.
                If (ans8 And &H4) <> 0 AndAlso (mFeatureBits And &H80UL) <> 0UL Then
                    nextReachedLimit = True
                Else
                    nextReachedLimit = False

                End If

                If (ans8 And &H4) <> 0 Then
                    mStatusBits = mStatusBits Or 2UL
                Else
                    mStatusBits = mStatusBits And (Not 2UL)
                End If

                If (ans8 And &H8) = 0 Then
                    mDriveEnableStatus = False
                Else
                    mDriveEnableStatus = True
                End If

                If (ans8 And &H10) = 0 Then
                    axis.mStopJam = False
                Else
                    axis.mStopJam = True
                End If

                If (ans8 And &H20) = 0 Then
                    Me.ClearDeviceError(16UI)
                Else
                    Me.SetDeviceError(16UI)
                End If

                If (ans8 And &H40) = 0 Then
                    Me.ClearDeviceError(128UI)
                Else
                    Me.SetDeviceError(128UI)
                End If

                If (ans8 And &H80) = 0 Then
                    Me.ClearDeviceError(8192UI)
                Else
                    Me.SetDeviceError(8192UI)
                End If

                axis.mCurrentPosition = Int16.Parse(RemoteAnswer.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier)
                axis.mSetPositionFromDevice = Int16.Parse(RemoteAnswer.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier)

                ' With a current position of 1000, a device setpoint of 1003 and a tolerance of 5,
                ' the difference of 3 counts as reached.
                If Abs(axis.mCurrentPosition - axis.mSetPositionFromDevice) <= axis.mTolerance Then
                    axis.mDestinationReached = True
                Else
                    axis.mDestinationReached = False
                End If

                ' The comparisons are strict, so a position equal to MinPos or MaxPos already
                ' counts as a limit stop; with MinPos at -200, a position of -200 stops.
                If axis.mCurrentPosition < axis.mMaxPos AndAlso
                    axis.mCurrentPosition > axis.mMinPos Then
                    nextStopLimit = False
                Else
                    nextStopLimit = True
                End If

                ' True if the position is at or beyond a limit, or if the enabled limit bit is
                ' set.
                axis.mStopLimit = If(nextStopLimit = True, True, nextReachedLimit)

                LastGstsAnswer = RemoteAnswer
                MustUpdateGuiAfterGetStatus = True
                Me.Invalidate()


            Catch

                Log(3, "Decode error: " + RemoteAnswer + vbCrLf)
                Me.RaiseAnswerErrorFlags("ERR:PARM")

            End Try

        Else

            Log(3, strError + vbCrLf)
            mHasCommunicationError = True

        End If

    End Sub

    ''' <summary>
    ''' When mEnabled is False, the name is blanked and all six icons are reset to image 0, while
    ''' the number labels keep their last values. Otherwise each state picks an odd image index when
    ''' true and the next even one when false.
    ''' </summary>
    Private Sub UpdateOperatorPanel()
        Dim tmp As IxrarixDriveAxis = mDriveAxis(0)

        If mEnabled = False Then

            Label22.Text = ""

            ToolStripStatusLabel11.ImageIndex = 0
            ToolStripStatusLabel12.ImageIndex = 0
            ToolStripStatusLabel13.ImageIndex = 0
            ToolStripStatusLabel14.ImageIndex = 0
            ToolStripStatusLabel15.ImageIndex = 0
            ToolStripStatusLabel16.ImageIndex = 0
            Return
        End If

        Label121.Text = tmp.MinPos.ToString()
        Label123.Text = tmp.MaxPos.ToString()
        Label127.Text = tmp.Unit
        Label129.Text = tmp.CurrentPosition.ToString()
        Label131.Text = tmp.SetPosition.ToString()

        Label22.Text = tmp.LongName

        If tmp.DestinationReached = True Then
            ToolStripStatusLabel11.ImageIndex = 1
        Else
            ToolStripStatusLabel11.ImageIndex = 2
        End If
        If tmp.IsMoving = True Then
            ToolStripStatusLabel12.ImageIndex = 3
        Else
            ToolStripStatusLabel12.ImageIndex = 4
        End If
        If tmp.StopLimit = True Then
            ToolStripStatusLabel13.ImageIndex = 5
        Else
            ToolStripStatusLabel13.ImageIndex = 6
        End If
        If tmp.StopJam = True Then
            ToolStripStatusLabel14.ImageIndex = 7
        Else
            ToolStripStatusLabel14.ImageIndex = 8
        End If
        If tmp.StopCollision = True Then
            ToolStripStatusLabel15.ImageIndex = 9
        Else
            ToolStripStatusLabel15.ImageIndex = 10
        End If
        If IsDeviceErrorBitSet(8192UI) = True Then
            ToolStripStatusLabel16.ImageIndex = 11
        Else
            ToolStripStatusLabel16.ImageIndex = 12
        End If

        'Update trackbar value
        Dim curVal As Integer = tmp.CurrentPosition
        If curVal > TrackBar1.Maximum Then curVal = TrackBar1.Maximum
        If curVal < TrackBar1.Minimum Then curVal = TrackBar1.Minimum

        TrackBar1.Value = curVal

    End Sub

    ''' <summary>
    ''' Text that isn't an integer is ignored. Label131 shows "(not set)" until the next panel
    ''' refresh, and SPOS goes out from TickTimer_Tick or UpdateDriveBusAsync once the axis reports
    ''' SetPositionChangeFlag.
    ''' </summary>
    Private Sub Button18_Click(sender As System.Object, e As System.EventArgs) Handles Button18.Click

        Dim NewSP As Integer

        If Integer.TryParse(TextBox16.Text, NewSP) = True Then
            Label131.Text = "(not set)"
            ' The entry is clamped to MinPos..MaxPos, as SetPosition throws outside them.
            If NewSP > mDriveAxis(0).mMaxPos Then NewSP = mDriveAxis(0).mMaxPos
            If NewSP < mDriveAxis(0).mMinPos Then NewSP = mDriveAxis(0).mMinPos
            mDriveAxis(0).SetPosition = NewSP
        End If

    End Sub

    ''' <summary>
    ''' The yellow background marks text that Button18 and the step buttons will ignore.
    ''' </summary>
    Private Sub TextBox16_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox16.TextChanged
        Dim DummyVal As Integer

        If Integer.TryParse(TextBox16.Text, DummyVal) = True Then
            TextBox16.BackColor = SystemColors.Window
        Else
            TextBox16.BackColor = Color.Yellow
        End If

    End Sub

    ''' <summary>
    ''' The six step buttons move only the text, by ±20, ±200 or ±1000; nothing is sent until
    ''' Button18 is clicked.
    ''' </summary>
    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        Dim NewSP As Integer

        If Integer.TryParse(TextBox16.Text, NewSP) = True Then
            TextBox16.Text = (NewSP + 20).ToString
        End If
    End Sub

    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        Dim NewSP As Integer

        If Integer.TryParse(TextBox16.Text, NewSP) = True Then
            TextBox16.Text = (NewSP + 200).ToString
        End If
    End Sub

    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        Dim NewSP As Integer

        If Integer.TryParse(TextBox16.Text, NewSP) = True Then
            TextBox16.Text = (NewSP + 1000).ToString
        End If
    End Sub

    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        Dim NewSP As Integer

        If Integer.TryParse(TextBox16.Text, NewSP) = True Then
            TextBox16.Text = (NewSP - 20).ToString
        End If
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        Dim NewSP As Integer

        If Integer.TryParse(TextBox16.Text, NewSP) = True Then
            TextBox16.Text = (NewSP - 200).ToString
        End If
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        Dim NewSP As Integer

        If Integer.TryParse(TextBox16.Text, NewSP) = True Then
            TextBox16.Text = (NewSP - 1000).ToString
        End If
    End Sub

    ''' <summary>
    ''' Returns ContinueMove only while the button press is remembered, the left mouse button is
    ''' held and the pointer is over Button11. Once the pointer leaves, the press is forgotten, so
    ''' sliding back onto the button needs a new press.
    ''' </summary>
    Private Function CheckOperatorRequestPan() As eOperatorRequest
        Dim RetVal As eOperatorRequest = eOperatorRequest.DoNotMove

        If MouseIsDownOverButton11 = True AndAlso Control.MouseButtons = MouseButtons.Left Then
            Dim xy As Point = Control.MousePosition

            ' PointToClient gives coordinates relative to the button, and adding its Location
            ' moves them into the parent's space that Bounds uses. With the button at (100,50) and
            ' size 80x30, a client point of (10,5) becomes (110,55), which is inside.
            xy = Button11.PointToClient(xy)

            xy.Offset(Button11.Location)

            If Button11.Bounds.Contains(xy) = True Then
                RetVal = eOperatorRequest.ContinueMove
            Else
                MouseIsDownOverButton11 = False
            End If
        End If

        ' Gold shows the operator that hold-to-move is active; otherwise the default look is
        ' restored.
        If RetVal = eOperatorRequest.ContinueMove Then
            Button11.BackColor = Color.Gold

        Else
            Button11.BackColor = SystemColors.Control
            Button11.UseVisualStyleBackColor = True

        End If
        Return RetVal

    End Function

    Private Sub Button11_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Button11.MouseDown
        MouseIsDownOverButton11 = True
    End Sub

    Private Sub Button11_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Button11.MouseUp
        MouseIsDownOverButton11 = False
    End Sub

    ''' <summary>
    ''' Runs every second on the UI thread while a panel is visible, and is skipped when the control
    ''' is disabled, the interface is missing or closed, or a communication error is flagged. A
    ''' pending setpoint is sent first. Without a hold, status is read plainly and a moving axis is
    ''' stopped; with a hold, status is read with a deadman tick and an idle axis that hasn't
    ''' arrived gets MRUN.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As System.Object, e As System.EventArgs) Handles TickTimer.Tick

        If DirectCast(Me, Control).Enabled = False Then Exit Sub
        If mComInterface Is Nothing Then Exit Sub
        If mComInterface.IsOpen = False Then Exit Sub
        If Me.HasCommunicationError = True Then Exit Sub

        If mDriveAxis(0).SetPositionChangeFlag = True Then
            DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
            mDriveAxis(0).SetPositionChangeFlag = False
        End If

        Dim tmp As eOperatorRequest = CheckOperatorRequestPan()

        If tmp = eOperatorRequest.DoNotMove Then
            DeviceGetStatus(False)
            If mDriveAxis(0).IsMoving = True Then
                DeviceMotorStop()
            End If

        ElseIf tmp = eOperatorRequest.ContinueMove Then
            DeviceGetStatus(True)
            With mDriveAxis(0)
                If .IsMoving = False AndAlso .DestinationReached = False Then
                    DeviceMotorRun()
                End If
            End With
        Else

            DeviceMotorStop()

        End If

    End Sub

    ''' <summary>
    ''' Stops the UI poll so that no further ticks reach the bus after disposal.
    ''' </summary>
    Private Sub Ixrarix6114_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        TickTimer.Stop()
    End Sub

    ''' <summary>
    ''' Each flag is cleared before its update, so if bus code sets it again meanwhile, the next
    ''' paint repeats the update. The initialisation step sets the unit and fills TextBox16 with the
    ''' current position as the starting setpoint.
    ''' </summary>
    Private Sub Ixrarix6114_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint

        If MustUpdateGuiAfterInitialize Then
            MustUpdateGuiAfterInitialize = False
            mDriveAxis(0).mUnit = "mm"
            TextBox16.Text = mDriveAxis(0).CurrentPosition.ToString
        End If

        If MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            UpdateGuiDeviceStatus(LastGstsAnswer)
        End If

        If MustUpdateGuiAfterReadConfig Then
            MustUpdateGuiAfterReadConfig = False
            UpdateGuiReadConfig(LastRdcfAnswer)
        End If

    End Sub

    ''' <summary>
    ''' Fires only if a worker pass is still running after 1000 ms; it sets the error once and stops
    ''' itself, and the pass goes on.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As System.Object, e As System.EventArgs) Handles SupervisorTimer.Elapsed
        Me.SetDeviceError(eDeviceError.InvokeTimeout)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Each distance is taken as a percentage of the travel: with limits 0 to 1000 and position 150
    ''' it is 15 percent, which is within 20, so "near to MIN end" (MIN is tested first). Because VB
    ''' "/" works in Double, equal limits give NaN or Infinity, both comparisons fail, and the text
    ''' becomes "not near to one end".
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click

        Dim DistanceToMinEnd As Int32 = Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MinPos)
        Dim DistanceToMaxEnd As Int32 = Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MaxPos)

        Dim Direction As String = ""
        Dim RemoteAnswer As String = ""
        Dim RemoteError As String = ""

        If (100 * DistanceToMinEnd / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos)) <= 20 Then
            Direction = "near to MIN end"
        ElseIf (100 * DistanceToMaxEnd / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos)) <= 20 Then
            Direction = "near to MAX end"
        Else
            Direction = "not near to one end"
        End If

        Dim Enabled As Boolean
        Dim RemoteCmd As String

        ' TopMost is switched off so the InputBox can appear above the parent form, and restored
        ' afterwards.
        Dim SavedTm As Boolean = Me.ParentForm.TopMost
        Me.ParentForm.TopMost = False

        Dim CentralDirection As String = InputBox("Drive reports its current position is " + Direction + "." + vbCrLf + "To which end should drive move now? Enter MIN or MAX." + vbCrLf + "Be aware that moving to the wrong end can cause damages.", "")

        Me.ParentForm.TopMost = SavedTm

        ' While the manual move runs, mEnabled is cleared so UpdateOperatorPanel shows the
        ' disabled state; afterwards it takes the WinForms Enabled value read here.
        Enabled = DirectCast(Me, Control).Enabled
        mEnabled = False

        RemoteCmd = ""

        ' Only exactly "MIN" or "MAX" in upper case sends a command; any other text or Cancel
        ' sends nothing.
        If CentralDirection = "MIN" Then
            RemoteCmd = "DGMR!!9C"
        ElseIf CentralDirection = "MAX" Then
            RemoteCmd = "DGMR!!64"
        End If

        If RemoteCmd <> "" Then
            ' The answer isn't checked. The move runs for a fixed 1.5 s that blocks the UI thread,
            ' and then MSTP ends it.
            mComInterface.RemoteCmd("#" + mBusAddress + RemoteCmd + Chr(10), RemoteAnswer, RemoteError)
            Threading.Thread.Sleep(1500)
            DeviceMotorStop()
        End If

        mEnabled = Enabled

    End Sub

    ''' <summary>
    ''' Sends MSTP directly from the UI thread, outside the worker.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        DeviceMotorStop()
    End Sub

    ''' <summary>
    ''' Shows the first four hex characters of the DGRV answer with a "0x" prefix, so "01A3" shows
    ''' as "0x01A3"; a transport error is only logged.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim strAnswer As String = ""
        Dim strError As String = ""
        Dim ui16 As UInt16

        mComInterface.RemoteCmd("#" + mBusAddress + "DGRV" + Chr(10), strAnswer, strError)

        If strError = "" Then

            ui16 = UInt16.Parse(strAnswer.Substring(0, 4), Globalization.NumberStyles.AllowHexSpecifier)
            Label1.Text = "0x" + ui16.ToString("X04")

        Else

            Log(3, strError + vbCrLf)

        End If

    End Sub
End Class
