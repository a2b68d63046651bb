''' <summary>
''' Drives a single-axis bus device through text commands and shows its state on a control that has
''' a setup panel and an operator panel. Each device call goes through mComInterface.RemoteCmd as
''' "#", the bus address, a four-letter command and a line feed, and answers are hex text decoded at
''' fixed offsets into the first drive axis and private fields. Moves come either from the host
''' through UpdateDrive, which queues the newest action for a BackgroundWorker, or from the
''' one-second TickTimer, which reads the deadman button and calls the same UpdateDriveBusAsync
''' directly. Background code only stores the raw GSTS and RDCF answers and sets flags, and the
''' Paint handler copies them into the controls. Initialize starts hardware setup on a task that
''' reads identity, configuration and status before it clears DriveUninitialized.
''' </summary>
Public Class Ixrarix6107
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Width given to both panels and, through Panel1, to the control itself in the constructor.
    ''' </summary>
    Private Const DesignWidth As Integer = 632
    Private Const DesignHeight As Integer = 441
    ''' <summary>
    ''' Code running off the UI thread only sets these flags and calls Invalidate. Ixrarix6107_Paint
    ''' then applies the stored answers to the controls on the UI thread.
    ''' </summary>
    Private MustUpdateGuiAfterInitialize As Boolean = False
    Private MustUpdateGuiAfterGetStatus As Boolean = False
    Private MustUpdateGuiAfterReadConfig As Boolean = False
    ''' <summary>
    ''' Raw GSTS answer from the last full decode in DeviceGetStatus; the Paint handler passes it to
    ''' UpdateGuiDeviceStatus.
    ''' </summary>
    Private LastGstsAnswer As String
    ''' <summary>
    ''' Raw RDCF answer from the last read without a bus error; a failed read leaves the previous
    ''' answer in place.
    ''' </summary>
    Private LastRdcfAnswer As String
    ''' <summary>
    ''' Copy of the direction byte from RDCF; Button8_Click acts only on the values 0 and 255.
    ''' </summary>
    Private mSetupDirection As Byte
    ''' <summary>
    ''' Scale, direction and offset words from RDCF, kept for the setup text boxes and
    ''' CheckPotRange.
    ''' </summary>
    Private UserScl As Short
    Private UserOfs As Short
    Private UserDir As Byte
    ''' <summary>
    ''' True for five seconds after the stop limit switch turns on, so mStopLimit stays set even if
    ''' the switch releases sooner; StopSwitchElongationTimer clears it.
    ''' </summary>
    Private StopSwitchElongationFlag As Boolean = False
    Private WithEvents TickTimer As New Timer
    ''' <summary>
    ''' Watchdog for each worker pass: started with 1000 ms before the bus work and stopped after
    ''' it. If it elapses first, WorkerAsyncUpdateTimeout is set.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer
    Private WithEvents StopSwitchElongationTimer As New System.Timers.Timer
    Private WithEvents UpdateAsyncWorker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Times each worker pass; the result goes to mBusTimeForStatusUpdate.
    ''' </summary>
    Private stpw As New Stopwatch
    ''' <summary>
    ''' Newest action asked for by UpdateDrive. It is read and reset to Idle under ActionLock, so
    ''' actions requested while a pass runs replace each other and only the last one is carried out.
    ''' </summary>
    Private RequestedAction As eDriveAction
    ''' <summary>
    ''' The worker's copy of the action being run, taken out of RequestedAction.
    ''' </summary>
    Private TmpAction As eDriveAction
    Private ReadOnly ActionLock As New Object

    Public Event OperatorRequest1(data As Integer)

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim a1 As String = ""
        Dim a2 As String = ""
        ' GMDV answer: two hex chars, then three 4-char words, 14 chars in all. A bus error or a
        ' shorter answer is logged and shows nothing.
        mComInterface.RemoteCmd("#" & mBusAddress & "GMDV" & vbLf, a1, a2)  '#01GMDV
        If a2 <> "" OrElse a1.Length < 14 Then Log(eLogType.Error, a2 & a1 & vbCrLf) : Exit Sub
        ' Each field is parsed as hex and written back with a fixed width, so for example "0a"
        ' shows as "0A". A non-hex character throws FormatException.
        Label5.Text = (Byte.Parse(a1.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)).ToString("X02")
        Label6.Text = (UShort.Parse(a1.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier)).ToString("X04")
        Label7.Text = (UShort.Parse(a1.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier)).ToString("X04")
        Label8.Text = (UShort.Parse(a1.Substring(10, 4), Globalization.NumberStyles.AllowHexSpecifier)).ToString("X04")
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        DeviceClearStatus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        DeviceReadConfig()
    End Sub

    ''' <summary>
    ''' Builds the WRCF payload: a fixed "16", then each text box converted from decimal to hex in
    ''' the order and widths that Button2_Click and UpdateGuiReadConfig read back at offsets 2 to
    ''' 38, then six zero characters, 46 characters in all. Byte.Parse and Short.Parse throw
    ''' FormatException or OverflowException, for example on "300" in a byte box, and Button6_Click
    ''' catches these.
    ''' </summary>
    Private Function GuiToConfigString() As String
        Dim Config As String = "16"

        Dim b As Byte = Byte.Parse(TextBox13.Text)
        Dim s As Short
        Config &= b.ToString("X02")
        b = Byte.Parse(TextBox2.Text)
        Config &= b.ToString("X02")
        s = Short.Parse(TextBox3.Text)
        ' Negative shorts come out in two's complement, so -5 becomes "FFFB", which Short.Parse
        ' with AllowHexSpecifier turns back into -5.
        Config &= s.ToString("X04")
        b = Byte.Parse(TextBox4.Text)
        Config &= b.ToString("X02")
        s = Short.Parse(TextBox5.Text)
        Config &= s.ToString("X04")
        s = Short.Parse(TextBox6.Text)
        Config &= s.ToString("X04")
        b = Byte.Parse(TextBox7.Text)
        Config &= b.ToString("X02")
        s = Short.Parse(TextBox8.Text)
        Config &= s.ToString("X04")
        s = Short.Parse(TextBox9.Text)
        Config &= s.ToString("X04")
        s = Short.Parse(TextBox10.Text)
        Config &= s.ToString("X04")
        s = Short.Parse(TextBox11.Text)
        Config &= s.ToString("X04")
        b = Byte.Parse(TextBox12.Text)
        Config &= b.ToString("X02")
        ' The trailing word and byte are always sent as zero.
        Config &= "0000"
        Config &= "00"
        Return Config
    End Function

    ''' <summary>
    ''' Runs RDCF synchronously on the caller's thread. If the bus call fails, DeviceReadConfig
    ''' returns early and the earlier answer is returned, or Nothing if no read has ever succeeded.
    ''' </summary>
    Public Overrides Function ReadTedsBackupString() As String
        DeviceReadConfig()
        Return LastRdcfAnswer
    End Function

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        Dim Config As String
        Try
            Config = GuiToConfigString()
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        ' STCF is sent only after WRCF returns "OK" with no bus error; any other outcome ends
        ' without a message.
        mComInterface.RemoteCmd("#" & mBusAddress & "WRCF" & Config & vbLf, Ansx, ErrCmd)
        If ErrCmd = "" AndAlso Ansx = "OK" Then
            mComInterface.RemoteCmd("#" & mBusAddress & "STCF" & vbLf, Ansx, ErrCmd)
            If Ansx = "OK" Then MsgBox("Config written and flashed.")
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The prefix Model & Serial & ":" of the TBK string is dropped. The rest uses the RDCF
        ' offsets and is shown in decimal, e.g. "FFFB" shows as -5.
        Dim HexTbk As String = IxrarixDriveServices.GetTbkString(Me)
        If HexTbk = "" Then Log(eLogType.Warning, "No TBK backup found." & vbCrLf) : Exit Sub
        ' mSerial equals mBusAddress after Initialize, so a 4-character model with bus address
        ' "01" drops 7 characters. A string shorter than the offsets below throws
        ' ArgumentOutOfRangeException.
        HexTbk = HexTbk.Substring(mModel.Length + mSerial.Length + 1)
        ' Offsets match the RDCF answer and GuiToConfigString: the byte at 0 is skipped and only
        ' characters up to offset 40 are read.
        Dim b As Byte = Byte.Parse(HexTbk.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        Dim s As Short
        TextBox13.Text = b.ToString
        b = Byte.Parse(HexTbk.Substring(4, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox2.Text = b.ToString
        s = Short.Parse(HexTbk.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox3.Text = s.ToString
        b = Byte.Parse(HexTbk.Substring(10, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox4.Text = b.ToString
        s = Short.Parse(HexTbk.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox5.Text = s.ToString
        s = Short.Parse(HexTbk.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox6.Text = s.ToString
        b = Byte.Parse(HexTbk.Substring(20, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox7.Text = b.ToString
        s = Short.Parse(HexTbk.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox8.Text = s.ToString
        s = Short.Parse(HexTbk.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox9.Text = s.ToString
        s = Short.Parse(HexTbk.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox10.Text = s.ToString
        s = Short.Parse(HexTbk.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox11.Text = s.ToString
        b = Byte.Parse(HexTbk.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox12.Text = b.ToString
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        DeviceMotorStop()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Gives the distance to each end as a share of MaxPos minus MinPos. With MinPos 0, MaxPos
        ' 1000 and position 150, distmin gives 15 percent, which is at most 20, so the MIN end is
        ' reported. The division is floating point, so an empty range throws nothing and falls
        ' through to "not near to one end".
        Dim distmin As Integer = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MinPos)
        Dim distmax As Integer = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MaxPos)
        Dim Rep As String = ""
        If (100 * distmin) / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            Rep = "near to MIN end"
        ElseIf (100 * distmax) / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            Rep = "near to MAX end"
        Else
            Rep = "not near to one end"
        End If

        ' TopMost is cleared while the InputBox is open so the parent form does not cover the
        ' dialog, and it is restored afterwards.
        Dim pt As Boolean = ParentForm.TopMost : ParentForm.TopMost = False
        Dim Dir As String = InputBox("Drive reports its current position is " & Rep & "." & vbCrLf &
                "To which end should drive move now? Enter MIN or MAX." & vbCrLf &
                "Be aware that moving to the wrong end can cause damages.")
        ParentForm.TopMost = pt
        ' mEnabled is false during the jog, so UpdateOperatorPanel blanks the panel meanwhile; the
        ' earlier value is restored at the end.
        Dim StoreEnabled As Boolean = mEnabled
        mEnabled = False
        Dim Cmd As String = ""
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        ' The text must be exactly MIN or MAX. Anything else, including the empty string InputBox
        ' returns on Cancel, sends nothing.
        If Dir = "MIN" Then
            ' Only mSetupDirection 0 or 255 produce a command; 255 reverses the motor.
            If mSetupDirection = 255 Then
                Cmd = "DGMR!!08"
            ElseIf mSetupDirection = 0 Then
                Cmd = "DGMR!!F8"
            End If
        ElseIf Dir = "MAX" Then
            If mSetupDirection = 255 Then
                Cmd = "DGMR!!F8"
            ElseIf mSetupDirection = 0 Then
                Cmd = "DGMR!!08"
            End If
        End If
        If Cmd <> "" Then
            ' The jog runs for half a second on the UI thread before DeviceMotorStop halts it; the
            ' jog answer is not checked.
            mComInterface.RemoteCmd("#" & mBusAddress & Cmd & vbLf, Ansx, ErrCmd)
            System.Threading.Thread.Sleep(500)
            DeviceMotorStop()
        End If
        mEnabled = StoreEnabled
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Stays set until InitializeBusHardwareAsync finishes. A bus error on IDFY or a faulted
        ' init task leaves it set.
        SetDeviceError(eDeviceErrors.DriveUninitialized)
        Panel1.Location = New Point(0, 0)
        Panel2.Location = New Point(0, 0)
        Panel1.Size = New Size(DesignWidth, 477)
        Panel2.Size = New Size(DesignWidth, 477)
        Size = Panel1.Size
        ' OperatorPanel shows Panel2 and starts TickTimer, and the interval set below makes it
        ' tick once a second.
        Appearance = eAppearance.OperatorPanel
        StatusStrip2.ImageList = ImageList2
        PictureBox1.Image = ImageList1.Images(0)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        TickTimer.Interval = 1000
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker()
    End Sub

    Public Overrides Property Enabled As Boolean
        Get
            ' Only the mEnabled field is stored. Panel3 and the PictureBox image follow the value,
            ' and UpdateOperatorPanel reads mEnabled to decide whether to blank the panel.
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

    Public Overrides Property Appearance As eAppearance
        Get
            ' The value is derived from what is visible, not stored: Panel2 with an enabled
            ' deadman button reads as OperatorPanel, with a disabled one as StatusPanel.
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
        Set(value As eAppearance)
            ' Only OperatorPanel and SetupPanel run TickTimer. Any value other than OperatorPanel,
            ' SetupPanel or Hidden falls into the last branch and stops it.
            If value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()
                IxrarixDeadmanButton1.Enabled = True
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
                ' StatusPanel: the operator panel without its deadman button, polled by the host.
                Panel2.Show()
                Panel1.Hide()
                IxrarixDeadmanButton1.Enabled = False
                TickTimer.Stop()
            End If
        End Set
    End Property

    Private Sub CheckPotRange()
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        ' The answer comes back in the second argument, here ErrCmd, and the bus error text in the
        ' third, here Ansx, matching the order Button1_Click uses.
        mComInterface.RemoteCmd("#" & mBusAddress & "GMDV" & vbLf, ErrCmd, Ansx)  '#01GMDV
        If Ansx <> "" Then
            mHasCommunicationError = True
            Exit Sub
        End If

        ' The first of the three words in the GMDV answer, at characters 2 to 5.
        Dim PotRaw As UShort = UShort.Parse(ErrCmd.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier)
        Dim minUserRange, maxUserRange As UShort
        If UserDir = 0 Then
            minUserRange = PotRaw - 50
            maxUserRange = 4045 - PotRaw
        Else
            minUserRange = 4045 - PotRaw
            maxUserRange = PotRaw - 50
        End If

        ' The bounds grow with UserScl: with UserScl 2 the allowed span is 100 to 8090, so a
        ' MinPos of 80 sets ConfigInconsistent.
        Dim UserMinPosition As Integer = 50 * UserScl
        Dim UserMaxPosition As Integer = 4045 * UserScl
        If (mDriveAxis(0).MinPos < UserMinPosition OrElse mDriveAxis(0).MaxPos > UserMaxPosition) Then
            SetDeviceError(eDeviceErrors.ConfigInconsistent)
            Log(eLogType.Warning, "Position potentiometer hardware adjustment CAN NOT cover MinPos-MaxPos range." & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Copies the declaration into base fields. The serial is the bus address, and the status time
    ''' starts at -1 until a worker pass measures it.
    ''' </summary>
    Public Overrides Sub Initialize(DriveSetup As IxrarixDriveDeclaration)
        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        mSerial = mBusAddress
        mBusTimeForStatusUpdate = -1
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder
        ' ConfigData is cloned into its own array and Nothing becomes an empty array, so
        ' mStaticConfigData is never Nothing after this line.
        If DriveSetup.ConfigData IsNot Nothing Then mStaticConfigData = DriveSetup.ConfigData.Clone Else mStaticConfigData = New String() {}

        For i As Integer = 0 To DriveSetup.Axes.Length - 1
            Dim d As New IxrarixDriveAxis
            ' Axes must be listed in index order from 0. The first mismatch throws, and any axes
            ' added before it stay in mDriveAxis.
            If DriveSetup.Axes(i).Index = i Then
                d.mName = DriveSetup.Axes(i).Name
                d.mLongName = DriveSetup.Axes(i).LongName
                If DriveSetup.Axes(i).ParkPosition <> 0 Then Log(eLogType.Error, "XML-Parkposition is ignored, taken from device." & vbCrLf)
                d.mIsReadOnlyAxis = False
                mDriveAxis.Add(d)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next

        mHasCommunicationError = False
        ' Hardware setup runs on a task so Initialize returns at once. The continuation runs only
        ' when the task faults and logs the inner exception message, for example from a too-short
        ' IDFY answer.
        Dim HardwareIniTask As New System.Threading.Tasks.Task(AddressOf InitializeBusHardwareAsync)
        HardwareIniTask.Start()
        HardwareIniTask.ContinueWith(Sub(ft) Log(eLogType.Error, ft.Exception.InnerException.Message & vbCrLf), Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted)
    End Sub

    Private Sub InitializeBusHardwareAsync()
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        If System.Threading.Thread.CurrentThread.Name Is Nothing Then System.Threading.Thread.CurrentThread.Name = "InitAsync-Thread"

        mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, Ansx, ErrCmd)
        If ErrCmd <> "" Then
            Log(eLogType.Error, ErrCmd & vbCrLf)
            mHasCommunicationError = True
            Exit Sub
        End If

        ' The firmware text is the four characters from offset 11 of the IDFY answer; a shorter
        ' answer throws and faults the task.
        mFirmware = Ansx.Substring(11, 4)
        mDriveAxis(0).mUnit = "mm"

        ' RDCF comes before GSTS because the status decode uses mFeatureBits and MinPos/MaxPos,
        ' and the park check below also needs those positions.
        DeviceReadConfig()
        DeviceGetStatus(False)

        If mDriveAxis(0).mParkPosition < mDriveAxis(0).mMinPos OrElse mDriveAxis(0).mParkPosition > mDriveAxis(0).mMaxPos Then
            SetDeviceError(eDeviceErrors.ComponentAssignmentFailed)
            Log(eLogType.Warning, "Park-Position is outside MinPos-MaxPos range." & vbCrLf)
        End If
        ' The Paint handler then copies the current position into TextBox14 on the UI thread.
        MustUpdateGuiAfterInitialize = True
        Invalidate()
        ClearDeviceError(eDeviceErrors.DriveUninitialized)
    End Sub

    Public Overrides Sub ClearErrors()
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        ' Falls ein Kommunikationsfehler beim Device besteht, wenigstens wieder nach dem Clear-Knopf versuchen.
        If mHasCommunicationError Then
            mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, Ansx, ErrCmd)
            If ErrCmd = "" Then mHasCommunicationError = False
        End If
        ' Error bits are cleared locally before CLRS is sent, even when the IDFY retry above
        ' failed.
        mErrorBits = 0
        DeviceClearStatus()
    End Sub

    Protected Overrides Sub UpdateAxisBasePoints(Mode As ePosMode)
    End Sub

    Public Overrides Function UpdateDrive(Action As eDriveAction) As Boolean
        ' When CanUpdate is false nothing is queued and the host gets False.
        If Not CanUpdate Then Return False

        SyncLock ActionLock
            RequestedAction = Action
            ' RunWorkerAsync is called only while the worker is idle; a busy worker picks up the
            ' new action in its DoWork loop.
            If Not UpdateAsyncWorker.IsBusy Then UpdateAsyncWorker.RunWorkerAsync()
        End SyncLock
        Return True
    End Function

    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        SyncLock ActionLock
            ' Restarts the worker for an action stored after DoWork's last loop check while IsBusy
            ' was still true, so that action is not lost.
            If RequestedAction <> eDriveAction.Idle AndAlso Not UpdateAsyncWorker.IsBusy Then UpdateAsyncWorker.RunWorkerAsync()
        End SyncLock
    End Sub

    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        Do Until RequestedAction = eDriveAction.Idle
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock
            stpw.Reset()
            stpw.Start()
            ' Restarted on every pass, and UpdateDriveBusAsync stops it when the bus work
            ' finishes. After an exception it keeps running, raises WorkerAsyncUpdateTimeout a
            ' second later, and mBusTimeForStatusUpdate keeps its old value.
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()
            UpdateDriveBusAsync(TmpAction)
        Loop
    End Sub

    ''' <summary>
    ''' Shared by the worker and TickTimer_Tick. A pending set point goes out first, so a StartMove
    ''' in the same pass moves toward the new target.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(Action As eDriveAction)
        Try
            If mDriveAxis(0).SetPositionChangeFlag Then
                DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
                mDriveAxis(0).SetPositionChangeFlag = False
            End If
            Select Case Action
                Case eDriveAction.GetStatus
                    DeviceGetStatus(False)
                Case eDriveAction.ContinueMove
                    DeviceGetStatus(True)
                Case eDriveAction.StopMoving
                    DeviceMotorStop()
                    DeviceGetStatus(False)
                ' Status is read first so the motor is started only when the drive is neither
                ' moving nor already at its destination.
                Case eDriveAction.StartMove
                    DeviceGetStatus(True)
                    With mDriveAxis(0)
                        If Not .IsMoving AndAlso Not .DestinationReached Then
                            DeviceMotorRun()
                        End If
                    End With
                ' Idle and every other action stop the motor and then read status.
                Case Else
                    DeviceMotorStop()
                    DeviceGetStatus(False)
            End Select
            SupervisorTimer.Stop()
            stpw.Stop()
            mBusTimeForStatusUpdate = stpw.ElapsedMilliseconds
        Catch ex As Exception
            Log(eLogType.Error, "Exception from " & ex.Source & ", " & ex.Message)
            SetDeviceError(eDeviceErrors.BusCommunicationFailed)
        End Try
        ' Raised after every pass, whether or not an exception was caught.
        RaiseEventDriveStatusUpdated(Me)
    End Sub

    ''' <summary>
    ''' CLRS: an answer other than OK is logged and passed to RaiseAnswerErrorFlags, while a bus
    ''' error only logs and sets mHasCommunicationError; the motor and position commands below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub DeviceClearStatus()
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        mComInterface.RemoteCmd("#" & mBusAddress & "CLRS" & vbLf, Ansx, ErrCmd)
        If ErrCmd = "" Then
            If Ansx <> "OK" Then
                Log(eLogType.Error, Ansx & vbCrLf)
                RaiseAnswerErrorFlags(Ansx)
            End If
        Else
            Log(eLogType.Error, ErrCmd & vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub

    Private Sub DeviceReadConfig()    'executed by each backup request and by Read-from-Device-Button
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        mComInterface.RemoteCmd("#" & mBusAddress & "RDCF" & vbLf, Ansx, ErrCmd)
        If Not ErrCmd = "" Then
            Log(eLogType.Error, ErrCmd & vbCrLf)
            mHasCommunicationError = True
            Exit Sub
        End If

        ' Offsets are written as twice the byte index. Byte 1 holds the feature bits, bytes 13, 15
        ' and 17 hold MinPos, MaxPos and the park position as signed words, and byte 19 holds the
        ' tolerance.
        mFeatureBits = Byte.Parse(Ansx.Substring(2 * 1, 2), Globalization.NumberStyles.AllowHexSpecifier)
        Dim MinPos As Short = Short.Parse(Ansx.Substring(2 * 13, 4), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mMinPos = MinPos
        Dim MaxPos As Short = Short.Parse(Ansx.Substring(2 * 15, 4), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mMaxPos = MaxPos
        Dim ParkPos As Short = Short.Parse(Ansx.Substring(2 * 17, 4), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mParkPosition = ParkPos
        Dim ReachdTl As Byte = Byte.Parse(Ansx.Substring(2 * 19, 2), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mTolerance = ReachdTl

        ' Byte 8 holds the scale word, byte 10 the direction and byte 11 the offset;
        ' mSetupDirection copies the direction for Button8_Click.
        UserScl = Short.Parse(Ansx.Substring(2 * 8, 4), Globalization.NumberStyles.AllowHexSpecifier)
        UserDir = Byte.Parse(Ansx.Substring(2 * 10, 2), Globalization.NumberStyles.AllowHexSpecifier)
        mSetupDirection = UserDir
        UserOfs = Short.Parse(Ansx.Substring(2 * 11, 4), Globalization.NumberStyles.AllowHexSpecifier)

        LastRdcfAnswer = Ansx
        MustUpdateGuiAfterReadConfig = True
        ' MustUpdateGuiAfterReadConfig is consumed by Ixrarix6107_Paint on the next paint of this
        ' control.
        Invalidate()
    End Sub

    ''' <summary>
    ''' Stops timing and resets DeadmanCounter to 0 whatever the answer, so the next deadman tick
    ''' counts from 1 again.
    ''' </summary>
    Private Sub DeviceMotorStop()
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        mDriveAxis(0).OperatingStopwatch.Stop()
        mComInterface.RemoteCmd("#" & mBusAddress & "MSTP" & vbLf, Ansx, ErrCmd)
        DeadmanCounter = 0
        If ErrCmd = "" Then
            If Ansx <> "OK" Then
                Log(eLogType.Error, Ansx & vbCrLf)
                RaiseAnswerErrorFlags(Ansx)
            End If
        Else
            Log(eLogType.Error, ErrCmd & vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub

    Private Sub DeviceMotorRun()
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""    ' Hier nun den Startbefehl senden.
        mDriveAxis(0).OperatingStopwatch.Start()
        mComInterface.RemoteCmd("#" & mBusAddress & "MRUN0A" & vbLf, Ansx, ErrCmd)
        If ErrCmd = "" Then
            If Ansx <> "OK" Then
                Log(eLogType.Error, Ansx & vbCrLf)
                RaiseAnswerErrorFlags(Ansx)
            Else
                DeadmanCounter = 1  ' will be overwritten by next GSTS
            End If
        Else
            Log(eLogType.Error, ErrCmd & vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub

    Private Sub DeviceSetPosition(ByVal p As Short)
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        ' The position is sent as four hex digits, for example 300 as "012C" and -5 as "FFFB".
        mComInterface.RemoteCmd("#" & mBusAddress & "SPOS" & p.ToString("X04") & vbLf, Ansx, ErrCmd)
        If ErrCmd = "" Then
            If Ansx <> "OK" Then
                Log(eLogType.Error, Ansx & vbCrLf)
                RaiseAnswerErrorFlags(Ansx)
            End If
        Else
            Log(eLogType.Error, ErrCmd & vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Bytes 1 to 5 are taken directly from the answer. The remaining boxes come from fields that
    ''' DeviceReadConfig has already decoded, so this must run after that decode.
    ''' </summary>
    Private Sub UpdateGuiReadConfig(ans As String)
        Dim b As Byte
        Dim s As Short
        b = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox13.Text = b.ToString
        b = Byte.Parse(ans.Substring(4, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox2.Text = b.ToString
        s = Short.Parse(ans.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox3.Text = s.ToString
        b = Byte.Parse(ans.Substring(10, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox4.Text = b.ToString
        s = Short.Parse(ans.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox5.Text = s.ToString
        TextBox6.Text = UserScl.ToString
        TextBox7.Text = UserDir.ToString
        TextBox8.Text = UserOfs.ToString
        TextBox9.Text = mDriveAxis(0).mMinPos.ToString
        TextBox10.Text = mDriveAxis(0).mMaxPos.ToString
        TextBox11.Text = mDriveAxis(0).mParkPosition
        TextBox12.Text = mDriveAxis(0).mTolerance

        ' The track bar range follows MinPos..MaxPos, and UpdateOperatorPanel clamps positions
        ' into this range.
        TrackBar1.Minimum = mDriveAxis(0).mMinPos
        TrackBar1.Maximum = mDriveAxis(0).mMaxPos

    End Sub

    ''' <summary>
    ''' Bits 1, 2, 4, 8 and 16 of status byte 1 and bits 1, 2, 16, 32, 64 and 128 of status byte 2
    ''' each drive one check box. Bits 4 and 8 of byte 2 are not shown.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ans As String)
        Dim b As Byte

        b = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (b And 1) <> 0 Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If
        If (b And 2) <> 0 Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If
        If (b And 4) <> 0 Then
            CheckBox11.Checked = True
        Else
            CheckBox11.Checked = False
        End If
        If (b And 8) <> 0 Then
            CheckBox12.Checked = True
        Else
            CheckBox12.Checked = False
        End If
        If (b And 16) <> 0 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If

        b = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (b And 1) <> 0 Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If
        If (b And 2) <> 0 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If
        If (b And 16) <> 0 Then
            CheckBox7.Checked = True
        Else
            CheckBox7.Checked = False
        End If
        If (b And 32) <> 0 Then
            CheckBox8.Checked = True
        Else
            CheckBox8.Checked = False
        End If
        If (b And 64) <> 0 Then
            CheckBox9.Checked = True
        Else
            CheckBox9.Checked = False
        End If
        If (b And 128) <> 0 Then
            CheckBox10.Checked = True
        Else
            CheckBox10.Checked = False
        End If

        ' When bit 32 of status byte 2 is set, the position is replaced by an error text; for
        ' example, byte 2 "20" shows "- Error -".
        If Not CheckBox8.Checked Then
            Label10.Text = (Short.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)).ToString
            Label10.ForeColor = SystemColors.ControlText
        Else
            Label10.Text = "- Error -"
            Label10.ForeColor = Color.Red
        End If

        UpdateOperatorPanel()
    End Sub

    ''' <summary>
    ''' Static locals keep their values between calls on this instance and hold the previous limit
    ''' switch state for edge detection.
    ''' </summary>
    Private Sub DeviceGetStatus(IsDeadManTick As Boolean)
        Static LastStopSwitchActivity As Boolean = False
        Static StopLimitSwitch As Boolean = False
        Dim Ansx As String = ""
        Dim ErrCmd As String = ""
        Dim status1 As Byte
        Dim status2 As Byte
        Dim ActPosRangeError As Boolean
        Dim AxX As IxrarixDriveAxis = mDriveAxis(0)
        ' Deadman ticks count 1 to 255 and wrap to 1, so 255 becomes 1 and 0 is left for polls
        ' that are not deadman ticks. The counter is sent as two hex digits, for example 10 as
        ' "0A".
        If IsDeadManTick Then
            If DeadmanCounter = 255 Then
                DeadmanCounter = 1
            Else
                DeadmanCounter += 1
            End If
        Else
            DeadmanCounter = 0
        End If
        mComInterface.RemoteCmd("#" & mBusAddress & "GSTS" & DeadmanCounter.ToString("X02") & vbLf, Ansx, ErrCmd)
        If ErrCmd = "" Then
            Try ' to decode the message
                status1 = Byte.Parse(Ansx.Substring(0 * 2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                'IsMoving
                If (status1 And 1) = 0 Then
                    AxX.mIsMoving = False
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    AxX.mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If
                'DestinationReached
                If (status1 And 2) = 0 Then
                    AxX.mDestinationReached = False
                Else
                    AxX.mDestinationReached = True
                End If
                'StopLimit switch
                LastStopSwitchActivity = StopLimitSwitch
                ' The switch bit counts only when the RDCF feature bits enable the stop switch.
                If (status1 And 4) <> 0 AndAlso (mFeatureBits And eFeatureBits.StopSwitch_1_depends_on_Bit3_7_x80) <> 0 Then
                    StopLimitSwitch = True
                Else
                    StopLimitSwitch = False
                End If

                ' Only the rising edge logs and starts the five-second hold; a switch that stays
                ' on does not restart it.
                If StopLimitSwitch AndAlso Not LastStopSwitchActivity Then
                    StopSwitchElongationTimer.Interval = 5000 '5 Sekunden
                    StopSwitchElongationFlag = True
                    StopSwitchElongationTimer.Start()
                    Log(eLogType.Warning, "Limit switch activated at position " & AxX.CurrentPosition.ToString & " mm." & vbCrLf)
                End If

                'DriveEnaStatus
                If (status1 And 16) <> 0 Then
                    mDriveEnableStatus = True
                Else
                    mDriveEnableStatus = False
                End If

                status2 = Byte.Parse(Ansx.Substring(1 * 2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                'StopJam
                If (status2 And 1) = 0 Then
                    AxX.mStopJam = False
                Else
                    AxX.mStopJam = True
                End If

                'OvrTime
                If (status2 And 2) = 0 Then ' Wird in GetStatus nicht zurückgesetzt
                Else
                    SetDeviceError(eDeviceErrors.ServoHeatingOvertime)
                End If

                ' Current and set positions are signed words at bytes 2 and 4 of the answer.
                AxX.mCurrentPosition = Short.Parse(Ansx.Substring(2 * 2, 4), Globalization.NumberStyles.AllowHexSpecifier)
                AxX.mSetPositionFromDevice = Short.Parse(Ansx.Substring(2 * 4, 4), Globalization.NumberStyles.AllowHexSpecifier)

                ' Both bounds are exclusive: a position equal to MinPos or MaxPos, for example 100
                ' with MinPos 100, counts as out of range and sets mStopLimit.
                If AxX.mCurrentPosition < AxX.mMaxPos AndAlso AxX.mCurrentPosition > AxX.mMinPos Then
                    ActPosRangeError = False
                Else
                    ActPosRangeError = True
                End If
                AxX.mStopLimit = ActPosRangeError OrElse StopLimitSwitch OrElse StopSwitchElongationFlag

                ' Reached only after a full decode; the Paint handler then updates the check boxes
                ' and the operator panel.
                LastGstsAnswer = Ansx
                MustUpdateGuiAfterGetStatus = True
                Invalidate()
            Catch
                Log(eLogType.Error, "Decode error: " & Ansx & vbCrLf)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try
        Else
            mHasCommunicationError = True
            Log(eLogType.Error, ErrCmd & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Paint. When disabled it clears the name and sets all six
    ''' indicators to image 0, and the position labels keep their old text.
    ''' </summary>
    Private Sub UpdateOperatorPanel()
        Dim AxX As IxrarixDriveAxis = mDriveAxis(0)
        If Not mEnabled Then
            Label22.Text = ""
            ToolStripStatusLabel11.ImageIndex = 0   'DestinationReached      
            ToolStripStatusLabel12.ImageIndex = 0   'IsMoving  
            ToolStripStatusLabel13.ImageIndex = 0   'StopLimit
            ToolStripStatusLabel14.ImageIndex = 0   'StopJam   
            ToolStripStatusLabel15.ImageIndex = 0   'StopCollision
            ToolStripStatusLabel16.ImageIndex = 0   'OvrTime           
        Else
            Label121.Text = AxX.MinPos.ToString
            Label123.Text = AxX.MaxPos.ToString
            Label127.Text = AxX.Unit
            Label129.Text = AxX.CurrentPosition.ToString
            Label131.Text = AxX.SetPosition.ToString
            Label22.Text = AxX.LongName
            If AxX.DestinationReached Then
                ToolStripStatusLabel11.ImageIndex = 1   'Reached
            Else
                ToolStripStatusLabel11.ImageIndex = 2   'NotReached
            End If

            If AxX.IsMoving Then
                ToolStripStatusLabel12.ImageIndex = 3   'IsMoving
            Else
                ToolStripStatusLabel12.ImageIndex = 4   'IsNotMoving
            End If

            If AxX.StopLimit Then
                ToolStripStatusLabel13.ImageIndex = 5   'StopLimit
            Else
                ToolStripStatusLabel13.ImageIndex = 6   'StopLimitGray
            End If
            If AxX.StopJam Then
                ToolStripStatusLabel14.ImageIndex = 7   'Jam
            Else
                ToolStripStatusLabel14.ImageIndex = 8
            End If

            If AxX.StopCollision Then
                ToolStripStatusLabel15.ImageIndex = 9   'warning
            Else
                ToolStripStatusLabel15.ImageIndex = 10   'WarningGray
            End If

            If IsDeviceErrorBitSet(eDeviceErrors.ServoHeatingOvertime) Then
                ToolStripStatusLabel16.ImageIndex = 11 'eventlogError
            Else
                ToolStripStatusLabel16.ImageIndex = 12 'ErrorGray
            End If

            ' Clamped before assignment because TrackBar.Value throws outside Minimum..Maximum;
            ' with a range of 0..1000, a position of 1040 shows as 1000.
            Dim pos As Integer = AxX.CurrentPosition
            If pos > TrackBar1.Maximum Then pos = TrackBar1.Maximum
            If pos < TrackBar1.Minimum Then pos = TrackBar1.Minimum
            TrackBar1.Value = pos
        End If
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim p As Integer
        ' Unparsable text leaves the set point unchanged. The label shows "(not set)" until the
        ' next panel update. The entry is clamped to MinPos..MaxPos.
        If Integer.TryParse(TextBox14.Text, p) Then
            Label131.Text = "(not set)"
            If p > mDriveAxis(0).mMaxPos Then p = mDriveAxis(0).mMaxPos
            If p < mDriveAxis(0).mMinPos Then p = mDriveAxis(0).mMinPos
            ' Nothing is sent here. Sending is left to the axis's SetPosition and the SPOS step in
            ' TickTimer_Tick and UpdateDriveBusAsync.
            mDriveAxis(0).SetPosition = p
        End If
    End Sub

    ''' <summary>
    ''' Yellow marks text that Integer.TryParse rejects, the same test that Button17 and the step
    ''' buttons use.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        Dim p As Integer
        If Integer.TryParse(TextBox14.Text, p) Then
            TextBox14.BackColor = SystemColors.Window
        Else
            TextBox14.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' The step buttons only change the text, for example 500 becomes 520. Nothing is clamped or
    ''' sent until Button17 is pressed.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim p As Integer
        If Integer.TryParse(TextBox14.Text, p) Then TextBox14.Text = (p + 20).ToString
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim p As Integer
        If Integer.TryParse(TextBox14.Text, p) Then TextBox14.Text = (p + 200).ToString
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim p As Integer
        If Integer.TryParse(TextBox14.Text, p) Then TextBox14.Text = (p + 1000).ToString
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim p As Integer
        If Integer.TryParse(TextBox14.Text, p) Then TextBox14.Text = (p - 20).ToString
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim p As Integer
        If Integer.TryParse(TextBox14.Text, p) Then TextBox14.Text = (p - 200).ToString
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim p As Integer
        If Integer.TryParse(TextBox14.Text, p) Then TextBox14.Text = (p - 1000).ToString
    End Sub

    ''' <summary>
    ''' A WinForms timer runs this on the UI thread, so the bus calls in UpdateDriveBusAsync block
    ''' the UI while they run. The tick is skipped while the control is disabled, the port is
    ''' missing or closed, or a communication error is pending.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        If Not CType(Me, Control).Enabled Then Exit Sub
        If mComInterface Is Nothing Then Exit Sub
        If Not mComInterface.IsOpen Then Exit Sub
        If HasCommunicationError Then Exit Sub
        ' A pending set point is sent even when the deadman button is idle. Because the flag is
        ' cleared here, the same check in UpdateDriveBusAsync finds nothing to send.
        If mDriveAxis(0).SetPositionChangeFlag Then
            DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
            mDriveAxis(0).SetPositionChangeFlag = False
        End If
        Select Case IxrarixDeadmanButton1.DeadmanState()
            Case eDeadmanState.DoOnceAction
                UpdateDriveBusAsync(eDriveAction.StartMove)
            Case eDeadmanState.Confirmed
                UpdateDriveBusAsync(eDriveAction.ContinueMove)
            Case eDeadmanState.NotConfirmed
                UpdateDriveBusAsync(eDriveAction.StopMoving)
                ' The button is reset only after a NotConfirmed stop.
                IxrarixDeadmanButton1.Reset()
            Case eDeadmanState.Idle 'GetStatus
                UpdateDriveBusAsync(eDriveAction.GetStatus)
        End Select
    End Sub

    ''' <summary>
    ''' Each flag is cleared before its update runs, so a flag that a background thread sets again
    ''' during the update is handled on the next paint.
    ''' </summary>
    Private Sub Ixrarix6107_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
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
            UpdateGuiReadConfig(LastRdcfAnswer)
        End If
    End Sub

    ''' <summary>
    ''' System.Timers.Timer raises this on a pool thread. It fires only when a worker pass has not
    ''' stopped the timer within a second, and it stops the timer after setting the error.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceErrors.WorkerAsyncUpdateTimeout)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Stopping the timer here makes the five-second hold started by DeviceGetStatus fire only
    ''' once.
    ''' </summary>
    Private Sub StopSwitchElongationTimer_Elapsed(sender As Object, e As EventArgs) Handles StopSwitchElongationTimer.Elapsed
        StopSwitchElongationTimer.Stop()
        StopSwitchElongationFlag = False
    End Sub

    Private Sub Ixrarix6107_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        SupervisorTimer.Stop()
        StopSwitchElongationTimer.Stop()
        TickTimer.Dispose()
        SupervisorTimer.Dispose()
        StopSwitchElongationTimer.Dispose()
        UpdateAsyncWorker.Dispose()
    End Sub

End Class
