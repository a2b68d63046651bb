Imports System.ComponentModel

Partial Public Class IxrarixCraneController
  Inherits RenmeRixlerBase

#Region " Declarations"
  ''' <summary>
  ''' The dead man timer is stopped on every update, so it fires only when no update arrives within
  ''' its interval after it was started. It and the supervisor are thread timers, because the host's
  ''' updates start them on the worker thread, which has no message loop for a Forms timer.
  ''' </summary>
  Protected WithEvents TickTimer As Timer = New Timer
  Protected WithEvents DeadmanTimer As System.Timers.Timer = New System.Timers.Timer
  ''' <summary>
  ''' Started with 1000 ms before each update pass and stopped at the end of UpdateDriveBusAsync, so
  ''' a tick means one update ran over a second.
  ''' </summary>
  Protected WithEvents SupervisorTimer As System.Timers.Timer = New System.Timers.Timer

  'Container class for collision and primary data exchange
  Protected ProcessDataSimulated As IxrarixProcessData = New IxrarixProcessData
  ''' <summary>
  ''' Set while Shift is held during a simulated move; cleared only by ClearErrors or by a tick
  ''' outside simulation mode.
  ''' </summary>
  Private IsSimulatedJam As Boolean = False

  'The reference will be hooked up after initialisation
  Protected BtnCraneHornRef As IxrarixDeadmanButton = Nothing

  ''' <summary>
  ''' Slots 0 to the last axis hold one query per axis, and slot 6 holds the fast-speed query over
  ''' all axes, so the array needs at least seven entries.
  ''' </summary>
  Public CollisionQuery() As IxrarixCollisionQuery
  Protected CraneAxis() As IxrarixCraneAxis
  ''' <summary>
  ''' Axis indexes in the order FindNextAxis tries them, cycled round-robin by GetNextAxisCandidate.
  ''' </summary>
  Public AxisPositioningOrder() As Integer
  Private stpw As Stopwatch = New Stopwatch
  Protected CraneState As eCraneState

  'Various runtime variables
  Protected ActiveAxis As Integer 'Current axis in moving process (-1 = idle)
  ''' <summary>
  ''' Index into AxisPositioningOrder of the last candidate tried.
  ''' </summary>
  Private PositioningAxesIndex As Integer
  ''' <summary>
  ''' Update ticks left until a stop completes, loaded from the braking ramp of the moving axis or
  ''' group. A ramp above 255 makes CByte throw, which lands in the catch of UpdateDriveBusAsync.
  ''' </summary>
  Private CraneStopCountDown As Byte
  Protected IsOneAxisSetupMove As Boolean = False
  Private Protected IsGetStatusDone As Boolean
  Private BrakingRamp As Integer = 10 'To avoid division by zero at startup
  Private BrakingRampFast As Integer = 15 'To avoid division by zero at startup
  Private DoDelayedDeadmanBtnAction As Boolean = False 'True --> Perform Deadman button action after the first update, when all data are available
  ''' <summary>
  ''' When set, the next valid process data read copies the current positions, clamped to the axis
  ''' limits, into the set positions and then raises DoOnceInitSetPosGui.
  ''' </summary>
  Protected DoOnceInitSetPosFromCurrentPos As Boolean = False
  Protected DoOnceInitSetPosGui As Boolean = False
  Protected MustUpdateCranePositions As Boolean = False

  Private DebugDlg As DebugDialog

  Friend mAppearance As eAppearance

  ''' <summary>
  ''' Jam checking is skipped while this is above zero. It drops by one per update and is reloaded
  ''' on entering Moving or MovingAllX, so a start-up that is still slow is not taken for a jam.
  ''' </summary>
  Protected JamInhibitCounter As Byte = 0

  'This value determines, after how many process data reads a major error shall be raised (only after init has passed)
  Protected CountProcessDataFailsAfterInit As Byte

  ''' <summary>
  ''' The three horn sources are ORed each update, and the horn output stays on while any of them is
  ''' True.
  ''' </summary>
  Private mActivateHornFromApp As Boolean
  Private ActivateHornFromPositioningSequencer As Boolean
  Private ActivateHornFromDeadmanBtn As Boolean

  Protected mDriveEnableStatusLast As Boolean = False

  Protected EmergencyBit As Boolean = False
  Protected EmergencyBitLast As Boolean = False

  Protected GroupX As IxrarixCraneGroupX

  ''' <summary>
  ''' AxisWaiting means no axis can start but at least one waits on a collision, so Selecting
  ''' retries on the next update.
  ''' </summary>
  Private Enum eAxisSearchResult
    AxisFound
    AxisWaiting
    NoneRemaining
  End Enum

  Protected Enum eCraneState
    IdleFinished
    BeginAndHorn
    Selecting
    Moving
    MovingAllX
    StopAndSelect
    StopAndFinish
  End Enum

  ''' <summary>
  ''' Direction in which all X axes can travel together, or No.
  ''' </summary>
  Protected Enum eCanMoveAllx
    No
    Forward
    Backward
  End Enum

#End Region

#Region " Constructor"
  Public Sub New()
    MyBase.New()
#Region " Internal Timer"
    TickTimer.Interval = 1000
#End Region

#Region " Asynchronous BackgroundWorker"
    UpdateAsyncWorker = New BackgroundWorker
#End Region
  End Sub

#End Region

#Region " Properties"
  ''' <summary>
  ''' Takes effect only in the next UpdateDriveBusAsync, where it is ORed with the sequencer and
  ''' dead man horn requests.
  ''' </summary>
  Public WriteOnly Property ActivateHorn As Boolean
    Set(value As Boolean)
      mActivateHornFromApp = value
    End Set
  End Property

  Public Overrides Property Enabled As Boolean
    Get
      Return mEnabled
    End Get
    Set(value As Boolean)
      mEnabled = value
    End Set
  End Property

  ''' <summary>
  ''' StatusPanel, Hidden and any unlisted value stop TickTimer. OperatorPanel and SetupPanel only
  ''' change visibility and do not restart it.
  ''' </summary>
  Public Overrides Property Appearance As eAppearance
    Get
      Return mAppearance
    End Get
    Set(value As eAppearance)
      mAppearance = value
      If value = eAppearance.OperatorPanel Then
        Me.Visible = True
      ElseIf value = eAppearance.SetupPanel Then
        Me.Visible = True
      ElseIf value = eAppearance.StatusPanel Then
        Me.Visible = True
        TickTimer.Stop()
      ElseIf value = eAppearance.Hidden Then
        Me.Visible = False
        TickTimer.Stop()
      Else
        TickTimer.Stop()
      End If
    End Set
  End Property
#End Region

#Region " Simulation"
  ''' <summary>
  ''' Simulated data are always flagged valid, so ProcessData never counts a read failure in
  ''' simulation.
  ''' </summary>
  Private Sub ProcessDataReaderSimulated(ByRef pd As IxrarixProcessData)
    pd = ProcessDataSimulated
    pd.IsValid = True
  End Sub
