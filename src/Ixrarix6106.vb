' Windows Forms control that drives one motor axis over a text command bus. Every command is "#",
' the bus address, a four-letter code, an optional hex payload and a line feed, sent through
' mComInterface.RemoteCmd, which returns an answer and an error string. Initialize copies the
' declaration into base fields and starts a task that identifies the drive and reads its config
' and status. Host requests go through UpdateDrive to a BackgroundWorker, watched by a 1000 ms
' SupervisorTimer, while TickTimer polls from the UI thread when a panel is shown. Bus methods
' store raw answers, set MustUpdateGui flags and call Invalidate, and the Paint handler decodes
' them into controls.
Imports System.Threading
Imports System.ComponentModel

Partial Friend Class Ixrarix6106
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Width of Panel2, the operator panel; Panel1 keeps its own fixed width of 594.
    ''' </summary>
    Private Const DesignWidth As Integer = 632
    Private Const DesignHeight As Integer = 441
    ''' <summary>
    ''' These three flags are set by the bus-side methods, which may run on the init task or the
    ''' worker; the Paint handler checks each one, clears it and then refreshes the matching
    ''' controls.
    ''' </summary>
    Private MustUpdateGuiAfterInitialize As Boolean = False
    Private MustUpdateGuiAfterGetStatus As Boolean = False
    Private MustUpdateGuiAfterReadConfig As Boolean = False
    ' The run mode typed in TextBox3, copied on the UI thread: DeviceMotorRun also runs on the worker.
    Private mRunModeText As String = "10"
    ''' <summary>
    ''' Raw GSTS answer, kept so the Paint handler can decode it on the UI thread; it is written
    ''' only after a decode succeeded.
    ''' </summary>
    Private LastGstsAnswer As String
    ''' <summary>
    ''' Raw RDCF answer, written only on a successful read; UpdateGuiReadConfig decodes it and
    ''' ReadTedsBackupString returns it.
    ''' </summary>
    Private LastRdcfAnswer As String
    ''' <summary>
    ''' Taken from RDCF offset 20. Button8 only acts when it is 255 or 0; for any other value it
    ''' sends no move command.
    ''' </summary>
    Private mSetupDirection As Byte

    ''' <summary>
    ''' Forms timer, so Tick runs on the UI thread; the Appearance setter starts it for the operator
    ''' and setup panels and stops it otherwise.
    ''' </summary>
    Private WithEvents TickTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' System.Timers.Timer, so Elapsed runs on a pool thread; used as a watchdog over one worker
    ''' pass.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer
    Private WithEvents UpdateAsyncWorker As BackgroundWorker
    Public Event OperatorRequest1(data As Integer)
    Private stpw As New Stopwatch
    Private rc As IxrarixDriveRecorder
    ''' <summary>
    ''' Written by UpdateDrive and taken by DoWork, both under ActionLock; Idle means nothing
    ''' pending.
    ''' </summary>
    Private RequestedAction As eDriveAction
    Private TmpAction As eDriveAction
    ''' <summary>
    ''' Guards the hand-over of RequestedAction between callers and the worker.
    ''' </summary>
    Private ReadOnly ActionLock As New Object


    ''' <summary>
    ''' The control starts with DriveNotInitialized set; only InitializeBusHardwareAsync clears it,
    ''' after a read without a bus error.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.SetDeviceError(RenmeRixlerBase.eErrorBits.DriveNotInitialized)
        Panel1.Location = New Point(0, 0)
        Panel2.Location = New Point(0, 0)
        Panel1.Size = New Size(594, 587)
        Panel2.Size = New Size(DesignWidth, 587)
        ' The control starts at Panel1's size; showing Panel2 later does not resize it.
        Me.Size = Panel1.Size

        ' Goes through the Appearance setter, which shows Panel2, hides Panel1, enables Button10
        ' and starts TickTimer.
        Appearance = eAppearance.OperatorPanel
        StatusStrip2.ImageList = ImageList2
        ' Image 0 of ImageList1 is what the Enabled setter shows when enabled, image 1 when
        ' disabled.
        PictureBox1.Image = ImageList1.Images(0)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        TickTimer.Interval = 1000
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker
    End Sub

    ''' <summary>
    ''' The value lives in mEnabled, which TickTimer_Tick and UpdateOperatorPanel read. Button8
    ''' writes mEnabled directly, which pauses polling without changing Panel3 or the picture.
    ''' </summary>
    Public Overrides Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            mEnabled = value
            If mEnabled = True Then
                Panel3.Enabled = True
                PictureBox1.Image = ImageList1.Images(0)
            Else
                Panel3.Enabled = False
                PictureBox1.Image = ImageList1.Images(1)
            End If
        End Set
    End Property


    Public Overrides Property Appearance As eAppearance
        ' Appearance absorbs TickTimer to avoid printing two commands to the same drive.
        Get
            ' The mode is derived from what is visible rather than stored: Panel1 visible wins,
            ' then Panel2 with Button10 enabled or disabled, else Hidden.
            If Panel1.Visible Then Return eAppearance.SetupPanel
            If Panel2.Visible Then
                If Button10.Enabled Then Return eAppearance.OperatorPanel
                Return eAppearance.StatusPanel
            End If
            Return eAppearance.Hidden
        End Get
        Set(value As eAppearance)
            If value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()
                Button10.Enabled = True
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
                ' StatusPanel: the operator panel without its Move button, polled by the host.
                Panel2.Show()
                Panel1.Hide()
                Button10.Enabled = False
                TickTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the declaration into base fields, builds the axis list, then returns at once while
    ''' the bus setup runs on a task. A declared axis whose Index differs from its array position
    ''' throws before any bus traffic.
    ''' </summary>
    Public Overrides Sub Initialize(DriveSetup As IxrarixDriveDeclaration)
        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        ' The serial number is the bus address, so the TBK prefix stripped in Button2 uses its
        ' length.
        mSerial = mBusAddress
        ' Stays -1 until the first worker pass measures its bus time.
        mBusTimeForStatusUpdate = -1
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder


        If DriveSetup.ConfigData IsNot Nothing Then
            ' Clone gives the driver its own array, so later changes to the declaration's array do
            ' not reach it.
            mStaticConfigData = DirectCast(DriveSetup.ConfigData.Clone, String())
        Else
            mStaticConfigData = New String() {}
        End If

        ' this driver type supports one axis
        For i As Integer = 0 To DriveSetup.Axes.Length - 1
            Dim A As New IxrarixDriveAxis
            ' Example: axes declared with indexes 0 and 1 pass; a single axis declared with Index
            ' 1 throws.
            If DriveSetup.Axes(i).Index = i Then
                A.mName = DriveSetup.Axes(i).Name
                A.mLongName = DriveSetup.Axes(i).LongName
                ' The park position comes from the drive's RDCF answer, so a value in the
                ' declaration is only logged.
                If DriveSetup.Axes(i).ParkPosition <> 0 Then Log(3, "XML-Parkposition is ignored, taken from device." & vbNewLine)
                A.mIsReadOnlyAxis = False
                mDriveAxis.Add(A)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next
        mHasCommunicationError = False
        ' Any exception inside InitializeBusHardwareAsync, such as a too-short answer in
        ' Substring, faults the task; the OnlyOnFaulted continuation logs it and nothing else
        ' reports it.
        Dim T As New Task(AddressOf InitializeBusHardwareAsync)
        T.Start()
        T.ContinueWith(Sub(ft) Log(eErrorLevels.error, "Exception from " & ft.Exception.GetBaseException().Source & ", " & ft.Exception.GetBaseException().Message & vbNewLine), TaskContinuationOptions.OnlyOnFaulted)
    End Sub

    Private Sub InitializeBusHardwareAsync()
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        If Thread.CurrentThread.Name Is Nothing Then Thread.CurrentThread.Name = "InitAsync-Thread"
        ' With a bus address of "05" the command text is "#05IDFY" followed by a line feed; the
        ' same framing is used for every command below.
        mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, RemoteAnswer, ErrorString)
        If ErrorString <> "" Then
            Log(3, ErrorString & vbNewLine)
            mHasCommunicationError = True
            ' Leaving here keeps DriveNotInitialized set and the communication flag raised, so
            ' TickTimer_Tick skips polling until ClearErrors retries IDFY.
            Exit Sub
        End If
        ' Firmware is the four characters at offsets 11 to 14 of the IDFY answer.
        mFirmware = RemoteAnswer.Substring(11, 4)
        Me.mDriveAxis(0).mUnit = "0.1°"
        ' Config is read before status because DeviceGetStatus uses mFeatureBits and the min and
        ' max limits read here.
        DeviceReadConfig()
        DeviceGetStatus(False)
        ' A park position outside the limits read from the drive is flagged but does not stop
        ' initialization.
        If (mDriveAxis(0).mParkPosition < mDriveAxis(0).mMinPos) OrElse (mDriveAxis(0).mParkPosition > mDriveAxis(0).mMaxPos) Then Me.SetDeviceError(RenmeRixlerBase.eErrorBits.InvalidParkPosition)
        ' The Paint handler will then copy the current position into the set-position box.
        MustUpdateGuiAfterInitialize = True
        Invalidate()
        ' Cleared only after config and status were read without a bus error. An IDFY error exits
        ' earlier and leaves DriveNotInitialized set.
        If Not mHasCommunicationError Then Me.ClearDeviceError(RenmeRixlerBase.eErrorBits.DriveNotInitialized)
    End Sub

    ''' <summary>
    ''' Retries IDFY only when a communication error is recorded, and clears that flag only if IDFY
    ''' answers without a bus error. Every error bit is then cleared at once, including
    ''' DriveNotInitialized, before CLRS is sent; a failing CLRS raises flags again.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""

        '----------------------------------------
        ' Reset communication state
        '----------------------------------------
        If mHasCommunicationError = True Then
            mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, RemoteAnswer, ErrorString)
            If ErrorString = "" Then mHasCommunicationError = False
        End If

        '----------------------------------------
        ' Reset the error register
        '----------------------------------------
        mErrorBits = 0
        DeviceClearStatus()
    End Sub


    Protected Overrides Sub UpdateAxisBasePoints(Mode As RenmeRixlerBase.ePosMode)
        ' not used by this driver
    End Sub

    ''' <summary>
    ''' Returns False only when CanUpdate is False; otherwise True, even if the worker is busy. The
    ''' newest action overwrites one not yet taken: StartMove followed by GetStatus during a pass
    ''' leaves only GetStatus for the next pass.
    ''' </summary>
    Public Overrides Function UpdateDrive(Action As eDriveAction) As Boolean
        If Me.CanUpdate = False Then Return False
        SyncLock ActionLock
            RequestedAction = Action
        End SyncLock
        ' A busy worker will take the new action in its loop, or RunWorkerCompleted restarts it if
        ' the loop had already ended.
        If UpdateAsyncWorker.IsBusy = True Then Return True
        UpdateAsyncWorker.RunWorkerAsync()
        Return True
    End Function

    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        ' Each loop pass takes and resets the pending action, so requests during a pass collapse
        ' into one later pass.
        Do Until Me.RequestedAction = eDriveAction.Idle
            '----------------------------------------------------------------------------------
            ' This is designed to supress the UpdateDrive requests that come in during one.
            '----------------------------------------------------------------------------------
            SyncLock ActionLock
                TmpAction = Me.RequestedAction
                Me.RequestedAction = eDriveAction.Idle
            End SyncLock

            ' Stopwatch and watchdog are restarted per pass; UpdateDriveBusAsync stops both when
            ' the pass completes normally.
            stpw.Reset()
            stpw.Start()
            ' If this pass does not stop the timer within 1000 ms, SupervisorTimer_Elapsed sets
            ' CommunicationError.
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()
            ' Use a tmp var to supress updates during one
            UpdateDriveBusAsync(Me.TmpAction)
        Loop
    End Sub

    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        ' Restarts the worker when a request landed after the DoWork loop saw Idle.
        If RequestedAction <> eDriveAction.Idle Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs one worker pass: first sends a pending set position, then carries out the action, then
    ''' records the pass time. On an exception the watchdog is not stopped, so CommunicationError
    ''' follows after 1000 ms in addition to DriveIsInconsistant. DriveStatusUpdated is raised in
    ''' every case.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)
        Try
            '---------------------------------------------------------------------------------------------------------------
            ' Check servicable flag for the only axis
            '---------------------------------------------------------------------------------------------------------------
            If mDriveAxis(0).SetPositionChangeFlag Then
                ' Sending the set position before the action means a StartMove in the same pass
                ' heads for the new target.
                DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
                mDriveAxis(0).SetPositionChangeFlag = False
            End If


            ' Execute commands that are partially specific to this driver type
            Select Case Action
                Case eDriveAction.GetStatus
                    DeviceGetStatus(False)
                ' A status read counted as a deadman tick, then a run only when the motor is
                ' stopped and not at its destination.
                Case eDriveAction.ContinueMove
                    DeviceGetStatus(True)
                    With mDriveAxis(0)
                        If .IsMoving = False Then
                            If .DestinationReached = False Then
                                Me.Log(1, "Motor started from Continue")
                                DeviceMotorRun()
                            End If
                        End If
                    End With
                ' Stop first, then read status with the deadman counter reset to 0.
                Case eDriveAction.StopMoving
                    DeviceMotorStop()
                    DeviceGetStatus(False)
                Case eDriveAction.StartMove
                    DeviceGetStatus(True)
                    With mDriveAxis(0)
                        If .IsMoving = False Then
                            If .DestinationReached = False Then DeviceMotorRun()
                        End If
                    End With
                ' Any other action stops the motor as StopMoving does.
                Case Else
                    DeviceMotorStop()
                    DeviceGetStatus(False)
            End Select

            '---------------------------------------------------------------------------------------------------------------
            ' Measure the time that the bus worker was busy with update and updating status
            '---------------------------------------------------------------------------------------------------------------
            SupervisorTimer.Stop()
            stpw.Stop()
            ' Only a pass without exception updates this, so the last good value stays after a
            ' failure.
            mBusTimeForStatusUpdate = stpw.ElapsedMilliseconds


        Catch Ex As Exception
            Log(RenmeRixlerBase.eErrorLevels.error, "Exception from " & Ex.Source & ", " & Ex.Message)
            Me.SetDeviceError(eErrorBits.DriveIsInconsistant)
        End Try

        RaiseEventDriveStatusUpdated(Me)
    End Sub

