' Controls a three-axis crane through a networked digital I/O box: each update reads axis
' positions through ProcessDataReader, checks errors and targets, advances a state machine that
' moves one axis at a time toward its requested set position by setting output bits, then writes
' the output word and reads the inputs back. Host calls reach UpdateDrive, which queues the newest
' action for a BackgroundWorker that runs UpdateDriveBusAsync, while the panel's TickTimer calls
' UpdateDriveBusAsync directly for manual moves. Both paths share mDeviceOutputBits, mDriveAxis
' and CraneState. Initialize must run first: it builds the three axes, loads limits and opens the
' I/O connection. Worker-side results reach the controls only through flags that the Paint handler
' applies.
Imports System.ComponentModel
Imports System.Net

Public Class Ixrarix6221
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Two groups of bit names share values (AnwahlPosition1 and AnwahlKatze1 are both &amp;H1, and
    ''' so on), so turning a number back into a name cannot tell the groups apart.
    ''' </summary>
    Public Enum eRcBits
        AnwahlPosition1 = &H1
        AnwahlPosition2 = &H2
        AnwahlPosition3 = &H4
        AnwahlPosition4 = &H8
        PositionSpeichern = &H10
        PositionAnfahren = &H20
        AnwahlSegel1 = &H40
        AnwahlSegel2 = &H80
        HubwerkHeben = &H100
        HubwerkSenken = &H200
        LichtEin = &H400
        SignalEA = &H800

        ''' <summary>
        ''' The output bits written below match this group: selection &amp;H1/&amp;H2 for axes 1 and
        ''' 2, &amp;H10/&amp;H20 forward and reverse for axis 0, &amp;H40 fast running for axis 0,
        ''' &amp;H100 horn and &amp;H200 set on every update.
        ''' </summary>
        AnwahlKatze1 = &H1
        AnwahlKatze2 = &H2
        Katze1NachLinks = &H4
        Katze1NachRechts = &H8
        ''' <summary>
        ''' The two Katze axes have mirrored directions: forward is &amp;H4 for axis 1 and &amp;H8
        ''' for axis 2, as SetMoveForwardBitsAxis and SetMoveReverseBitsAxis write them.
        ''' </summary>
        Katze2NachLinks = &H8
        Katze2NachRechts = &H4
        KranVor = &H10
        KranRueck = &H20
        KranSchnell = &H40
        ungenutzt0 = &H80
        Hupe = &H100
        SegelOben = &H200
        ungenutzt1 = &H400
        ungenutzt2 = &H800


        ''' <summary>
        ''' Same value as ungenutzt0; SetCraneStopBits keeps only this bit and clears all the
        ''' others.
        ''' </summary>
        CraneStopAll = &H80
    End Enum

    ''' <summary>
    ''' A Forms timer for the panel's manual mode, started and stopped by CheckBox3; its Tick runs
    ''' on the UI thread.
    ''' </summary>
    Private WithEvents TickTimer As New Timer
    ''' <summary>
    ''' Created without an address; Initialize opens it to the configured IP and Disposed closes it.
    ''' </summary>
    Private WebIo As New IxrarixWebIo("")
    Private WebIoIp As String

    Private DebugDlg As DebugDialog
    Friend mAppearance As eAppearance
    ''' <summary>
    ''' Set by UpdateWebIo, possibly on the worker thread, and consumed in the Paint handler, so the
    ''' check boxes are only changed while painting.
    ''' </summary>
    Private MustUpdateWebIOGuiAfterGetStatus As Boolean = False
    ''' <summary>
    ''' Set after every bus update and consumed in Paint, which refreshes the three axis panels.
    ''' </summary>
    Private MustUpdateGuiCranePositions As Boolean = False

    ' Thread timers: the host's updates start them on the worker thread, which has no message loop
    ' for a Forms timer.
    Private WithEvents DeadmanTimer As New System.Timers.Timer

    ''' <summary>
    ''' Armed for LimitForFastRunning ms before each bus update and stopped at its end; if an update
    ''' takes longer, the elapsed handler sets BusFail and stops the crane.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer

    ''' <summary>
    ''' Set once after the first valid position read so that Paint copies the clamped set positions
    ''' into the axis text boxes.
    ''' </summary>
    Private DoOnceInitSetPosGui As Boolean = False
    ''' <summary>
    ''' Order in which FindNextAxis tries the axes in a multi-axis move; entries must be valid
    ''' indices 0 to 2, and the array may be reordered or shortened by the host.
    ''' </summary>
    Public AxisPositioningOrder() As Integer = {0, 1, 2}

    Private stpw As New Stopwatch
    Private BusTask As Task

    ''' <summary>
    ''' Used twice with the same number: as a timer interval in milliseconds and as the distance, in
    ''' axis units, beyond which axis 0 runs fast.
    ''' </summary>
    Const LimitForFastRunning As Integer = 1000

    ''' <summary>
    ''' Holds the three axis panel controls from the designer, indices 0 to 2, paired by index with
    ''' mDriveAxis.
    ''' </summary>
    Private CraneAxis(2) As IxrarixCraneAxis

    Private CraneState As eCraneState
    Private Enum eCraneState
        IdleFinished
        BeginAndHorn
        Selecting
        Moving
        StopAndSelect
        StopAndFinish
    End Enum
    ''' <summary>
    ''' -1 while no axis is selected; otherwise the index of the axis the Moving state drives.
    ''' </summary>
    Private ActiveAxis As Integer
    ''' <summary>
    ''' Position in AxisPositioningOrder; GetNextAxisCandidate increments it before reading,
    ''' wrapping to 0.
    ''' </summary>
    Private PositioningAxesIndex As Integer
    ''' <summary>
    ''' Number of extra ticks StopAndFinish keeps sending stop bits before going idle.
    ''' </summary>
    Private CraneStopCountDown As Byte

    ''' <summary>
    ''' Consecutive failed process-data reads; reset to 0 on every valid read and by Initialize.
    ''' </summary>
    Private CountProcessDataFailsAfterInit As Byte

#Region " Horn and Deadman-Button "

    Private mActivateHornFromApp As Boolean
    ''' <summary>
    ''' Host-side horn request; it is ORed with the sequencer and dead man button requests on each
    ''' bus update.
    ''' </summary>
    Public WriteOnly Property ActivateHorn As Boolean
        Set(value As Boolean)
            mActivateHornFromApp = value
        End Set
    End Property
    ''' <summary>
    ''' True from entering BeginAndHorn until the next state tick, so the horn sounds for one update
    ''' cycle at the start of a sequence.
    ''' </summary>
    Private ActivateHornFromPositioningSequencer As Boolean
    Private ActivateHornFromDeadmanBtn As Boolean
    Private mDriveEnableStatusLast As Boolean = False
    ''' <summary>
    ''' True while a single axis is driven from its own dead man button; the move then finishes when
    ''' that axis reaches its target instead of selecting the next axis.
    ''' </summary>
    Private IsOneAxisSetupMove As Boolean = False


#End Region

    ''' <summary>
    ''' The control starts flagged DriveNotInitialized and hidden; Initialize clears that error once
    ''' the axes and I/O are set up.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetDeviceError(eErrorBits.DriveNotInitialized)
        Me.Appearance = eAppearance.Hidden
        CountProcessDataFailsAfterInit = 0

        CraneAxis(0) = IxrarixCraneAxis1
        CraneAxis(1) = IxrarixCraneAxis2
        CraneAxis(2) = IxrarixCraneAxis3

        CraneState = eCraneState.IdleFinished

        TickTimer.Interval = LimitForFastRunning

        ' Assigning to the WithEvents field attaches the DoWork and RunWorkerCompleted handlers
        ' below.
        UpdateAsyncWorker = New BackgroundWorker
    End Sub

    Public Overrides Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            mEnabled = value
        End Set
    End Property
    ''' <summary>
    ''' Only StatusPanel, Hidden and unknown values stop TickTimer; the operator and setup panels
    ''' become visible without starting it, which is left to CheckBox3.
    ''' </summary>
    Overrides Property Appearance() As eAppearance
        Get
            Return mAppearance
        End Get
        Set(ByVal Value As eAppearance)
            mAppearance = Value
            If Value = eAppearance.OperatorPanel Then
                Me.Visible = True
            ElseIf Value = eAppearance.SetupPanel Then
                Me.Visible = True
            ElseIf Value = eAppearance.StatusPanel Then
                Me.Visible = True
                TickTimer.Stop()
            ElseIf Value = eAppearance.Hidden Then
                Me.Visible = False
                TickTimer.Stop()
            Else
                TickTimer.Stop()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Any of the three axis panels' stop buttons ends the current sequence and writes the stop
    ''' bits at once, without waiting for the next update.
    ''' </summary>
    Private Sub Button7_Click() Handles IxrarixCraneAxis1.StopButtonClick, IxrarixCraneAxis2.StopButtonClick, IxrarixCraneAxis3.StopButtonClick
        SendStopBitsImmediately()
    End Sub

    ''' <summary>
    ''' Fires when no bus update has stopped it for DeadmanTimer.Interval (3000 ms) after a move bit
    ''' was set, so a stalled update loop cannot leave the crane moving.
    ''' </summary>
    Private Sub DeadmanTimer_Elapsed(sender As Object, e As EventArgs) Handles DeadmanTimer.Elapsed
        Dim ErrorMsg As String = ""
        SetDeviceError(eErrorBits.Timeout)
        DeadmanTimer.Stop()
        Log(eEvKlass.eError, "Stopped by dead man timer.")
        SendStopBitsImmediately()
    End Sub
    ''' <summary>
    ''' Steps run in a fixed order: copy the declaration, require exactly three axes, read the
    ''' config keys, load the crane config file, create the axes, apply limits, clear errors, then
    ''' open the I/O device. Any exception leaves DriveNotInitialized set.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)
        Dim DriveAxis As IxrarixDriveAxis
        Dim ErrorMsg As String = ""
        Dim Err As String = ""
        Dim I As Integer
        Dim CraneConfigFilePath As String = ""
        ' Vorlauf
        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        mBusAddress = "----"
        mBusTimeForStatusUpdate = -1
        mStaticConfigData = DriveSetup.ConfigData.Clone

        If Not DriveSetup.Axes.Length = 3 Then
            Throw New ArgumentException("Number of DriveAxes must be 3.", "DriveAxes")
        End If

        ' The I/O device address comes from the WEBIO1IP config entry; CRANECFG names a file
        ' relative to IxrarixDriveServices.ConfigPath.
        FindConfigValue(DriveSetup.ConfigData, "WEBIO1IP", WebIoIp)
        FindConfigValue(DriveSetup.ConfigData, "CRANECFG", CraneConfigFilePath)
        If CraneConfigFilePath Is Nothing OrElse CraneConfigFilePath = "" Then
            Throw New ArgumentException("Config data error, invalid filename.", "CRANECFG")
        Else
            CraneConfigFilePath = IxrarixDriveServices.ConfigPath & CraneConfigFilePath
        End If
        Dim CraneConfig As IxrarixCrane6221Config
        ' A Nothing result and any exception from the reader are both rethrown with the file path,
        ' keeping the original as the inner exception.
        Try
            CraneConfig = IxrarixCrane6221Config.ReadFromFile(CraneConfigFilePath, Err)
            If CraneConfig Is Nothing Then Throw New Exception(Err)
        Catch ex As Exception
            Err = "Datei " & CraneConfigFilePath & " konnte nicht gelesen werden." & vbNewLine
            Throw New Exception(Err, ex)
        End Try

        For I = 0 To DriveSetup.Axes.Length - 1
            DriveAxis = New IxrarixDriveAxis
            ' Each declared axis must carry its own array position as Index, since indices 0, 1
            ' and 2 are fixed to the X, Y1 and Y2 limits below.
            If DriveSetup.Axes(I).Index = I Then
                DriveAxis.mName = DriveSetup.Axes(I).Name
                DriveAxis.mLongName = DriveSetup.Axes(I).LongName
                ' mDriveAxis(I) right after Add relies on the list being empty before the loop.
                mDriveAxis.Add(DriveAxis)
                CraneAxis(I).DriveAxisReference = mDriveAxis(I)
                ' if there are more axes, you have to supply (in the config file or as constant value) the axis type (crane left, crane right , lift)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next
        ' Nothing for a numeric field is 0, so every output bit starts cleared.
        mDeviceOutputBits = Nothing

        For I = 0 To mDriveAxis.Count - 1
            mDriveAxis(I).mUnit = "mm"
            mDriveAxis(I).mIsMoving = False
            mDriveAxis(I).mDestinationReached = False
            mDriveAxis(I).mCollisionWait = False
            mDriveAxis(I).mStopJam = False
            ' The counter is decremented once per valid position read, so the jam check starts
            ' only after four valid reads.
            CraneAxis(I).JamStartupInhibitCountDown = 4
        Next

        mSerial = CraneConfig.Serial
        ' Axis 0 takes the X limits, axis 1 Y1 and axis 2 Y2 from the crane config file.
        mDriveAxis(0).mMinPos = CraneConfig.X.MinPos
        mDriveAxis(0).mMaxPos = CraneConfig.X.MaxPos
        mDriveAxis(0).mTolerance = CraneConfig.X.Tolerance
        Me.IxrarixCraneAxis1.GroupBox2.Text = mDriveAxis(0).Name

        mDriveAxis(1).mMinPos = CraneConfig.Y1.MinPos
        mDriveAxis(1).mMaxPos = CraneConfig.Y1.MaxPos
        mDriveAxis(1).mTolerance = CraneConfig.Y1.Tolerance
        Me.IxrarixCraneAxis2.GroupBox2.Text = mDriveAxis(1).Name

        mDriveAxis(2).mMinPos = CraneConfig.Y2.MinPos
        mDriveAxis(2).mMaxPos = CraneConfig.Y2.MaxPos
        mDriveAxis(2).mTolerance = CraneConfig.Y2.Tolerance
        Me.IxrarixCraneAxis3.GroupBox2.Text = mDriveAxis(2).Name

        ' Runs before opening the I/O, so a communication error flagged below survives Initialize.
        ClearErrors()
        IxrarixDeadmanButton1.Reset()

        mDriveEnableStatus = False
        GuiEnableDriveBtns(False)

        DeadmanTimer.Interval = 3000
        Err = ""
        ' Opens the I/O device on port 13314 only if a ping answers within 600 ms; on either
        ' failure mHasCommunicationError is set and initialisation still completes.
        If My.Computer.Network.Ping(WebIoIp, 600) Then
            WebIo.Open(Net.IPAddress.Parse(WebIoIp), 13314, Err)
            If Not Err = "" Then
                mHasCommunicationError = True
                Log(eEvKlass.eError, Err)
            Else
                Log(eEvKlass.eInfo, "Web-IO successfully opened.")
                ' Clears bits &H1 to &H40 (selection, direction and fast running) before the first
                ' write.
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFF80UL
                UpdateWebIo()
            End If
        Else
            mHasCommunicationError = True
            Log(eEvKlass.eError, "Web-IO ping failed.")
        End If

        ' The first valid position read clamps each set position into the axis range.
        DoOnceInitSetPosFromCurrentPos = True
        CountProcessDataFailsAfterInit = 0

        TickTimer.Interval = LimitForFastRunning

        BtnCraneHorn.Enabled = False

        ClearDeviceError(eErrorBits.DriveNotInitialized)
    End Sub

    Protected Overrides Sub UpdateAxisBasePoints(Mode As RenmeRixlerBase.ePosMode)

    End Sub

    Private RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    Private TmpAction As eDriveAction

    ''' <summary>
    ''' Called synchronously by the host; a newer action overwrites one not yet taken by the worker,
    ''' so only the latest request runs. Returns False without queuing when CanUpdate is false.
    ''' </summary>
    Public Overrides Function UpdateDrive(Action As eDriveAction) As Boolean
        ' Sub wird synchron aufgerufen
        If CanUpdate Then
            SyncLock ActionLock
                RequestedAction = Action
            End SyncLock
            ' If the worker is busy, its loop takes the new request; RunWorkerCompleted covers the
            ' request that arrives just after the loop has exited.
            If Not UpdateAsyncWorker.IsBusy Then
                UpdateAsyncWorker.RunWorkerAsync()
            End If
            Return True
        Else
            Return False
        End If
    End Function
    Private WithEvents UpdateAsyncWorker As BackgroundWorker

    ''' <summary>
    ''' Takes and clears the pending action under the lock, then runs one update per action until no
    ''' new request has arrived; each update is timed and supervised.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        Do Until RequestedAction = eDriveAction.Idle
            ' BTW: ein Loop, bei dem die Loop-Exit-Bedingung gleich zu Anfang des Loops geprüft wird, nennt man 
            '   in der Informatik auch "abweisender Loop". Handelt es sich an dieser Stelle um einen Loop im 
            '   Verständnis der Informatik oder wird ein "Loop" im Sinne des Unternehmer-Deutschs gemeint?
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock
            stpw.Reset()
            stpw.Start()
            SupervisorTimer.Interval = LimitForFastRunning
            SupervisorTimer.Start()
            UpdateDriveBusAsync(TmpAction)
        Loop
    End Sub

    ''' <summary>
    ''' Restarts the worker when a request came in between the loop's exit check and completion,
    ''' while IsBusy still blocked UpdateDrive from starting it.
    ''' </summary>
    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        If RequestedAction <> eDriveAction.Idle Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs one full update synchronously on the calling thread, which is either the worker or the
    ''' UI timer: read positions, evaluate targets, advance the state machine, apply the action, set
    ''' the horn, write the I/O and raise the status event.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(Action As eDriveAction)
        Dim FinalError As Boolean
        Dim ButtonDeadmanState As eDeadmanState
        Dim ProcessData As IxrarixProcessData
        System.Diagnostics.Debug.WriteLine("Update " & Action.ToString())
        Try
            ' A set position changed since the last update is taken over as mSetPositionFromDevice
            ' and its change flag cleared.
            If mDriveAxis(0).SetPositionChangeFlag Then
                mDriveAxis(0).mSetPositionFromDevice = mDriveAxis(0).mSetPositionRequested
                mDriveAxis(0).SetPositionChangeFlag = False
            End If
            If mDriveAxis(1).SetPositionChangeFlag Then
                mDriveAxis(1).mSetPositionFromDevice = mDriveAxis(1).mSetPositionRequested
                mDriveAxis(1).SetPositionChangeFlag = False
            End If
            If mDriveAxis(2).SetPositionChangeFlag Then
                mDriveAxis(2).mSetPositionFromDevice = mDriveAxis(2).mSetPositionRequested
                mDriveAxis(2).SetPositionChangeFlag = False
            End If

            If Not ProcessDataReader Is Nothing Then
                ' Reset first, so a read that leaves it Nothing counts as a failure.
                ProcessData = Nothing
                ProcessDataReader.Invoke(ProcessData)

                If Not ProcessData Is Nothing AndAlso ProcessData.IsValid Then
                    CountProcessDataFailsAfterInit = 0
                    For I As Integer = 0 To mDriveAxis.Count - 1
                        ' Keeps two previous positions per axis; LastLastPosition ends up being
                        ' the value from two reads before the new one.
                        CraneAxis(I).LastLastPosition = CraneAxis(I).LastPosition
                        CraneAxis(I).LastPosition = mDriveAxis(I).mCurrentPosition
                        If CraneAxis(I).JamStartupInhibitCountDown > 0 Then CraneAxis(I).JamStartupInhibitCountDown -= 1
                        mDriveAxis(I).mCurrentPosition = ProcessData.ActualValue(I)
                    Next
                    ' Clamps each set position into its range, e.g. min 0, max 5000 and current
                    ' 5120 give a set position of 5000, so the crane does not start moving to an
                    ' out-of-range target after start-up.
                    If DoOnceInitSetPosFromCurrentPos Then
                        DoOnceInitSetPosFromCurrentPos = False
                        For I As Integer = 0 To mDriveAxis.Count - 1
                            With mDriveAxis(I)
                                If .CurrentPosition > .mMaxPos Then
                                    .SetPosition = .mMaxPos
                                    .mSetPositionFromDevice = .mMaxPos
                                ElseIf .CurrentPosition < .mMinPos Then
                                    .SetPosition = .mMinPos
                                    .mSetPositionFromDevice = .mMinPos
                                Else
                                    .SetPosition = .CurrentPosition
                                    .mSetPositionFromDevice = .CurrentPosition
                                End If
                            End With
                        Next I
                        DoOnceInitSetPosGui = True
                    End If
                Else
                    ' Counts failures since the last valid read and saturates at 255. The fourth
                    ' failure in a row sets &H20, which stays set until the device error is cleared.
                    If CountProcessDataFailsAfterInit < 255 Then CountProcessDataFailsAfterInit += 1
                    If CountProcessDataFailsAfterInit > 3 Then SetDeviceError(eErrorBits.CommError)
                End If
            Else
                ' Without a reader, every update sets CommError at once instead of counting.
                SetDeviceError(eErrorBits.CommError)
            End If

            ' Overrides whatever action was requested, which also ends any running sequence via
            ' the error path below.
            If IsDeviceErrorBitSet(&H20UI) Then
                Action = eDriveAction.StopMoving
                Log(eEvKlass.eError, "Stopped, no process data.")
            End If

            For I As Integer = 0 To mDriveAxis.Count - 1
                ' With requested 1000 and tolerance 5, a current position of 996 counts as reached
                ' and 994 does not.
                If Math.Abs(mDriveAxis(I).mCurrentPosition - mDriveAxis(I).mSetPositionRequested) <= mDriveAxis(I).mTolerance Then
                    ' ACHTUNG: mDestinationReached is rein anfahrbezogen, ein bereits erreichtes Ziel müsste also
                    ' freigegeben werden ggf. analog zu Status-LED
                    mDriveAxis(I).mDestinationReached = True
                    ' Reaching the target also releases a pending collision wait.
                    mDriveAxis(I).mCollisionWait = False
                Else
                    mDriveAxis(I).mDestinationReached = False
                End If
            Next

            ' mStopJam detection
            For AxisIndex As Integer = 0 To CraneAxis.Count - 1
                If CraneAxis(AxisIndex).JamStartupInhibitCountDown = 0 Then
                    ' mStopJam detection only if already running
                    If Math.Abs(CraneAxis(AxisIndex).LastLastPosition - mDriveAxis(AxisIndex).mCurrentPosition) <= 5 Then
                        'The crane is not moving ...
                    Else
                        ' Jam resolved
                    End If
                End If

                If mDriveAxis(AxisIndex).mIsMoving Then
                    ' Handle safety timer
                End If

            Next

            ' Sets &H200 on every update; the stop path below clears it again in the same update.
            mDeviceOutputBits = mDeviceOutputBits Or &H200UL

            MustUpdateGuiCranePositions = True

            ' Stopped here and restarted by CraneStateTick only if a move bit is set again, so it
            ' measures the time since the last update that still drove an axis.
            DeadmanTimer.Stop()
            CraneStateTick()

            FinalError = False

            ' Check error condition
            FinalError = FinalError Or Not mDriveEnableStatus
            ' A disabled drive or any error bit forces the sequence into StopAndFinish, unless it
            ' is already stopping or idle.
            FinalError = FinalError Or Not mErrorBits = 0

            If FinalError Then
                If (Not CraneState = eCraneState.StopAndFinish) AndAlso Not (CraneState = eCraneState.IdleFinished) Then
                    NewCraneState(eCraneState.StopAndFinish)
                End If
            Else
                Select Case Action
                    Case eDriveAction.GetStatus
                        'no additional command, just periodic update
                    Case eDriveAction.StartMove
                        ' StartMove is rejected while a sequence runs: it sets error bits value 4
                        ' and stops the crane.
                        If Not (CraneState = eCraneState.IdleFinished) Then
                            ' If the sequence is already running, StartMove is nor accepted
                            SetDeviceError(4)
                            NewCraneState(eCraneState.StopAndFinish)
                        Else
                            ' Records each axis's position at the start of the sequence before the
                            ' horn state begins.
                            For I As Integer = 0 To 2
                                CraneAxis(I).StartPosition = CraneAxis(I).DriveAxisReference.CurrentPosition
                            Next
                            NewCraneState(eCraneState.BeginAndHorn)
                        End If
                    Case eDriveAction.ContinueMove
                        'no additional command, just periodic update
                    Case eDriveAction.StopMoving
                        NewCraneState(eCraneState.StopAndFinish)
                    Case Else
                        NewCraneState(eCraneState.StopAndFinish)
                End Select
            End If

            ' Horn dead man button: pressed or just pressed turns its horn request on; released
            ' turns it off and resets the button.
            ButtonDeadmanState = BtnCraneHorn.DeadmanState()
            If (ButtonDeadmanState = eDeadmanState.Confirmed) OrElse (ButtonDeadmanState = eDeadmanState.DoOnceAction) Then
                ActivateHornFromDeadmanBtn = True
            ElseIf (ButtonDeadmanState = eDeadmanState.NotConfirmed) Then
                ActivateHornFromDeadmanBtn = False
                BtnCraneHorn.Reset()
            End If

            ' Equivalent to host request Or sequencer request Or button request; the ElseIf is the
            ' exact opposite, so every update either sets or clears &H100.
            If Not (Not mActivateHornFromApp AndAlso Not ActivateHornFromPositioningSequencer) OrElse ActivateHornFromDeadmanBtn Then
                mDeviceOutputBits = mDeviceOutputBits Or &H100UL
            ElseIf (Not mActivateHornFromApp AndAlso Not ActivateHornFromPositioningSequencer) AndAlso Not ActivateHornFromDeadmanBtn Then
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFEFFUL ' Cannot read from device
            End If

            ' Writes the bits assembled in this update; reading the inputs here also refreshes
            ' mDriveEnableStatus for the next update.
            UpdateWebIo()

            SupervisorTimer.Stop()
            stpw.Stop()
            ' Bus time in milliseconds; it stays at the last value, or -1 after Initialize, if an
            ' exception skipped this line.
            mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)
        Catch ex As Exception
            Log(eEvKlass.eError, "Exception from " & ex.Source & ", " & ex.Message)
            SetDeviceError(eErrorBits.NotClassified)
        End Try
        ' Raised after every update, including one that ended in an exception.
        RaiseEventDriveStatusUpdated(Me)

    End Sub

    Dim DoOnceInitSetPosFromCurrentPos As Boolean = False

#Region " Crane state tick "
    ''' <summary>
    ''' Runs once per bus update; each call performs at most one state transition.
    ''' </summary>
    Private Sub CraneStateTick()
        System.Diagnostics.Debug.WriteLine("State tick " & CraneState.ToString)
        Select Case CraneState
            Case eCraneState.IdleFinished
            Case eCraneState.BeginAndHorn
                ' The horn flag set on entering BeginAndHorn is cleared on the next tick, limiting
                ' the horn to one update cycle.
                ActivateHornFromPositioningSequencer = False
                NewCraneState(eCraneState.Selecting)

            Case eCraneState.Selecting
                Dim SearchResult As eAxisSearchResult = FindNextAxis()
                System.Diagnostics.Debug.WriteLine("FindNextAxis: " & ActiveAxis.ToString)
                Select Case SearchResult
                    Case eAxisSearchResult.NoneRemaining
                        NewCraneState(eCraneState.StopAndFinish)
                    ' Every axis that still has work is in collision wait, so the state stays
                    ' Selecting and retries on the next update.
                    Case eAxisSearchResult.AxisWaiting
                    Case eAxisSearchResult.AxisFound
                        SetSelectionBitsAxis(ActiveAxis)
                        NewCraneState(eCraneState.Moving)
                End Select

            Case eCraneState.Moving
                ' Only axis 0 has a fast bit: with tolerance met elsewhere, a remaining distance
                ' of 1500 sets &H40, one of 800 clears it.
                If ActiveAxis = 0 Then
                    If Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).mSetPositionRequested) > LimitForFastRunning Then
                        mDeviceOutputBits = mDeviceOutputBits Or &H40UL
                    Else
                        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFBFUL
                    End If
                End If
                ' Order of checks sets priority: collision stop, collision wait, jam, target
                ' reached, then direction. The direction checks use the same tolerance as the
                ' reached test, so one branch always applies.
                If mDriveAxis(ActiveAxis).mCollisionStop Then
                    ' Full stop
                    NewCraneState(eCraneState.StopAndSelect)
                    mDriveAxis(ActiveAxis).mIsMoving = False
                ElseIf mDriveAxis(ActiveAxis).mCollisionWait Then
                    ' Partial stop
                    NewCraneState(eCraneState.StopAndSelect)
                    mDriveAxis(ActiveAxis).mIsMoving = False
                ElseIf mDriveAxis(ActiveAxis).mStopJam Then
                    ' mStopJam stop
                    NewCraneState(eCraneState.StopAndSelect)
                    mDriveAxis(ActiveAxis).mIsMoving = False
                ElseIf mDriveAxis(ActiveAxis).mDestinationReached Then
                    System.Diagnostics.Debug.WriteLine("Move: reached")
                    ' A single-axis setup move ends here; a sequence goes on to the next axis
                    ' through StopAndSelect.
                    If IsOneAxisSetupMove Then
                        NewCraneState(eCraneState.StopAndFinish)
                    Else
                        NewCraneState(eCraneState.StopAndSelect)
                    End If
                    mDriveAxis(ActiveAxis).mIsMoving = False
                ElseIf mDriveAxis(ActiveAxis).mCurrentPosition < mDriveAxis(ActiveAxis).mSetPositionRequested - mDriveAxis(ActiveAxis).mTolerance Then
                    System.Diagnostics.Debug.WriteLine("Move: FWD")
                    SetMoveForwardBitsAxis(ActiveAxis)
                    mDriveAxis(ActiveAxis).mIsMoving = True
                ElseIf mDriveAxis(ActiveAxis).mCurrentPosition > mDriveAxis(ActiveAxis).mSetPositionRequested + mDriveAxis(ActiveAxis).mTolerance Then
                    System.Diagnostics.Debug.WriteLine("Move: RVS")
                    SetMoveReverseBitsAxis(ActiveAxis)
                    mDriveAxis(ActiveAxis).mIsMoving = True
                End If

            Case eCraneState.StopAndSelect
                SetCraneStopBits()
                NewCraneState(eCraneState.Selecting)

            Case eCraneState.StopAndFinish
                ' Entry sets the countdown to 1, so stop bits are written on entry and on one more
                ' tick before the state becomes IdleFinished.
                If CraneStopCountDown = 0 Then
                    NewCraneState(eCraneState.IdleFinished)
                Else
                    If CraneStopCountDown > 0 Then CraneStopCountDown -= 1
                    SetCraneStopBits()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Runs the entry action of the new state and then stores it; StopAndSelect and StopAndFinish
    ''' clear the output bits at once, so the same update writes stop bits.
    ''' </summary>
    Private Sub NewCraneState(NewState As eCraneState)
        System.Diagnostics.Debug.WriteLine("New state " & NewState.ToString)
        Select Case NewState
            Case eCraneState.IdleFinished
                IsOneAxisSetupMove = False
            Case eCraneState.BeginAndHorn
                ActivateHornFromPositioningSequencer = True
                ActiveAxis = -1
                ' Starting at the last slot makes the first increment wrap to 0, so the first axis
                ' tried is AxisPositioningOrder(0).
                PositioningAxesIndex = AxisPositioningOrder.Length - 1 ' (value to be post-incremented)
            Case eCraneState.Selecting
            Case eCraneState.Moving
            Case eCraneState.StopAndSelect
                SetCraneStopBits()
            Case eCraneState.StopAndFinish
                CraneStopCountDown = 1
                SetCraneStopBits()
            Case Else

        End Select
        CraneState = NewState
    End Sub
    Private Enum eAxisSearchResult
        AxisFound
        AxisWaiting
        NoneRemaining
    End Enum
    ''' <summary>
    ''' An axis still has work unless it reached its target or is in collision wait, collision stop
    ''' or jam. Returns AxisFound with ActiveAxis set, AxisWaiting when only collision waits hold
    ''' the sequence, or NoneRemaining when nothing is left.
    ''' </summary>
    Private Function FindNextAxis() As eAxisSearchResult
        Dim AxisCandidate As Integer
        Dim AnyPresent As Boolean = False
        Dim AnyRemaining As Boolean = False
        For CW As Integer = 0 To mDriveAxis.Count - 1
            If mDriveAxis(CW).mCollisionWait Then AnyPresent = True
        Next
        For CW As Integer = 0 To mDriveAxis.Count - 1
            With mDriveAxis(CW)
                If .mDestinationReached Then
                    'NOP
                ElseIf .mCollisionWait Then
                    'NOP
                ElseIf .mCollisionStop Then
                    'NOP
                ElseIf .mStopJam Then
                    'NOP
                Else
                    AnyRemaining = True
                End If
            End With
        Next
        If Not AnyRemaining AndAlso Not AnyPresent Then
            ActiveAxis = -1
            Return eAxisSearchResult.NoneRemaining
        Else
            If AnyRemaining Then
                ' Tries as many candidates as the order has entries, round-robin from after the
                ' last one; with order {0,1,2} and axis 0 chosen last, it tries 1, 2, then 0.
                For CW As Integer = 0 To AxisPositioningOrder.Count - 1
                    AxisCandidate = GetNextAxisCandidate()
                    With mDriveAxis(AxisCandidate)
                        If .mDestinationReached Then
                            'NOP
                        ElseIf .mCollisionWait Then
                            'NOP
                        ElseIf .mCollisionStop Then
                            'NOP
                        ElseIf .mStopJam Then
                            'NOP
                        Else
                            ActiveAxis = AxisCandidate
                            Return eAxisSearchResult.AxisFound
                        End If
                    End With
                Next
            End If
            If AnyPresent Then
                ActiveAxis = -1
                Return eAxisSearchResult.AxisWaiting
            Else
                ActiveAxis = -1
                Return eAxisSearchResult.NoneRemaining
            End If
        End If
    End Function
    ''' <summary>
    ''' Advances the shared index and wraps it, so successive calls cycle through
    ''' AxisPositioningOrder.
    ''' </summary>
    Private Function GetNextAxisCandidate() As Integer
        PositioningAxesIndex += 1
        If PositioningAxesIndex > AxisPositioningOrder.Length - 1 Then PositioningAxesIndex = 0
        Return AxisPositioningOrder(PositioningAxesIndex)
    End Function

    ''' <summary>
    ''' Clears &amp;H1, &amp;H2, &amp;H4 and &amp;H8 before selecting, so at most one Katze axis is
    ''' selected and no old direction bit remains; axis 0 uses &amp;H200, which each update also
    ''' sets.
    ''' </summary>
    Private Sub SetSelectionBitsAxis(AxisIndex As Integer)
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFEUL
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFDUL
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFF7UL
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFBUL
        Select Case AxisIndex
            Case 0
                mDeviceOutputBits = mDeviceOutputBits Or &H200UL
            Case 1
                mDeviceOutputBits = mDeviceOutputBits Or &H1UL
            Case 2
                mDeviceOutputBits = mDeviceOutputBits Or &H2UL
        End Select
    End Sub
    ''' <summary>
    ''' Clears the opposite direction bit before setting the new one, so both directions are never
    ''' set together; each call restarts the dead man timer.
    ''' </summary>
    Private Sub SetMoveForwardBitsAxis(AxisIndex As Integer)
        Select Case AxisIndex
            Case 0
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFDFUL
                mDeviceOutputBits = mDeviceOutputBits Or &H10UL
            Case 1
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFF7UL
                mDeviceOutputBits = mDeviceOutputBits Or &H4UL
            Case 2
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFBUL
                mDeviceOutputBits = mDeviceOutputBits Or &H8UL
        End Select
        DeadmanTimer.Start()
    End Sub
    Private Sub SetMoveReverseBitsAxis(AxisIndex As Integer)
        Select Case AxisIndex
            Case 0
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFEFUL
                mDeviceOutputBits = mDeviceOutputBits Or &H20UL
            Case 1
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFBUL
                mDeviceOutputBits = mDeviceOutputBits Or &H8UL
            Case 2
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFF7UL
                mDeviceOutputBits = mDeviceOutputBits Or &H4UL
        End Select
        DeadmanTimer.Start()
    End Sub
    ''' <summary>
    ''' The AND clears every output bit except &amp;H80, including horn, &amp;H200 and selection
    ''' bits; the horn is worked out again later in the same update.
    ''' </summary>
    Private Sub SetCraneStopBits()
        mDeviceOutputBits = mDeviceOutputBits And &H80UL
        For CW As Integer = 0 To mDriveAxis.Count - 1
            mDriveAxis(CW).mIsMoving = False
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Resets the error bits, jam and collision-stop flags and the communication flag; collision
    ''' wait is left to target detection.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        mErrorBits = Nothing
        For I As Integer = 0 To mDriveAxis.Count - 1
            mDriveAxis(I).mStopJam = False
            mDriveAxis(I).mCollisionStop = False
        Next
        mHasCommunicationError = False
    End Sub

#Region " Methods and supporting Gui-Elements "
    ''' <summary>
    ''' Runs in Paint; the two check boxes mirror error bits &amp;H20 and &amp;H2000.
    ''' </summary>
    Private Sub UpdateGuiCranePositions()
        For I As Integer = 0 To CraneAxis.Length - 1
            CraneAxis(I).UpdateGui()
        Next

        CheckBox4.Checked = IsDeviceErrorBitSet(&H20UI)
        CheckBox6.Checked = IsDeviceErrorBitSet(&H2000UI)

    End Sub
    ''' <summary>
    ''' Writes the stop bits right away; called from the UI thread, the stop buttons and both
    ''' System.Timers handlers.
    ''' </summary>
    Private Sub SendStopBitsImmediately()
        NewCraneState(eCraneState.StopAndFinish)
        UpdateWebIo()
    End Sub
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        UpdateWebIo()
    End Sub
    ''' <summary>
    ''' Paint sets these boxes from mDeviceOutputBits, which fires this handler again with the same
    ''' value, so the bits stay unchanged.
    ''' </summary>
    Private Sub CheckBox58_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox58.CheckedChanged
        If CheckBox58.Checked Then mDeviceOutputBits = mDeviceOutputBits Or &H100UL _
        Else mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFEFFUL
    End Sub

    Private Sub CheckBox59_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox59.CheckedChanged
        If CheckBox59.Checked Then mDeviceOutputBits = mDeviceOutputBits Or &H200UL _
        Else mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFDFFUL
    End Sub

    Private Sub CheckBox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked Then mDeviceOutputBits = mDeviceOutputBits Or &H40UL _
        Else mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFBFUL
    End Sub

    ''' <summary>
    ''' Writes the low 16 output bits, then reads inputs and the output echo back; drive enable is
    ''' derived from the inputs, and a mismatching echo sets ErrorWebIODataReadback.
    ''' </summary>
    Friend Sub UpdateWebIo()
        Dim ErrMsg As String = ""
        Dim BitsToWrite As UInteger = mDeviceOutputBits
        Dim BitsRead As UInteger

        WebIo.WritePorts(CUShort(BitsToWrite), ErrMsg)
        ' Reads only after a successful write; after a failed write BitsRead stays 0 and the echo
        ' check also fails unless the outputs were 0.
        If ErrMsg = "" Then WebIo.ReadPorts(mDeviceInputBits, BitsRead, ErrMsg) 'Update the IN-ports because they might have changed after writing the OUT-ports
        If Not ErrMsg = "" Then Log(eEvKlass.eError, ErrMsg) : HasCommunicationError = True
        If Not (BitsRead = BitsToWrite) Then
            ErrMsg = "Web-IO read back outbits are inconsistent."
            Log(eEvKlass.eError, ErrMsg) : SetDeviceError(eSpecificErrorBits.ErrorWebIODataReadback)
        End If

        ' The drive counts as enabled only when input bits &H800 and &H20 are both set.
        If Not (mDeviceInputBits And &H800UL) = 0UL AndAlso Not (mDeviceInputBits And &H20UL) = 0UL Then
            mDriveEnableStatus = True
        Else
            mDriveEnableStatus = False
        End If

        ' Invalidate triggers Paint, which copies the new bit states into the check boxes on the
        ' UI thread.
        MustUpdateWebIOGuiAfterGetStatus = True
        Invalidate()
    End Sub
    ''' <summary>
    ''' Each input bit &amp;H1 to &amp;H800 is shown in one check box, CheckBox30 to CheckBox41 in
    ''' bit order.
    ''' </summary>
    Private Sub UpdateGuiWebInBits()
        If (mDeviceInputBits And &H1UL) = 0 Then CheckBox30.Checked = False Else CheckBox30.Checked = True
        If (mDeviceInputBits And &H2UL) = 0 Then CheckBox31.Checked = False Else CheckBox31.Checked = True
        If (mDeviceInputBits And &H4UL) = 0 Then CheckBox32.Checked = False Else CheckBox32.Checked = True
        If (mDeviceInputBits And &H8UL) = 0 Then CheckBox33.Checked = False Else CheckBox33.Checked = True
        If (mDeviceInputBits And &H10UL) = 0 Then CheckBox34.Checked = False Else CheckBox34.Checked = True
        If (mDeviceInputBits And &H20UL) = 0 Then CheckBox35.Checked = False Else CheckBox35.Checked = True
        If (mDeviceInputBits And &H40UL) = 0 Then CheckBox36.Checked = False Else CheckBox36.Checked = True
        If (mDeviceInputBits And &H80UL) = 0 Then CheckBox37.Checked = False Else CheckBox37.Checked = True
        If (mDeviceInputBits And &H100UL) = 0 Then CheckBox38.Checked = False Else CheckBox38.Checked = True
        If (mDeviceInputBits And &H200UL) = 0 Then CheckBox39.Checked = False Else CheckBox39.Checked = True
        If (mDeviceInputBits And &H400UL) = 0 Then CheckBox40.Checked = False Else CheckBox40.Checked = True
        If (mDeviceInputBits And &H800UL) = 0 Then CheckBox41.Checked = False Else CheckBox41.Checked = True
    End Sub
    Private Sub UpdateGuiWebOutBits()
        If (mDeviceOutputBits And &H100UL) = 0 Then CheckBox58.Checked = False Else CheckBox58.Checked = True
        If (mDeviceOutputBits And &H200UL) = 0 Then CheckBox59.Checked = False Else CheckBox59.Checked = True
        If (mDeviceOutputBits And &H40UL) = 0 Then CheckBox8.Checked = False Else CheckBox8.Checked = True
    End Sub

    ''' <summary>
    ''' Paint sets CheckBox3 from TickTimer.Enabled, so the box follows the timer when something
    ''' else stops it.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            TickTimer.Start()
            BtnCraneHorn.Enabled = True
        Else
            BtnCraneHorn.Enabled = False
            TickTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' A fresh press starts a single-axis setup move on that axis, holding it changes nothing, and
    ''' release stops the crane and resets the button.
    ''' </summary>
    Private Sub DoDeadmanBtnAction(AxisIndex As Integer, DeadmanBtn As IxrarixDeadmanButton)
        Dim DeadmanState As eDeadmanState
        DeadmanState = DeadmanBtn.DeadmanState()
        If DeadmanState = eDeadmanState.DoOnceAction Then
            ActiveAxis = AxisIndex
            IsOneAxisSetupMove = True
            SetSelectionBitsAxis(ActiveAxis)
            NewCraneState(eCraneState.Moving)
        ElseIf DeadmanState = eDeadmanState.Confirmed Then
        ElseIf DeadmanState = eDeadmanState.NotConfirmed Then
            NewCraneState(eCraneState.StopAndFinish)
            IsOneAxisSetupMove = False
            DeadmanBtn.Reset()
        End If
    End Sub

    ''' <summary>
    ''' CheckBox2 selects the mode: checked, the all-axes dead man button drives the full sequence;
    ''' unchecked, each axis panel's button moves its own axis and only status updates are
    ''' requested.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick
        Dim ButtonDeadmanState As eDeadmanState
        System.Diagnostics.Debug.WriteLine("Tick")
        If CheckBox2.Checked Then
            ButtonDeadmanState = IxrarixDeadmanButton1.DeadmanState
            If ButtonDeadmanState = eDeadmanState.DoOnceAction Then
                UpdateDriveBusAsync(eDriveAction.StartMove)
            ElseIf ButtonDeadmanState = eDeadmanState.Confirmed Then
                UpdateDriveBusAsync(eDriveAction.ContinueMove)
            ElseIf ButtonDeadmanState = eDeadmanState.NotConfirmed Then
                UpdateDriveBusAsync(eDriveAction.StopMoving)
                IxrarixDeadmanButton1.Reset()
            ElseIf ButtonDeadmanState = eDeadmanState.Idle Then
                UpdateDriveBusAsync(eDriveAction.GetStatus)
            End If

        Else
            ' With the drive disabled or an error set, a running move is stopped and the per-axis
            ' buttons are ignored.
            If Not mDriveEnableStatus OrElse Not mErrorBits = 0 Then
                'NOP if already commanded stop
                If (Not CraneState = eCraneState.StopAndFinish) AndAlso Not (CraneState = eCraneState.IdleFinished) Then
                    SendStopBitsImmediately()
                End If
            Else
                DoDeadmanBtnAction(0, IxrarixCraneAxis1.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(1, IxrarixCraneAxis2.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(2, IxrarixCraneAxis3.IxrarixDeadmanButton1)
                ' Arms the supervisor for the following UpdateDriveBusAsync call, which stops it
                ' when it finishes.
                SupervisorTimer.Interval = LimitForFastRunning
                SupervisorTimer.Start()
            End If
            UpdateDriveBusAsync(eDriveAction.GetStatus)
        End If

        ' Toggles the label colour on every tick as a visible sign the timer is running.
        If Label1.BackColor = Color.YellowGreen Then Label1.BackColor = SystemColors.Control Else Label1.BackColor = Color.YellowGreen
    End Sub

    ''' <summary>
    ''' Applies the flags set during updates; each flag is cleared before use so each update is
    ''' shown once.
    ''' </summary>
    Private Sub Ixrarix6221_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If MustUpdateWebIOGuiAfterGetStatus Then
            MustUpdateWebIOGuiAfterGetStatus = False
            UpdateGuiWebInBits()
            UpdateGuiWebOutBits()
            ' Enables or disables the move buttons only when the drive-enable state has changed
            ' since the last paint.
            If Not mDriveEnableStatus = mDriveEnableStatusLast Then
                mDriveEnableStatusLast = mDriveEnableStatus
                GuiEnableDriveBtns(mDriveEnableStatus)
            End If
        End If
        If MustUpdateGuiCranePositions Then
            MustUpdateGuiCranePositions = False
            UpdateGuiCranePositions()
        End If
        If DoOnceInitSetPosGui Then
            DoOnceInitSetPosGui = False
            Me.IxrarixCraneAxis1.TextBox1.Text = mDriveAxis(0).SetPosition
            Me.IxrarixCraneAxis2.TextBox1.Text = mDriveAxis(1).SetPosition
            Me.IxrarixCraneAxis3.TextBox1.Text = mDriveAxis(2).SetPosition
        End If
        CheckBox3.Checked = TickTimer.Enabled
    End Sub

    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eErrorBits.BusFail)
        SupervisorTimer.Stop()
        SendStopBitsImmediately()
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        GuiEnableDriveBtns(mDriveEnableStatus)
    End Sub

    'Disable Move-Buttons if drive is disabled
    Private Sub GuiEnableDriveBtns(Enabled As Boolean)
        'disable single-axis control buttons if all-axis button is pressed
        IxrarixCraneAxis1.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis2.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis3.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        ' The all-axes button and the per-axis buttons are never enabled together: CheckBox2 picks
        ' which group works, and both need the drive enabled.
        IxrarixDeadmanButton1.Enabled = Enabled And CheckBox2.Checked
    End Sub

    ''' <summary>
    ''' Stops the UI timer, disposes the worker and both thread timers, then closes the I/O
    ''' connection.
    ''' </summary>
    Private Sub Ixrarix6221_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        UpdateAsyncWorker.Dispose()
        DeadmanTimer.Dispose()
        SupervisorTimer.Dispose()
        WebIo.Close()
    End Sub
#End Region


End Class