#End Region

#Region " Timers"
  Private Sub DeadmanTimer_Elapsed(sender As Object, e As System.EventArgs) Handles DeadmanTimer.Elapsed
    DeadmanTimer.Stop()
    SetDeviceError(eErrorBits.Timeout)
    Log(eLogLevel.ErrorMessage, "Stopped by dead man timer.")
    'Emergency-Stop/Ausgangsbits löschen
    SendEmergencyStopBitsImmediately()
  End Sub

  Private Sub SupervisorTimer_Elapsed(sender As Object, e As System.EventArgs) Handles SupervisorTimer.Elapsed
    SupervisorTimer.Stop()
    'Fehler-Bit für Superviser-Timeout setzen.
    SetDeviceError(eErrorBits.BusFail)
    'Emergency-Stop/Ausgangsbits löschen.
    SendEmergencyStopBitsImmediately()
  End Sub
#End Region

#Region " Asynchronous Execution"

  Private WithEvents UpdateAsyncWorker As BackgroundWorker
  Private RequestedAction As eDriveAction
  Private ReadOnly ActionLock As New Object
  Private TmpAction As eDriveAction
  ''' <summary>
  ''' Only the latest requested action is kept. A request made while the worker is busy overwrites
  ''' any unprocessed one, and the DoWork loop picks it up. Returns True even when the action was
  ''' only queued.
  ''' </summary>
  Public Overrides Function UpdateDrive(Action As eDriveAction) As Boolean
    If Not CanUpdate Then
      Return False
    Else
      'Do the time-critical updates inside the backgroundworker thread...
      SyncLock ActionLock
        RequestedAction = Action
      End SyncLock
      If Not (UpdateAsyncWorker.IsBusy) Then
        UpdateAsyncWorker.RunWorkerAsync()
      End If
      mNeedsUpdateTick = False
      Return True
    End If
  End Function

  Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
    'Calling the UpdateDriveBusAsync directly could cause multiple (missing) calls
    'because of parallel calls of the background worker!
    Do Until RequestedAction = Ixrarix.eDriveAction.Idle
      SyncLock ActionLock
        TmpAction = RequestedAction
        RequestedAction = eDriveAction.Idle
      End SyncLock
      ' Measures the whole update for mBusTimeForStatusUpdate.
      stpw.Reset()
      stpw.Start()
      SupervisorTimer.Interval = 1000
      SupervisorTimer.Start()
      UpdateDriveBusAsync(TmpAction)
    Loop
  End Sub

  Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
    'A request stored after the loop ended is run here
    If RequestedAction <> eDriveAction.Idle AndAlso Not (UpdateAsyncWorker.IsBusy) Then
      UpdateAsyncWorker.RunWorkerAsync()
    End If
  End Sub

#End Region

#Region " DriveAction Implementations -> IxrarixCraneController_Selection.vb "

#End Region

#Region " Additions for crane control/implementing in derivatives"

  ''' <summary>
  ''' Positions are only taken over from valid data; invalid data leave the previous positions in
  ''' place and count as a failure.
  ''' </summary>
  Private Sub ProcessData(pd As IxrarixProcessData)
#Region " Process IO data"
    If Not (pd Is Nothing) AndAlso pd.IsValid Then
      CountProcessDataFailsAfterInit = 0
      Dim Axis As Integer
      For Axis = 0 To mDriveAxis.Count - 1
        ' Keep the previous position before overwriting it; CheckJamAxis compares the two.
        CraneAxis(Axis).LastPosition = mDriveAxis(Axis).mCurrentPosition
        If CraneAxis(Axis).JamStartupInhibitCountDown > 0 Then
          CraneAxis(Axis).JamStartupInhibitCountDown -= 1
        End If
        mDriveAxis(Axis).mCurrentPosition = pd.ActualValue(Axis)
      Next

      Call UpdateCollisionData()

      ' Example: limits 0..5000 and a current position of 5200 give a set position of 5000, so the
      ' first move never targets beyond a limit.
      If DoOnceInitSetPosFromCurrentPos = True Then
        'End of the initialisation loop
        DoOnceInitSetPosFromCurrentPos = False
        For Axis = 0 To mDriveAxis.Count - 1
          With mDriveAxis(Axis)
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
        Next
        UpdateTargetBodies()
        DoOnceInitSetPosGui = True
      End If
    Else
      ' Saturate instead of adding, because Byte addition past 255 throws OverflowException.
      If CountProcessDataFailsAfterInit < Byte.MaxValue Then
        CountProcessDataFailsAfterInit += 1
      End If
      If CountProcessDataFailsAfterInit > 3 Then
        'Error and stop if 3 x do not return valid data
        SetDeviceError(eErrorBits.CommError)
      End If
    End If
#End Region
  End Sub

  ''' <summary>
  ''' Order matters: take over new set points, read positions, evaluate collisions, derive the
  ''' braking and destination flags, tick the state machine, then apply the requested action and the
  ''' horn. The steps after Try always run, so the supervisor is stopped and the status event raised
  ''' even after an exception.
  ''' </summary>
  Protected Sub UpdateDriveBusAsync(Action As eDriveAction)
    Try
      Dim RecalcCollisionBodies As Boolean = False
      'A new Point was successfully accepted from app?
      For Index As Integer = 0 To mDriveAxis.Count - 1
        ' Set points accepted from the app become the device set points here, and the target
        ' bodies are rebuilt once for all changed axes.
        If mDriveAxis(Index).SetPositionChangeFlag Then
          mDriveAxis(Index).mSetPositionFromDevice = mDriveAxis(Index).mSetPositionRequested
          mDriveAxis(Index).SetPositionChangeFlag = False
          RecalcCollisionBodies = True
        End If
      Next
      If RecalcCollisionBodies Then
        Call UpdateTargetBodies()
      End If

#Region " Write/Read IO data"
      If Not IsSimulationMode Then
#Region " Read IO data in ACTUAL mode"
        If Not (ProcessDataReader Is Nothing) Then
          Dim pd As IxrarixProcessData = Nothing
          ProcessDataReader.Invoke(pd)
          Call ProcessData(pd)
        Else
          SetDeviceError(eErrorBits.CommError)
        End If
#End Region
      Else
#Region " Read IO data in SIMULATION mode"
        Dim pd As IxrarixProcessData = Nothing
        ProcessDataReaderSimulated(pd)
        Call ProcessData(pd)
#End Region
      End If
#End Region

#Region " Go to passive mode if there are no process data"
      ' With CommError set, the collision block runs as for StopMoving, and the action switch
      ' further down stops the crane.
      If IsDeviceErrorBitSet(eErrorBits.CommError) Then
        'Stop crane if there is no communication
        Action = eDriveAction.StopMoving
        Log(eLogLevel.ErrorMessage, "Stopped, no process data.")
      End If
#End Region

#Region " Collision Rules block for all DriveActions"
      Dim IsCollisionCheckingActive As Boolean
      ' Collision flags are only refreshed for move-related actions. GetStatus leaves the flags
      ' from the last evaluation.
      If Action = eDriveAction.StartMove _
            OrElse Action = eDriveAction.ContinueMove _
            OrElse Action = eDriveAction.StopMoving Then
        'Do the stuff ^^ (collision rules block) always or when methods are not set --> not implemented = GROUP is active
        If Not (CheckCollisionRules Is Nothing) _
            AndAlso Not (CollisionEnvironmentNames Is Nothing) AndAlso CollisionEnvironmentNames.Count > 0 Then
          ' Only reached with a checker and at least one environment name.
          IsCollisionCheckingActive = True
          '*** Reset Environment and Body Elongation
          PrepareCollisionQuery()
          '*** Request the Collision Server to check and protect the current tank (1st axis only, pass the other axes as queried volumes)
          CheckCollisionRules(CollisionQuery, CollisionEnvironmentNames)
          'Read back the answer and store it in individual collision flags
          For Axis As Integer = 0 To mDriveAxis.Count - 1
            ' A result outside these three leaves the axis flags as they were.
            Select Case CollisionQuery(Axis).Result
              Case eCollisionQueryResult.CollisionStop
                mDriveAxis(Axis).mCollisionWait = False
                mDriveAxis(Axis).mCollisionStop = True
              Case eCollisionQueryResult.CollisionWait
                mDriveAxis(Axis).mCollisionWait = True
                mDriveAxis(Axis).mCollisionStop = False
              Case eCollisionQueryResult.NoCollision
                mDriveAxis(Axis).mCollisionWait = False
                mDriveAxis(Axis).mCollisionStop = False
            End Select
          Next
        Else
          'Collision Handling
          IsCollisionCheckingActive = False
          'Not active --> device is OUT OF GROUP first (disable all collision flags)
          For Axis As Integer = 0 To mDriveAxis.Count - 1
            ' Stop and wait flags are both cleared here.
            mDriveAxis(Axis).mCollisionStop = False
            mDriveAxis(Axis).mCollisionWait = False
          Next
        End If
        EstimateCraneFastRunX(IsCollisionCheckingActive)
        EstimateCooperationWaitX()
      End If
#End Region

#Region " Reset 'RunFast1time' indicators in crane state machine"
      For Axis As Integer = 0 To mDriveAxis.Count - 1
        ' Only axes with a fast ramp take part in fast running.
        If mDriveAxis(Axis).BrakingRampFast > 0 Then
          Dim mDeltaPos As Integer = Math.Abs(mDriveAxis(Axis).mCurrentPosition - mDriveAxis(Axis).mSetPositionRequested)
          ' Example: fast braking distance 300 and fast travel 100 clear CanRunFast once the axis
          ' is within 400 of its target.
          If mDeltaPos <= mDriveAxis(Axis).BrakingDistanceFast + mDriveAxis(Axis).TravelPerSecondFast Then
            'In BrakeFast zone: reset the CanRunFast flag to prepare the statemachine for the next fast run
            mDriveAxis(Axis).CanRunFast = False
          End If
        End If
      Next

      For Axis As Integer = 0 To mDriveAxis.Count - 1
        ' Both checks measure against the requested set point. An axis inside its tolerance also
        ' drops its collision wait, so a finished axis never blocks selection.
        If Math.Abs(mDriveAxis(Axis).mCurrentPosition - mDriveAxis(Axis).mSetPositionRequested) <= mDriveAxis(Axis).BrakingDistance Then
          mDriveAxis(Axis).mIsInBrakingDistance = True
        Else
          mDriveAxis(Axis).mIsInBrakingDistance = False
        End If

        If Math.Abs(mDriveAxis(Axis).mCurrentPosition - mDriveAxis(Axis).mSetPositionRequested) <= mDriveAxis(Axis).mTolerance Then
          mDriveAxis(Axis).mDestinationReached = True
          mDriveAxis(Axis).mCollisionWait = False
        Else
          mDriveAxis(Axis).mDestinationReached = False
        End If
      Next
#End Region

#Region " Jam detection, happens ONLY inside state machine while MOVING"
      ' Decremented before CraneStateTick, so after a reload to 8 the jam check first runs in the
      ' eighth following update.
      If JamInhibitCounter > 0 Then
        JamInhibitCounter -= 1
      End If
#End Region

      'Bei jedem Ausführen steht der Schnellgang nach Konfiguration an
      mDeviceOutputBits = (mDeviceOutputBits Or OutBitsEnableFastRunning)
      MustUpdateCranePositions = True
      'Deadman-Timer deaktivieren
      DeadmanTimer.Stop()

      ' The state machine runs before the action is evaluated, so a state set by an action is
      ' first processed on the next update.
      Call CraneStateTick()


      'Define trigger conditions for stop needs
      Dim MustStopCraneX As Boolean = False
      ' Checked after the state tick, so a disabled drive or any error bit sends every active
      ' state to StopAndFinish; Idle and an ongoing StopAndFinish are left alone.
      MustStopCraneX = MustStopCraneX Or Not mDriveEnableStatus
      MustStopCraneX = MustStopCraneX Or mErrorBits <> 0

      If MustStopCraneX Then
        If CraneState <> eCraneState.StopAndFinish AndAlso CraneState <> eCraneState.IdleFinished Then
          NewCraneState(eCraneState.StopAndFinish)
        End If
      Else
        Select Case Action
          Case eDriveAction.GetStatus
            'nix ---> State
          Case eDriveAction.StartMove
#Region " Ixrarix.eDriveAction.StartMove"
            Debug.WriteLine("Action StartMove")
            ' StartMove is only accepted from IdleFinished; otherwise it sets an error and stops.
            If CraneState <> eCraneState.IdleFinished Then
              SetDeviceError(eErrorBits.WrongStartCondition)
              NewCraneState(eCraneState.StopAndFinish)
            ElseIf IsDestinationCollisionFree() = False Then
              'Nicht in die Ausgangssequenz
              SetDeviceError(eErrorBits.CollisionCondition)
            ElseIf IsOneAxisSetupMove Then
              Debug.WriteLine("One Axis Setup Move for " & ActiveAxis.ToString)
              SetSelectionBitsAxis(ActiveAxis)
              NewCraneState(eCraneState.Moving)
            Else
              NewCraneState(eCraneState.BeginAndHorn)
            End If
#End Region
          ' No state change; a running move simply continues on the next state ticks.
          Case eDriveAction.ContinueMove
          Case eDriveAction.StopMoving
            Debug.WriteLine("Action StopMove")
            If CraneState <> eCraneState.IdleFinished Then
              NewCraneState(eCraneState.StopAndFinish)
            End If
          ' Any unlisted action stops the crane.
          Case Else
            NewCraneState(eCraneState.StopAndFinish)
        End Select
      End If


#Region " Horn handling"
      ' BtnCraneHornRef has to be hooked up before the first update; a Nothing reference throws
      ' here and ends in NotClassified.
      Dim CraneHornState As eDeadmanState = BtnCraneHornRef.DeadmanState()
      ' States other than these three keep the previous dead man horn request.
      If CraneHornState = eDeadmanState.Confirmed OrElse CraneHornState = eDeadmanState.DoOnceAction Then
        ActivateHornFromDeadmanBtn = True
      ElseIf CraneHornState = eDeadmanState.NotConfirmed Then
        ActivateHornFromDeadmanBtn = False
        BtnCraneHornRef.Reset()
      End If

      'Combination of bits (App and .SubWaySequence and Deadman button)
      If mActivateHornFromApp OrElse ActivateHornFromPositioningSequencer OrElse ActivateHornFromDeadmanBtn Then
        mDeviceOutputBits = mDeviceOutputBits Or OutBitsHupe
      ElseIf Not (mActivateHornFromApp) AndAlso Not (ActivateHornFromPositioningSequencer) AndAlso Not (ActivateHornFromDeadmanBtn) Then
        mDeviceOutputBits = mDeviceOutputBits And Not OutBitsHupe
      End If
#End Region


    Catch ex As Exception
      Log(eLogLevel.ErrorMessage, "Exception from " & ex.Source & ", " & ex.Message)
      SetDeviceError(eErrorBits.NotClassified)
    End Try

    'Tick for additional code to be executed after the busy-loop-update
    UpdateWebIO()
    HandleRemoteControlRequest()

    'Supervisor für diesen Tick deaktivieren.
    SupervisorTimer.Stop()

    stpw.Stop()
    mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)
    RaiseEventDriveStatusUpdated(Me)
  End Sub

  ''' <summary>
  ''' Slot 0 queries the bodies of all axes, each following slot queries only its own axis, and slot
  ''' 6 queries all bodies again at fast-speed elongation.
  ''' </summary>
  Private Sub PrepareCollisionQuery()
    Dim Elongation As Integer
    Dim QPairs As List(Of IxrarixNamedVolume) = New List(Of IxrarixNamedVolume)

    'Collect all devices and respect their moving directions (positive or negative direction of the cylinder)
    '********************* Single speed (always) *********************
    QPairs.Clear()
    For iAxis As Integer = 0 To mDriveAxis.Count - 1
      ' The list is passed in and returned, so bodies accumulate across all axes.
      QPairs = mDriveAxis(iAxis).CollectCollisionBodies(QPairs)
    Next
    ' With no bodies, Count - 1 is -1, which gives an empty array.
    ReDim CollisionQuery(0).QuestionedVolumes(QPairs.Count - 1)
    'Est the distance travelled during the next controller tick
    Elongation = mDriveAxis(0).EstimateDeltaTravel(eCraneSpeed.Slow)
    For QueryIndex As Integer = 0 To QPairs.Count - 1
      'Body, translation
      CollisionQuery(0).QuestionedVolumes(QueryIndex) = New IxrarixNamedVolume(QPairs(QueryIndex))
      'Body, elongation
      CollisionQuery(0).QuestionedVolumes(QueryIndex).Elongate(Elongation * mDriveAxis(0).GlobalDirection)
    Next
    For Axis As Integer = 1 To mDriveAxis.Count - 1
      '********************* Single speed (only for X axes behind the first one through which the standard query process runs) *********************
      '*** Pass all "Questioned Bodies" (= all bodies of all axes except the others in a LAYER-collision-zone. All bodies in a LAYER-zone)
      '    of the other axes here into the collision-query struct array (here at Axis 1)
      'Collect all devices and respect their moving directions (positive or negative direction of the cylinder)
      QPairs.Clear()
      QPairs = mDriveAxis(Axis).CollectCollisionBodies(QPairs)
      ReDim CollisionQuery(Axis).QuestionedVolumes(QPairs.Count - 1)
      'Est the distance travelled during the next controller tick
      Elongation = mDriveAxis(Axis).EstimateDeltaTravel(eCraneSpeed.Slow)
      For QueryIndex As Integer = 0 To QPairs.Count - 1
        'Body, translation
        CollisionQuery(Axis).QuestionedVolumes(QueryIndex) = New IxrarixNamedVolume(QPairs(QueryIndex))
        'Body, elongation
        CollisionQuery(Axis).QuestionedVolumes(QueryIndex).Elongate(Elongation * mDriveAxis(Axis).GlobalDirection)
      Next
    Next

    '********************* Double speed (only for crane with one X axis or containing X axes only) *********************
    QPairs.Clear()
    For iAxis As Integer = 0 To mDriveAxis.Count - 1
      QPairs = mDriveAxis(iAxis).CollectCollisionBodies(QPairs)
    Next
    ReDim CollisionQuery(6).QuestionedVolumes(QPairs.Count - 1)
    'Assumption: All axes are X axes
    'Est the distance travelled during the next controller tick
    Elongation = mDriveAxis(0).EstimateDeltaTravel(eCraneSpeed.Fast)
    For QueryIndex As Integer = 0 To QPairs.Count - 1
      'Fast body, translation
      CollisionQuery(6).QuestionedVolumes(QueryIndex) = New IxrarixNamedVolume(QPairs(QueryIndex))
      'Fast body, elongation
      CollisionQuery(6).QuestionedVolumes(QueryIndex).Elongate(Elongation * mDriveAxis(0).GlobalDirection)
    Next
  End Sub
#End Region

#Region " Live data updates"
  ''' <summary>
  ''' Axis 0 must be computed first, because axes 1 to 5 add its X. mDriveAxis needs at least six
  ''' entries here.
  ''' </summary>
  Protected Overrides Sub UpdateAxisBasePoints(Mode As ePosMode)
#Region " Crane axes base positions"
    '***** Base of ALL axes *****
    '         *** SECOND: Middle, horizontal axis
    With mDriveAxis(0)
      If Mode = ePosMode.Current Then
        ' Example: device base X 1000, offset 200, position 300 and direction +1 in X give a base
        ' point X of 1500.
        .AxisBasePoint = DeviceBasePoint + .AxisOffset + (.mCurrentPosition * .GlobalDirection)
      ElseIf Mode = ePosMode.Target Then
        ' Target mode uses the set point accepted by the device, not the one just requested.
        .AxisBasePoint = DeviceBasePoint + .AxisOffset + (.mSetPositionFromDevice * .GlobalDirection)
      End If
    End With

    '         *** THIRD: X-Axis, basis for gantry with Y- and Z-Axis if they follow
    For Axis As Integer = 1 To 5
      With mDriveAxis(Axis) 'X-GRUPPE
        If Mode = ePosMode.Current Then
          .AxisBasePoint = DeviceBasePoint + .AxisOffset + (.mCurrentPosition * .GlobalDirection)
        ElseIf Mode = ePosMode.Target Then
          .AxisBasePoint = DeviceBasePoint + .AxisOffset + (.mSetPositionFromDevice * .GlobalDirection)
        End If
        'The header axis only translates itself vertically and then 
        'distributes this offset to all follower axes (Y+Z) installed after the header
        .AxisBasePoint.X += mDriveAxis(0).AxisBasePoint.X
      End With
    Next
#End Region
  End Sub

  ''' <summary>
  ''' Each body is its configured size moved to the axis base point, then stretched by the travel
  ''' expected in the next tick.
  ''' </summary>
  Protected Overrides Sub UpdateCollisionBodies()
    Dim CollisionBodyCount As Integer
    Dim DeltaTravel As Integer
    Dim Elongation As IxrarixPoint

    For iAxis As Integer = 0 To mDriveAxis.Count - 1
      With mDriveAxis(iAxis)
        'Update all existing collision bodies on the selected AXIS
        If Not IsNothing(.CollisionBodies) Then
          CollisionBodyCount = .CollisionBodies.Length
          For Body As Integer = 0 To CollisionBodyCount - 1
            .CollisionBodies(Body).Min = .CollisionSize(Body).Min + .AxisBasePoint
            .CollisionBodies(Body).Max = .CollisionSize(Body).Max + .AxisBasePoint
            'Is grandparent device static?
            .CollisionBodies(Body).IsStatic = ParentIsStatic And mDriveAxis(iAxis).DestinationReached
            If .IsMoving Then
              If .mIsRunningFastSpeed Then
                DeltaTravel = .EstimateDeltaTravel(eCraneSpeed.Fast)
              Else
                DeltaTravel = .EstimateDeltaTravel(eCraneSpeed.Slow)
              End If
              Elongation = ParentElongation + (DeltaTravel * .GlobalDirection)

              .CollisionBodies(Body).Elongate(Elongation)
            Else
              ' An axis that is not moving still gets stretched by the travel of moving axis 0,
              ' which carries it.
              If mDriveAxis(0).IsMoving Then
                If mDriveAxis(0).mIsRunningFastSpeed Then
                  DeltaTravel = mDriveAxis(0).EstimateDeltaTravel(eCraneSpeed.Fast)
                Else
                  DeltaTravel = mDriveAxis(0).EstimateDeltaTravel(eCraneSpeed.Slow)
                End If
                Elongation = ParentElongation + (DeltaTravel * mDriveAxis(0).GlobalDirection)

                .CollisionBodies(Body).Elongate(Elongation)
              Else
                Elongation = ParentElongation

                .CollisionBodies(Body).Elongate(Elongation)
              End If
            End If
          Next
        End If

        'Pass the mDriveAxis(Axis)'s new base point to the device-augmentation parts mounted on the device or sub device
        If Not IsNothing(.MountedDevices) Then
          For MountedDevice As Integer = 0 To mDriveAxis(iAxis).MountedDevices.Length - 1
            ' Mounted devices follow this axis's base point.
            .MountedDevices(MountedDevice).BasePointChanged(.AxisBasePoint, Elongation, ParentIsStatic And .DestinationReached)
          Next
        End If
      End With
    Next
  End Sub

  Protected Sub CraneStateTick()
    Select Case CraneState
      Case eCraneState.IdleFinished
#Region " Ideling..."
        'Nothing todo - wait here for new action
#End Region
      Case eCraneState.BeginAndHorn
#Region " Handling before horn stops"
        'Will be set back to FALSE after the last axis is passed and before (!) the state gets processed 
        'to deliver the finish state in time for the app to deactivate the Continue button
        ActivateHornFromPositioningSequencer = False
        NewCraneState(eCraneState.Selecting)
#End Region
      Case eCraneState.Selecting
#Region " Passing destinations - Search axis"
        'Find the next available axis
        Select Case FindNextAxis()
          Case eAxisSearchResult.NoneRemaining
            Debug.WriteLine("SEL NoneRemaining")
            NewCraneState(eCraneState.StopAndFinish)
          ' Stay in Selecting and search again next update.
          Case eAxisSearchResult.AxisWaiting
            Debug.WriteLine("SEL AxisWaiting")
          Case eAxisSearchResult.AxisFound
            ' All X axes move together whenever the override allows it.
            If Not CanMoveAllX() = eCanMoveAllx.No Then
              Debug.WriteLine("SEL Found AllX")
              SetSelectionBitsAllX()
              NewCraneState(eCraneState.MovingAllX)
            Else
              Debug.WriteLine("SEL Found " & ActiveAxis.ToString)
              SetSelectionBitsAxis(ActiveAxis)
              NewCraneState(eCraneState.Moving)
            End If
        End Select
#End Region
      Case eCraneState.Moving
#Region " Moving in WORK ZONE"
        ' Fast running needs a fast ramp, CanRunFast and AllowFastRunOneTime. Falling back to slow
        ' clears AllowFastRunOneTime, so fast is not resumed until the next entry into Moving. The
        ' countdown is reloaded every tick, so a stop uses the ramp for the current speed.
        If mDriveAxis(ActiveAxis).BrakingRampFast > 0 Then
          If mDriveAxis(ActiveAxis).CanRunFast AndAlso mDriveAxis(ActiveAxis).AllowFastRunOneTime Then
            mDeviceOutputBits = (mDeviceOutputBits Or OutBitsRunFast)
            mDriveAxis(ActiveAxis).mIsRunningFastSpeed = True
            CraneStopCountDown = CByte(mDriveAxis(ActiveAxis).BrakingRampFast)
          Else
            mDeviceOutputBits = mDeviceOutputBits And Not OutBitsRunFast
            mDriveAxis(ActiveAxis).mIsRunningFastSpeed = False
            CraneStopCountDown = CByte(mDriveAxis(ActiveAxis).BrakingRamp)
            'Disable the preset to force a power reduction delay 1 tick after toggling between high speed <-> low speed, only for 1 tick
            '--> will be set to TRUE after each complete loop through the state machine (when a new destination is processed - NewCraneState(Moving)
            mDriveAxis(ActiveAxis).AllowFastRunOneTime = False
          End If
        Else
          'Not Braking Relevant (Fast motor hardware is not implemented)
          CraneStopCountDown = CByte(mDriveAxis(ActiveAxis).BrakingRamp)
        End If

        ' Runs before the stop checks, so a jam found here stops the axis in this same tick.
        CheckJamAxis(ActiveAxis)

        If IsSimulationMode Then
#Region " Jam Detection"
          ' Holding Shift makes the simulated axis advance only 2 per tick; 2 is at most 10, so
          ' CheckJamAxis reports a jam once the inhibit has run out.
          If (Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift Then
            Debug.WriteLine("Shift pressed -> Jam")
            IsSimulatedJam = True
          End If
#End Region
        Else
          IsSimulatedJam = False
        End If

        ' Priority: collision stop, collision wait, jam, then braking distance; each of them stops
        ' this axis and returns to selection.
        If mDriveAxis(ActiveAxis).mCollisionStop Then
          Call NewCraneState(eCraneState.StopAndSelect)
        ElseIf mDriveAxis(ActiveAxis).mCollisionWait Then
          Call NewCraneState(eCraneState.StopAndSelect)
        ElseIf mDriveAxis(ActiveAxis).mStopJam Then
          Call NewCraneState(eCraneState.StopAndSelect)
        ElseIf mDriveAxis(ActiveAxis).mIsInBrakingDistance Then
          ' In simulation, the rest of the way (at most the braking distance) is added at once to
          ' mimic the axis coasting to its target.
          If IsSimulationMode Then
            If mDriveAxis(ActiveAxis).mCurrentPosition < mDriveAxis(ActiveAxis).mSetPositionRequested Then
              ProcessDataSimulated.ActualValue(ActiveAxis) += Math.Min(mDriveAxis(ActiveAxis).BrakingDistance, mDriveAxis(ActiveAxis).mSetPositionRequested - mDriveAxis(ActiveAxis).mCurrentPosition)
              Debug.WriteLine(mName & " Add brake dist FWD")
            Else
              ProcessDataSimulated.ActualValue(ActiveAxis) -= Math.Min(mDriveAxis(ActiveAxis).BrakingDistance, mDriveAxis(ActiveAxis).mCurrentPosition - mDriveAxis(ActiveAxis).mSetPositionRequested)
              Debug.WriteLine(mName & " Add brake dist RVS")
            End If
          End If
          Call NewCraneState(eCraneState.StopAndSelect)
        Else
          'Nothing will happen if nothing wants to interrupt the move --> Select, Stop and Finish --> Both events will go to this loop
          If mDriveAxis(ActiveAxis).mCurrentPosition < mDriveAxis(ActiveAxis).mSetPositionRequested Then
            SetMoveForwardBitsAxis(ActiveAxis)
            mDriveAxis(ActiveAxis).mIsMoving = True
            mDriveAxis(ActiveAxis).OperatingStopwatch.Start()
            If IsSimulationMode Then
#Region " Simulation - Forward, Set Actual Positions "
              If IsSimulatedJam Then
                'Jam in simulation = simulate slow but keep moving
                ProcessDataSimulated.ActualValue(ActiveAxis) += 2
              Else
                'Actual Position
                If (mDeviceOutputBits And OutBitsRunFast) <> 0 Then
                  ProcessDataSimulated.ActualValue(ActiveAxis) += mDriveAxis(ActiveAxis).TravelPerSecondFast
                Else
                  ProcessDataSimulated.ActualValue(ActiveAxis) += mDriveAxis(ActiveAxis).TravelPerSecond
                End If
              End If
#End Region
            End If

          ElseIf mDriveAxis(ActiveAxis).mCurrentPosition > mDriveAxis(ActiveAxis).mSetPositionRequested Then
            SetMoveReverseBitsAxis(ActiveAxis)
            mDriveAxis(ActiveAxis).mIsMoving = True
            mDriveAxis(ActiveAxis).OperatingStopwatch.Start()
            If IsSimulationMode Then
              If IsSimulatedJam Then
                'Jam in simulation = simulate slow but keep moving
                ProcessDataSimulated.ActualValue(ActiveAxis) -= 2
              Else
                'Actual Position
                If (mDeviceOutputBits And OutBitsRunFast) <> 0 Then
                  ProcessDataSimulated.ActualValue(ActiveAxis) -= mDriveAxis(ActiveAxis).TravelPerSecondFast
                Else
                  ProcessDataSimulated.ActualValue(ActiveAxis) -= mDriveAxis(ActiveAxis).TravelPerSecond
                End If
              End If
            End If
          End If
        End If
#End Region
      Case eCraneState.MovingAllX
#Region " Moving with all X axes in WORK ZONE"
        ' CanAllRunFast returns CInt(True), which is -1, so any nonzero value means every axis can
        ' run fast.
        Dim AllCanRunFast As Boolean = GroupX.CanAllRunFast <> 0
        If AllCanRunFast Then
          mDeviceOutputBits = mDeviceOutputBits Or OutBitsRunFast
        Else
          mDeviceOutputBits = mDeviceOutputBits And Not OutBitsRunFast
        End If

        If AllCanRunFast Then
          ' The group uses the ramps of its first axis.
          CraneStopCountDown = CByte(GroupX.BrakingRampFast)
        Else
          CraneStopCountDown = CByte(GroupX.BrakingRamp)
        End If

        If GroupX.CollisionStop Then
          Call NewCraneState(eCraneState.StopAndSelect)
        ElseIf GroupX.StopJam Then 'Jam or collision turns on the jam flags
          'For leading bodies during remaining follower axes approaching their destination
          Call NewCraneState(eCraneState.StopAndSelect)
        ElseIf GroupX.IsInBrakingDistance Then 'In braking distance
          Debug.WriteLine("MoveAllX: InBrakingDistance -> StopAndSelect")
          Call NewCraneState(eCraneState.StopAndSelect)
        Else
          'If no destination is reached (items 1..3 above were false)
          Select Case CanMoveAllX()
            ' The group runs on the direction bits of axis 0.
            Case eCanMoveAllx.Forward
              SetMoveForwardBitsAxis(0)
              GroupX.IsMoving = True
            Case eCanMoveAllx.Backward
              SetMoveReverseBitsAxis(0)
              GroupX.IsMoving = True
            Case Else
              NewCraneState(eCraneState.StopAndSelect)
          End Select
        End If
#End Region
      Case eCraneState.StopAndSelect
#Region " Stop and select another axis"
        ' Example: a ramp of 10 counts down over 9 ticks to 1, the next tick clears selection and
        ' moving flags, and the tick after that selects again, so about 11 updates in all.
        If CraneStopCountDown = 0 Then
          If IsOneAxisSetupMove Then
            NewCraneState(eCraneState.StopAndFinish)
          Else
            NewCraneState(eCraneState.Selecting)
          End If

        ElseIf CraneStopCountDown = 1 Then
          'Set the IsMoving flags (for timer slope allocation) FALSE
          If Not (GroupX Is Nothing) AndAlso GroupX.IsMoving Then
            GroupX.IsMoving = False
          ElseIf ActiveAxis <> -1 Then
            mDriveAxis(ActiveAxis).mIsMoving = False
            mDriveAxis(ActiveAxis).OperatingStopwatch.Stop()
            Debug.WriteLine("S&S IsMoving set FALSE for Axis " & ActiveAxis.ToString)
          Else
            Debug.WriteLine("S&S Exception skip")
          End If
          'GROUP here (after the group test above, as it clears the IsMoving flags)
          ClearCraneSelectionBits()
          CraneStopCountDown = 0

        ElseIf CraneStopCountDown > 0 Then
          CraneStopCountDown -= CByte(1)
          Debug.WriteLine("S&S Brake count down " & CraneStopCountDown.ToString)
        End If
#End Region
      Case eCraneState.StopAndFinish
#Region " Stop and exit and store safe stop last pos INI "
        ' After braking, any axis still flagged for collision reports CollisionCondition before
        ' going idle.
        If CraneStopCountDown = 0 Then
          Dim CraneWaits As Boolean = False

          For Axis As Integer = 0 To mDriveAxis.Count - 1
            With mDriveAxis(Axis)
              If .mCollisionWait OrElse .mCollisionStop Then
                CraneWaits = True
              End If
            End With
          Next
          If CraneWaits Then
            SetDeviceError(eErrorBits.CollisionCondition)
          End If

          ' A stop right after a selection comes here without the count-down, so the selection
          ' is cleared here too.
          ClearCraneSelectionBits()
          NewCraneState(eCraneState.IdleFinished)

        ElseIf CraneStopCountDown = 1 Then
          'GROUP here
          ClearCraneSelectionBits()
          If Not (GroupX Is Nothing) AndAlso GroupX.IsMoving Then
            GroupX.IsMoving = False
          ElseIf ActiveAxis <> -1 Then
            mDriveAxis(ActiveAxis).mIsMoving = False
            mDriveAxis(ActiveAxis).OperatingStopwatch.Stop()
            Debug.WriteLine("S&F IsMoving set FALSE for Axis " & ActiveAxis.ToString)
          Else
            Debug.WriteLine("S&F Exception skip")
          End If
          CraneStopCountDown = 0

        ElseIf CraneStopCountDown > 0 Then
          CraneStopCountDown -= CByte(1)
          Debug.WriteLine("S&F Brake count down " & CraneStopCountDown.ToString)
        End If
#End Region
    End Select
  End Sub

  ''' <summary>
  ''' Entry actions run first; the state is assigned last.
  ''' </summary>
  Protected Sub NewCraneState(ByVal NewState As eCraneState)
    Select Case NewState
      Case eCraneState.IdleFinished
