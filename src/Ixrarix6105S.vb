''' <summary>
''' A user control that drives one winch axis through the IxrarixWinch1 helper over a Modbus
''' interface, and shows either a setup panel or an operator/status panel. Initialize checks the
''' configuration and reads the parameter file, then starts a background task that initializes the
''' winch, fills in the axis limits and reads the first status. UpdateDrive stores the requested
''' action for a BackgroundWorker, which sends run or stop commands and reads status. In operator
''' mode, TickTimer polls status and the deadman buttons on the UI thread. Status reads only set
''' flags and call Invalidate, so the Paint handler updates the labels and icons on the UI thread.
''' </summary>
Friend Class Ixrarix6105S
    Inherits RenmeRixlerBase

    Private WithEvents StopTimer As New Timer
    ''' <summary>
    ''' This is a thread-pool timer, so its Elapsed event does not run on the UI thread. Each worker
    ''' pass starts it with 1000 ms. If the pass takes longer than that, the ProcessSupervision
    ''' error is set.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer
    ''' <summary>
    ''' Runs UpdateDriveBusAsync away from the UI thread. It is assigned in the constructor, and
    ''' that assignment hooks its DoWork and RunWorkerCompleted handlers.
    ''' </summary>
    Private WithEvents UpdateAsyncWorker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Reported as mFirmware once initialization succeeds; this value is not read from the device.
    ''' </summary>
    Private Const FirmwareRevision As String = "YH30"


    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetDeviceError(eDeviceErrorBits.DeviceNotInitialized)

        ' Both panels sit at the origin with their designer sizes (as scaled to the font), and the
        ' control is resized to whichever panel is shown.
        Panel1.Location = New Point(0, 0)
        Panel2.Location = New Point(0, 0)
        ' Hidden hides both panels and stops TickTimer, so nothing polls the winch before
        ' Initialize.
        Me.Appearance = eAppearance.Hidden

        ' The ImageIndex values set in UpdateGuiWinch1Status select images from ImageList1.
        StatusStrip1.ImageList = ImageList1

        ' The operator and setup panels poll once per second.
        TickTimer.Interval = 1000

        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker
    End Sub
    ''' <summary>
    ''' Error bits of this device; the values match eDeviceError of the 6105D.
    ''' </summary>
    Private Enum eDeviceErrorBits As UInteger
        FuDrvE = &H100
        DeviceNotInitialized = &H200
        ProcessSupervision = &H400
        UnhandledException = &H1000
        DeviceError = &H8000
    End Enum

    Public Enum eOperatorRequest
        ContinueMove
        DoNotMove
    End Enum
    ''' <summary>
    ''' Times each worker pass from the start of the command to the end of the status read. The
    ''' result is stored in milliseconds in mBusTimeForStatusUpdate.
    ''' </summary>
    Private stpw As New Stopwatch

    ''' <summary>
    ''' Set by GetWinch1Status on the worker or UI thread and read by the Paint handler. It refers
    ''' to the same object as mDriveAxis(0).
    ''' </summary>
    Dim LastUpdatedDriveAxis1 As IxrarixDriveAxis

    ' device related private data
    Dim SlaveAdr0 As Byte
    ''' <summary>
    ''' Starts as the bare name from the configuration. Initialize makes it a path by prefixing
    ''' IxrarixDriveServices.ConfigPath.
    ''' </summary>
    Dim FuParamsFileName0 As String
    ''' <summary>
    ''' The whole text of the parameter file, passed unchanged to the winch's Initialize.
    ''' </summary>
    Dim FuParams0 As String
    ''' <summary>
    ''' Only the exact value "TerminalControl" changes what ShutDown does.
    ''' </summary>
    Dim ShutDownMode As String

    ' base class data
    Dim DriveSetup As IxrarixDriveDeclaration


    ''' <summary>
    ''' Set by code that may run off the UI thread and consumed by Paint, which does the actual
    ''' control updates.
    ''' </summary>
    Dim MustUpdateGuiAfterInitialize As Boolean = False
    Dim MustUpdateGuiAfterWinch1Status As Boolean = False

    Dim Modbus As IxrarixModbus
    ''' <summary>
    ''' Stops the winch directly on the UI thread; any error text from StopMove is discarded.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim mErrs As String = ""
        mDriveAxis(0).OperatingStopwatch.Stop()
        IxrarixWinch1.StopMove(mErrs)
    End Sub

    ''' <summary>
    ''' A Windows Forms timer, so ticks run on the UI thread. Only the operator and setup
    ''' appearances start it.
    ''' </summary>
    Private WithEvents TickTimer As New Timer
    ''' <summary>
    ''' A one-shot 500 ms timer that turns Label10 back to the normal colour after each status
    ''' refresh flashes it.
    ''' </summary>
    Private WithEvents StatusIndicatorTimer As New Timer

    ''' <summary>
    ''' Set by RenmeRix before Initialize: the inverter settings are written before they are verified.
    ''' </summary>
    Public ApplyUserSettings As Boolean
    ''' <summary>
    ''' Filled by the winch's Initialize with its verification result; it stays empty when nothing
    ''' is reported.
    ''' </summary>
    Public VerifyResultWinch1 As String

    ''' <summary>
    ''' Only the latest request is kept. If UpdateDrive is called with StartMove and then with
    ''' StopMoving before the worker takes the value, only StopMoving runs. The worker swaps it to
    ''' Idle under ActionLock.
    ''' </summary>
    Private RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    Private TmpAction As eDriveAction

    ''' <summary>
    ''' Toggles only Panel2, where the operator controls are. mEnabled also decides in
    ''' UpdateGuiWinch1Status and Paint whether status icons and deadman buttons are active.
    ''' </summary>
    Public Overrides Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get

        Set(ByVal value As Boolean)
            mEnabled = value
            If mEnabled Then
                Panel2.Enabled = True

            Else
                Panel2.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value must be an IxrarixModbus, otherwise DirectCast throws InvalidCastException. It
    ''' must be set before Initialize, because the initialization task hands it to the winch.
    ''' </summary>
    Public Overrides Property ComInterface As Object
        Get
            Return Modbus
        End Get
        Set(value As Object)
            Modbus = DirectCast(value, IxrarixModbus)
        End Set
    End Property

    ''' <summary>
    ''' The getter derives the appearance from the panels: a visible Panel1 means setup. A visible
    ''' Panel2 means operator when it is enabled and status when it is not.
    ''' </summary>
    Public Overrides Property Appearance As eAppearance
        Get
            If Panel1.Visible Then Return eAppearance.SetupPanel
            If Panel2.Visible Then
                If Panel2.Enabled Then Return eAppearance.OperatorPanel
                Return eAppearance.StatusPanel
            End If
            Return eAppearance.Hidden
        End Get

        Set(ByVal value As eAppearance)
            ' The operator and setup appearances start polling. The status appearance shows the
            ' same Panel2 disabled and stops polling, so the status then changes only through
            ' UpdateDrive. Hidden and any other value also stop polling.
            If value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()
                Me.Size = Panel2.Size
                Panel2.Enabled = True
                TickTimer.Start()
            ElseIf value = eAppearance.SetupPanel Then
                Panel2.Hide()
                Panel1.Show()
                Me.Size = Panel1.Size
                TickTimer.Start()
            ElseIf value = eAppearance.StatusPanel Then
                Panel2.Show()
                Panel1.Hide()
                Me.Size = Panel2.Size
                Panel2.Enabled = False
                TickTimer.Stop()
            ElseIf value = eAppearance.Hidden Then
                Panel1.Hide()
                Panel2.Hide()
                Me.Size = Panel1.Size
                TickTimer.Stop()
            Else
                TickTimer.Stop()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Runs synchronously up to reading the parameter file, then starts the bus initialization as a
    ''' task and returns before the hardware is ready. A missing MODBUSADR0 or FUPARAMS0 throws
    ''' ArgumentException. An unreadable file throws an Exception that wraps the IO error.
    ''' </summary>
    Public Overrides Sub Initialize(DriveDeclaration As IxrarixDriveDeclaration)
        Dim errs As String = ""

        DriveSetup = DriveDeclaration

        ' fill base class data
        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        mSerial = mName
        mBusTimeForStatusUpdate = -1
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder
        If DriveSetup.ConfigData IsNot Nothing Then
            ' A copy, so later changes to the declaration's array do not reach this device.
            mStaticConfigData = DirectCast(DriveSetup.ConfigData.Clone, String())
        Else
            mStaticConfigData = New String() {}
        End If

        ' Everything below uses only mDriveAxis(0), so exactly one axis is accepted.
        If DriveSetup.Axes.Length <> 1 Then
            Throw New ArgumentException("Number of DriveAxes must be 1.", "DriveAxes")
        End If

        mDriveAxis.Add(New IxrarixDriveAxis())

        Dim ModAdr0 As String = ""
        ShutDownMode = ""

        ' ShutDownMode and ModAdr0 are preset to empty, and missing keys are caught by the
        ' Nothing-or-empty checks below.
        FindConfigValue(DriveSetup.ConfigData, "SHUTDOWNMODE", ShutDownMode)
        FindConfigValue(DriveSetup.ConfigData, "MODBUSADR0", ModAdr0)
        FindConfigValue(DriveSetup.ConfigData, "FUPARAMS0", FuParamsFileName0)

        If ModAdr0 Is Nothing OrElse ModAdr0 = "" Then
            Throw New ArgumentException("Config data parse error, expected MODBUSADR0 not found.", "MODBUSADR0")
        End If

        If FuParamsFileName0 Is Nothing OrElse FuParamsFileName0 = "" Then
            Throw New ArgumentException("Config data parse error, expected FUPARAMS0 not found.", "FUPARAMS0")
        End If

        ' Byte.Parse throws for text that is not a number or is outside 0 to 255; for example,
        ' "300" overflows.
        SlaveAdr0 = Byte.Parse(ModAdr0)
        ' This is plain concatenation, so ConfigPath must already end with a path separator.
        FuParamsFileName0 = IxrarixDriveServices.ConfigPath & FuParamsFileName0

        Try
            Dim InParamsFile As New IO.StreamReader(FuParamsFileName0)
            ' Reads the whole file. Any failure is rethrown with a message naming the file and the
            ' original exception as the inner exception.
            FuParams0 = InParamsFile.ReadToEnd()
            InParamsFile.Close()
        Catch ex As Exception
            errs = "Datei " & FuParamsFileName0 & " konnte nicht gelesen werden." & vbCrLf
            Throw New Exception(errs, ex)
        End Try

        ' Reset before the asynchronous initialization, which sets it again if a bus step returns
        ' error text.
        mHasCommunicationError = False

        ' Initialize returns right after this. Until the task succeeds, DeviceNotInitialized stays
        ' set.
        Dim IxrarixInit As New Task(AddressOf InitializeBusHardwareAsync)
        IxrarixInit.Start()

    End Sub

    ''' <summary>
    ''' The order matters: the winch must be initialized before its MinPos, MaxPos and barcode are
    ''' read. The status must be read before the destination is copied from CurrentPosition. Any
    ''' error text ends the sequence with mHasCommunicationError set and DeviceNotInitialized still
    ''' set. Exceptions set UnhandledException instead.
    ''' </summary>
    Private Sub InitializeBusHardwareAsync()


        Dim Errs As String = ""

        Try
            ' A thread's name can be set only once, so a thread that already has a name keeps it.
            If Threading.Thread.CurrentThread.Name Is Nothing Then Threading.Thread.CurrentThread.Name = "InitAsync-Thread"

            IxrarixWinch1.ComInterface = Modbus
            IxrarixWinch1.LogFeeder = mLogFeeder
            IxrarixWinch1.ApplyUserSettings = ApplyUserSettings
            VerifyResultWinch1 = ""
            IxrarixWinch1.Initialize(SlaveAdr0, FuParams0, VerifyResultWinch1, Errs)
            If Errs <> "" Then
                mHasCommunicationError = True
                ' Exit Try jumps past End Try, which skips the ClearDeviceError at the end.
                Exit Try
            End If

            If VerifyResultWinch1 <> "" Then
            End If

            mDriveAxis(0).mUnit = "mm"
            mDriveAxis(0).mMinPos = IxrarixWinch1.MinPos
            mDriveAxis(0).mMaxPos = IxrarixWinch1.MaxPos
            mDriveAxis(0).mTolerance = IxrarixWinch1.ReachedTolerance
            mDriveAxis(0).mName = DriveSetup.Axes(0).Name
            mDriveAxis(0).mLongName = DriveSetup.Axes(0).LongName
            mDriveAxis(0).ParkPosition = DriveSetup.Axes(0).ParkPosition
            mDriveAxis(0).mRetractPosition = DriveSetup.Axes(0).RetractPosition
            mDriveAxis(0).mIsReadOnlyAxis = False

            mFirmware = FirmwareRevision
            mSerial = IxrarixWinch1.FactoryBarcodeString
            mBusAddress = SlaveAdr0.ToString()

            GetWinch1Status(Errs)
            If Errs <> "" Then
                mHasCommunicationError = True
                Exit Try
            End If

            ' A nonzero fault code marks FuDrvE but does not stop the initialization.
            Dim ErrorCode As UInt16 = CType(IxrarixWinch1.CheckFaults(Errs), UInt16)
            If Errs <> "" Then
                mHasCommunicationError = True
                Exit Try
            End If

            If ErrorCode > 0 Then mErrorBits = mErrorBits Or eDeviceErrorBits.FuDrvE

            ' The destination is set to the current position so the winch starts with no pending
            ' target.
            IxrarixWinch1.DestinationPosition = mDriveAxis(0).CurrentPosition
            mDriveAxis(0).mSetPositionFromDevice = mDriveAxis(0).CurrentPosition

            ' Paint then copies the current position into TextBox14 as the starting setpoint text.
            MustUpdateGuiAfterInitialize = True
            Me.Invalidate()
            ClearDeviceError(eDeviceErrorBits.DeviceNotInitialized)
        Catch ex As Exception
            SetDeviceError(eDeviceErrorBits.UnhandledException)
        End Try
    End Sub
    ''' <summary>
    ''' Only for "TerminalControl" (case-sensitive) are control and frequency commands handed back
    ''' to the terminal inputs and the internal pot. Errors from either call are ignored, and the
    ''' second call runs even if the first fails.
    ''' </summary>
    Public Overrides Sub ShutDown()
        If ShutDownMode = "TerminalControl" Then
            Dim Errs As String = ""
            IxrarixWinch1.SetCmdSource(IxrarixWinch.eCmdSource.TerminalInputs, Errs)
            IxrarixWinch1.SetFequencyCmdSource(IxrarixWinch.eFrequencyCmdSource.InternalPot, Errs)
        End If
    End Sub
    ''' <summary>
    ''' Sets mErrorBits to zero, which also drops DeviceNotInitialized, and asks the winch to clear
    ''' its faults. Error text from that call is ignored.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        Dim Errs As String = ""
        If mHasCommunicationError Then
            mHasCommunicationError = False
        End If
        IxrarixWinch1.ClearFaults(Errs)
        mErrorBits = 0
    End Sub

    Protected Overrides Sub UpdateAxisBasePoints(Mode As ePosMode)
    End Sub
    ''' <summary>
    ''' Returns False without doing anything when the base class's CanUpdate is False. Otherwise it
    ''' stores the action and starts the worker if it is idle. A worker that is already running
    ''' picks the new action up in its loop.
    ''' </summary>
    Public Overrides Function UpdateDrive(Action As eDriveAction) As Boolean
        If CanUpdate Then
            SyncLock ActionLock
                RequestedAction = Action
            End SyncLock
            If Not UpdateAsyncWorker.IsBusy Then UpdateAsyncWorker.RunWorkerAsync()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Each loop pass takes the pending action and replaces it with Idle under the lock. It then
    ''' restarts the stopwatch and the one-second supervisor timer. UpdateDriveBusAsync catches its
    ''' own exceptions, so this catch sees only what escapes it.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        Try
            While RequestedAction <> eDriveAction.Idle
                SyncLock ActionLock
                    TmpAction = RequestedAction
                    RequestedAction = eDriveAction.Idle
                End SyncLock
                stpw.Reset()
                stpw.Start()
                SupervisorTimer.Interval = 1000
                SupervisorTimer.Start()
                UpdateDriveBusAsync(TmpAction)
            End While
        Catch ex As Exception
            SetDeviceError(eDeviceErrorBits.UnhandledException)
        End Try
    End Sub
    ''' <summary>
    ''' IsBusy stays True until this runs on the UI thread, so an action stored after the DoWork
    ''' loop's last check is started here instead of being dropped.
    ''' </summary>
    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        If RequestedAction <> eDriveAction.Idle Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Applies a pending setpoint, runs the action, reads the status and stops if a limit switch is
    ''' hit, then records the bus time. A failure throws into the local catch, which sets
    ''' UnhandledException. On that path the supervisor timer is not stopped, so ProcessSupervision
    ''' follows after one second. DriveStatusUpdated is raised in every case.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(Action As eDriveAction)
        Dim Errs As String = ""
        Dim TmpErrs As String = ""
        Try

            ' TickTimer copies the setpoint the same way. The flag is cleared after the copy so
            ' the same request is not applied twice.
            If mDriveAxis(0).SetPositionChangeFlag Then
                IxrarixWinch1.DestinationPosition = mDriveAxis(0).mSetPositionRequested
                mDriveAxis(0).SetPositionChangeFlag = False
            End If

            ' GetStatus and ContinueMove send no command; the status read below still runs. Any
            ' action not listed stops the winch.
            Select Case Action
                Case eDriveAction.GetStatus
                Case eDriveAction.ContinueMove
                Case eDriveAction.StopMoving
                    mDriveAxis(0).OperatingStopwatch.Stop()
                    IxrarixWinch1.StopMove(TmpErrs)
                Case eDriveAction.StartMove
                    mDriveAxis(0).OperatingStopwatch.Start()
                    IxrarixWinch1.TwoWireSetRunState(TmpErrs)
                Case Else
                    mDriveAxis(0).OperatingStopwatch.Stop()
                    IxrarixWinch1.StopMove(TmpErrs)
            End Select

            ' On a command error the winch is stopped again. That second call may overwrite
            ' TmpErrs, but Errs keeps the first message.
            If TmpErrs <> "" Then
                Errs = TmpErrs
                mDriveAxis(0).OperatingStopwatch.Stop()
                IxrarixWinch1.StopMove(TmpErrs)
                Log(eLogLevel.eError, "Winch update failed (1): " & Errs)
                Throw New Exception("Winch update failed (1): " & Errs) With {.Source = "UpdateDrive"}
            End If

            GetWinch1Status(TmpErrs)
            If TmpErrs <> "" Then
                Errs = TmpErrs
                Log(eLogLevel.eError, "Winch update failed (2): " & Errs)
                Throw New Exception("Winch update failed (2): " & Errs) With {.Source = "UpdateDrive"}
            End If


            ' Wenn zum Zeitpunkt des mBus Zugriffs eine der Endschalter gedrückt war, anhalten
            Dim IsInLegalMovingRange As Boolean = IxrarixWinch1.IsBelowMax AndAlso IxrarixWinch1.IsAboveMin
            ' A nonzero ActualFrequency means the winch is running. It is stopped only if it is
            ' running and a limit switch reports it outside the allowed range.
            If IxrarixWinch1.MotionState.ActualFrequency > 0 Then
                If Not IsInLegalMovingRange Then
                    mDriveAxis(0).OperatingStopwatch.Stop()
                    IxrarixWinch1.StopMove(TmpErrs)
                    Log(eLogLevel.eWarning, "Moving stopped, reason: Limit reached.")
                End If
            End If

            If TmpErrs <> "" Then
                Errs = TmpErrs
                Log(eLogLevel.eError, "Winch update failed (3): " & Errs)
                Throw New Exception("Winch update failed (3): " & Errs) With {.Source = "UpdateDrive"}
            End If

            SupervisorTimer.Stop()
            stpw.Stop()

            ' For example, a pass that took 120 ms stores 120.
            mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)
        Catch ex As Exception
            Log(eLogLevel.eError, "Exception from " & ex.Source & ", " & ex.Message)
            SetDeviceError(eDeviceErrorBits.UnhandledException)
        End Try

        ' Raised on the worker thread, so handlers must marshal to the UI thread themselves.
        RaiseEventDriveStatusUpdated(Me)
    End Sub

    ''' <summary>
    ''' Reads one combined motion state instead of the individual bytes. On a read error it returns
    ''' before changing the axis or any flags, so the axis keeps its previous values. Fault bits are
    ''' only set here and never cleared.
    ''' </summary>
    Private Sub GetWinch1Status(ByRef errs As String)
        ' die sieben oder acht Bytes werden nicht so oft benötigt, deshalb wird nur ein zusammengestellter Status gelesen.

        IxrarixWinch1.ReadMotionState(errs)
        If errs <> "" Then
            Exit Sub
        End If

        If IxrarixWinch1.MotionState.InverterFaultCode > 0 Then
            mErrorBits = mErrorBits Or eDeviceErrorBits.FuDrvE
        End If

        If IxrarixWinch1.MotionState.StoppedOnError Then
            SetDeviceError(eDeviceErrorBits.DeviceError)
        End If

        With mDriveAxis(0)
            If IxrarixWinch1.MotionState.ActualFrequency > 0 Then
                .mIsMoving = True
                mDriveAxis(0).OperatingStopwatch.Start()
            Else
                .mIsMoving = False
                mDriveAxis(0).OperatingStopwatch.Stop()
            End If

            .mStopLimit = IxrarixWinch1.MotionState.S1
            .mCurrentPosition = IxrarixWinch1.MotionState.ActualPosition

            .mSetPositionFromDevice = IxrarixWinch1.DestinationPosition

            .mDestinationReached = IxrarixWinch1.DestinationReached()
        End With

        Dim StopLimit As Boolean = IxrarixWinch1.MotionState.S1
        Dim eoLimit As Boolean

        ' S4 is taken as the drive-enable signal. Paint also uses it to decide whether the deadman
        ' buttons are enabled.
        If IxrarixWinch1.MotionState.S4 Then
            mDriveEnableStatus = True

        Else
            mDriveEnableStatus = False
        End If

        With mDriveAxis(0)
            ' The comparisons are strict, so a position at either soft limit counts as a limit.
            ' With MinPos 0 and MaxPos 5000, positions 0 and 5000 give True and 2500 gives False.
            ' The result is ORed with the S1 switch.
            If .mCurrentPosition < .mMaxPos AndAlso .mCurrentPosition > .mMinPos Then
                eoLimit = False
            Else
                eoLimit = True
            End If

            .mStopLimit = eoLimit Or StopLimit
            LastUpdatedDriveAxis1 = DirectCast(mDriveAxis(0), IxrarixDriveAxis)
        End With

        ' This may run on the worker thread. It only flags the change and queues a repaint; Paint
        ' updates the controls.
        MustUpdateGuiAfterWinch1Status = True
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Called from Paint. When the control is disabled, every status icon is reset to image 0 and
    ''' the long name is blanked. Otherwise each icon chooses between a pair of images for its good
    ''' and bad states. Label10 flashes for 500 ms after each refresh.
    ''' </summary>
    Private Sub UpdateGuiWinch1Status(ByVal da As IxrarixDriveAxis)
        Label123.Text = da.MinPos.ToString
        Label121.Text = da.MaxPos.ToString
        Label129.Text = da.CurrentPosition.ToString
        Label131.Text = da.SetPosition.ToString
        Label22.Text = da.LongName

        If mEnabled = False Then
            Label22.Text = ""
            ToolStripStatusLabel11.ImageIndex = 0
            ToolStripStatusLabel12.ImageIndex = 0
            ToolStripStatusLabel13.ImageIndex = 0
            ToolStripStatusLabel14.ImageIndex = 0
            ToolStripStatusLabel15.ImageIndex = 0
            ToolStripStatusLabel16.ImageIndex = 0
        Else
            If da.DestinationReached Then
                ToolStripStatusLabel11.ImageIndex = 1
            Else
                ToolStripStatusLabel11.ImageIndex = 2
            End If

            If da.IsMoving Then
                ToolStripStatusLabel12.ImageIndex = 3
            Else
                ToolStripStatusLabel12.ImageIndex = 4
            End If


            If da.StopLimit Then
                ToolStripStatusLabel13.ImageIndex = 5
            Else
                ToolStripStatusLabel13.ImageIndex = 6
            End If

            ' Reads the winch's current motion state, not the axis snapshot passed in.
            If IxrarixWinch1.MotionState.InverterFaultCode > 0 Then
                ToolStripStatusLabel14.ImageIndex = 7
            Else
                ToolStripStatusLabel14.ImageIndex = 8
            End If

            If IsDeviceErrorBitSet(eDeviceErrorBits.DeviceError) Then
                ToolStripStatusLabel15.ImageIndex = 9
            Else
                ToolStripStatusLabel15.ImageIndex = 10
            End If

            If IxrarixWinch1.MotionState.S4 Then
                ToolStripStatusLabel16.ImageIndex = 11
            Else
                ToolStripStatusLabel16.ImageIndex = 12
            End If

            Label10.BackColor = System.Drawing.Color.YellowGreen
            StatusIndicatorTimer.Interval = 500
            StatusIndicatorTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Text that is not an integer is ignored. A valid value is clamped to the axis limits before
    ''' it becomes the setpoint; with MaxPos 5000, an entry of 7000 becomes 5000. Label131 shows
    ''' "(not set)" until the next status paint.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim IntValue As Integer
        If Integer.TryParse(TextBox14.Text, IntValue) Then
            Label131.Text = "(not set)"
            If IntValue > mDriveAxis(0).mMaxPos Then IntValue = mDriveAxis(0).mMaxPos
            If IntValue < mDriveAxis(0).mMinPos Then IntValue = mDriveAxis(0).mMinPos
            mDriveAxis(0).SetPosition = IntValue
        End If
    End Sub

    ''' <summary>
    ''' Yellow marks text that Button17 would ignore.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        Dim IntValue As Integer
        If Integer.TryParse(TextBox14.Text, IntValue) Then
            TextBox14.BackColor = SystemColors.Window
        Else
            TextBox14.BackColor = Color.Yellow

        End If
    End Sub

    ''' <summary>
    ''' The step buttons only change the text by ±200 or ±1000. Nothing reaches the winch until
    ''' Button17 applies the value, and clamping happens then.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim IntValue As Integer
        If Integer.TryParse(TextBox14.Text, IntValue) Then
            TextBox14.Text = (IntValue + 200).ToString
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim IntValue As Integer
        If Integer.TryParse(TextBox14.Text, IntValue) Then
            TextBox14.Text = (IntValue + 1000).ToString
        End If
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim IntValue As Integer
        If Integer.TryParse(TextBox14.Text, IntValue) Then
            TextBox14.Text = (IntValue - 200).ToString
        End If
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim IntValue As Integer
        If Integer.TryParse(TextBox14.Text, IntValue) Then
            TextBox14.Text = (IntValue - 1000).ToString
        End If
    End Sub

    ''' <summary>
    ''' Skipped while the control itself is disabled or a communication error is pending. In setup
    ''' mode, it runs only the winch service tick while TabPage1 is selected. In operator mode, it
    ''' reads status and then handles the three deadman buttons: 2 moves up, 3 moves down and 1
    ''' starts a two-wire run. NotConfirmed stops the winch and resets the button. Every step shares
    ''' one error string.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        ' The cast reads the Control's own Enabled, not the mEnabled value behind this class's
        ' Enabled property.
        If Not DirectCast(Me, Control).Enabled Then Exit Sub
        If HasCommunicationError Then Exit Sub
        Dim Errs As String = ""

        ' Check winch target setpoint changes
        If mDriveAxis(0).SetPositionChangeFlag Then
            IxrarixWinch1.DestinationPosition = mDriveAxis(0).mSetPositionRequested
            mDriveAxis(0).SetPositionChangeFlag = False
        End If

        ' Process GUI action
        If Me.Appearance = eAppearance.SetupPanel Then
            If TabControl1.SelectedTab Is TabPage1 Then IxrarixWinch1.ServiceTick(Errs)

        ElseIf Me.Appearance = eAppearance.OperatorPanel Then
            ' The status is read first so the limit flags tested below are current. An error here
            ' is not checked until the end of the tick.
            GetWinch1Status(Errs)

            ' Wenn zum Zeitpunkt des kommunikationszugriffs eine der Endschalter gedrückt war, anhalten
            Dim IsInLegalMovingRange As Boolean = IxrarixWinch1.IsBelowMax AndAlso IxrarixWinch1.IsAboveMin
            Dim DeadmanState As eDeadmanState
            DeadmanState = IxrarixDeadmanButton2.DeadmanState()
            If DeadmanState = eDeadmanState.DoOnceAction Then
                If IxrarixWinch1.IsBelowMax Then
                    mDriveAxis(0).OperatingStopwatch.Start()
                    IxrarixWinch1.MoveUp(False, Errs)
                    If Errs <> "" Then
                        mDriveAxis(0).OperatingStopwatch.Stop()
                        IxrarixWinch1.StopMove(Errs)
                        ' Marking StoppedOnError makes the final check record FuDrvE rather than a
                        ' communication error.
                        IxrarixWinch1.MotionState.StoppedOnError = True
                        Log(eLogLevel.eError, "Stopped: " & Errs)
                    End If
                Else
                    Log(eLogLevel.eWarning, "Not started, reason: Limit reached.")
                End If

            ElseIf DeadmanState = eDeadmanState.NotConfirmed Then
                mDriveAxis(0).OperatingStopwatch.Stop()
                IxrarixWinch1.StopMove(Errs)
                IxrarixDeadmanButton2.Reset()
            End If

            DeadmanState = IxrarixDeadmanButton3.DeadmanState()
            If DeadmanState = eDeadmanState.DoOnceAction Then
                If IxrarixWinch1.IsAboveMin Then
                    mDriveAxis(0).OperatingStopwatch.Start()
                    IxrarixWinch1.MoveDown(False, Errs)
                    If Errs <> "" Then
                        mDriveAxis(0).OperatingStopwatch.Stop()
                        IxrarixWinch1.StopMove(Errs)
                        IxrarixWinch1.MotionState.StoppedOnError = True
                        Log(eLogLevel.eError, "Stopped: " & Errs)
                    End If
                Else
                    Log(eLogLevel.eWarning, "Not started, reason: Limit reached.")
                End If
            ElseIf DeadmanState = eDeadmanState.NotConfirmed Then
                mDriveAxis(0).OperatingStopwatch.Stop()
                IxrarixWinch1.StopMove(Errs)
                IxrarixDeadmanButton3.Reset()
            End If

            DeadmanState = IxrarixDeadmanButton1.DeadmanState()
            If DeadmanState = eDeadmanState.DoOnceAction Then
                If IsInLegalMovingRange Then
                    mDriveAxis(0).OperatingStopwatch.Start()
                    IxrarixWinch1.TwoWireSetRunState(Errs)
                    If Errs <> "" Then
                        mDriveAxis(0).OperatingStopwatch.Stop()
                        IxrarixWinch1.StopMove(Errs)
                        IxrarixWinch1.MotionState.StoppedOnError = True
                        Log(eLogLevel.eError, "Stopped: " & Errs)
                    End If
                Else
                    Log(eLogLevel.eWarning, "Not started, reason: Limit reached.")
                End If
            ElseIf DeadmanState = eDeadmanState.NotConfirmed Then
                mDriveAxis(0).OperatingStopwatch.Stop()
                IxrarixWinch1.StopMove(Errs)
                IxrarixDeadmanButton1.Reset()
            End If

            ' Stop when reach term limit
            If IxrarixWinch1.MotionState.ActualFrequency > 0 Then
                If Not IsInLegalMovingRange Then
                    mDriveAxis(0).OperatingStopwatch.Stop()
                    IxrarixWinch1.StopMove(Errs)
                    Log(eLogLevel.eWarning, "Moving stopped, reason: Limit reached.")
                End If
            End If

        End If


        ' For example, a failed MoveUp marks StoppedOnError and sets FuDrvE. A failed status read
        ' without that flag sets mHasCommunicationError, which suspends further ticks until
        ' ClearErrors.
        If Errs <> "" Then
            If IxrarixWinch1.MotionState.StoppedOnError Then
                SetDeviceError(eDeviceErrorBits.FuDrvE)
            Else
                mHasCommunicationError = True
            End If
        End If
    End Sub

    Private Sub StatusIndicatorTimer_Tick(sender As Object, e As EventArgs) Handles StatusIndicatorTimer.Tick
        StatusIndicatorTimer.Stop()
        Label10.BackColor = SystemColors.Control
    End Sub

    Private Sub EnableDriveButtons(ByVal Enable As Boolean)
        IxrarixDeadmanButton1.Enabled = Enable
        IxrarixDeadmanButton2.Enabled = Enable
        IxrarixDeadmanButton3.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Consumes the flags set by the initialization and the status reads, so all control updates
    ''' happen on the UI thread.
    ''' </summary>
    Private Sub Ixrarix6105S_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If MustUpdateGuiAfterInitialize Then
            MustUpdateGuiAfterInitialize = False
            TextBox14.Text = mDriveAxis(0).CurrentPosition.ToString
        End If
        If MustUpdateGuiAfterWinch1Status Then
            MustUpdateGuiAfterWinch1Status = False
            UpdateGuiWinch1Status(LastUpdatedDriveAxis1)
            ' The deadman buttons are enabled only while the drive-enable signal S4 is on and the
            ' control is enabled.
            EnableDriveButtons(IxrarixWinch1.MotionState.S4 And mEnabled)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread when a worker pass takes longer than one second. Stopping the
    ''' timer reports the overrun once per pass.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceErrorBits.ProcessSupervision)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Stops polling and disposes the worker; a pass that is already running is not cancelled.
    ''' </summary>
    Private Sub Ixrarix6105S_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        TickTimer.Stop()
        UpdateAsyncWorker.Dispose()
    End Sub
End Class
