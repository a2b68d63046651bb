' Operator and setup panel for a single-axis drive reached through mComInterface, where each
' request is a text line of "#", the bus address, a four-letter command, optional hex arguments
' and LF, and answers carry hex fields at fixed offsets. Initialize stores the XML declaration,
' builds the axis list and starts a background task that identifies the device and then reads its
' config (RDCF) and status (GSTS) into mDriveAxis(0). After that the device is polled from two
' places. TickTimer on the UI thread drives the hold-to-move button, and UpdateDrive hands actions
' to a BackgroundWorker that keeps only the latest request. Decoding code stores raw answers and
' sets MustUpdate flags plus Invalidate, and the Paint handler later copies them into the
' controls.
Imports System.ComponentModel

Partial Public Class Ixrarix6112
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Result of CheckOperatorRequest: on ContinueMove TickTimer_Tick reads status with the
    ''' dead-man acknowledge and may start the motor, on DoNotMove it stops a moving motor.
    ''' </summary>
    Enum eOperatorRequest
        ContinueMove
        DoNotMove
    End Enum

    ''' <summary>
    ''' Set by the decoding methods, which may run on the init task or the worker thread, and
    ''' consumed and reset by the Paint handler; each pairs with one of the answer strings below.
    ''' </summary>
    Dim MustUpdateGuiAfterInitialize As Boolean = False
    Dim MustUpdateGuiAfterGetStatus As Boolean = False
    Dim MustUpdateGuiAfterReadConfig As Boolean = False
    ''' <summary>
    ''' Raw answers kept for the Paint handler; LastRdcfAnswer is also what ReadTedsBackupString
    ''' returns, so it keeps its previous value, Nothing before the first read, when a config read
    ''' fails.
    ''' </summary>
    Dim LastGstsAnswer As String
    Dim LastRdcfAnswer As String

    ''' <summary>
    ''' A Forms timer, so Tick runs on the UI thread; the Appearance setter starts it for the
    ''' operator and setup layouts and stops it otherwise.
    ''' </summary>
    WithEvents TickTimer As New Timer
    WithEvents StatusIndicatorTimer As New Timer
    ''' <summary>
    ''' Watchdog for one worker action: started with 1000 ms before each action and stopped when the
    ''' action ends; its Elapsed event runs on a thread-pool thread.
    ''' </summary>
    WithEvents SupervisorTimer As New System.Timers.Timer
    WithEvents UpdateAsyncWorker As BackgroundWorker
    ''' <summary>
    ''' Raw motor current from the GSTS answer, shown divided by 100, so 153 becomes "1.53".
    ''' </summary>
    Dim MotorCurrent As Int16
    ''' <summary>
    ''' Times one worker action; the result goes to mBusTimeForStatusUpdate, which Initialize sets
    ''' to -1 until the first action completes.
    ''' </summary>
    Dim stpw As New Stopwatch
    Friend MouseIsDownOverButton8 As Boolean = False
    ''' <summary>
    ''' Latest action handed over by UpdateDrive, written and taken under ActionLock and reset to
    ''' Idle when the worker takes it, so a newer request overwrites one not yet taken.
    ''' </summary>
    Dim RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    ''' <summary>
    ''' Worker-side copy of the taken action, used after the lock is released.
    ''' </summary>
    Dim TmpAction As eDriveAction

    ''' <summary>
    ''' Set on MouseDown and cleared on MouseUp, or by CheckOperatorRequest once the pointer has
    ''' left Button10, so sliding back onto the button does not resume movement without a new press.
    ''' </summary>
    Dim MouseIsDownOverButton10 As Boolean = False


    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Sends CLRS; failures follow the shared answer handling of DeviceClearStatus.
        DeviceClearStatus()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
    End Sub

    'Sonderfunktion für den Test. Übernimmt EEProm-Daten aus der toolbarKit.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Initialize sets mSerial to the bus address, so the length cut below depends on the model
        ' name and the bus address.
        Dim TBKString As String = IxrarixDriveServices.GetTbkString(Me)
        ' The "Model & Serial & ":"" prefix of the backup is dropped so the remaining offsets match
        ' the RDCF answer. This only fills the text boxes; nothing is sent until Write.
        TBKString = TBKString.Substring(mModel.Length + mSerial.Length + 1)
        ' Offsets follow the RDCF layout: FeatureBits as two hex digits at 2, four-digit fields at
        ' 4, 8, 12, 16 and 20, Tolerance at 24. Hex parsing into Int16 is two's complement, so
        ' "FFFB" shows as -5; a string shorter than 26 characters after the cut throws from
        ' Substring, which this handler does not catch.
        TextBox11.Text = Int16.Parse(TBKString.Substring(20, 4), System.Globalization.NumberStyles.AllowHexSpecifier).ToString() 'ParkPos
        TextBox13.Text = Byte.Parse(TBKString.Substring(2, 2), System.Globalization.NumberStyles.AllowHexSpecifier).ToString() 'FeatureBits
        TextBox6.Text = Int16.Parse(TBKString.Substring(4, 4), System.Globalization.NumberStyles.AllowHexSpecifier).ToString()   'PotScl
        TextBox8.Text = Int16.Parse(TBKString.Substring(8, 4), System.Globalization.NumberStyles.AllowHexSpecifier).ToString()   'PotOfs
        TextBox9.Text = Int16.Parse(TBKString.Substring(12, 4), System.Globalization.NumberStyles.AllowHexSpecifier).ToString()   'MinPos
        TextBox10.Text = Int16.Parse(TBKString.Substring(16, 4), System.Globalization.NumberStyles.AllowHexSpecifier).ToString()   'MaxPos

        TextBox12.Text = Byte.Parse(TBKString.Substring(24, 2), System.Globalization.NumberStyles.AllowHexSpecifier).ToString() 'Tolerance

    End Sub

    'Zugeständnis: Die GUI soll den Drive-internen String aufrufen. Der kompatibel zum toolbarKit ausgegebene String wird nur später (vielleicht extern) erzeugt.
    Public Overrides Function ReadTedsBackupString() As String
        ' Reads the config synchronously on the caller's thread and returns the raw RDCF answer;
        ' on a bus error DeviceReadConfig exits early and the answer from the previous read is
        ' returned.
        DeviceReadConfig()
        Return LastRdcfAnswer
    End Function


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Status read with the dead-man acknowledge code "01", the same request a held Button10
        ' sends on each tick.
        DeviceGetStatus(True)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        DeviceReadConfig()
    End Sub

    ''' <summary>
    ''' Builds the WRCF argument in the layout DeviceReadConfig and UpdateGuiReadConfig parse: "0F"
    ''' at 0, FeatureBits at 2, PotScl, PotOfs, MinPos, MaxPos and ParkPos as four hex digits from 4
    ''' to 23, Tolerance at 24, then "0000" and "00", 32 characters in all. For example FeatureBits
    ''' 128 adds "80" and MinPos -5 adds "FFFB".
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim ans As String = "", err As String = ""
        Dim Feature1 As Int16
        Dim Tolerance As Byte, FeatureBits As Byte

        ' The fixed first two characters keep each later field at the offset the RDCF answer uses.
        Dim pCmd As String = "0F"
        Try
        FeatureBits = Byte.Parse(TextBox13.Text)
        pCmd += FeatureBits.ToString("X02")

        Feature1 = Int16.Parse(TextBox6.Text)
        pCmd += Feature1.ToString("X04")
        Feature1 = Int16.Parse(TextBox8.Text)
        pCmd += Feature1.ToString("X04")
        Feature1 = Int16.Parse(TextBox9.Text)
        pCmd += Feature1.ToString("X04")
        Feature1 = Int16.Parse(TextBox10.Text)
        pCmd += Feature1.ToString("X04")
        Feature1 = Int16.Parse(TextBox11.Text)
        pCmd += Feature1.ToString("X04")

        Tolerance = Byte.Parse(TextBox12.Text)
        pCmd += Tolerance.ToString("X02")
        pCmd += "0000"
        pCmd += "00"

        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        ' STCF is sent only after WRCF answered "OK", and the confirmation appears only when STCF
        ' also answers "OK"; a non-"OK" answer to either is neither logged nor shown.
        mComInterface.RemoteCmd("#" + mBusAddress + "WRCF" + pCmd + vbLf, ans, err)
        If Not err = "" Then
            Log(3, err + vbCrLf)
        End If
        If err = "" Then
            If ans = "OK" Then
                mComInterface.RemoteCmd("#" + mBusAddress + "STCF" + vbLf, ans, err)
                If Not err = "" Then
                    Log(3, err + vbCrLf)
                End If
                If ans = "OK" Then
                    MsgBox("Config written and flashed.")
                End If
            End If
        End If

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim ans As String = "", err As String = ""
        ' Sends the same "DGMR!!00" command that ends each Button8 move, then MSTP through
        ' DeviceMotorStop; the answer to the first command is not checked.
        mComInterface.RemoteCmd("#" + mBusAddress + "DGMR!!00" + vbLf, ans, err)
        DeviceMotorStop()
    End Sub


    'jump to the end to move the drive out from optical stop
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Distances use the limits cached from the last RDCF and the position from the last GSTS.
        ' The span test uses "/", which divides as Double: with MinPos 0, MaxPos 1000 and position
        ' 150, 100*150/1000 = 15 is within 20 percent and gives "near to MIN end"; the MIN test is
        ' checked first.
        Dim dist2MinPos As Integer = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MinPos)
        Dim dist2MaxPos As Integer = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MaxPos)
        Dim ans As String = "", err As String = ""
        Dim InfoString As String = ""
        Dim MsgBoxResult As String = ""
        If 100 * dist2MinPos / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            InfoString = "near to MIN end"
        ElseIf 100 * dist2MaxPos / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20 Then
            InfoString = "near to MAX end"
        Else
            InfoString = "not near to one end"
        End If

        ' The parent form leaves TopMost while the InputBox is open so it does not cover the box,
        ' then gets its previous value back.
        Dim tmp As Boolean = Me.ParentForm.TopMost
        Me.ParentForm.TopMost = False
        MsgBoxResult = InputBox("Drive reports its current position is " + InfoString + "." + vbCrLf + "To which end should drive move now? Enter MIN or MAX." + vbCrLf + "Be aware that moving to the wrong end can cause damages.")
        Me.ParentForm.TopMost = tmp

        ' The match is exact and case-sensitive, so "min" or the empty string InputBox returns on
        ' Cancel sends nothing.
        If MsgBoxResult = "MIN" Then
            ' Sends the MIN or MAX command, blocks the UI thread for 400 ms, then sends
            ' "DGMR!!00"; answers and errors of these three calls are not checked.
            mComInterface.RemoteCmd("#" + mBusAddress + "DGMR!!91" + vbLf, ans, err)
            System.Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" + mBusAddress + "DGMR!!00" + vbLf, ans, err)
        ElseIf MsgBoxResult = "MAX" Then
            mComInterface.RemoteCmd("#" + mBusAddress + "DGMR!!6F" + vbLf, ans, err)
            System.Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" + mBusAddress + "DGMR!!00" + vbLf, ans, err)
        End If
    End Sub

    Private Sub Button8_MouseDown(sender As Object, e As MouseEventArgs)
        MouseIsDownOverButton8 = True
        Button8.BackColor = Color.Gold
        DeviceMotorRun()
    End Sub
    Private Sub Button8_MouseUp(sender As Object, e As MouseEventArgs)
        DeviceMotorStop()
        MouseIsDownOverButton8 = False
        Button8.BackColor = SystemColors.Control
        Button8.UseVisualStyleBackColor = True
    End Sub

    ''' <summary>
    ''' Controls start in the operator layout with DriveNotInitialized set; that bit is cleared only
    ''' by the initialization task once the device has answered without a communication error.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        SetDeviceError(eErrorBits.DriveNotInitialized)

        '-------------------------------------------------------------------
        'User Interface: Must use the same size and location for all panels
        Panel1.Location = New Point(0, 0)
        ' Panel1 and Panel2 overlap exactly, so the Appearance setter switches views just by
        ' showing and hiding them and the control keeps one size.
        Panel2.Location = New Point(0, 0)
        Panel1.Size = New Size(632, 477)
        Panel2.Size = New Size(632, 477)
        Me.Size = Panel1.Size
        ' This setter call already starts TickTimer; its ticks return early while mComInterface is
        ' Nothing or not open.
        Me.Appearance = eAppearance.OperatorPanel


        '-------------------------------------------------------------------------
        'Placeholder for any additional controls and process data in the panels.

        StatusStrip2.ImageList = ImageList1
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        ' One-second period for the status and hold-to-move checks in TickTimer_Tick.
        TickTimer.Interval = 1000
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker
    End Sub


    ''' <summary>
    ''' Only Panel3 follows the flag; mEnabled is also read by UpdateOperatorPanel, which grays the
    ''' status icons when it is False.
    ''' </summary>
    Public Overrides Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal value As Boolean)
            mEnabled = value
            If mEnabled Then
                Panel3.Enabled = True
            Else
                Panel3.Enabled = False
            End If
        End Set
    End Property


    Public Overrides Property Appearance As eAppearance
        Get
            ' Visible reports False while any parent is hidden, so before the control is shown the
            ' getter returns Hidden whatever was set.
            If Panel1.Visible Then
                Return eAppearance.SetupPanel
            End If
            If Panel2.Visible Then
                ' Operator and status layouts share Panel2 and differ only in whether Button10 and
                ' Button17 are enabled, so Button10 tells them apart.
                If Button10.Enabled Then
                    Return eAppearance.OperatorPanel
                Else
                    Return eAppearance.StatusPanel
                End If
            End If
            Return eAppearance.Hidden
        End Get

        Set(ByVal value As eAppearance)
            ' TickTimer runs for the operator and setup layouts and is stopped for the status,
            ' hidden and unrecognized values.
            If value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()
                Button10.Enabled = True
                Button17.Enabled = True
                TickTimer.Start()
            ElseIf value = eAppearance.SetupPanel Then
                Panel2.Hide()
                Panel1.Show()
                TickTimer.Start()
            ElseIf value = eAppearance.StatusPanel Then
                Panel2.Show()
                Panel1.Hide()
                Button10.Enabled = False
                Button17.Enabled = False
                TickTimer.Stop()
            ElseIf value = eAppearance.Hidden Then
                Panel1.Hide()
                Panel2.Hide()
                TickTimer.Stop()
            Else
                'unknown appearance value
                TickTimer.Stop()
            End If

        End Set
    End Property


    ''' <summary>
    ''' Copies the declaration, builds one IxrarixDriveAxis per declared axis, then starts
    ''' InitializeBusHardwareAsync on a task and returns without waiting, so device data is filled
    ''' in later.
    ''' </summary>
    Public Overrides Sub Initialize(DriveSetup As IxrarixDriveDeclaration)
        'Quick&Dirty and unsafe: No checking of ranges and syntax. We trust the .XML-Declaration.
        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        mBusTimeForStatusUpdate = -1
        mLongName = DriveSetup.LongName 'maybe unused.
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        ' Button1 uses the length of this value to cut the backup string.
        mSerial = mBusAddress

        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder

        If Not DriveSetup.ConfigData Is Nothing Then
            ' The config lines are cloned into this drive's own array; without config data an
            ' empty array is used rather than Nothing.
            mStaticConfigData = CType(DriveSetup.ConfigData.Clone, String())
        Else
            ReDim mStaticConfigData(-1)
        End If

        For ix As Integer = 0 To DriveSetup.Axes.Length - 1
            Dim xA As New IxrarixDriveAxis
            ' Each declared axis must sit at the array position its Index names; on a mismatch the
            ' exception leaves earlier axes in mDriveAxis and no init task is started.
            If DriveSetup.Axes(ix).Index = ix Then
                xA.mName = DriveSetup.Axes(ix).Name
                xA.mLongName = DriveSetup.Axes(ix).LongName
                ' Park positions come from the device's RDCF answer, so a nonzero XML value is
                ' only logged.
                If DriveSetup.Axes(ix).ParkPosition <> 0 Then
                    Log(3, "XML-Parkposition is ignored, taken from device." + vbCrLf)
                End If
                xA.mRetractPosition = DriveSetup.Axes(0).RetractPosition
                xA.mIsReadOnlyAxis = False
                mDriveAxis.Add(xA)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next

        mHasCommunicationError = False
        mComInterface.IsBusInUse = False
        ' The task runs on a thread-pool thread. The continuation runs only when it faults, for
        ' example when the IDFY answer is shorter than 15 characters, and logs the inner exception
        ' message; DriveNotInitialized then stays set.
        Dim InitTask As New Threading.Tasks.Task(AddressOf InitializeBusHardwareAsync)

        InitTask.Start()
        InitTask.ContinueWith(Sub(ft) Log(3, ft.Exception.InnerException.Message & vbCrLf), Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted)
    End Sub

    ''' <summary>
    ''' Config is read before status because DeviceGetStatus uses mFeatureBits and the limits to
    ''' derive StopLimit, and the park check below needs the limits.
    ''' </summary>
    Private Sub InitializeBusHardwareAsync()
        Dim ans As String = "", err As String = ""
        If Threading.Thread.CurrentThread.Name Is Nothing Then Threading.Thread.CurrentThread.Name = "InitAsync-Thread"

        ' On a transport error the method returns here with mHasCommunicationError and
        ' DriveNotInitialized both set; ClearErrors retries IDFY to clear the communication flag.
        mComInterface.RemoteCmd("#" + mBusAddress + "IDFY" + vbLf, ans, err)
        If Not err = "" Then
            mHasCommunicationError = True
            Exit Sub
        End If

        ' Firmware is the four characters from offset 11 of the IDFY answer.
        mFirmware = ans.Substring(11, 4)
        mDriveAxis(0).mUnit = "mm"
        DeviceReadConfig()
        DeviceGetStatus(DeadManAck:=False)
        ' A park position outside MinPos..MaxPos marks InvalidParkPosition; a value equal to
        ' either limit is accepted.
        If mDriveAxis(0).mParkPosition < mDriveAxis(0).mMinPos OrElse mDriveAxis(0).mParkPosition > mDriveAxis(0).mMaxPos Then
            SetDeviceError(eErrorBits.InvalidParkPosition)
        End If

        ' Paint then copies the current position into the set-position box once.
        Me.MustUpdateGuiAfterInitialize = True
        Me.Invalidate()

        ' Both reads above set mHasCommunicationError on a bus error, so initialization counts as
        ' done only if IDFY, RDCF and GSTS all got answers without a transport error.
        If Not mHasCommunicationError Then ClearDeviceError(eErrorBits.DriveNotInitialized)

    End Sub


    ''' <summary>
    ''' A communication error is cleared only when a fresh IDFY succeeds; the error bits are zeroed
    ''' in any case and CLRS is sent, which sets the communication flag again if it fails.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        Dim ans As String = "", err As String = ""
        If mHasCommunicationError Then
            mComInterface.RemoteCmd("#" + mBusAddress + "IDFY" + vbLf, ans, err)
            If err = "" Then
                mHasCommunicationError = False
            End If
        End If
        mErrorBits = 0
        DeviceClearStatus()
    End Sub
    Protected Overrides Sub UpdateAxisBasePoints(Mode As ePosMode)
    End Sub

    ''' <summary>
    ''' Returns True once the action is stored, even if the worker is busy, because the running loop
    ''' reads RequestedAction again. Example: StartMove followed by StopMoving before the loop takes
    ''' the first leaves only StopMoving to run. When CanUpdate is False nothing is stored and False
    ''' is returned.
    ''' </summary>
    Public Overrides Function UpdateDrive(Action As eDriveAction) As Boolean
        If Me.CanUpdate Then
            SyncLock ActionLock
                RequestedAction = Action
            End SyncLock
            If Not UpdateAsyncWorker.IsBusy Then UpdateAsyncWorker.RunWorkerAsync()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread and loops until no action is pending, so each pass handles the
    ''' newest request and device I/O stays off the UI thread.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        While Not RequestedAction = eDriveAction.Idle
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock
            ' Each action gets its own 1000 ms watchdog and a freshly reset stopwatch.
            stpw.Reset() : stpw.Start()
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()

            UpdateDriveBusAsync(TmpAction)
        End While
    End Sub

    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        ' Covers an action stored after the loop saw Idle but while IsBusy was still True, when
        ' UpdateDrive skipped RunWorkerAsync.
        If RequestedAction <> eDriveAction.Idle Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' A pending set position is sent before the action runs; IsMoving and DestinationReached
    ''' checks use values from the previous GSTS until this action reads status again.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(Action As eDriveAction)
        Try
            If mDriveAxis(0).SetPositionChangeFlag Then
                DeviceSetPosition(CShort(mDriveAxis(0).mSetPositionRequested))
                mDriveAxis(0).SetPositionChangeFlag = False
            End If

            ' GetStatus stops a moving motor and reads without acknowledge. ContinueMove reads
            ' with acknowledge first, then runs the motor if the axis is neither moving nor at its
            ' destination; StartMove decides from the earlier status, runs, then reads with
            ' acknowledge. StopMoving and any other action stop and read without acknowledge.
            Select Case Action
                Case eDriveAction.GetStatus
                    If mDriveAxis(0).IsMoving Then
                        DeviceMotorStop()
                    End If
                    DeviceGetStatus(False)
                Case eDriveAction.ContinueMove
                    DeviceGetStatus(True)
                    With mDriveAxis(0)
                        If Not .IsMoving AndAlso Not .DestinationReached Then
                            DeviceMotorRun()
                        End If
                    End With
                Case eDriveAction.StopMoving
                    DeviceMotorStop()
                    DeviceGetStatus(False)
                Case eDriveAction.StartMove
                    With mDriveAxis(0)
                        If Not .IsMoving AndAlso Not .DestinationReached Then
                            DeviceMotorRun()
                        End If
                    End With
                    DeviceGetStatus(True)
                Case Else
                    DeviceMotorStop()
                    DeviceGetStatus(False)
            End Select
            ' The watchdog is stopped and the bus time recorded only when the action finished
            ' without an exception.
            SupervisorTimer.Stop()
            stpw.Stop()
            mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)

        Catch ex As Exception
            ' Any exception from the steps above becomes ProgramError; the status event below is
            ' raised either way.
            Log(3, "Exception from " + ex.Source + ", " + ex.Message)
            SetDeviceError(eDeviceError.ProgramError)
        End Try
        RaiseEventDriveStatusUpdated(Me)
    End Sub

    ''' <summary>
    ''' DeviceClearStatus, DeviceMotorStop, DeviceMotorRun and DeviceSetPosition share one answer
    ''' rule: a transport error is logged and sets mHasCommunicationError, and an answer other than
    ''' "OK" is logged and passed to RaiseAnswerErrorFlags.
    ''' </summary>
    Private Sub DeviceClearStatus()
        Dim ans As String = "", err As String = ""
        mComInterface.RemoteCmd("#" + mBusAddress + "CLRS" + vbLf, ans, err)
        If err = "" Then
            If Not ans = "OK" Then
                Log(3, ans + vbCrLf)
                Me.RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(3, err + vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Parses MinPos at 12, MaxPos at 16, ParkPos at 20, Tolerance at 24 and FeatureBits at 2;
    ''' PotScl and PotOfs at 4 and 8 are only shown by UpdateGuiReadConfig. Example: "03E8" at 16
    ''' gives MaxPos 1000. Parse exceptions are not caught here and reach the caller before the
    ''' answer is stored or the GUI flag set.
    ''' </summary>
    Private Sub DeviceReadConfig()
        Dim ans As String = "", err As String = "", val As Int16
        mComInterface.RemoteCmd("#" + mBusAddress + "RDCF" + vbLf, ans, err)
        If Not err = "" Then
            Log(3, err + vbCrLf)
            mHasCommunicationError = True
            Exit Sub
        End If

        val = Int16.Parse(ans.Substring(12, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mMinPos = val

        val = Int16.Parse(ans.Substring(16, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mMaxPos = val

        Dim val2 As Byte
        val2 = Byte.Parse(ans.Substring(24, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mTolerance = val2
        val = Int16.Parse(ans.Substring(20, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(0).mParkPosition = val

        mFeatureBits = Byte.Parse(ans.Substring(2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

        LastRdcfAnswer = ans
        MustUpdateGuiAfterReadConfig = True
        Invalidate()
    End Sub


    ''' <summary>
    ''' The operating stopwatch stops before the command, so it stops even when MSTP fails;
    ''' DeviceMotorRun starts it the same way before MRUN.
    ''' </summary>
    Private Sub DeviceMotorStop()
        Dim ans As String = "", err As String = ""
        mDriveAxis(0).OperatingStopwatch.Stop()
        mComInterface.RemoteCmd("#" + mBusAddress + "MSTP" + vbLf, ans, err)
        If err = "" Then
            If Not ans = "OK" Then
                Log(3, ans + vbCrLf)
                Me.RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(3, err + vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub
    Private Sub DeviceMotorRun()
        Dim ans As String = "", err As String = ""
        mDriveAxis(0).OperatingStopwatch.Start()
        mComInterface.RemoteCmd("#" + mBusAddress + "MRUN0A" + vbLf, ans, err)
        If err = "" Then
            If Not ans = "OK" Then
                Log(3, ans + vbCrLf)
                Me.RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(3, err + vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' The position goes out as four hex digits in two's complement: 1000 becomes "03E8" and -1
    ''' "FFFF". Callers convert with CShort, which throws OverflowException outside -32768..32767.
    ''' </summary>
    Private Sub DeviceSetPosition(p As Int16)
        Dim ans As String = "", err As String = ""
        Dim s As String = p.ToString("X04")
        mComInterface.RemoteCmd("#" + mBusAddress + "SPOS" + s + vbLf, ans, err)
        If err = "" Then
            If Not ans = "OK" Then
                Log(3, ans + vbCrLf)
                Me.RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(3, err + vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub
    ''' <summary>
    ''' Runs from Paint on the UI thread; the park position box shows the value DeviceReadConfig
    ''' already stored on the axis from offset 20 of the same answer.
    ''' </summary>
    Private Sub UpdateGuiReadConfig(ans As String)
        Dim feature1 As Int16


        Dim val As Byte
        val = Byte.Parse(ans.Substring(2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
        TextBox13.Text = val.ToString()

        feature1 = Int16.Parse(ans.Substring(4, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
        TextBox6.Text = feature1.ToString()

        feature1 = Int16.Parse(ans.Substring(8, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
        TextBox8.Text = feature1.ToString()

        feature1 = Int16.Parse(ans.Substring(12, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
        TextBox9.Text = feature1.ToString()

        feature1 = Int16.Parse(ans.Substring(16, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
        TextBox10.Text = feature1.ToString()

        TextBox11.Text = mDriveAxis(0).mParkPosition.ToString()

        val = Byte.Parse(ans.Substring(24, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
        TextBox12.Text = val.ToString()

    End Sub
    ''' <summary>
    ''' Runs from Paint. Status byte 1 bits 1, 2, 8, 16 and 32 and byte 2 bits 1, 2 and 0x10 set the
    ''' check boxes; a Byte used as an If condition is True when nonzero. The stop-limit box uses
    ''' the StopLimit that DeviceGetStatus derived rather than a raw bit.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ans As String)
        Dim bits As Byte
        bits = Byte.Parse(ans.Substring(0, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

        If (bits And 1) Then
            CheckBox2.Checked = True 'IsMoving
        Else
            CheckBox2.Checked = False
        End If
        If (bits And 2) Then
            CheckBox3.Checked = True 'Destination Reached
        Else
            CheckBox3.Checked = False
        End If
        If (mDriveAxis(0).mStopLimit = True) Then
            CheckBox11.Checked = True 'FINAL STOP LIMIT reached
        Else
            CheckBox11.Checked = False
        End If
        If (bits And 8) Then
            CheckBox12.Checked = True 'Rope Tension Limit active
        Else
            CheckBox12.Checked = False
        End If
        If (bits And 16) Then
            CheckBox4.Checked = True 'DriveEnable status is ON
        Else
            CheckBox4.Checked = False
        End If
        If (bits And 32) Then
            CheckBox1.Checked = True 'Error: Overcurrent Limit
        Else
            CheckBox1.Checked = False
        End If

        bits = Byte.Parse(ans.Substring(2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
        If (bits And 1) Then ' Jam Detected
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        If (bits And 2) Then 'OvrTime Detected
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If
        If (bits And &H10) Then 'ErrOvrTmpr
            CheckBox7.Checked = True
        Else
            CheckBox7.Checked = False
        End If
        TextBox3.Text = (MotorCurrent / 100.0).ToString("F2")

        UpdateOperatorPanel()
    End Sub

    ''' <summary>
    ''' Sends GSTS with "01" when the caller acknowledges the dead man and "00" otherwise. The
    ''' answer holds status byte 1 at 0, byte 2 at 2, current position at 4, device set position at
    ''' 8 and motor current at 12, all hex. Callers are the UI thread, the worker and the init task,
    ''' and all of them write the shared axis fields.
    ''' </summary>
    Private Sub DeviceGetStatus(DeadManAck As Boolean)

        Dim ans As String = "", err As String = ""
        Dim s1 As Byte, bits As Byte
        Dim DeadManAckCode As String
        Dim WaitForTimer As Boolean, StopJamBool As Boolean
        Dim axis As IxrarixDriveAxis

        axis = mDriveAxis(0)

        If DeadManAck Then
            DeadManAckCode = "01"
        Else
            DeadManAckCode = "00"
        End If
        mComInterface.RemoteCmd("#" + mBusAddress + "GSTS" + DeadManAckCode + vbLf, ans, err)
        If err = "" Then
            Try
                'Read and report byte 1 bits:
                s1 = Byte.Parse(ans.Substring(0, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                If (s1 And 1) = 0 Then 'IsMoving
                    mDriveAxis(0).mIsMoving = False
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    mDriveAxis(0).mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If

                If (s1 And 2) = 0 Then 'destination not reached
                    axis.mDestinationReached = False
                Else
                    axis.mDestinationReached = True
                End If

                ' The tension timer counts only when status bit 4 is set and feature bit 128 from
                ' the last RDCF is set.
                If (s1 And 4) <> 0 AndAlso (mFeatureBits And 128UL) <> 0 Then 'Tension timer is active
                    WaitForTimer = True
                Else
                    WaitForTimer = False
                End If

                If (s1 And 16) Then 'DriveEnable Status bit
                    mDriveEnableStatus = True
                Else
                    mDriveEnableStatus = False
                End If

                'Read and report byte 2 bits:
                bits = Byte.Parse(ans.Substring(2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                If (bits And 1) = 0 Then ' Jam is false
                    axis.mStopJam = False
                Else
                    axis.mStopJam = True
                End If

                ' Byte 2 bit 2 sets or clears device error bit 8192, which UpdateOperatorPanel
                ' shows on ToolStripStatusLabel16.
                If (bits And 2) = 0 Then ' Collision is false
                    ClearDeviceError(8192UI)
                Else
                    SetDeviceError(8192UI)
                End If
                axis.mCurrentPosition = Int16.Parse(ans.Substring(4, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
                axis.mSetPositionFromDevice = Int16.Parse(ans.Substring(8, 4), System.Globalization.NumberStyles.AllowHexSpecifier)
                MotorCurrent = Int16.Parse(ans.Substring(12, 4), System.Globalization.NumberStyles.AllowHexSpecifier)

                ' The comparisons are strict, so sitting exactly on a limit counts as a stop: with
                ' MinPos 0 and MaxPos 1000, position 0 or 1000 sets StopLimit, while 999 clears it
                ' unless the tension timer is active.
                If (mDriveAxis(0).mCurrentPosition < mDriveAxis(0).mMaxPos) AndAlso
                        (mDriveAxis(0).mCurrentPosition > mDriveAxis(0).mMinPos) Then
                    StopJamBool = False
                Else
                    StopJamBool = True
                End If
                If StopJamBool Then
                    axis.mStopLimit = True
                ElseIf WaitForTimer = True Then
                    axis.mStopLimit = True
                Else
                    axis.mStopLimit = False
                End If

                LastGstsAnswer = ans
                MustUpdateGuiAfterGetStatus = True
                Me.Invalidate()
            Catch ex As Exception
                Log(3, "Decode error: " + ans + vbCrLf)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try

        Else
            ' Zeige Fehlerstatus
            mHasCommunicationError = True
            Log(3, err + vbCrLf)
        End If

    End Sub

    'Call this function also if the enable status has changed! 
    Private Sub UpdateOperatorPanel()
        Dim axis As IxrarixDriveAxis
        axis = mDriveAxis(0)

        ' When disabled, the name label is blanked and all six status icons show image 0, while
        ' the position labels keep their text.
        If mEnabled = False Then
            Label22.Text = ""
            ToolStripStatusLabel11.ImageIndex = 0      ' Gray Error icon
            ToolStripStatusLabel12.ImageIndex = 0      ' Gray Error icon
            ToolStripStatusLabel13.ImageIndex = 0      ' Gray Error icon
            ToolStripStatusLabel14.ImageIndex = 0      ' Gray Error icon
            ToolStripStatusLabel15.ImageIndex = 0      ' Gray Error icon
            ToolStripStatusLabel16.ImageIndex = 0      ' Gray Error icon
            Exit Sub
        End If


        Label121.Text = axis.MinPos.ToString()
        Label123.Text = axis.MaxPos.ToString()
        Label129.Text = axis.CurrentPosition.ToString()
        Label130.Text = "Actual Pos (" + axis.Unit + ")"
        Label132.Text = "Set Pos (" + axis.Unit + ")"
        Label131.Text = axis.SetPosition.ToString()

        Label22.Text = axis.LongName

        ' Each icon gets one image index of a fixed pair, one for the true state and one for the
        ' false state.
        If axis.DestinationReached Then
            ToolStripStatusLabel11.ImageIndex = 1
        Else
            ToolStripStatusLabel11.ImageIndex = 2
        End If

        If axis.IsMoving Then
            ToolStripStatusLabel12.ImageIndex = 3
        Else
            ToolStripStatusLabel12.ImageIndex = 4
        End If
        If axis.StopLimit Then
            ToolStripStatusLabel13.ImageIndex = 5
        Else
            ToolStripStatusLabel13.ImageIndex = 6
        End If
        If axis.StopJam Then
            ToolStripStatusLabel14.ImageIndex = 7
        Else
            ToolStripStatusLabel14.ImageIndex = 8
        End If
        ' StopCollision comes from the axis, while the next icon follows device error bit 8192 set
        ' by DeviceGetStatus.
        If axis.StopCollision Then
            ToolStripStatusLabel15.ImageIndex = 9
        Else
            ToolStripStatusLabel15.ImageIndex = 10
        End If
        If IsDeviceErrorBitSet(8192UI) Then
            ToolStripStatusLabel16.ImageIndex = 11
        Else
            ToolStripStatusLabel16.ImageIndex = 12
        End If

        ' Each refresh flashes ToolStripStatusLabel1 green; StatusIndicatorTimer_Tick restores the
        ' color after 500 ms.
        ToolStripStatusLabel1.BackColor = Color.YellowGreen
        StatusIndicatorTimer.Interval = 500
        StatusIndicatorTimer.Start()

        ' TrackBar.Value throws ArgumentOutOfRangeException outside Minimum..Maximum, so the
        ' position is clamped first.
        Dim ValueToDisplay As Int32 = axis.CurrentPosition
        If ValueToDisplay > TrackBar1.Maximum Then ValueToDisplay = TrackBar1.Maximum
        If ValueToDisplay < TrackBar1.Minimum Then ValueToDisplay = TrackBar1.Minimum
        TrackBar1.Value = ValueToDisplay
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            ' Shown until the next status refresh writes the axis set position back. Example:
            ' MinPos 0, MaxPos 1000 and an entry of 1500 become 1000; the next tick or worker
            ' action sends it when SetPositionChangeFlag is set.
            Label131.Text = "(not set)"
            ' The entry is clamped to MinPos..MaxPos, as SetPosition throws outside them.
            If n > mDriveAxis(0).mMaxPos Then n = mDriveAxis(0).mMaxPos
            If n < mDriveAxis(0).mMinPos Then n = mDriveAxis(0).mMinPos
            mDriveAxis(0).SetPosition = n
        Else
            'Int32 conversion error. Do nothing.
        End If

    End Sub

    ''' <summary>
    ''' Visual feedback only; each button parses the text again when used.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            TextBox14.BackColor = SystemColors.Window
        Else
            TextBox14.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' The step buttons only edit the text and leave non-numeric text unchanged; nothing reaches
    ''' the device and no limits apply until Button17.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            TextBox14.Text = (n + 20).ToString
        End If
    End Sub
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            TextBox14.Text = (n + 200).ToString
        End If
    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            TextBox14.Text = (n + 1000).ToString
        End If
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            TextBox14.Text = (n - 20).ToString
        End If
    End Sub
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            TextBox14.Text = (n - 200).ToString
        End If
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim n As Int32
        If Int32.TryParse(TextBox14.Text, n) Then
            TextBox14.Text = (n - 1000).ToString
        End If
    End Sub

    ''' <summary>
    ''' Returns ContinueMove only while Button10 was pressed, the left mouse button is still down
    ''' and the pointer is inside Button10, and colors the button gold in that case.
    ''' </summary>
    Private Function CheckOperatorRequest() As eOperatorRequest
        Dim ReturnValue As eOperatorRequest = eOperatorRequest.DoNotMove
        If MouseIsDownOverButton10 Then
            If Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
                Dim PosMouse As Point = Control.MousePosition
                ' PointToClient gives coordinates relative to the button, and adding its Location
                ' turns them into parent coordinates, which Bounds uses. Example: button at
                ' (50,40) sized 100x30, pointer at (10,5) inside it gives (60,45), within 50..150
                ' and 40..70.
                PosMouse = Button10.PointToClient(PosMouse)
                PosMouse.Offset(Button10.Location)
                If Button10.Bounds.Contains(PosMouse) Then
                    ReturnValue = eOperatorRequest.ContinueMove
                Else
                    MouseIsDownOverButton10 = False
                End If
            End If
        End If
        If ReturnValue = eOperatorRequest.ContinueMove Then
            Button10.BackColor = Color.Gold
        Else
            Button10.BackColor = SystemColors.Control
            Button10.UseVisualStyleBackColor = True
        End If
        Return ReturnValue
    End Function
    Private Sub Button10_MouseDown(sender As Object, e As MouseEventArgs) Handles Button10.MouseDown
        MouseIsDownOverButton10 = True
    End Sub

    Private Sub Button10_MouseUp(sender As Object, e As MouseEventArgs) Handles Button10.MouseUp
        MouseIsDownOverButton10 = False
    End Sub

    ''' <summary>
    ''' Runs on the UI thread each second and returns early while disabled, without an open
    ''' interface or while a communication error is reported, so polling pauses until that error is
    ''' cleared.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        If Not CType(Me, Control).Enabled Then Exit Sub
        If mComInterface Is Nothing Then Exit Sub
        If mComInterface.IsOpen = False Then Exit Sub
        If Me.HasCommunicationError Then Exit Sub
        ' The pending set position is sent before the status read, as in UpdateDriveBusAsync.
        If mDriveAxis(0).SetPositionChangeFlag Then
            DeviceSetPosition(CShort(mDriveAxis(0).mSetPositionRequested))
            mDriveAxis(0).SetPositionChangeFlag = False
        End If

        Select Case CheckOperatorRequest()
            ' Without an operator request the status is read without acknowledge and a moving
            ' motor is stopped, so movement continues only while Button10 is held.
            Case eOperatorRequest.DoNotMove
                DeviceGetStatus(False)
                If mDriveAxis(0).IsMoving Then
                    DeviceMotorStop()
                End If
            ' While Button10 is held, the status request carries the acknowledge and the motor is
            ' started again when it is idle and not at its destination.
            Case eOperatorRequest.ContinueMove
                DeviceGetStatus(True)
                With mDriveAxis(0)
                    If Not .IsMoving AndAlso Not .DestinationReached Then
                        DeviceMotorRun()
                    End If
                End With

            Case Else
                DeviceMotorStop()
        End Select
    End Sub

    ''' <summary>
    ''' One-shot: ends the flash started by UpdateOperatorPanel.
    ''' </summary>
    Private Sub StatusIndicatorTimer_Tick(sender As Object, e As EventArgs) Handles StatusIndicatorTimer.Tick
        StatusIndicatorTimer.Stop()
        ToolStripStatusLabel1.BackColor = SystemColors.Control

    End Sub

    ''' <summary>
    ''' Applies the deferred updates on the UI thread; each flag is reset before its update runs.
    ''' </summary>
    Private Sub Ixrarix6112_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Me.MustUpdateGuiAfterInitialize Then
            MustUpdateGuiAfterInitialize = False
            TextBox14.Text = mDriveAxis(0).CurrentPosition.ToString()
        End If
        If Me.MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            UpdateGuiDeviceStatus(LastGstsAnswer)
        End If

        If Me.MustUpdateGuiAfterReadConfig Then
            MustUpdateGuiAfterReadConfig = False
            UpdateGuiReadConfig(LastRdcfAnswer)
        End If

    End Sub


    ''' <summary>
    ''' Fires when a worker action takes more than 1000 ms; stopping here makes it report once per
    ''' action, and the error bit stays set after the action completes.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceError.InvokeTimeout)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Stops polling and releases the worker when the control is disposed.
    ''' </summary>
    Private Sub Ixrarix6112_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        UpdateAsyncWorker.Dispose()
    End Sub

End Class