#Region " IdleFinished - Completely Idle"
        IsOneAxisSetupMove = False
        'Drive Ready: Busy Bit löschen
        ClearStatusBit(eStatusBits.Busy)
        ' Every way to idle (finish, emergency stop) ends the operating time of all axes.
        For Axis As Integer = 0 To mDriveAxis.Count - 1
          mDriveAxis(Axis).OperatingStopwatch.Stop()
        Next
#End Region
      Case eCraneState.BeginAndHorn
#Region " Start subway sequence, prepare ActivateHornFromPositioningSequencer flag "
        'Drive Busy Bit setzen
        SetStatusBit(eStatusBits.Busy)

        'Will be set back to FALSE after the last axis is passed and before (!) the state gets processed
        'to deliver the state-busy in time to the app to suppress the Continue button
        ActivateHornFromPositioningSequencer = True

        'Auswahl der Achsen neu durchlaufen
        ActiveAxis = -1
        ' Starting at the last index makes the first GetNextAxisCandidate wrap to element 0.
        PositioningAxesIndex = AxisPositioningOrder.Length - 1
#End Region
      Case eCraneState.Selecting
#Region " Axis is selected ... pass in MOVING state "
        'KEIN Action
#End Region
      Case eCraneState.Moving
#Region " Axis is selected ... pass in MOVING state "
        JamInhibitCounter = 5

        ' Jam checking is held off for 8 updates after a start.
        JamInhibitCounter = 8
        'Um Startverzögerung durch Percent-Verarbeitung auszugleichen
        BrakingRamp = mDriveAxis(ActiveAxis).BrakingRamp
        BrakingRampFast = mDriveAxis(ActiveAxis).BrakingRampFast

        'Will be set to TRUE AT EACH FULL STOP (complete through state machine) AND when a new destination is processed when new NewCraneState(Moving)
        'to prepare the change to fast move
        mDriveAxis(ActiveAxis).AllowFastRunOneTime = True
