' Builds and runs the drive control layer of a test facility. Initialize reads the facility file
' and creates one controller per declared device, sharing TCP command or Modbus connections per
' endpoint. It then waits for the devices to report, keeps those that came up, links axis mounts
' and loads per-axis operating-time counters, which a one-minute timer writes back. Controllers
' call back in through delegates for logging, collision checks, the OEM distance check and crane
' position data. Their DriveStatusUpdated events fill the shared crane process data and turn
' remote control inputs into drive requests. Initialize must run before any of this, and Dispose
' ends the timer.
Imports System.IO

Public Class RenmeRix

    Public Const DllRevision As String = "1AC30"
    ''' <summary>
    ''' Shared by every instance of this class. Initialize replaces it with the facility read from
    ''' file, and both the device loop and FindDriveSetupByName read its DriveControllerDeclaration
    ''' array afterwards.
    ''' </summary>
    Public Shared TestFacility As New IxrarixTestFacility

    Public SafetyStatus As New IxrarixSafetyStatus
    ''' <summary>
    ''' Holds only the controllers that passed the start-up check at the end of Initialize. Name
    ''' lookups, collision environments, mounts and operating-time counters all work on this list,
    ''' not on the preliminary one.
    ''' </summary>
    Public DriveControllers As New List(Of RenmeRixler)
    ''' <summary>
    ''' Holds every controller that was created and initialized without an exception, including
    ''' those that later fail the start-up check. The wait loop in Initialize polls this list.
    ''' </summary>
    Public DriveControllersPreliminary As New List(Of RenmeRixler)
    ''' <summary>
    ''' Each interface is stored with its "ip:port" string. Several declared controllers at the same
    ''' endpoint therefore share one opened connection, found again by FindOrCreateCmdInterface or
    ''' FindOrCreateModbusInterface.
    ''' </summary>
    Public CmdInterfaces As New List(Of IxrarixCmdInterface)
    Friend ModbusInterfaces As New List(Of IxrarixModbus)
    ''' <summary>
    ''' Has one entry per crane controller of model 6221, 6222 or non-simulated 6223, named as
    ''' declared. It starts empty in Initialize and grows by one element with ReDim Preserve per
    ''' crane.
    ''' </summary>
    Public ControlDevices() As IxrarixControlDevice
    ''' <summary>
    ''' Boxes declared as static bodies in the facility file. They are owned by "FACILITY", appended
    ''' to every collision environment, and a hit on one always yields CollisionStop.
    ''' </summary>
    Public FixedCollisionBodies() As IxrarixNamedVolume

    ''' <summary>
    ''' The feeders are optional sinks. LogFeedForward, TraceFeedForward and CollisionLog check them
    ''' for Nothing first, so leaving one unset drops those records without an error.
    ''' </summary>
    Public LogFeeder As mLogWithSource = Nothing

    Public TraceFeeder As mTraceFeeder = Nothing
    Public CollisionLogFeeder As mCollisionLogFeeder = Nothing
    ''' <summary>
    ''' HandleRemoteControlRequest queues RemoteControlExecuterFaw on this control with BeginInvoke,
    ''' so it has to be set, with its handle created, before the remote control sends a button
    ''' press.
    ''' </summary>
    Public MainFormReference As Control

    Public RemoteControlExecuterFaw As mDoRemoteCtlActionFaw
    Public RemoteControlExecuter As mDoRemoteCtlAction


    Private DebugDlg As DebugDialog

    Private OperatingDurationTimer As Threading.Timer
    ''' <summary>
    ''' Maps keys of the form "Model:Serial.axisIndex" to a counter. It is loaded from
    ''' OperatingDuration.dat in Initialize, copied into each axis, and refreshed from the axes and
    ''' rewritten by OperatingDurationCallback.
    ''' </summary>
    Private OperatingDurations As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' These hold the latest positions of the three crane position units, written by
    ''' DeviceStatusUpdated and handed out by the Share* providers. Each exists only when a 6113
    ''' with the matching CRANEnPOS name is declared. ProcessData6222 combines all three into nine
    ''' values.
    ''' </summary>
    Friend ProcessDataCrane1 As IxrarixProcessData
    Friend ProcessDataCrane2 As IxrarixProcessData
    Friend ProcessDataCrane3 As IxrarixProcessData
    Friend ProcessData6222 As IxrarixProcessData

    Public GlobalTraceStopWatch As New Stopwatch

    ''' <summary>
    ''' Initialize returns at once and calls Application.Exit unless the host has set this to 3 or
    ''' more before calling it.
    ''' </summary>
    Public MinimumVersion As Integer = 0
    ''' <summary>
    ''' Becomes True once a 6105 device is reached on the fallback port 8008. AddModbusDevice copies
    ''' the current value into each Modbus device it creates.
    ''' </summary>
    Public ApplyUserSettings As Boolean = False

    Friend DriveControlSetup As RenmeRixSetup

    Private AllEnvironmentVolumes As New List(Of IxrarixNamedVolume)
    Private ReducedEnvironment As New List(Of IxrarixNamedVolume)
    ''' <summary>
    ''' Each Initialize-created crane may call CollisionChecker. The mutex lets only one check
    ''' rebuild the shared environment lists at a time, and a caller waits at most 100 ms for it.
    ''' </summary>
    Private CollisionCheckerMutex As New Threading.Mutex
    Private OemLimitCheckerMutex As New Threading.Mutex
    ''' <summary>
    ''' A single record is reused for every collision hit and is passed by value to CollisionLog
    ''' each time.
    ''' </summary>
    Private LogData As New tCollisionLogData


    Private dc1, dc2, dc3 As RenmeRixler
    Public CraneSelector As eCraneSelector = eCraneSelector.None

    Private MoveDirectionFromRcBtn As eRemoteDirection
    ''' <summary>
    ''' This remote control state is kept between status updates. The previous button index decides
    ''' between start, continue and stop, and KeyMistypeFlag blocks movement after two buttons were
    ''' pressed together until all are released.
    ''' </summary>
    Private DeviceIndexFromRcBtn As Integer = -1
    Private DeviceIndexFromRcBtnLast As Integer = -1
    Private DriveActionFromRc As eRemoteAction
    Private ActualDeviceName As String = ""
    Private KeyMistypeFlag As Boolean = False
    ''' <summary>
    ''' Indices 0 to 3 answer the WINCH1, WINCH2, TURN1 and Y1 buttons of the left set. Indices 4 to
    ''' 7 answer the same buttons with SelectRightSet held. CraneSelector picks which of the three
    ''' arrays is used.
    ''' </summary>
    Private CB1DeviceNames() As String = {"WINCH1-0", "WINCH1-1", "TURN1", "Y1", _
                                          "WINCH2-0", "WINCH2-1", "TURN2", "Y2"}

    Private CB2DeviceNames() As String = {"WINCH3-0", "WINCH3-1", "TURN3", "Y3", _
                                          "WINCH4-0", "WINCH4-1", "TURN4", "Y4"}

    Private CB3DeviceNames() As String = {"WINCH5-0", "WINCH5-1", "TURN5", "Y5", _
                                          "WINCH6-0", "WINCH6-1", "TURN6", "Y6"}

    Public RemoteControlRequest As New clRemoteControlRequest

    Public Delegate Sub mCollisionRuleChecker(ByRef Result As Boolean, ByRef Reason As String)
    ''' <summary>
    ''' RemoteControlExecuter is stored in each non-simulated 6223 at Initialize.
    ''' RemoteControlExecuterFaw is what HandleRemoteControlRequest queues, and it takes no
    ''' arguments. The request belonging to it is left in RemoteControlRequest just before it is
    ''' queued.
    ''' </summary>
    Public Delegate Sub mDoRemoteCtlAction(ByVal ActualDeviceName As String, ByVal MoveDirectionFromRcBtn As eRemoteDirection, ByVal DriveActionFromRc As eRemoteAction)
    Public Delegate Sub mDoRemoteCtlActionFaw()
    Public Delegate Sub mLogWithSource(ByVal Level As Integer, ByVal Source As String, ByVal Message As String)
    Public Delegate Sub mTraceFeeder(ByVal Milliseconds As UInteger, ByVal Source As String, ByVal Message As String)

    ''' <summary>
    ''' Each ToggleDevice input moves this along None, CB1, CB2, CB3 and back to None. Any other
    ''' value goes back to None.
    ''' </summary>
    Public Enum eCraneSelector As Integer
        None = 0
        CB1 = 1
        CB2 = 2
        CB3 = 3
    End Enum

    ''' <summary>
    ''' DriveStart is sent when a new button index appears, DriveContinue while the same one is
    ''' held, DriveStop when all are released, and NoAction while idle.
    ''' </summary>
    Public Enum eRemoteAction As Integer
        NoAction = 0
        DriveStop = 1
        DriveStart = 2
        DriveContinue = 3
    End Enum

    Public Enum eRemoteDirection As Integer
        MINPOS = 0
        MAXPOS = 1
    End Enum


    ''' <summary>
    ''' Initialize joins these paths directly with file names such as "OperatingDuration.dat", with
    ''' no separator added. MonitoringPath must therefore end with a directory separator and must
    ''' exist.
    ''' </summary>
    Public Structure RenmeRixSetup
        Dim FacilityPathName As String
        Dim ConfigPath As String
        Dim LogPath As String
        Dim TedsPath As String
        Dim MonitoringPath As String
        Dim PositionsPath As String
    End Structure


    ''' <summary>
    ''' Shows the diagnostic dialog centred over its owner.
    ''' </summary>
    Public Sub ShowDiagDialog(ByVal DiagController As RenmeRixler)
        ShowDiagDialog(DiagController, FormStartPosition.CenterParent)
    End Sub

    ''' <summary>
    ''' Moves the controller into a new modal, topmost dialog whose client area is sized to the
    ''' controller. It shows the setup panel appearance. When the dialog is closed the controller
    ''' goes back to its previous parent, location and appearance, so the host can poll it again.
    ''' </summary>
    Public Sub ShowDiagDialog(ByVal DiagController As RenmeRixler, ByVal StartPosition As FormStartPosition)

        ' A fresh dialog is created on every call. The old controller state is captured first so
        ' it can be restored after the modal dialog returns.
        DebugDlg = New DebugDialog
        Dim PreviousAppearance As eAppearance = DiagController.Appearance
        Dim PreviousParent As Control = CType(DiagController, Control).Parent
        Dim PreviousLocation As Point = CType(DiagController, Control).Location

        DiagController.Appearance = eAppearance.SetupPanel
        ' In Windows Forms a control has one parent, so adding it to the dialog takes it out of
        ' its previous parent's Controls collection.
        DebugDlg.Controls.Add(DiagController)
        DebugDlg.Text = "DiagDialog - " & DiagController.Model & " " & DiagController.BusAddress & " FW:" & DiagController.Firmware & " " & DiagController.LongName
        ' The controller is placed at the top-left corner and the client area is set to its size,
        ' which already reflects the SetupPanel appearance set above.
        CType(DiagController, Control).Location = New Point(0)
        DebugDlg.ClientSize = CType(DiagController, Control).Size

        DebugDlg.StartPosition = StartPosition
        DebugDlg.TopMost = True
        ' ShowDialog blocks until the dialog closes, so the restore lines below run only after the
        ' user is done.
        DebugDlg.ShowDialog()

        ' A controller that had no parent stays in the closed dialog's collection. Location and
        ' appearance are restored either way.
        If PreviousParent IsNot Nothing Then PreviousParent.Controls.Add(CType(DiagController, Control))
        CType(DiagController, Control).Location = PreviousLocation
        DiagController.Appearance = PreviousAppearance

    End Sub


    ''' <summary>
    ''' Forwards to the host's log delegate, or does nothing when none is set. The levels this class
    ''' passes are 1, 2 and 3.
    ''' </summary>
    Private Sub LogFeedForward(ByVal Level As Integer, ByVal Source As String, ByVal Message As String)
        If LogFeeder Is Nothing Then Exit Sub
        LogFeeder(Level, Source, Message)
    End Sub

    ''' <summary>
    ''' Stamps each trace message with the milliseconds since Initialize restarted
    ''' GlobalTraceStopWatch.
    ''' </summary>
    Private Sub TraceFeedForward(ByVal Source As String, ByVal Message As String)
        If TraceFeeder Is Nothing Then Exit Sub
        TraceFeeder(CUInt(Me.GlobalTraceStopWatch.ElapsedMilliseconds), Source, Message)
    End Sub


    ''' <summary>
    ''' Initialize runs in a fixed order: check the version, read the facility, build the static
    ''' bodies, and create controllers per declaration. It then waits up to about 20 s for devices
    ''' to report, logs the inverter verification, keeps the working controllers and resolves
    ''' dc1..dc3. Finally it wires mounts and origins, loads the operating-time counters and starts
    ''' the save timer. An unknown model or a failed connection is logged and skipped. A missing
    ''' monitoring directory or an unreadable counter file throws.
    ''' </summary>
    Public Sub Initialize(ByVal InitialSetup As RenmeRixSetup)
        Dim ErrStr As String = ""  'If the command interface cannot open, the DriveController for that unit is not created.
        Dim ModbusInterface As IxrarixModbus
        Dim CmdInterface As IxrarixCmdInterface
        Dim InitFailCounter As Integer = 0

        Me.DriveControlSetup = InitialSetup

        ' Application.Exit asks the message loops to close and does not stop this method, so the
        ' Exit Sub is what ends initialization here.
        If Me.MinimumVersion < 3 Then
            Me.LogFeedForward(3, "6200", "DLL mismatch. Program will end.")
            Application.Exit()
            Exit Sub
        End If

        Me.ApplyUserSettings = False

        ' A thread's Name can be assigned only once in .NET, so it is set only when still empty.
        If Threading.Thread.CurrentThread.Name Is Nothing Then Threading.Thread.CurrentThread.Name = "UI-Thread"
        ' These shared paths are assigned from the setup before any controller is created or
        ' initialized in the loop below.
        IxrarixDriveServices.TedsBackupPath = Me.DriveControlSetup.TedsPath
        IxrarixDriveServices.ConfigPath = Me.DriveControlSetup.ConfigPath
        IxrarixDriveServices.LogPath = Me.DriveControlSetup.LogPath

        ' Clearing allows Initialize to build the list again from an empty state. The interface
        ' lists are not cleared, so endpoints opened earlier are reused.
        Me.DriveControllersPreliminary.Clear()
        ' ReadFromFile returns Nothing on failure and puts the reason into ErrStr. That message is
        ' logged, and nothing further is set up.
        TestFacility = IxrarixTestFacility.ReadFromFile(Me.DriveControlSetup.FacilityPathName, ErrStr) 'Reading facility file also declares all devices
        If TestFacility Is Nothing Then
            Me.LogFeedForward(3, "6200", ErrStr)
            Exit Sub
        End If
        ' ReDim to -1 gives an empty array of length 0, so each crane below can append with ReDim
        ' Preserve to its Length.
        ReDim Me.ControlDevices(-1)

        Me.GlobalTraceStopWatch.Reset()
        Me.GlobalTraceStopWatch.Start()

        ' Static bodies do not move, so their target and elongated boxes are set equal to the
        ' parsed Min and Max. The ElongatedBodies intersection in CollisionChecker then uses
        ' exactly the parsed box.
        If Not TestFacility.StaticCollisionBodies Is Nothing Then
            ReDim Me.FixedCollisionBodies(TestFacility.StaticCollisionBodies.Length - 1)
            For i = 0 To TestFacility.StaticCollisionBodies.Length - 1
                Me.FixedCollisionBodies(i) = New IxrarixNamedVolume
                Me.FixedCollisionBodies(i).Owner = "FACILITY"
                Me.FixedCollisionBodies(i).IsStatic = True
                Me.FixedCollisionBodies(i).Parse(TestFacility.StaticCollisionBodies(i))
                Me.FixedCollisionBodies(i).TargetMin = Me.FixedCollisionBodies(i).Min
                Me.FixedCollisionBodies(i).TargetMax = Me.FixedCollisionBodies(i).Max
                Me.FixedCollisionBodies(i).ElongatedMin = Me.FixedCollisionBodies(i).Min
                Me.FixedCollisionBodies(i).ElongatedMax = Me.FixedCollisionBodies(i).Max
            Next
        End If

        ' ErrStr is reset for each declaration, because the helpers only add to it or overwrite
        ' it. Any non-empty value after the Select is logged and counted as a failure.
        For i = 0 To TestFacility.DriveControllerDeclaration.Length - 1
            ErrStr = ""
            Me.LogFeedForward(1, "6200", "Connecting to " & TestFacility.DriveControllerDeclaration(i).Model & " " & TestFacility.DriveControllerDeclaration(i).BusAddress & "...")
            Select Case TestFacility.DriveControllerDeclaration(i).Model
                Case "IXRARIX6103"
                    ' Command-interface models all connect to port 8000 of the declared IP.
                    ' FindOrCreateCmdInterface returns a cached connection, or opens a new one and
                    ' reports failure through ErrStr, and the controller is created only when
                    ' ErrStr is empty.
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6103, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6103D"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6103D, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6105S"
                    ' A 6105 first tries port 8000. If that fails, its error is cleared and port
                    ' 8008 is tried. When both fail, the 8008 error stays in ErrStr and is logged
                    ' after the Select.
                    ModbusInterface = FindOrCreateModbusInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ModbusInterface Is Nothing Then
                        ErrStr = ""
                        ModbusInterface = FindOrCreateModbusInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8008", ErrStr)
                        If ModbusInterface Is Nothing Then
                        Else
                            ' Once a device answers on 8008, ApplyUserSettings stays True for the
                            ' rest of the loop. Every Modbus device created later is therefore
                            ' given True, even one reached on port 8000.
                            Me.ApplyUserSettings = True
                            If ErrStr = "" Then Me.AddModbusDevice(New Ixrarix6105S, ModbusInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)
                        End If
                    Else
                        If ErrStr = "" Then Me.AddModbusDevice(New Ixrarix6105S, ModbusInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)
                    End If

                Case "IXRARIX6105D"
                    ModbusInterface = FindOrCreateModbusInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ModbusInterface Is Nothing Then
                        ErrStr = ""
                        ModbusInterface = FindOrCreateModbusInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8008", ErrStr)
                        If ModbusInterface Is Nothing Then
                        Else
                            Me.ApplyUserSettings = True
                            If ErrStr = "" Then Me.AddModbusDevice(New Ixrarix6105D, ModbusInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)
                        End If
                    Else
                        If ErrStr = "" Then Me.AddModbusDevice(New Ixrarix6105D, ModbusInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)
                    End If

                Case "IXRARIX6106"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6106, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6107"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6107, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6108"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6108, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6109"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6109, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6112"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6112, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6113"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    ' The 6113 object is created before the ErrStr check, so its Name is tested
                    ' even when no connection was made. Only the names CRANE1POS, CRANE2POS and
                    ' CRANE3POS get a process data record.
                    Dim ProcessDataProviderCrane1 As New Ixrarix6113
                    If ErrStr = "" Then Me.AddDriveController(ProcessDataProviderCrane1, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)
                    If ProcessDataProviderCrane1.Name = "CRANE1POS" Then
                        ProcessDataCrane1 = New IxrarixProcessData
                        ' ActualValue gets one slot per axis of the unit, matching the loop in
                        ' DeviceStatusUpdated that copies positions by axis index.
                        ReDim ProcessDataCrane1.ActualValue(ProcessDataProviderCrane1.DriveAxis.Count - 1)
                    ElseIf ProcessDataProviderCrane1.Name = "CRANE2POS" Then
                        ProcessDataCrane2 = New IxrarixProcessData
                        ReDim ProcessDataCrane2.ActualValue(ProcessDataProviderCrane1.DriveAxis.Count - 1)
                    ElseIf ProcessDataProviderCrane1.Name = "CRANE3POS" Then
                        ProcessDataCrane3 = New IxrarixProcessData
                        ReDim ProcessDataCrane3.ActualValue(ProcessDataProviderCrane1.DriveAxis.Count - 1)
                    End If

                Case "IXRARIX6114"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6114, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6117"
                    CmdInterface = FindOrCreateCmdInterface(TestFacility.DriveControllerDeclaration(i).IpAddress & ":8000", ErrStr)
                    If ErrStr = "" Then Me.AddDriveController(New Ixrarix6117, CmdInterface, TestFacility.DriveControllerDeclaration(i), ErrStr)

                Case "IXRARIX6221"
                    Dim DriveController As New Ixrarix6221

                    ' A 6221 has no interface of its own. It receives crane 1 positions through
                    ' ShareProcessData6221 and asks CollisionChecker about moves.
                    DriveController.LogFeeder = AddressOf LogFeedForward

                    DriveController.CollisionRuleChecker = AddressOf CollisionChecker
                    DriveController.ProcessDataProvider = AddressOf ShareProcessData6221
                    DriveController.ComInterface = Nothing

                    ' On failure InitializeCrane has put the reason in ErrStr. Exit Select then
                    ' skips adding the controller and its ControlDevices entry, and the check
                    ' after the Select logs it.
                    If Not Me.InitializeCrane(DriveController, TestFacility.DriveControllerDeclaration(i), ErrStr) Then Exit Select
                    Me.DriveControllersPreliminary.Add(DriveController)
                    ReDim Preserve Me.ControlDevices(Me.ControlDevices.Length)
                    Me.ControlDevices(Me.ControlDevices.Length - 1) = New IxrarixControlDevice
                    Me.ControlDevices(Me.ControlDevices.Length - 1).Name = TestFacility.DriveControllerDeclaration(i).Name

                Case "IXRARIX6222"
                    Dim DriveController As New Ixrarix6222

                    DriveController.LogFeeder = AddressOf LogFeedForward

                    DriveController.CollisionRuleChecker = AddressOf CollisionChecker
                    DriveController.ProcessDataProvider = AddressOf ShareProcessData6222
                    DriveController.ComInterface = Nothing             'NOTE: 6222 has no communication interface, it reads from shared memory

                    If Not Me.InitializeCrane(DriveController, TestFacility.DriveControllerDeclaration(i), ErrStr) Then Exit Select
                    Me.DriveControllersPreliminary.Add(DriveController)
                    ' ActualValue(8) gives nine elements. ShareProcessData6222 fills them with
                    ' axes 0 to 2 of crane 1, then crane 2, then crane 3.
                    Me.ProcessData6222 = New IxrarixProcessData
                    ReDim Me.ProcessData6222.ActualValue(8)
                    ReDim Preserve Me.ControlDevices(Me.ControlDevices.Length)
                    Me.ControlDevices(Me.ControlDevices.Length - 1) = New IxrarixControlDevice
                    Me.ControlDevices(Me.ControlDevices.Length - 1).Name = TestFacility.DriveControllerDeclaration(i).Name

                Case "IXRARIX6223"
                    Dim DriveController As New Ixrarix6223
                    Dim DriveControllerToVariable As Ixrarix6223 = DriveController

                    ' The real 6223 gets the OEM distance checker, a per-beam process data
                    ' provider, a ControlDevices entry and the remote control executer. The
                    ' simulated variant below gets none of these.
                    DriveControllerToVariable.IsSimulationMode = False
                    DriveController.LogFeeder = AddressOf LogFeedForward
                    DriveController.CollisionRuleChecker = AddressOf CollisionChecker
                    DriveController.OemDistanceLimitChecker = AddressOf OemLimitChecker
                    DriveController.ComInterface = Nothing             'NOTE: 6223 has no communication interface, it reads from shared memory
                    If Not Me.InitializeCrane(DriveController, TestFacility.DriveControllerDeclaration(i), ErrStr) Then Exit Select
                    Me.DriveControllersPreliminary.Add(DriveController)

                    ' BR1, BR2 and BR3 are paired with the crane 1, 2 and 3 records. A 6223 with
                    ' any other name keeps no provider. The provider is assigned only after
                    ' InitializeCrane returns.
                    If DriveController.Name = "BR1" Then
                        DriveController.ProcessDataProvider = AddressOf ShareCrane1ProcessData6223
                    ElseIf DriveController.Name = "BR2" Then
                        DriveController.ProcessDataProvider = AddressOf ShareCrane2ProcessData6223
                    ElseIf DriveController.Name = "BR3" Then
                        DriveController.ProcessDataProvider = AddressOf ShareCrane3ProcessData6223
                    End If
                    AddHandler DriveController.DriveStatusUpdated, AddressOf DeviceStatusUpdated

                    'Hide the GUI of Ixrarix6223
                    DriveController.Appearance = eAppearance.Hidden

                    ReDim Preserve Me.ControlDevices(Me.ControlDevices.Length)
                    Me.ControlDevices(Me.ControlDevices.Length - 1) = New IxrarixControlDevice
                    Me.ControlDevices(Me.ControlDevices.Length - 1).Name = TestFacility.DriveControllerDeclaration(i).Name
                    ' The delegate held in RemoteControlExecuter at this moment is what gets
                    ' stored. The host must assign it before Initialize, because a later
                    ' assignment to the field does not reach controllers already created.
                    CType(DriveController, Ixrarix6223).DoRemoteCtlAction = RemoteControlExecuter

                Case "IXRARIX6223SIM"
                    Dim DriveController As New Ixrarix6223
                    Dim DriveControllerToVariable As Ixrarix6223 = DriveController

                    ' In simulation mode the 6223 still uses CollisionChecker and raises status
                    ' updates, but it is not added to ControlDevices.
                    DriveControllerToVariable.IsSimulationMode = True
                    DriveController.LogFeeder = AddressOf LogFeedForward
                    DriveController.CollisionRuleChecker = AddressOf CollisionChecker
                    DriveController.ComInterface = Nothing             'NOTE: 6223 has no communication interface, it reads from shared memory
                    If Not Me.InitializeCrane(DriveController, TestFacility.DriveControllerDeclaration(i), ErrStr) Then Exit Select
                    Me.DriveControllersPreliminary.Add(DriveController)
                    AddHandler DriveController.DriveStatusUpdated, AddressOf DeviceStatusUpdated

                ' The remote control box reads its own WebIO; RenmeRix interprets its inputs in
                ' DeviceStatusUpdated.
                Case "IXRARIX6226"
                    Dim DriveController As New Ixrarix6226

                    DriveController.LogFeeder = AddressOf LogFeedForward
                    DriveController.ComInterface = Nothing
                    ' This Initialize call is not wrapped in a Try as the other models are, so an
                    ' exception from it leaves this Initialize. On success the remote control box
                    ' is always added to the preliminary list.
                    DriveController.Initialize(TestFacility.DriveControllerDeclaration(i))
                    Me.DriveControllersPreliminary.Add(DriveController)
                    AddHandler DriveController.DriveStatusUpdated, AddressOf DeviceStatusUpdated
                    DriveController.Appearance = eAppearance.Hidden

                Case Else
                    ' A model string that matches no Case creates nothing and is logged and
                    ' counted like a failed connection.
                    ErrStr = "Unknown drive controller model, check XML: " & TestFacility.DriveControllerDeclaration(i).Model
            End Select
            If ErrStr <> "" Then
                Me.LogFeedForward(3, "6200", ErrStr)
                InitFailCounter += 1
            End If
        Next

        Me.LogFeedForward(1, "6200", "Waiting for device initialisation...")

        Dim bReady As Boolean
        ' The budget of 20000 ms is reduced by 50 on each pass, giving at most 400 passes of about
        ' 50 ms. Each pass sleeps even when every device is already ready.
        Dim TimeoutCount As Integer = 20000

        Do
            bReady = True
            For j = 0 To Me.DriveControllersPreliminary.Count - 1
                If Not Me.DriveControllersPreliminary(j).HasCommunicationError Then
                    ' The mask clears only the bit of value 512. A device showing any other error
                    ' bit, e.g. 0x201, leaves 0x001 and takes the empty first branch. Only 512
                    ' alone keeps bReady False. Devices with a communication error are not waited
                    ' for.
                    If (Me.DriveControllersPreliminary(j).DeviceErrorBits And &HFFFFFFFFFFFFFDFFUL) > 0 Then
                    ElseIf (Me.DriveControllersPreliminary(j).DeviceErrorBits And 512UL) <> 0 Then
                        'Initially the first DSR is not yet set.
                        bReady = False
                    Else
                        'Now we have the first DSR.
                    End If
                End If
            Next
            Threading.Thread.Sleep(50)
            TimeoutCount -= 50
        Loop Until bReady Or TimeoutCount <= 0

        If Not bReady Then Me.LogFeedForward(1, "6200", "Init timeout limit reached, not all devices are initialized.")

        For c = 0 To Me.DriveControllersPreliminary.Count - 1
            ' Verification is only read for 6105 devices that came up without any error bit. An
            ' empty VerifyResult string is logged as OK, and a non-empty one is logged as the
            ' failure text. A 6105S reports only its first winch.
            If Me.DriveControllersPreliminary(c).Model = "IXRARIX6105D" Then
                Dim dc1 As Object = CType(Me.DriveControllersPreliminary(c), Ixrarix6105D)
                ' The local dc1, declared As Object, hides the field dc1 inside this block, and
                ' its members are reached by late binding.
                If dc1.HasCommunicationError OrElse dc1.DeviceErrorBits <> 0 Then
                    Me.LogFeedForward(1, dc1.DeviceName, "Init failed, has function or communication error.")
                Else
                    If dc1.VerifyResultWinch1 = "" Then 'This is not the indicator of failure, just information that verification was not needed
                        Me.LogFeedForward(1, dc1.DeviceName & ":" & dc1.DriveAxis(0).Name, "Inverter verify OK.")
                    Else
                        Me.LogFeedForward(1, dc1.DeviceName & ":" & dc1.DriveAxis(0).Name, "Inverter verify failed:" & vbNewLine & dc1.VerifyResultWinch1)
                    End If
                    If dc1.VerifyResultWinch2 = "" Then 'This is not the indicator of failure, just information that verification was not needed
                        Me.LogFeedForward(1, dc1.DeviceName & ":" & dc1.DriveAxis(1).Name, "Inverter verify OK.")
                    Else
                        Me.LogFeedForward(1, dc1.DeviceName & ":" & dc1.DriveAxis(1).Name, "Inverter verify failed:" & vbNewLine & dc1.VerifyResultWinch2)
                    End If
                End If
            ElseIf Me.DriveControllersPreliminary(c).Model = "IXRARIX6105S" Then
                Dim dc1 As Object = CType(Me.DriveControllersPreliminary(c), Ixrarix6105S)
                If dc1.HasCommunicationError OrElse dc1.DeviceErrorBits <> 0 Then
                    Me.LogFeedForward(1, dc1.DeviceName, "Init failed, has function or communication error.")
                Else
                    If dc1.VerifyResultWinch1 = "" Then 'This is not the indicator of failure, just information that verification was not needed
                        Me.LogFeedForward(1, dc1.DeviceName & ":" & dc1.DriveAxis(0).Name, "Inverter verify OK.")
                    Else
                        Me.LogFeedForward(1, dc1.DeviceName & ":" & dc1.DriveAxis(0).Name, "Inverter verify failed:" & vbNewLine & dc1.VerifyResultWinch1)
                    End If
                End If
            End If
        Next
        ' The interfaces were opened with a 10000 ms mutex timeout for the start-up phase. From
        ' here on, a busy interface is given up on after 1000 ms.
        For c = 0 To Me.ModbusInterfaces.Count - 1
            Me.ModbusInterfaces(c).MutexTimeoutMilliseconds = 1000
        Next
        For c = 0 To Me.CmdInterfaces.Count - 1
            Me.CmdInterfaces(c).MutexTimeoutMilliseconds = 1000
        Next

        Me.DriveControllers.Clear()
        For c = 0 To Me.DriveControllersPreliminary.Count - 1
            ' A controller is kept unless it has a communication error or still shows bit 512
            ' after the wait. Other error bits do not exclude it, so DeviceErrorBits = 4 is kept
            ' while 512 is dropped and logged.
            If (Not Me.DriveControllersPreliminary(c).HasCommunicationError) AndAlso ((Me.DriveControllersPreliminary(c).DeviceErrorBits And 512UL) = 0) Then
                Me.DriveControllers.Add(Me.DriveControllersPreliminary(c))
            Else
                Me.LogFeedForward(1, "6200", "NOT initialized: " & Me.DriveControllersPreliminary(c).LongName & " (" & Me.DriveControllersPreliminary(c).Name & ")")
            End If
        Next

        ' The remote control hands its bits to the crane position units of CB1..CB3. A crane
        ' that is not declared gets a device of its own that nothing reads.
        Me.dc1 = If(Me.FindDriveControllerByName("CRANE1POS"), New RenmeRixlerBase)
        Me.dc2 = If(Me.FindDriveControllerByName("CRANE2POS"), New RenmeRixlerBase)
        Me.dc3 = If(Me.FindDriveControllerByName("CRANE3POS"), New RenmeRixlerBase)

        Me.LogFeedForward(1, "6200", "Total DriveControllers declared: " & TestFacility.DriveControllerDeclaration.Length.ToString & ", Initialized: " & Me.DriveControllers.Count.ToString & vbNewLine)

        ' Counts, for the log only, the initialized controllers that report IsEmergencyProvider.
        Dim STOCount As Integer = 0
        For i = 0 To Me.DriveControllers.Count - 1
            If Me.DriveControllers(i).IsEmergencyProvider Then STOCount += 1
        Next
        Me.LogFeedForward(1, "6200", "Number of Emergency Status Providers: " & STOCount.ToString)

        ' For each axis, the declared MountedDevices text is split at commas and trimmed of
        ' spaces. Each name is looked up among the initialized controllers. "CRANE1POS, BR1"
        ' becomes two lookups, and any name not found is logged at level 2 and left out of the
        ' array.
        For i = 0 To Me.DriveControllers.Count - 1
            Dim DriveController As RenmeRixler = Me.DriveControllers(i)
            ' The declaration is found by the controller's Name, and its Axes are indexed with the
            ' controller's own axis index j.
            Dim Setup As IxrarixDriveDeclaration = Me.FindDriveSetupByName(DriveController.Name)
            For j = 0 To DriveController.DriveAxis.Count - 1
                If Not Setup.Axes(j).MountedDevices Is Nothing AndAlso Setup.Axes(j).MountedDevices.Length > 0 Then
                    Dim Mounts() As String = Setup.Axes(j).MountedDevices.Split(CChar(","))
                    DriveController.DriveAxis(j).MountedDevices = New RenmeRixler() {}
                    For k = 0 To Mounts.Length - 1
                        Dim MountController As RenmeRixler
                        Mounts(k) = Mounts(k).Trim(CChar(" "))
                        MountController = Me.FindDriveControllerByName(Mounts(k))
                        If MountController Is Nothing Then
                            Me.LogFeedForward(2, "6200", "DriveController " & Mounts(k) & " not found for mounting to " & DriveController.Name & ".")
                        Else
                            ReDim Preserve DriveController.DriveAxis(j).MountedDevices(DriveController.DriveAxis(j).MountedDevices.Length)
                            DriveController.DriveAxis(j).MountedDevices(DriveController.DriveAxis(j).MountedDevices.Length - 1) = MountController
                        End If
                    Next
                End If
            Next
        Next

        For i = 0 To Me.DriveControllers.Count - 1
            Dim DriveController As RenmeRixler = Me.DriveControllers(i)
            ' Controllers whose parent is "ORIGIN" are given a base point of (0, 0, 0) for both
            ' arguments, with True, once at start-up.
            If DriveController.ParentDevice = "ORIGIN" Then DriveController.BasePointChanged(New IxrarixPoint(0, 0, 0), New IxrarixPoint(0, 0, 0), True)
        Next

        If Not Directory.Exists(Me.DriveControlSetup.MonitoringPath) Then Throw New DirectoryNotFoundException("Monitoring directory does not exist, is essential for operating time counters.")
        ' File.Delete does not throw when the .bak is missing. Copying before the read below keeps
        ' the counters from before this start, even after the timer has rewritten the .dat file.
        If File.Exists(Me.DriveControlSetup.MonitoringPath & "OperatingDuration.dat") Then
            File.Delete(Me.DriveControlSetup.MonitoringPath & "OperatingDuration.bak")
            File.Copy(Me.DriveControlSetup.MonitoringPath & "OperatingDuration.dat", Me.DriveControlSetup.MonitoringPath & "OperatingDuration.bak")
        End If

        Dim textIn As StreamReader = Nothing
        Try
            Dim FileLine As String
            Dim Separator As Integer
            Dim OprtCounter As Integer

            ' A missing .dat file makes this constructor throw, and the Catch below turns that
            ' into InvalidDataException. The file must therefore exist, while an empty file simply
            ' loads no counters.
            textIn = New StreamReader(Me.DriveControlSetup.MonitoringPath & "OperatingDuration.dat")
            Me.OperatingDurations.Clear()
            Do
                FileLine = textIn.ReadLine
                If FileLine Is Nothing Then Exit Do
                If FileLine = "" Then Continue Do
                ' Each line reads "<Ident> $<count>", for example "IXRARIX6103:123.0 $4500"; the
                ' Ident may hold spaces (the 6105D serial does). A line without " $" and an integer
                ' count, and a duplicate Ident (Add throws), are reported as InvalidDataException.
                Separator = FileLine.LastIndexOf(" $")
                ' For "IXRARIX6103:123.0 $4500", LastIndexOf(" $") is 17. Substring(19) gives
                ' "4500" for the count, and Substring(0, 17) gives the key "IXRARIX6103:123.0".
                If Separator < 0 OrElse Not Integer.TryParse(FileLine.Substring(Separator + 2), OprtCounter) Then Throw New FormatException("Malformed line: " & FileLine)
                Me.OperatingDurations.Add(FileLine.Substring(0, Separator), OprtCounter)
            Loop
            textIn.Close()
        Catch ex As Exception
            If Not textIn Is Nothing Then textIn.Close()
            Throw New InvalidDataException("Initializing of operating time counters FAILED. File """ & Me.DriveControlSetup.MonitoringPath & "OperatingDuration.dat"" could not be read, or has a formatting error, or contains() duplicate devices.", ex)
        End Try

        For i = 0 To Me.DriveControllers.Count - 1
            For j = 0 To Me.DriveControllers(i).DriveAxis.Count - 1
                ' An axis of an initialized controller that has no stored key starts at 0 and
                ' gains a key here. That key is written out on the next save.
                Dim Ident As String = Me.DriveControllers(i).Model & ":" & Me.DriveControllers(i).Serial & "." & j.ToString
                Dim Counter As Integer

                If Me.OperatingDurations.TryGetValue(Ident, Counter) Then
                    Me.DriveControllers(i).DriveAxis(j).OperatingDuration = Counter
                Else
                    Me.OperatingDurations.Add(Ident, 0)
                    Me.DriveControllers(i).DriveAxis(j).OperatingDuration = 0
                End If
            Next
        Next

        ' System.Threading.Timer calls the save on a thread-pool thread, first after 60000 ms and
        ' then every 60000 ms, until Dispose stops it.
        Me.OperatingDurationTimer = New System.Threading.Timer(AddressOf OperatingDurationCallback, Nothing, 60000, 60000)

    End Sub

    ''' <summary>
    ''' Returns the first declaration with exactly this Name, or Nothing. Initialize indexes the
    ''' result's Axes directly.
    ''' </summary>
    Public Function FindDriveSetupByName(ByVal Name As String) As IxrarixDriveDeclaration
        For i = 0 To TestFacility.DriveControllerDeclaration.Length - 1
            If TestFacility.DriveControllerDeclaration(i).Name = Name Then
                Return TestFacility.DriveControllerDeclaration(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Used for command-interface models. On success the controller is hidden, subscribed to
    ''' DriveStatusUpdated, added to the preliminary list and errs is cleared. If Initialize throws,
    ''' the controller is disabled and not added, and errs carries its name and the exception
    ''' message.
    ''' </summary>
    Private Sub AddDriveController(ByVal Newbie As RenmeRixler, ByVal CmdInterface As IxrarixCmdInterface, ByVal DriveDeclaration As IxrarixDriveDeclaration, ByRef errs As String)
        Newbie.LogFeeder = AddressOf LogFeedForward
        Newbie.ComInterface = CmdInterface
        Try
            Newbie.Initialize(DriveDeclaration)
            Newbie.Appearance = eAppearance.Hidden
            AddHandler Newbie.DriveStatusUpdated, AddressOf DeviceStatusUpdated
            Me.DriveControllersPreliminary.Add(Newbie)
            errs = ""
        Catch ex As Exception
            errs = "DriveController initialize failed, Name: " & Newbie.Name & " - " & ex.Message & vbNewLine
            Newbie.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Initializes a crane controller. As in AddDriveController, a failure (such as an unreadable
    ''' crane config) goes to errs and the controller is not kept.
    ''' </summary>
    Private Function InitializeCrane(ByVal Newbie As RenmeRixler, ByVal DriveDeclaration As IxrarixDriveDeclaration, ByRef errs As String) As Boolean
        Try
            Newbie.Initialize(DriveDeclaration)
            Return True
        Catch ex As Exception
            errs = "DriveController initialize failed, Name: " & DriveDeclaration.Name & " - " & ex.Message & vbNewLine
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The Modbus counterpart of AddDriveController. It does not subscribe to DriveStatusUpdated,
    ''' so 6105 devices never reach DeviceStatusUpdated.
    ''' </summary>
    Private Sub AddModbusDevice(ByVal Newbie As RenmeRixler, ByVal Modbus As IxrarixModbus, ByVal DriveDeclaration As IxrarixDriveDeclaration, ByRef errs As String)
        Newbie.LogFeeder = AddressOf LogFeedForward
        Newbie.ComInterface = Modbus
        ' ApplyUserSettings is set through late binding, outside the Try. The concrete controller
        ' type must expose a member of that name, or a MissingMemberException leaves Initialize.
        CType(Newbie, Object).ApplyUserSettings = Me.ApplyUserSettings
        Try
            Newbie.Initialize(DriveDeclaration)
            Newbie.Appearance = eAppearance.Hidden
            Me.DriveControllersPreliminary.Add(Newbie)
            errs = ""
        Catch ex As Exception
            errs = "DriveController initialize failed, Name: " & Newbie.Name & " - " & ex.Message & vbNewLine
            Newbie.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' An existing interface is returned when its InterfaceParams equal the given string exactly,
    ''' without touching errs. A new one is kept only if Open leaves errs empty, so a failed
    ''' endpoint is tried again for the next declaration that names it.
    ''' </summary>
    Private Function FindOrCreateCmdInterface(ByVal InterfaceParams As String, ByRef errs As String) As IxrarixCmdInterface
        For i = 0 To Me.CmdInterfaces.Count - 1
            If Me.CmdInterfaces(i).InterfaceParams = InterfaceParams Then Return Me.CmdInterfaces(i)
        Next

        Dim Newbie As New IxrarixTcpRemoteCmd
        Newbie.InterfaceParams = InterfaceParams
        ' The 10000 ms timeout applies during start-up. Initialize lowers it to 1000 ms on all
        ' interfaces once the wait loop has finished.
        Newbie.MutexTimeoutMilliseconds = 10000
        Newbie.Open(errs)

        If errs = "" Then
            Me.CmdInterfaces.Add(Newbie)
            Return Newbie
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Works like FindOrCreateCmdInterface but for Modbus endpoints. A returned Nothing, or a
    ''' non-empty errs, tells the 6105 cases to try the fallback port.
    ''' </summary>
    Private Function FindOrCreateModbusInterface(ByVal InterfaceParams As String, ByRef errs As String) As IxrarixModbus
        For i = 0 To Me.ModbusInterfaces.Count - 1
            If Me.ModbusInterfaces(i).InterfaceParams = InterfaceParams Then Return Me.ModbusInterfaces(i)
        Next
        Dim Newbie As New IxrarixModbus
        Newbie.InterfaceParams = InterfaceParams
        Newbie.MutexTimeoutMilliseconds = 10000
        Newbie.Open(errs)
        If errs = "" Then
            Me.ModbusInterfaces.Add(Newbie)
            Return Newbie
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Rewrites the whole file (append False) from the dictionary. Only axes that existed at
    ''' Initialize have a key. Any others are logged and not stored. It runs on a thread-pool
    ''' thread, where an exception would end the process, so a file that cannot be opened is
    ''' logged and tried again on the next tick.
    ''' </summary>
    Private Sub OperatingDurationCallback(ByVal state As Object)

        Dim TextOut As StreamWriter
        Dim Ident As String
        Try
            TextOut = New StreamWriter(DriveControlSetup.MonitoringPath & "OperatingDuration.dat", False)
        Catch ex As Exception
            Me.LogFeedForward(3, "6200", "Operating durations could not be saved: " & ex.Message)
            Exit Sub
        End Try

        ' Only the initialized controllers are read back into the dictionary. Keys loaded from the
        ' file for devices that did not come up keep their stored counts and are written out
        ' unchanged.
        For i = 0 To Me.DriveControllers.Count - 1
            For j = 0 To Me.DriveControllers(i).DriveAxis.Count - 1
                Ident = Me.DriveControllers(i).Model & ":" & Me.DriveControllers(i).Serial & "." & j.ToString
                If Me.OperatingDurations.ContainsKey(Ident) Then
                    Me.OperatingDurations(Ident) = Me.DriveControllers(i).DriveAxis(j).OperatingDuration
                Else
                    Me.LogFeedForward(1, "6200", "Unknown model/serial for operating duration storage: " & Ident)
                End If
            Next
        Next

        ' Each line is written as "<key> $<count>", the format the reader in Initialize splits at
        ' the last " $".
        For Each kvp As KeyValuePair(Of String, Integer) In Me.OperatingDurations
            TextOut.WriteLine(kvp.Key & " $" & kvp.Value.ToString)
        Next

        ' Flushing the writer and then its stream before Close pushes the text to the file before
        ' the handle is released.
        TextOut.Flush()
        TextOut.BaseStream.Flush()
        TextOut.Close()

    End Sub


    ''' <summary>
    ''' The CRANE1POS record is handed to the 6221 as it stands. Its validity is only ever lowered
    ''' here, never raised.
    ''' </summary>
    Private Sub ShareProcessData6221(ByRef pd As IxrarixProcessData)
        pd = Me.ProcessDataCrane1
        ' When the TimeStamp is more than 3000 ms old, IsValid becomes False, because And False
        ' always yields False. Fresher data keeps the IsValid that DeviceStatusUpdated set.
        If Now.Subtract(Me.ProcessDataCrane1.TimeStamp).TotalMilliseconds > 3000 Then
            'Process data is expected to be updated every 100ms in 6100 plc program. if NOT updated refresh within 3000ms crane became invalid.
            pd.IsValid = pd.IsValid And False
        End If
    End Sub

    ''' <summary>
    ''' The nine values are rebuilt on every call from axes 0 to 2 of the three crane records. All
    ''' three records and ProcessData6222 must therefore exist.
    ''' </summary>
    Private Sub ShareProcessData6222(ByRef pd As IxrarixProcessData)
        Dim t3Invalid As Boolean = False

        pd = ProcessData6222
        pd.ActualValue(0) = ProcessDataCrane1.ActualValue(0)
        pd.ActualValue(1) = ProcessDataCrane1.ActualValue(1)
        pd.ActualValue(2) = ProcessDataCrane1.ActualValue(2)
        pd.ActualValue(3) = ProcessDataCrane2.ActualValue(0)
        pd.ActualValue(4) = ProcessDataCrane2.ActualValue(1)
        pd.ActualValue(5) = ProcessDataCrane2.ActualValue(2)
        pd.ActualValue(6) = ProcessDataCrane3.ActualValue(0)
        pd.ActualValue(7) = ProcessDataCrane3.ActualValue(1)
        pd.ActualValue(8) = ProcessDataCrane3.ActualValue(2)
        ' Each crane record is checked for age on its own. One record older than 3000 ms is enough
        ' to mark the combined data invalid.
        If Now.Subtract(Me.ProcessDataCrane1.TimeStamp).TotalMilliseconds > 3000 Then
            t3Invalid = True
        End If
        If Now.Subtract(Me.ProcessDataCrane2.TimeStamp).TotalMilliseconds > 3000 Then
            t3Invalid = True
        End If
        If Now.Subtract(Me.ProcessDataCrane3.TimeStamp).TotalMilliseconds > 3000 Then
            t3Invalid = True
        End If
        ' The data is valid only when all three cranes report valid and none is stale. For
        ' example, crane 2 at 3500 ms old gives False even if every IsValid flag is True.
        pd.IsValid = (Me.ProcessDataCrane1.IsValid AndAlso Me.ProcessDataCrane2.IsValid AndAlso Me.ProcessDataCrane3.IsValid) AndAlso Not t3Invalid
    End Sub

    ''' <summary>
    ''' Called by crane controllers with queries about their own volumes and the names of
    ''' controllers forming the environment. Each query's Result is set to CollisionStop for any hit
    ''' on a static body, otherwise CollisionWait for any hit on a moving body, otherwise
    ''' NoCollision.
    ''' </summary>
    Private Sub CollisionChecker(ByVal CollisionQuery() As IxrarixCollisionQuery, ByVal Environment() As String)
        ' When the mutex is not obtained within 100 ms, no Result is written and only a log line
        ' names the first questioned volume.
        If Me.CollisionCheckerMutex.WaitOne(100) Then
            Me.AllEnvironmentVolumes.Clear()
            For i = 0 To Environment.Length - 1
                Dim DriveController As RenmeRixler = Me.FindDriveControllerByName(Environment(i))
                ' Names that do not resolve among the initialized DriveControllers (not declared,
                ' or failed initialization) add no bodies.
                If DriveController IsNot Nothing Then Me.AllEnvironmentVolumes = DriveController.CollectCollisionBodies(Me.AllEnvironmentVolumes)
            Next
            ' The static facility bodies are added on every call, after the bodies collected from
            ' the named controllers.
            If Not Me.FixedCollisionBodies Is Nothing AndAlso Me.FixedCollisionBodies.Length > 0 Then
                Me.AllEnvironmentVolumes.AddRange(Me.FixedCollisionBodies)
            End If
            For i = 0 To CollisionQuery.Length - 1
                Dim OneQuery As IxrarixCollisionQuery = CollisionQuery(i)
                Dim EnterCount As Integer = 0
                Dim LeaveCount As Integer = 0
                'Make a reduced environment list without the volumes of the query's owner
                Me.ReducedEnvironment.Clear()
                ' Volumes whose owner matches the questioned volumes are left out, so a controller
                ' is not tested against its own bodies.
                For a = 0 To Me.AllEnvironmentVolumes.Count - 1
                    If Not IxrarixNamedVolume.OwnerMatch(OneQuery.QuestionedVolumes, Me.AllEnvironmentVolumes(a)) Then
                        Me.ReducedEnvironment.Add(Me.AllEnvironmentVolumes(a))
                    End If
                Next
                For a = 0 To OneQuery.QuestionedVolumes.Length - 1
                    For b = 0 To Me.ReducedEnvironment.Count - 1
                        ' Bodies are compared in their elongated form, and every hit is logged
                        ' with owner-plus-name strings for both volumes.
                        If IxrarixNamedVolume.Intersect(OneQuery.QuestionedVolumes(a), Me.ReducedEnvironment(b), eIntersectMode.ElongatedBodies) Then
                            LogData.LogType = eCollisionLogType.CollisionResult
                            LogData.EnvironmentVolumeName = Me.ReducedEnvironment(b).Owner & Me.ReducedEnvironment(b).Name
                            LogData.QuestionedVolumeName = OneQuery.QuestionedVolumes(a).Owner & OneQuery.QuestionedVolumes(a).Name
                            If Me.ReducedEnvironment(b).IsStatic Then
                                EnterCount += 1
                                LogData.Result = eCollisionQueryResult.CollisionStop
                            Else
                                LeaveCount += 1
                                LogData.Result = eCollisionQueryResult.CollisionWait
                            End If
                            CollisionLog(LogData)
                        End If
                    Next
                Next
                ' A stop outranks a wait. One static hit together with any number of moving hits
                ' gives EnterCount 1 and LeaveCount 2, which ends as CollisionStop.
                If EnterCount > 0 Then
                    OneQuery.Result = eCollisionQueryResult.CollisionStop
                ElseIf LeaveCount > 0 Then
                    OneQuery.Result = eCollisionQueryResult.CollisionWait
                Else
                    OneQuery.Result = eCollisionQueryResult.NoCollision
                End If
                OneQuery = Nothing
            Next
            Me.CollisionCheckerMutex.ReleaseMutex()
        Else
            Me.LogFeedForward(1, "6200", "Mutex-Timeout at CollisionChecker, while checking " & CollisionQuery(0).QuestionedVolumes(0).Name)
        End If
    End Sub

    ''' <summary>
    ''' Only a non-simulated 6223 uses this check. It returns True when the requester has to wait
    ''' for the neighbour it is approaching. Environment is read as an ordered row of three names,
    ''' and only axis 0 of each controller is compared.
    ''' </summary>
    Private Function OemLimitChecker(ByVal Requester As String, ByVal Environment() As String) As Boolean
        Dim StopRequested As Boolean = False
        Dim Controller0 As RenmeRixler = Me.FindDriveControllerByName(Requester)
        Dim Controller1 As RenmeRixler
        'Determine controllers at the end of range, starting from the moving controller
        If Controller0.DriveAxis(0).SetPosition > Controller0.DriveAxis(0).CurrentPosition Then
            ' A SetPosition above the CurrentPosition means moving toward higher positions, so the
            ' next name in Environment is the neighbour. Otherwise, including SetPosition equal to
            ' CurrentPosition, it is the previous name. The last name moving up, or the first
            ' moving down, has no neighbour and is never stopped.
            If Requester = Environment(0) Then
                Controller1 = Me.FindDriveControllerByName(Environment(1))
            ElseIf Requester = Environment(1) Then
                Controller1 = Me.FindDriveControllerByName(Environment(2))
            Else
                Controller1 = Nothing
            End If
        Else
            If Requester = Environment(2) Then
                Controller1 = Me.FindDriveControllerByName(Environment(1))
            ElseIf Requester = Environment(1) Then
                Controller1 = Me.FindDriveControllerByName(Environment(0))
            Else
                Controller1 = Nothing
            End If
        End If
        'Start firmware specific logic here. The logic of testing situations is not really supported by DLL, so there is no checking here what is wrong and what is right.
        'it is the facility modules which must prevent wrong configurations.
        '6222/6223 situation specific logic starts here:
        If Controller1 Is Nothing Then
            StopRequested = False
        Else
            Dim MovingDistance As Integer = Math.Abs(Controller0.DriveAxis(0).SetPosition - Controller0.DriveAxis(0).CurrentPosition) 'Distance of actual move
            Dim RemainingDistance As Integer = Math.Abs(Controller0.DriveAxis(0).CurrentPosition - Controller1.DriveAxis(0).CurrentPosition)
            Dim Controller1StatusPermitsPassing As Boolean

            ' The neighbour allows passing once its axis 0 has stopped for collision, jam or
            ' limit, or has reached its destination.
            With Controller1.DriveAxis(0)
                Controller1StatusPermitsPassing = .StopCollision Or .StopJam Or .StopLimit Or .DestinationReached
            End With

            ' With limit 500, current 1000, target 2000 and the neighbour at 1300, the move is
            ' 1000 and the gap 300. That requests a stop unless the neighbour allows passing. A
            ' move of 400, or a gap of 500 or more, never stops here.
            If MovingDistance > Controller0.DriveAxis(0).OemDistanceLimit AndAlso RemainingDistance < Controller0.DriveAxis(0).OemDistanceLimit Then
                'In this situation the requester wants a move longer than safe oem distance, is too close to the controller in environment, and needs to wait.
                If Controller1StatusPermitsPassing Then
                    StopRequested = False   'Controller1 has reached its own target and the OEM overrule permits the passing of controller0
                Else
                    Debug.WriteLine(Requester & " waits for " & Controller1.Name)
                    StopRequested = True    'Controller1 is still on its own positioning trajectory
                End If
            Else
                'No overrule in effect, let the jam take care of the stops
            End If
        End If

        Return StopRequested
    End Function

    ''' <summary>
    ''' Forwards a copy of the collision record to the host, or drops it when no CollisionLogFeeder
    ''' is set.
    ''' </summary>
    Private Sub CollisionLog(ByVal LogData As tCollisionLogData)
        If Me.CollisionLogFeeder Is Nothing Then Exit Sub
        Me.CollisionLogFeeder(LogData)
    End Sub

    ''' <summary>
    ''' The record of the crane that matches the beam is handed over, and IsValid is recomputed from
    ''' the unit's own flag and its age on each call. Without that record pd is left as it was
    ''' passed in.
    ''' </summary>
    Private Sub ShareCrane1ProcessData6223(ByRef pd As IxrarixProcessData)
        If Me.ProcessDataCrane1 Is Nothing Then Exit Sub
        pd = Me.ProcessDataCrane1
        Dim BeamsInvalid As Boolean = False

        If Now.Subtract(Me.ProcessDataCrane1.TimeStamp).TotalMilliseconds > 3000 Then
            'Process data is expected to be updated every 100ms in 6100 plc program. if NOT updated refresh within 3000ms crane became invalid.
            BeamsInvalid = True
        End If
        pd.IsValid = (Me.ProcessDataCrane1.IsValid) AndAlso Not BeamsInvalid
    End Sub

    Private Sub ShareCrane2ProcessData6223(ByRef pd As IxrarixProcessData)
        If Me.ProcessDataCrane2 Is Nothing Then Exit Sub
        pd = Me.ProcessDataCrane2
        Dim BeamsInvalid As Boolean = False
        If Now.Subtract(Me.ProcessDataCrane2.TimeStamp).TotalMilliseconds > 3000 Then
            'Process data is expected to be updated every 100ms in 6100 plc program. if NOT updated refresh within 3000ms crane became invalid.
            BeamsInvalid = True
        End If
        pd.IsValid = (Me.ProcessDataCrane2.IsValid) AndAlso Not BeamsInvalid
    End Sub

    Private Sub ShareCrane3ProcessData6223(ByRef pd As IxrarixProcessData)
        If Me.ProcessDataCrane3 Is Nothing Then Exit Sub
        pd = Me.ProcessDataCrane3
        Dim BeamsInvalid As Boolean = False
        If Now.Subtract(Me.ProcessDataCrane3.TimeStamp).TotalMilliseconds > 3000 Then
            'Process data is expected to be updated every 100ms in 6100 plc program. if NOT updated refresh within 3000ms crane became invalid.
            BeamsInvalid = True
        End If
        pd.IsValid = (Me.ProcessDataCrane3.IsValid) AndAlso Not BeamsInvalid
    End Sub


    ''' <summary>
    ''' Raised by controllers added through AddDriveController, by both 6223 variants and by the
    ''' remote control box. Only the three crane position units and the box named REMOTECONTROL
    ''' cause any work here.
    ''' </summary>
    Private Sub DeviceStatusUpdated(ByVal Sender As RenmeRixler)
        If Sender.Model = "IXRARIX6113" AndAlso Sender.Name = "CRANE1POS" Then
            Dim Invalid As Boolean
            For i = 0 To Sender.DriveAxis.Count - 1
                Me.ProcessDataCrane1.ActualValue(i) = Sender.DriveAxis(i).CurrentPosition
            Next
            Me.ProcessDataCrane1.TimeStamp = Now()
            Me.ProcessDataCrane1.SourceDeviceName = Sender.Name

            ' Any set error bit, including 512, or a communication error marks the crane data
            ' invalid, until an update without them arrives.
            Invalid = (Sender.DeviceErrorBits > 0) Or Sender.HasCommunicationError
            Me.ProcessDataCrane1.IsValid = (Not Invalid)

        End If
        If Sender.Model = "IXRARIX6113" AndAlso Sender.Name = "CRANE2POS" Then
            Dim Invalid As Boolean
            For i = 0 To Sender.DriveAxis.Count - 1
                Me.ProcessDataCrane2.ActualValue(i) = Sender.DriveAxis(i).CurrentPosition
            Next
            Me.ProcessDataCrane2.TimeStamp = Now()
            Me.ProcessDataCrane2.SourceDeviceName = Sender.Name
            Invalid = (Sender.DeviceErrorBits > 0) Or Sender.HasCommunicationError
            Me.ProcessDataCrane2.IsValid = (Not Invalid)
        End If
        If Sender.Model = "IXRARIX6113" AndAlso Sender.Name = "CRANE3POS" Then
            Dim Invalid As Boolean
            For i = 0 To Sender.DriveAxis.Count - 1
                Me.ProcessDataCrane3.ActualValue(i) = Sender.DriveAxis(i).CurrentPosition
            Next
            Me.ProcessDataCrane3.TimeStamp = Now()
            Me.ProcessDataCrane3.SourceDeviceName = Sender.Name
            Invalid = (Sender.DeviceErrorBits > 0) Or Sender.HasCommunicationError
            Me.ProcessDataCrane3.IsValid = (Not Invalid)
        End If

        If Sender.Model = "IXRARIX6226" AndAlso Sender.Name = "REMOTECONTROL" Then
            HandleRemoteControlRequest(Sender)
        End If

    End Sub

    ''' <summary>
    ''' Only initialized controllers are searched. A controller that was declared but failed the
    ''' start-up check gives Nothing, and so does any name before Initialize has filled the list.
    ''' </summary>
    Public Function FindDriveControllerByName(ByVal Name As String) As RenmeRixler
        If Me.DriveControllers Is Nothing Then Return Nothing
        For i = 0 To Me.DriveControllers.Count - 1
            If Me.DriveControllers(i).Name = Name Then
                Return Me.DriveControllers(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first axis of Controller whose name matches exactly, or Nothing when none does
    ''' or DriveControllers is Nothing.
    ''' </summary>
    Public Function FindDriveControllerAxisByName(ByVal Controller As RenmeRixler, ByVal AxisName As String) As IxrarixDriveAxis
        If Me.DriveControllers Is Nothing Then Return Nothing
        For i = 0 To Controller.DriveAxis.Count - 1
            If Controller.DriveAxis(i).Name = AxisName Then
                Return Controller.DriveAxis(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs on every status update of the remote control box. It mirrors the reset and selection
    ''' inputs onto the output bits of dc1 to dc3, then turns the button state into a
    ''' RemoteControlRequest and queues the executer for start, continue and stop.
    ''' </summary>
    Private Sub HandleRemoteControlRequest(ByVal Sender As RenmeRixler)


        ' ResetFaultPulse follows the ResetFault input on each update. It is set on all three
        ' units while the input is on and cleared on the first update where it is off.
        If (Sender.DeviceInputBits And eRemoteInputBits.ResetFault) Then
            dc1.DeviceOutputBits = dc1.DeviceOutputBits Or eRemoteOutputBits.ResetFaultPulse
            dc2.DeviceOutputBits = dc2.DeviceOutputBits Or eRemoteOutputBits.ResetFaultPulse
            dc3.DeviceOutputBits = dc3.DeviceOutputBits Or eRemoteOutputBits.ResetFaultPulse
        Else
            dc1.DeviceOutputBits = dc1.DeviceOutputBits And (Not eRemoteOutputBits.ResetFaultPulse)
            dc2.DeviceOutputBits = dc2.DeviceOutputBits And (Not eRemoteOutputBits.ResetFaultPulse)
            dc3.DeviceOutputBits = dc3.DeviceOutputBits And (Not eRemoteOutputBits.ResetFaultPulse)
        End If

        ' There is no edge detection here, so every update that still reports ToggleDevice
        ' advances the selector one step. The hold mask is first cleared on all three units, then
        ' set only on the unit of the newly selected crane.
        If (Sender.DeviceInputBits And eRemoteInputBits.ToggleDevice) Then
            dc1.DeviceOutputBits = dc1.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
            dc2.DeviceOutputBits = dc2.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
            dc3.DeviceOutputBits = dc3.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
            Select Case Me.CraneSelector
                Case eCraneSelector.None
                    Me.CraneSelector = eCraneSelector.CB1
                    dc1.DeviceOutputBits = dc1.DeviceOutputBits Or eRemoteOutputBits.HoldDeviceMask
                    dc2.DeviceOutputBits = dc2.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                    dc3.DeviceOutputBits = dc3.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                Case eCraneSelector.CB1
                    Me.CraneSelector = eCraneSelector.CB2
                    dc2.DeviceOutputBits = dc2.DeviceOutputBits Or eRemoteOutputBits.HoldDeviceMask
                    dc1.DeviceOutputBits = dc1.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                    dc3.DeviceOutputBits = dc3.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                Case eCraneSelector.CB2
                    Me.CraneSelector = eCraneSelector.CB3
                    dc3.DeviceOutputBits = dc3.DeviceOutputBits Or eRemoteOutputBits.HoldDeviceMask
                    dc1.DeviceOutputBits = dc1.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                    dc2.DeviceOutputBits = dc2.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                Case eCraneSelector.CB3
                    Me.CraneSelector = eCraneSelector.None
                    dc1.DeviceOutputBits = dc1.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                    dc2.DeviceOutputBits = dc2.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                    dc3.DeviceOutputBits = dc3.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                Case Else
                    Me.CraneSelector = eCraneSelector.None
                    dc1.DeviceOutputBits = dc1.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                    dc2.DeviceOutputBits = dc2.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
                    dc3.DeviceOutputBits = dc3.DeviceOutputBits And (Not eRemoteOutputBits.HoldDeviceMask)
            End Select
        End If


        ' The action is reset on every update, so a queued request always reflects this update's
        ' buttons.
        Dim AmountOfBtnsPressed As Integer = 0
        Me.DriveActionFromRc = eRemoteAction.NoAction


        ' With no crane selected nothing below runs. No request is built or dispatched, and the
        ' previous button index is kept as it was.
        If Me.CraneSelector <> 0 Then
            Me.DeviceIndexFromRcBtn = -1

            ' Every pressed button is counted. The last matching check sets direction and index,
            ' but a count above one voids the request below. Y1_POS2 maps to MINPOS and Y1_POS1 to
            ' MAXPOS.
            If (Sender.DeviceInputBits And eRemoteInputBits.WINCH1_MAXPOS) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
                Me.DeviceIndexFromRcBtn = 0
            End If
            If (Sender.DeviceInputBits And eRemoteInputBits.WINCH1_MINPOS) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
                Me.DeviceIndexFromRcBtn = 0
            End If
            If (Sender.DeviceInputBits And eRemoteInputBits.WINCH2_MAXPOS) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
                Me.DeviceIndexFromRcBtn = 1
            End If
            If (Sender.DeviceInputBits And eRemoteInputBits.WINCH2_MINPOS) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
                Me.DeviceIndexFromRcBtn = 1
            End If

            If (Sender.DeviceInputBits And eRemoteInputBits.TURN1_MAXPOS) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
                Me.DeviceIndexFromRcBtn = 2
            End If
            If (Sender.DeviceInputBits And eRemoteInputBits.TURN1_MINPOS) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
                Me.DeviceIndexFromRcBtn = 2
            End If

            If (Sender.DeviceInputBits And eRemoteInputBits.Y1_POS2) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
                Me.DeviceIndexFromRcBtn = 3
            End If
            If (Sender.DeviceInputBits And eRemoteInputBits.Y1_POS1) Then
                AmountOfBtnsPressed += 1
                Me.MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
                Me.DeviceIndexFromRcBtn = 3
            End If

            'at this point, if there are two buttons pressed
            'the answer for that is to set the DeviceIndex to -1 meaning "not even by accident, don't move"
            'and clear that mistype flag regardless.
            If Me.DeviceIndexFromRcBtn = -1 Then Me.KeyMistypeFlag = False

            ' Example: WINCH1_MAXPOS with TURN1_MINPOS gives a count of 2, which sets the flag and
            ' the index -1. Releasing only TURN1 leaves index 0, but the flag still forces -1.
            ' Only an update with no button pressed clears the flag.
            If AmountOfBtnsPressed > 1 Then
                Me.KeyMistypeFlag = True
                Me.DeviceIndexFromRcBtn = -1
            End If

            If Me.KeyMistypeFlag = True Then Me.DeviceIndexFromRcBtn = -1
            If DeviceIndexFromRcBtn > -1 Then   'we will send start and stop orders only for specified device indices OTHER WISE -1 device will stop all! -> it's dangerous
                ' Example: with CB2 selected, WINCH2_MAXPOS plus SelectRightSet gives index 1 + 4
                ' = 5. That is "WINCH4-1" moving to MAXPOS.
                If (Sender.DeviceInputBits And eRemoteInputBits.SelectRightSet) Then DeviceIndexFromRcBtn += 4 ' in this case the device index will change to [ > 3 ] the right set
            End If

            'if user starts to press first button then DeviceIndexFromRcBtn changes from -1 to something else


            If Me.DeviceIndexFromRcBtnLast <> Me.DeviceIndexFromRcBtn Then 'this stuff is done once

                ' Example: pressing WINCH1_MAXPOS changes the index from -1 to 0 and gives
                ' DriveStart. Holding it gives DriveContinue, releasing it (0 to -1) gives
                ' DriveStop, and the next idle update gives NoAction. Going straight from one
                ' button to another also gives DriveStart.
                If Me.DeviceIndexFromRcBtn > -1 Then
                    'this means that a new button was pressed 
                    Me.DriveActionFromRc = eRemoteAction.DriveStart
                Else
                    'here all buttons were released
                    Me.DriveActionFromRc = eRemoteAction.DriveStop
                End If

            Else 'from here, stuff is done repetitively, until user releases the previous button

                If DeviceIndexFromRcBtn > -1 Then
                    Me.DriveActionFromRc = eRemoteAction.DriveContinue
                Else
                    'no actions until next move is ordered by user, because DeviceIndexFromRcBtn is -1
                    'which means that previous button pressed is probably released.
                    Me.DriveActionFromRc = eRemoteAction.NoAction
                End If

            End If

            ' Saved only while a crane is selected, so the comparison on the next update is
            ' against the last update that had a selection.
            Me.DeviceIndexFromRcBtnLast = Me.DeviceIndexFromRcBtn

            ' When no button is pressed, the device name and direction from the previous press are
            ' kept. A DriveStop therefore names the device that was moving.
            If DeviceIndexFromRcBtn > -1 Then

                If Me.CraneSelector = eCraneSelector.CB1 Then
                    Me.ActualDeviceName = Me.CB1DeviceNames(DeviceIndexFromRcBtn)
                ElseIf Me.CraneSelector = eCraneSelector.CB2 Then
                    Me.ActualDeviceName = Me.CB2DeviceNames(DeviceIndexFromRcBtn)
                ElseIf Me.CraneSelector = eCraneSelector.CB3 Then
                    Me.ActualDeviceName = Me.CB3DeviceNames(DeviceIndexFromRcBtn)
                End If

            End If

            ' The request is filled even for NoAction, so RemoteControlRequest always shows this
            ' update's decision.
            Me.RemoteControlRequest.MoveDirection = Me.MoveDirectionFromRcBtn
            Me.RemoteControlRequest.DriveAction = Me.DriveActionFromRc
            Me.RemoteControlRequest.DeviceName = Me.ActualDeviceName

            If Me.DriveActionFromRc = eRemoteAction.NoAction Then Exit Sub
            If Me.RemoteControlExecuterFaw Is Nothing Then Exit Sub
            ' BeginInvoke queues the executer on the thread that owns MainFormReference and
            ' returns at once. NoAction, or a missing executer, queues nothing.
            Me.MainFormReference.BeginInvoke(Me.RemoteControlExecuterFaw)

        End If

    End Sub
    ''' <summary>
    ''' Holds the most recent remote control decision, overwritten on each update that has a crane
    ''' selected. DeviceName starts empty until the first button press with a crane selected.
    ''' </summary>
    Public Class clRemoteControlRequest
        Public MoveDirection As eRemoteDirection
        Public DriveAction As eRemoteAction
        Public DeviceName As String = ""
    End Class

    ''' <summary>
    ''' The timer is stopped first so no further periodic save starts, then the counters are saved
    ''' one last time. Without the timer Initialize did not load the counters, and the file is
    ''' left as it is.
    ''' </summary>
    Public Sub Dispose()
        If Me.OperatingDurationTimer IsNot Nothing Then
            ' Passing -1 for due time and period, the value of Timeout.Infinite, disables the
            ' timer before it is disposed.
            Me.OperatingDurationTimer.Change(-1, -1)
            Me.OperatingDurationTimer.Dispose()
            ' The final save runs on the calling thread, so it must happen after Initialize has
            ' filled DriveControllers and the monitoring path.
            Me.OperatingDurationCallback(Nothing)
        End If
    End Sub

End Class