#Region "Bus update communication functions / synchroneous"

    ''' <summary>
    ''' Pattern shared by the command senders: an empty ErrorString means the bus transfer worked;
    ''' any answer other than "OK" is logged and passed to RaiseAnswerErrorFlags; a bus error sets
    ''' mHasCommunicationError, which stops TickTimer polling.
    ''' </summary>
    Private Sub DeviceClearStatus()
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "CLRS" & vbLf, RemoteAnswer, ErrorString)
        If ErrorString = "" Then
            ' returns OK if positioning mode is selected
            If RemoteAnswer <> "OK" Then
                Log(eErrorLevels.error, RemoteAnswer & vbNewLine)
                RaiseAnswerErrorFlags(RemoteAnswer)
            End If
        Else
            Log(RenmeRixlerBase.eErrorLevels.error, ErrorString & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the config block. All fields are hex at fixed offsets: 2 feature bits, 20 setup
    ''' direction, 26 min, 30 max, 34 park position, 38 tolerance.
    ''' </summary>
    Private Sub DeviceReadConfig()
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "RDCF" & vbLf, RemoteAnswer, ErrorString)

        If ErrorString = "" Then
            Dim sht As Short
            Dim byt As Byte
            ' Here for each axis:
            sht = CType(Short.Parse(RemoteAnswer.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)
            mDriveAxis(0).mMinPos = sht
            sht = CType(Short.Parse(RemoteAnswer.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)
            mDriveAxis(0).mMaxPos = sht
            sht = CType(Short.Parse(RemoteAnswer.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)
            mDriveAxis(0).mParkPosition = sht
            byt = CType(Byte.Parse(RemoteAnswer.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
            mDriveAxis(0).mTolerance = byt
            ' DeviceGetStatus uses bit &H80 to accept the end switch and bit &H10 to accept the
            ' jam bit.
            mFeatureBits = CType(Byte.Parse(RemoteAnswer.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
            mSetupDirection = CType(Byte.Parse(RemoteAnswer.Substring(20, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)

            LastRdcfAnswer = RemoteAnswer
            ' Controls are filled later by the Paint handler from LastRdcfAnswer.
            MustUpdateGuiAfterReadConfig = True
            Me.Invalidate()

        Else
            Log(eErrorLevels.error, ErrorString & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Runs from the Paint handler on the UI thread. Offsets 12, 14, 16 and 22 are decoded only for
    ''' display; the other fields come from values DeviceReadConfig already stored.
    ''' </summary>
    Private Sub UpdateGuiReadConfig(ans As String)
        Dim byt As Byte
        Dim sht As Short


        TextBox13.Text = mFeatureBits.ToString

        byt = CType(Byte.Parse(ans.Substring(12, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
        TextBox1.Text = byt.ToString

        byt = CType(Byte.Parse(ans.Substring(14, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
        TextBox2.Text = byt.ToString

        sht = CType(Short.Parse(ans.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)
        TextBox6.Text = sht.ToString

        TextBox7.Text = mSetupDirection

        sht = CType(Short.Parse(ans.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)
        TextBox8.Text = sht.ToString


        TextBox9.Text = mDriveAxis(0).mMinPos.ToString
        TextBox10.Text = mDriveAxis(0).mMaxPos.ToString
        TextBox11.Text = CStr(mDriveAxis(0).mParkPosition)
        TextBox12.Text = mDriveAxis(0).mTolerance.ToString

        ' The TrackBar range follows the drive limits; UpdateOperatorPanel clamps its value into
        ' this range.
        TrackBar1.Minimum = mDriveAxis(0).mMinPos
        TrackBar1.Maximum = mDriveAxis(0).mMaxPos

    End Sub
    ''' <summary>
    ''' The operating stopwatch stops before sending, so timing ends even if MSTP fails.
    ''' </summary>
    Private Sub DeviceMotorStop()
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        mDriveAxis(0).OperatingStopwatch.Stop()

        mComInterface.RemoteCmd("#" & mBusAddress & "MSTP" & vbLf, RemoteAnswer, ErrorString)
        If ErrorString = "" Then
            ' returns OK if positioning mode is selected
            If RemoteAnswer <> "OK" Then
                Log(eErrorLevels.error, RemoteAnswer & vbNewLine)
                RaiseAnswerErrorFlags(RemoteAnswer)
            End If
        Else
            Log(RenmeRixlerBase.eErrorLevels.error, ErrorString & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Mode text that does not parse as a Byte (empty, negative, above 255 or not numeric) becomes
    ''' 10, and parsed values are clamped to 4 to 10. Example: "3" becomes 4 and sends "MRUN04";
    ''' "12" becomes 10 and sends "MRUN0A".
    ''' </summary>
    Private Sub DeviceMotorRun()
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        Dim ModeByte As Byte
        If Byte.TryParse(mRunModeText, ModeByte) = False Then ModeByte = 10
        If ModeByte > 10 Then ModeByte = 10
        If ModeByte < 4 Then ModeByte = 4
        mDriveAxis(0).OperatingStopwatch.Start()
        mComInterface.RemoteCmd("#" & mBusAddress & "MRUN" & ModeByte.ToString("X02") & vbLf, RemoteAnswer, ErrorString)
        If ErrorString = "" Then
            ' returns OK if positioning mode is selected
            If RemoteAnswer <> "OK" Then
                Log(eErrorLevels.error, RemoteAnswer & vbNewLine)
                RaiseAnswerErrorFlags(RemoteAnswer)
            Else
                ' no answer if deadman function is used to prevent bus capture
                Me.DeadmanCounter = 1
            End If
        Else
            Log(RenmeRixlerBase.eErrorLevels.error, ErrorString & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' The position goes out as four hex digits in two's complement: -100 sends "SPOSFF9C", 900
    ''' sends "SPOS0384".
    ''' </summary>
    Private Sub DeviceSetPosition(p As Short)
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        mComInterface.RemoteCmd("#" & mBusAddress & "SPOS" & p.ToString("X04") & vbLf, RemoteAnswer, ErrorString)
        If ErrorString = "" Then
            ' returns OK if positioning mode is selected
            If RemoteAnswer <> "OK" Then
                Log(eErrorLevels.error, RemoteAnswer & vbNewLine)
                RaiseAnswerErrorFlags(RemoteAnswer)
            End If
        Else
            Log(RenmeRixlerBase.eErrorLevels.error, ErrorString & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Decodes a GSTS answer into the setup panel: first byte bits 1, 2, 4, 8 and 16, second byte
    ''' bits 1, 2 and 16, and the position at offset 4. Example: a first byte "13" (hex 13) checks
    ''' CheckBox2, CheckBox3 and CheckBox4 and clears the other two.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ans As String)
        Dim byt As Byte
        byt = CType(Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
        If byt And CByte(1) Then CheckBox2.Checked = True Else CheckBox2.Checked = False
        If byt And CByte(2) Then CheckBox3.Checked = True Else CheckBox3.Checked = False
        If byt And CByte(4) Then CheckBox11.Checked = True Else CheckBox11.Checked = False
        If byt And CByte(8) Then CheckBox12.Checked = True Else CheckBox12.Checked = False
        If byt And CByte(16) Then CheckBox4.Checked = True Else CheckBox4.Checked = False
        byt = CType(Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
        If byt And CByte(1) Then CheckBox5.Checked = True Else CheckBox5.Checked = False
        If byt And CByte(2) Then CheckBox6.Checked = True Else CheckBox6.Checked = False
        If byt And CByte(16) Then CheckBox7.Checked = True Else CheckBox7.Checked = False
        Label10.Text = CType(Short.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier), Short).ToString

        UpdateOperatorPanel()
    End Sub

    ''' <summary>
    ''' Sends GSTS with a deadman counter and decodes the answer into the axis. A plain read sends
    ''' counter 0; each deadman read counts up 1, 2, ... 255 and then back to 1, so a running drive
    ''' sees a changing value as long as polling continues.
    ''' </summary>
    Private Sub DeviceGetStatus(IsDeadManTick As Boolean)
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        Dim Tmp1 As Byte
        Dim Tmp2 As Byte
        Dim StopLimit As Boolean
        Dim IsAtEnd As Boolean

        If IsDeadManTick Then
            ' deadman counter rolls over to 1 after 255, 0 is invalid
            If DeadmanCounter = 255 Then
                DeadmanCounter = 1
            Else
                DeadmanCounter += 1
            End If
        Else
            DeadmanCounter = 0
        End If
        mComInterface.RemoteCmd("#" & mBusAddress & "GSTS" & DeadmanCounter.ToString("X02") & vbLf, RemoteAnswer, ErrorString)
        If ErrorString <> "" Then
            mHasCommunicationError = True
            Log(eErrorLevels.error, ErrorString & vbNewLine)
            Exit Sub
        End If

        Try
            ' Byte at 0: bit 1 moving, 2 destination reached, 4 end switch, 16 drive enabled. Byte
            ' at 2: bit 1 jam, 2 over-temperature. Current position at 4, set position from the
            ' drive at 8.
            Tmp1 = CType(Byte.Parse(RemoteAnswer.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
            If (Tmp1 And 1) = 0 Then
                mDriveAxis(0).mIsMoving = False
                ' The operating stopwatch follows the moving bit, so it accumulates run time
                ' across polls.
                mDriveAxis(0).OperatingStopwatch.Stop()
            Else
                mDriveAxis(0).mIsMoving = True
                mDriveAxis(0).OperatingStopwatch.Start()
            End If
            If (Tmp1 And 2) = 0 Then mDriveAxis(0).mDestinationReached = False Else mDriveAxis(0).mDestinationReached = True
            ' The end switch only counts when feature bit &H80 is set in the config.
            If ((Tmp1 And 4) <> 0) AndAlso ((mFeatureBits And &H80) <> 0) Then IsAtEnd = True Else IsAtEnd = False ' switch1
            If (Tmp1 And 16) = 0 Then mDriveEnableStatus = False Else mDriveEnableStatus = True
            Tmp2 = CType(Byte.Parse(RemoteAnswer.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
            If ((Tmp2 And 1) <> 0) AndAlso ((mFeatureBits And &H10) <> 0) Then mDriveAxis(0).mStopJam = True Else mDriveAxis(0).mStopJam = False
            If (Tmp2 And 2) = 0 Then
                Me.ClearDeviceError(eErrorBits.ErrOvrTemp)
            Else
                Me.SetDeviceError(eErrorBits.ErrOvrTemp)
            End If

            mDriveAxis(0).mCurrentPosition = CType(Short.Parse(RemoteAnswer.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)
            mDriveAxis(0).mSetPositionFromDevice = CType(Short.Parse(RemoteAnswer.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)


            ' The compares are strict, so a position equal to a limit counts as at the limit.
            ' Example with limits -100 and 900: 900 sets StopLimit, 899 does not.
            If (mDriveAxis(0).mCurrentPosition < mDriveAxis(0).mMaxPos) AndAlso (mDriveAxis(0).mCurrentPosition > mDriveAxis(0).mMinPos) Then
                StopLimit = False
            Else
                StopLimit = True
            End If
            ' The end switch can raise StopLimit even within the limits.
            mDriveAxis(0).mStopLimit = StopLimit Or IsAtEnd

            LastGstsAnswer = RemoteAnswer
            ' The Paint handler decodes the stored answer into the controls later.
            MustUpdateGuiAfterGetStatus = True
            Invalidate()

        Catch
            ' A short or non-hex answer lands here; fields decoded before the failing one keep
            ' their new values.
            Log(eErrorLevels.error, "Decode error: " & RemoteAnswer & vbNewLine)
            RaiseAnswerErrorFlags("ERR:PARM")
        End Try

    End Sub
#End Region


#Region "Operator panel"
    ''' <summary>
    ''' Refreshes the operator panel from the axis. When disabled it blanks the name and sets all
    ''' six status icons to image 0 instead.
    ''' </summary>
    Private Sub UpdateOperatorPanel()
        Dim td As IxrarixDriveAxis = mDriveAxis(0)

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

        With td
            Label121.Text = .MinPos.ToString
            Label123.Text = .MaxPos.ToString
            Label127.Text = .Unit
            Label129.Text = .CurrentPosition.ToString
            Label131.Text = .SetPosition.ToString

            Label22.Text = .LongName

            ' Each status icon uses a pair of ImageList2 indexes, the first for the condition set
            ' and the second for clear.
            If .DestinationReached Then
                ToolStripStatusLabel11.ImageIndex = 1
            Else
                ToolStripStatusLabel11.ImageIndex = 2
            End If
            If .IsMoving Then
                ToolStripStatusLabel12.ImageIndex = 3
            Else
                ToolStripStatusLabel12.ImageIndex = 4
            End If
            If .StopLimit Then
                ToolStripStatusLabel13.ImageIndex = 5
            Else
                ToolStripStatusLabel13.ImageIndex = 6
            End If
            If .StopJam Then
                ToolStripStatusLabel14.ImageIndex = 7
            Else
                ToolStripStatusLabel14.ImageIndex = 8
            End If
            If .StopCollision Then
                ToolStripStatusLabel15.ImageIndex = 9
            Else
                ToolStripStatusLabel15.ImageIndex = 10
            End If

            If IsDeviceErrorBitSet(RenmeRixlerBase.eErrorBits.ErrOvrTemp) Then
                ToolStripStatusLabel16.ImageIndex = 11
            Else
                ToolStripStatusLabel16.ImageIndex = 12
            End If

            ' TrackBar.Value throws ArgumentOutOfRangeException outside Minimum to Maximum, so the
            ' position is clamped first.
            Dim pos As Integer = .CurrentPosition
            If pos > TrackBar1.Maximum Then pos = TrackBar1.Maximum
            If pos < TrackBar1.Minimum Then pos = TrackBar1.Minimum
            TrackBar1.Value = pos
        End With

    End Sub

    ''' <summary>
    ''' Applies the typed set position, clamped to the drive limits: with limits -100 and 900,
    ''' typing 1200 sets 900. UpdateDriveBusAsync and TickTimer_Tick send SPOS when the axis's
    ''' SetPositionChangeFlag is set.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim p As Integer
        If Int32.TryParse(TextBox14.Text, p) = True Then
            ' Shown until the next UpdateOperatorPanel writes the axis set position here.
            Label131.Text = "(not set)"
            If p > mDriveAxis(0).mMaxPos Then p = mDriveAxis(0).mMaxPos
            If p < mDriveAxis(0).mMinPos Then p = mDriveAxis(0).mMinPos
            mDriveAxis(0).SetPosition = p
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        mRunModeText = TextBox3.Text
    End Sub

    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        Dim p As Integer
        ' A yellow background marks text that Button17 and the step buttons will ignore.
        If Int32.TryParse(TextBox14.Text, p) = True Then
            TextBox14.BackColor = SystemColors.Window
        Else
            TextBox14.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' The step buttons only edit the text; with the 0.1° unit, 20, 200 and 1000 are 2°, 20° and
    ''' 100°. Button17 clamps and applies the value.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim pos As Integer
        If Int32.TryParse(TextBox14.Text, pos) = True Then TextBox14.Text = (pos + 20).ToString
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim pos As Integer
        If Int32.TryParse(TextBox14.Text, pos) = True Then TextBox14.Text = (pos + 200).ToString
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim pos As Integer
        If Int32.TryParse(TextBox14.Text, pos) = True Then TextBox14.Text = (pos + 1000).ToString
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim pos As Integer
        If Int32.TryParse(TextBox14.Text, pos) = True Then TextBox14.Text = (pos - 20).ToString
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim pos As Integer
        If Int32.TryParse(TextBox14.Text, pos) = True Then TextBox14.Text = (pos - 200).ToString
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim pos As Integer
        If Int32.TryParse(TextBox14.Text, pos) = True Then TextBox14.Text = (pos - 1000).ToString
    End Sub

    ''' <summary>
    ''' Set on MouseDown, cleared on MouseUp or by CheckOperatorRequest once the pointer leaves the
    ''' button.
    ''' </summary>
    Private MouseIsDownOverButton10 As Boolean = False

    Public Enum eOperatorRequest As Integer
        ContinueMove = 0
        DoNotMove = 1
    End Enum

    ''' <summary>
    ''' Hold-to-run check polled by TickTimer_Tick: ContinueMove only while the flag is set, the
    ''' left button is down now and the pointer is inside Button10. PointToClient plus Offset by
    ''' Location turns the screen point into parent coordinates, the same space as Button10.Bounds.
    ''' </summary>
    Private Function CheckOperatorRequest() As eOperatorRequest
        Dim Answer As eOperatorRequest = eOperatorRequest.DoNotMove

        If MouseIsDownOverButton10 = True Then
            If Control.MouseButtons = MouseButtons.Left Then
                Dim p As Point = Control.MousePosition
                p = Button10.PointToClient(p)
                p.Offset(Button10.Location)
                If Button10.Bounds.Contains(p) Then
                    Answer = eOperatorRequest.ContinueMove
                Else
                    ' release due to mouse moved
                    MouseIsDownOverButton10 = False
                End If
            End If
        End If
        ' Gold marks an active hold; otherwise the normal visual style is restored.
        If Answer = eOperatorRequest.ContinueMove Then
            Button10.BackColor = Color.Gold
        Else
            Button10.BackColor = SystemColors.Control
            Button10.UseVisualStyleBackColor = True
        End If
        Return Answer
    End Function

    Private Sub Button10_MouseDown(sender As Object, e As MouseEventArgs) Handles Button10.MouseDown
        MouseIsDownOverButton10 = True
    End Sub

    Private Sub Button10_MouseUp(sender As Object, e As MouseEventArgs) Handles Button10.MouseUp
        MouseIsDownOverButton10 = False
    End Sub

    ''' <summary>
    ''' Polls the drive once per second from the UI thread, so each bus call here blocks the UI
    ''' while it runs. A disabled control, a closed or missing interface, or a recorded
    ''' communication error skips the tick.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        If Me.Enabled = False Then Return
        If (mComInterface Is Nothing) OrElse (mComInterface.IsOpen = False) Then Return
        If Me.HasCommunicationError Then Return


        If mDriveAxis(0).SetPositionChangeFlag Then
            DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
            mDriveAxis(0).SetPositionChangeFlag = False
        End If

        ' Without a hold a moving motor gets a deadman read and then MSTP; a stopped one gets a
        ' plain read. During a hold each tick sends a deadman read and starts the motor if it is
        ' stopped and not at its destination.
        Select Case CheckOperatorRequest()
            Case eOperatorRequest.DoNotMove
                If mDriveAxis(0).IsMoving Then
                    DeviceGetStatus(True)
                    DeviceMotorStop()
                Else
                    DeviceGetStatus(False)
                End If
            Case eOperatorRequest.ContinueMove
                DeviceGetStatus(True)

                With mDriveAxis(0)
                    If (.IsMoving = False) AndAlso (.DestinationReached = False) Then
                        DeviceMotorRun()
                    End If
                End With
            Case Else
                DeviceMotorStop()
        End Select
    End Sub
#End Region


#Region "General GUI updater" ' This is needed to update controls from the background thread
    ''' <summary>
    ''' Brings the controls up to date on the UI thread. Status is decoded before config, so on a
    ''' paint where both are pending, the TrackBar value is clamped to the previous range until a
    ''' later status refresh.
    ''' </summary>
    Private Sub Ixrarix6106_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If MustUpdateGuiAfterInitialize = True Then
            MustUpdateGuiAfterInitialize = False

            ' update position fields in the controls
            TextBox14.Text = mDriveAxis(0).CurrentPosition.ToString
        End If
        If MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            UpdateGuiDeviceStatus(LastGstsAnswer)
        End If
        If MustUpdateGuiAfterReadConfig = True Then
            MustUpdateGuiAfterReadConfig = False
            UpdateGuiReadConfig(LastRdcfAnswer)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Elapses only when a worker pass has not stopped the timer within 1000 ms; Stop keeps the
    ''' auto-resetting timer from raising the error again every second.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        ' raise the communication error if expired
        Me.SetDeviceError(eErrorBits.CommunicationError)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Stops both timers before disposing them so no tick or elapsed event runs on a disposed
    ''' timer.
    ''' </summary>
    Private Sub Ixrarix6106_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        TickTimer.Dispose()
        SupervisorTimer.Stop()
        SupervisorTimer.Dispose()
        Me.UpdateAsyncWorker.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the config on the caller's thread. On a bus error LastRdcfAnswer keeps the previous
    ''' successful answer, or Nothing if none was read yet.
    ''' </summary>
    Public Overrides Function ReadTedsBackupString() As String
        DeviceReadConfig()
        Return LastRdcfAnswer
    End Function

    ''' <summary>
    ''' Shows two 16-bit hex values from GMDV; parsing and reformatting with X04 turns "00ab" into
    ''' "00AB". Answers shorter than eight characters are logged and ignored.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        Dim sht As UShort
        mComInterface.RemoteCmd("#" & mBusAddress & "GMDV" & vbLf, RemoteAnswer, ErrorString)
        If ErrorString <> "" OrElse Len(RemoteAnswer) < 8 Then
            Log(eErrorLevels.error, ErrorString & RemoteAnswer & vbNewLine)
            Return
        End If
        sht = CType(UInt16.Parse(RemoteAnswer.Substring(0, 4), Globalization.NumberStyles.AllowHexSpecifier), UInt16)
        Label6.Text = sht.ToString("X04")

        sht = CType(UInt16.Parse(RemoteAnswer.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier), UInt16)
        Label7.Text = sht.ToString("X04")


    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        DeviceClearStatus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        DeviceReadConfig()
    End Sub

    ''' <summary>
    ''' Fills the config boxes from the stored backup without sending anything; Button6 writes them
    ''' to the drive.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' With the prefix Model & Serial & ":" dropped, the offsets below match those of the RDCF
        ' answer.
        Dim tbk As String = IxrarixDriveServices.GetTbkString(Me)
        If tbk = "" Then Log(eErrorLevels.error, "No TBK backup found." & vbNewLine) : Exit Sub
        ' Example: a six-character model and a two-character serial drop the first nine
        ' characters.
        tbk = tbk.Substring(mModel.Length + mSerial.Length + 1)

        TextBox1.Text = (CType(Byte.Parse(tbk.Substring(12, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)).ToString
        TextBox2.Text = (CType(Byte.Parse(tbk.Substring(14, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)).ToString
        TextBox9.Text = (CType(Short.Parse(tbk.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)).ToString
        TextBox10.Text = (CType(Short.Parse(tbk.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)).ToString
        TextBox11.Text = (CType(Short.Parse(tbk.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)).ToString
        TextBox12.Text = (CType(Byte.Parse(tbk.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)).ToString

        TextBox13.Text = CType(Byte.Parse(tbk.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)
        TextBox7.Text = (CType(Byte.Parse(tbk.Substring(20, 2), Globalization.NumberStyles.AllowHexSpecifier), Byte)).ToString
        TextBox6.Text = (CType(Short.Parse(tbk.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)).ToString
        ' 18 + 4 is offset 22, the same field UpdateGuiReadConfig shows in TextBox8.
        TextBox8.Text = (CType(Short.Parse(tbk.Substring(18 + 4, 4), Globalization.NumberStyles.AllowHexSpecifier), Short)).ToString

    End Sub

    ''' <summary>
    ''' Builds the WRCF payload so each field lands on the offset the RDCF decoding reads: constant
    ''' "16" at 0, feature bits at 2, zeros at 4 to 11, TextBox1 at 12, TextBox2 at 14, TextBox6 at
    ''' 16, direction at 20, TextBox8 at 22, min at 26, max at 30, park at 34, tolerance at 38, then
    ''' zeros.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        Dim ComString As String = ""
        Dim byt As Byte
        Dim sht As Short

        ComString = "16"
        ' An empty or out-of-range entry stops the write here, before anything is sent.
        Try
        byt = Byte.Parse(TextBox13.Text)
        ComString &= byt.ToString("X02")
        ComString &= "00000000"
        byt = Byte.Parse(TextBox1.Text)
        ComString &= byt.ToString("X02")
        byt = Byte.Parse(TextBox2.Text)
        ComString &= byt.ToString("X02")

        sht = Short.Parse(TextBox6.Text)
        ComString &= sht.ToString("X04")
        byt = Byte.Parse(TextBox7.Text)
        ComString &= byt.ToString("X02")
        sht = Short.Parse(TextBox8.Text)
        ComString &= sht.ToString("X04")

        ' Negative limits are written in two's complement: -100 becomes "FF9C".
        sht = Short.Parse(TextBox9.Text)
        ComString &= sht.ToString("X04")
        sht = Short.Parse(TextBox10.Text)
        ComString &= sht.ToString("X04")
        sht = Short.Parse(TextBox11.Text)
        ComString &= sht.ToString("X04")
        byt = Byte.Parse(TextBox12.Text)
        ComString &= byt.ToString("X02")
        ComString &= "0000"
        ComString &= "00"
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        ' STCF is sent only after WRCF answers "OK". Only full success shows a message; a failing
        ' WRCF or STCF shows none and logs nothing here.
        mComInterface.RemoteCmd("#" & mBusAddress & "WRCF" & ComString & vbLf, RemoteAnswer, ErrorString)
        If ErrorString = "" AndAlso RemoteAnswer = "OK" Then
            mComInterface.RemoteCmd("#" & mBusAddress & "STCF" & vbLf, RemoteAnswer, ErrorString)
            If RemoteAnswer = "OK" Then
                MsgBox("Config written and flashed.")
            End If
        End If

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        DeviceMotorStop()
    End Sub

    ''' <summary>
    ''' Guides a move toward one end. The position counts as near an end when within 20 percent of
    ''' the range: with limits 0 and 1000 and position 150, the MIN distance is 15 percent, so "near
    ''' to MIN end".
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim minabs As Integer
        Dim maxabs As Integer
        Dim OldEnabled As Boolean
        minabs = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MinPos)
        maxabs = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MaxPos)

        Dim distance As String = ""
        Dim RemoteAnswer As String = ""
        Dim ErrorString As String = ""
        Dim PosiAnswer As String

        If 100 * minabs / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            distance = "near to MIN end"
        ElseIf 100 * maxabs / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            distance = "near to MAX end"
        Else
            distance = "not near to one end"
        End If
        ' TopMost is lifted while the InputBox is open so the dialog is not hidden behind the
        ' parent form.
        Dim Sav As Boolean = Me.ParentForm.TopMost
        Me.ParentForm.TopMost = False
        Dim UserHint As String = InputBox("Drive reports its current position is " & distance & "." & vbNewLine &
                                              "To which end should drive move now? Enter MIN or MAX." & vbNewLine &
                                              "Be aware that moving to the wrong end can cause damages.")
        Me.ParentForm.TopMost = Sav
        OldEnabled = Me.Enabled
        ' Writing mEnabled directly makes TickTimer_Tick return early during the move without
        ' changing the panel's look.
        mEnabled = False
        PosiAnswer = ""
        ' Only exact "MIN" or "MAX" select a command, and the choice is mirrored by
        ' mSetupDirection: MIN with 255 sends the same text as MAX with 0.
        If UserHint = "MIN" Then
            If mSetupDirection = 255 Then
                PosiAnswer = "DGMR!!08"
            ElseIf mSetupDirection = 0 Then
                PosiAnswer = "DGMR!!F8"
            End If
        ElseIf UserHint = "MAX" Then
            If mSetupDirection = 255 Then
                PosiAnswer = "DGMR!!F8"
            ElseIf mSetupDirection = 0 Then
                PosiAnswer = "DGMR!!08"
            End If
        End If
        If PosiAnswer <> "" Then
            mComInterface.RemoteCmd("#" & mBusAddress & PosiAnswer & vbLf, RemoteAnswer, ErrorString)
            ' The drive moves for about 500 ms, during which the UI thread is blocked, and is then
            ' stopped with MSTP.
            Thread.Sleep(500)
            DeviceMotorStop()
        End If
        mEnabled = OldEnabled
    End Sub

End Class