#End Region
      Case eCraneState.MovingAllX
#Region " Axis is selected ... pass in MOVING state "
        JamInhibitCounter = 8
        BrakingRamp = GroupX.BrakingRamp
        BrakingRampFast = GroupX.BrakingRampFast
        GroupX.AllowFastRunOneTime = True
#End Region
      Case eCraneState.StopAndSelect
#Region " Destination reached, Stop stop and select next axis"
        ClearCraneRunCmdBits()
#End Region
      Case eCraneState.StopAndFinish
#Region " Destination reached, Stop stop and Finish"
        ClearCraneRunCmdBits()
#End Region
    End Select

    CraneState = NewState
  End Sub

  ''' <summary>
  ''' First decides whether any axis can start or waits, then walks AxisPositioningOrder once
  ''' round-robin, from after the last candidate, and returns the first startable axis. A startable
  ''' axis absent from AxisPositioningOrder is never picked.
  ''' An axis inside its braking distance is not startable: Moving would stop it at once, so a
  ''' target that close is left as it is.
  ''' </summary>
  Private Function FindNextAxis() As eAxisSearchResult
    Dim Axis As Integer
    Dim CraneHasWaitingAxis As Boolean = False
    Dim CraneHasAvailableAxis As Boolean = False

    'Check if any collision is detected, return "Waiting" --> LOOP the SELECT STATE <<<
    For Axis = 0 To mDriveAxis.Count - 1
      If mDriveAxis(Axis).mCollisionWait Then
        CraneHasWaitingAxis = True
      End If
    Next

    'Check if any axis is startable -> Run
    For Axis = 0 To mDriveAxis.Count - 1
      With mDriveAxis(Axis)
        If .mDestinationReached = False AndAlso .mIsInBrakingDistance = False _
                AndAlso .mCollisionWait = False AndAlso .mCollisionStop = False _
                AndAlso .mStopJam = False Then
          CraneHasAvailableAxis = True
        End If
      End With
    Next
    If CraneHasAvailableAxis = False AndAlso CraneHasWaitingAxis = False Then
      'Axis = -1 --> Indicator for actual TimeOutBits or DestinationReached-State
      ActiveAxis = -1
      Return eAxisSearchResult.NoneRemaining
    End If

    If CraneHasAvailableAxis Then
      For Index As Integer = 0 To AxisPositioningOrder.Count - 1
        Axis = GetNextAxisCandidate()
        With mDriveAxis(Axis)
          If .mDestinationReached = False AndAlso .mIsInBrakingDistance = False AndAlso .mCollisionWait = False AndAlso .mCollisionStop = False AndAlso .mStopJam = False Then
            ActiveAxis = Axis
            Return eAxisSearchResult.AxisFound
          End If
        End With
      Next
    End If

    If CraneHasWaitingAxis Then
      ActiveAxis = -1
      Return eAxisSearchResult.AxisWaiting
    End If

    ActiveAxis = -1
    Return eAxisSearchResult.NoneRemaining
  End Function

  Private Function GetNextAxisCandidate() As Integer
    PositioningAxesIndex += 1
    ' Wraps to 0 after the last entry.
    If PositioningAxesIndex > AxisPositioningOrder.Length - 1 Then PositioningAxesIndex = 0
    Return AxisPositioningOrder(PositioningAxesIndex)
  End Function

  ''' <summary>
  ''' Example: LastPosition 1200 and current 1208 give a travel of 8, and 8 is at most 10, so the
  ''' axis is flagged as jammed. The flag stays set until ClearErrors.
  ''' </summary>
  Private Sub CheckJamAxis(ByVal Axis As Integer)
    If JamInhibitCounter = 0 Then
      'If there is no movement inhibition due to new destination search or starting
      Dim Travel As Integer = Math.Abs((CraneAxis(Axis).LastPosition - mDriveAxis(Axis).mCurrentPosition))
      If Travel <= 10 Then
        'No movement = JAM
        mDriveAxis(Axis).mStopJam = True
        Debug.WriteLine(mName & " StopJam-Flag set, travel " & Travel.ToString)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Clearing the jam and collision flags makes every axis selectable again.
  ''' </summary>
  Public Overrides Sub ClearErrors()
    mErrorBits = eErrorBits.None
#Region " Reset Error Bit"
    'Reset jam error bit
    IsSimulatedJam = False
    For Axis As Integer = 0 To mDriveAxis.Count - 1
      'Reset Jam handler to enable to move again (in case that it was stopped due to jam or collision)
      mDriveAxis(Axis).mStopJam = False
      mDriveAxis(Axis).mCollisionWait = False
      mDriveAxis(Axis).mCollisionStop = False
    Next
    mHasCommunicationError = False
#End Region
  End Sub

#End Region

#Region " Shared Access to this object from my sub class only "

  Private Sub IxrarixCraneController_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
    TickTimer.Stop()
    ' Control was disposed ... 
    UpdateAsyncWorker.Dispose()
    DeadmanTimer.Dispose()
    SupervisorTimer.Dispose()
  End Sub

  ''' <summary>
  ''' Runs the update on the caller's thread, not through the background worker. DoOnceAction starts
  ''' a one-axis setup move, Confirmed keeps it going, and NotConfirmed stops it and re-arms the
  ''' button.
  ''' </summary>
  Protected Sub DoDeadmanBtnAction(ByVal AxisIndex As Integer, ByVal DeadmanBtn As IxrarixDeadmanButton)
    Dim DmBtnState As eDeadmanState = DeadmanBtn.DeadmanState
    If DmBtnState = eDeadmanState.DoOnceAction Then
      ActiveAxis = AxisIndex
      IsOneAxisSetupMove = True
      'Drive Busy Bit setzen
      SetStatusBit(eStatusBits.Busy)
      UpdateDriveBusAsync(eDriveAction.StartMove)
      IsGetStatusDone = True

    ElseIf DmBtnState = eDeadmanState.Confirmed Then
      UpdateDriveBusAsync(eDriveAction.ContinueMove)
      IsGetStatusDone = True
    ElseIf DmBtnState = eDeadmanState.NotConfirmed Then
      UpdateDriveBusAsync(eDriveAction.StopMoving)
      DeadmanBtn.Reset()
      IsGetStatusDone = True
    End If
  End Sub

#Region " Combined crane groups "
  ''' <summary>
  ''' A container class to temporarily collect axes for calculations (without individual assignment to real crane axes)
  ''' </summary>
  ''' <remarks>Internal use only</remarks>
  Protected Friend Class IxrarixCraneGroupX
#Region " Properties "
    Friend Axes() As IxrarixDriveAxis = {}
#End Region
    Public Sub New()
    End Sub
    Friend Sub Clear()
      Axes = {}
    End Sub
    Friend Sub Add(ByVal NewAxis As IxrarixDriveAxis)
      ' Grows the array by one per added axis.
      ReDim Preserve Axes(Axes.Length)
      Axes(Axes.Length - 1) = NewAxis
    End Sub

#Region " Status Read-Only Items "
    ''' <summary>
    ''' ORed over all axes; an empty group gives False.
    ''' </summary>
    Friend ReadOnly Property CollisionStop As Boolean
      Get
        CollisionStop = False
        For CraneAxis As Integer = 0 To Axes.Length - 1
          CollisionStop = CollisionStop Or Axes(CraneAxis).mCollisionStop
        Next
      End Get
    End Property

    Friend ReadOnly Property CollisionWait As Boolean
      Get
        CollisionWait = False
        For CraneAxis As Integer = 0 To Axes.Length - 1
          CollisionWait = CollisionWait Or Axes(CraneAxis).mCollisionWait
        Next
      End Get
    End Property

    Friend ReadOnly Property StopJam As Boolean
      Get
        StopJam = False
        For CraneAxis As Integer = 0 To Axes.Length - 1
          StopJam = StopJam Or Axes(CraneAxis).mStopJam
        Next
      End Get
    End Property

    Friend ReadOnly Property IsInBrakingDistance As Boolean
      Get
        IsInBrakingDistance = False
        For CraneAxis As Integer = 0 To Axes.Length - 1
          IsInBrakingDistance = IsInBrakingDistance Or Axes(CraneAxis).mIsInBrakingDistance
        Next
      End Get
    End Property

    Friend ReadOnly Property BrakingRamp As Integer
      Get
        ' The group must hold at least one axis.
        BrakingRamp = Axes(0).BrakingRamp
      End Get
    End Property

    Friend ReadOnly Property BrakingRampFast As Integer
      Get
        BrakingRampFast = Axes(0).BrakingRampFast
      End Get
    End Property

    ''' <summary>
    ''' Example: a remaining distance of 250 against a fast braking distance of 300 makes the whole
    ''' group slow. Returns -1 when all axes may run fast, otherwise 0.
    ''' </summary>
    Friend ReadOnly Property CanAllRunFast As Integer
      Get
        Dim Result As Boolean = True
        For CraneAxis As Integer = 0 To Axes.Length - 1
          If Math.Abs(Axes(CraneAxis).mSetPositionRequested - Axes(CraneAxis).mCurrentPosition) < Axes(CraneAxis).BrakingDistanceFast Then Result = False
        Next
        Return CInt(Result)
      End Get
    End Property
#End Region

#Region " IsMoving Read-Write Item "
    Friend Property IsMoving As Boolean
      Get
        IsMoving = False
        For CraneAxis As Integer = 0 To Axes.Length - 1
          IsMoving = IsMoving Or Axes(CraneAxis).mIsMoving
        Next
      End Get
      Set(value As Boolean)
        ' Moving time is tracked per axis with each axis's own stopwatch.
        For Axis As Integer = 0 To Axes.Length - 1
          Axes(Axis).mIsMoving = value
          'Start/stop stopwatches
          If value Then
            Axes(Axis).OperatingStopwatch.Start()
          Else
            Axes(Axis).OperatingStopwatch.Stop()
          End If
        Next
      End Set
    End Property
#End Region

#Region " AllowFastRunOneTime Write-Only Item "
    ''' <summary>
    ''' Any value that CBool accepts is converted and copied to every axis.
    ''' </summary>
    Friend WriteOnly Property AllowFastRunOneTime As Object
      Set(value As Object)
        For CraneAxis As Integer = 0 To Axes.Length - 1
          Axes(CraneAxis).AllowFastRunOneTime = CBool(value)
        Next
      End Set
    End Property
#End Region
  End Class

#End Region

#End Region


End Class
