''' <summary>
''' Controls six crane axes through two Web-IO boards: the upper 16 bits of the output word go to
''' board K1, the lower 16 bits go to board K2, and each board's inputs are read back into the
''' matching half of the input word. Axis 0 uses the bridge direction bits, and axes 1 to 5 share
''' the trolley direction bits plus one K2 selection bit each. Initialize must run first: it reads
''' the crane config, builds the axes and opens both boards. After that, TickTimer polls status and
''' turns dead-man button states into drive actions. The bit-editing overrides change the output
''' word, and UpdateWebIO sends it to both boards in parallel. Board updates only set flags and
''' invalidate the form; Paint copies the bits to the checkboxes, and HandleRemoteControlRequest
''' turns pendant input bits into start, continue and stop callbacks.
''' </summary>
Public Class Ixrarix6223
    Inherits IxrarixCraneController

    ''' <summary>
    ''' Two board connections, one for each 16-bit half of the I/O words; Initialize opens them with
    ''' the addresses from WEBIO1IP and WEBIO2IP, and the Disposed handler closes them.
    ''' </summary>
    Dim WebIoK1 As New IxrarixWebIo("")
    Dim WebIoK2 As New IxrarixWebIo("")

    Dim RcHoistLeftName As String
    Dim RcHoistRightName As String
    Dim RcTurnLeftName As String
    Dim RcTurnRightName As String
    ''' <summary>
    ''' Callback that receives the device name, direction and action decoded from the pendant bits;
    ''' while it is Nothing, remote requests are decoded but not passed on.
    ''' </summary>
    Public DoRemoteCtlAction As RenmeRix.mDoRemoteCtlAction


    ''' <summary>
    ''' Set by UpdateWebIoK1/K2, which can run on worker tasks, and cleared by Paint on the UI
    ''' thread, which is the only place the matching checkboxes are refreshed.
    ''' </summary>
    Dim MustUpdateK1GuiAfterGetStatus As Boolean = False
    Dim MustUpdateK2GuiAfterGetStatus As Boolean = False
    Dim BusTask As Task
    ''' <summary>
    ''' IP strings from the config; Initialize pings and parses them only outside simulation mode.
    ''' </summary>
    Dim WebIoIpK1 As String
    Dim WebIoIpK2 As String
    ''' <summary>
    ''' Serialises the read-modify-write of mDeviceInputBits, because UpdateWebIO runs the K1 and K2
    ''' updates at the same time and each one rewrites its own half of the same word.
    ''' </summary>
    Private ReadOnly InputBitsLock As New Object()

    ''' <summary>
    ''' Bit masks for both I/O words: values of 0x10000 and above belong to board K1, and values
    ''' below it belong to board K2. Input and output masks share values (AnwahlHubVorne and
    ''' SchnellfahrtFreigabe are both 0x10000), so which word a mask is applied to decides its
    ''' meaning.
    ''' </summary>
    Public Enum eRcBits
        ' OUT bits
        RelevantMoveBits = &HFF0003     ' RcHoist and AnwahlKaze Buttons
        ''' <summary>
        ''' Clears only bits 16 and 17 (front/rear selection), so the turn comparisons match
        ''' whichever selection is active.
        ''' </summary>
        IgnoreHubAnwahl = &HFFFCFFFF     ' define to mask anwahlhub off
        ''' <summary>
        ''' Each turn code is a sail-side bit combined with a turn bit, for example 0xA00000 =
        ''' AuswahlLichtkatzeLinks 0x800000 + DrehenLinks 0x200000.
        ''' </summary>
        SailLeftTurnLeft = &HA00000     ' links drehen links
        SailLeftTurnRight = &H900000     ' links drehen rechts
        SailRightTurnLeft = &H600000     ' rechts drehen links
        SailRightTurnRight = &H500000     ' rechts drehen rechts
        ''' <summary>
        ''' Each hoist code combines side, direction and front/rear selection, for example 0x890000
        ''' = 0x800000 (left) + 0x80000 (heben) + 0x10000 (vorne); these are compared against the
        ''' whole key code, selection bits included.
        ''' </summary>
        SailLeftHoistFrontUp = &H890000   ' links heben vorne 
        SailLeftHoistFrontDn = &H850000   ' links senken vorne 
        SailLeftHoistRearUp = &H8A0000   ' links heben hinten 
        SailLeftHoistRearDn = &H860000   ' links senken hinten 
        SailRightHoistFrontUp = &H490000   ' rechts heben vorne 
        SailRightHoistFrontDn = &H450000   ' rechts senken vorne 
        SailRightHoistRearUp = &H4A0000   ' rechts heben hinten 
        SailRightHoistRearDn = &H460000   ' rechts senken hinten 
        AnwahlHubVorne = &H10000        ' Anwahl Hub vorne (Hub auf vorderen Messkopf beziehen)
        AnwahlHubHinten = &H20000        ' Anwahl Hub hinten (Hub auf hinteren Messkopf beziehen)
        HubwerkHeben = &H80000        ' Hubwerk heben
        HubwerkSenken = &H40000        ' Hubwerk Senken
        DrehenLinks = &H200000       ' drehen links an
        DrehenRechts = &H100000       ' drehen rechts an
        AuswahlLichtkatzeLinks = &H800000       ' auswahl Lichtkatze links an
        AuswahlLichtkatzeRechts = &H400000       ' auswahl Lichtkatze rechts an
        FreigabeAutoPCBetrieb = &H1000000      ' Freigabe Auto/PC-Betrieb ist EIN
        ZustimmZielfahren = &H2000000      ' Zustimm-Taster Zielfahren
        ZustandNotHalt = &H4000000      ' Zustand Notausschaltung
        ' IN Bits
        SaveCurrentPositions = &H1         ' Key y1
        RequestLightOn = &H2               ' Key y2
        Distanzierung1 = &H4               ' Key A
        Distanzierung2 = &H8               ' Key B
        Distanzierung3 = &H10              ' Key C
        Distanzierung4 = &H20              ' Key D
        Emergency = &H40              ' Key Z
        StatusZH = &H80              ' Key Z
        StatusZA = &H100              ' Key Z
        StatusZNH = &H200              ' Key Z
        ' OUT Bits aus WebIO1
        SchnellfahrtFreigabe = &H10000        ' Freigabe Schnellfahrt
        AnwahlBruecke = &H20000        ' Anwahl Brücke
        Hupe = &H40000        ' Hupe
        KranbrueckeVorwaerts = &H80000        ' Kranbrücke vorwärts (Z5-43)
        KranbrueckeRueckwaerts = &H100000       ' Kranbrücke rückwärts (Z5-42)
        KranbrueckeSchnell = &H200000       ' Kranbrücke schnell fahren (Z5-41)
        KatzeNachLinks = &H400000       ' Katze Nach Links
        KatzeNachRechts = &H800000       ' Katze Nach Rechts
        ' OUT Bits aus WebIO2
        VideosperrungBruecke = &H1         ' Videosperrung Brücke
        AuswahlKatzeSegelLinks = &H2         ' Auswahl Katze Segel Links
        AuswahlKatzeSegelRechts = &H4         ' Auswahl Katze Segel Rechts
        AuswahlKatzeKameraLinks = &H8         ' Auswahl Katze Kamera Links
        AuswahlKatzeKameraMitte = &H10        ' Auswahl Katze Kamera Mitte
        AuswahlKatzeKameraRechts = &H20        ' Auswahl Katze Kamera Rechts
        ' Masks
        CraneStopAllMask = &H40001 ' (0x00040001)
        CraneStopXMask = KranbrueckeVorwaerts Or KranbrueckeRueckwaerts Or KranbrueckeSchnell ' (0x380000)
        CraneStopY1Mask = AuswahlKatzeKameraRechts
        CraneStopY2Mask = AuswahlKatzeSegelRechts
        CraneStopY3Mask = AuswahlKatzeKameraMitte
        CraneStopY4Mask = AuswahlKatzeSegelLinks
        CraneStopY5Mask = AuswahlKatzeKameraLinks
        ''' <summary>
        ''' The five trolley selection bits, 0x2 + 0x4 + 0x8 + 0x10 + 0x20 = 0x3E, which
        ''' SetSelectionBitsAxis clears with its ...C1 mask.
        ''' </summary>
        NoCatSelectMask = AuswahlKatzeSegelLinks Or AuswahlKatzeSegelRechts Or AuswahlKatzeKameraLinks Or AuswahlKatzeKameraMitte Or AuswahlKatzeKameraRechts ' (0x3E)
    End Enum

    ''' <summary>
    ''' Direction reported to DoRemoteCtlAction; up and turn-right keys map to MAXPOS, down and
    ''' turn-left keys map to MINPOS.
    ''' </summary>
    Public Enum eRemoteDirection
        MINPOS
        MAXPOS
    End Enum
    ''' <summary>
    ''' Lifecycle of one pendant key press as decoded by HandleRemoteControlRequest; NoAction is
    ''' never sent to the callback.
    ''' </summary>
    Public Enum eRemoteAction
        NoAction
        DriveStop
        DriveStart
        DriveContinue
    End Enum

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ReDim CraneAxis(5)
        ' Axes are positioned in index order, from the bridge (0) through the five trolley axes (1
        ' to 5).
        AxisPositioningOrder = New Integer() {0, 1, 2, 3, 4, 5}
        BtnCraneHornRef = BtnCraneHorn

        ' The device stays flagged as not initialised until the last line of Initialize clears
        ' this error bit.
        SetDeviceError(eErrorBits.DriveNotInitialized)
        Me.Appearance = eAppearance.Hidden
        CountProcessDataFailsAfterInit = 0

        ' Slots 0 to 5 hold the six designer axis panels; Initialize links each one to the drive
        ' axis with the same index.
        CraneAxis(0) = Me.IxrarixCraneAxis1
        CraneAxis(1) = Me.IxrarixCraneAxis2
        CraneAxis(2) = Me.IxrarixCraneAxis3
        CraneAxis(3) = Me.IxrarixCraneAxis4
        CraneAxis(4) = Me.IxrarixCraneAxis5
        CraneAxis(5) = Me.IxrarixCraneAxis6
        Me.CraneState = eCraneState.IdleFinished

        ' Marks this controller as a source of emergency status; UpdateWebIoK2 sets the related
        ' alive and stop/escape flags on every poll.
        mIsEmergencyProvider = True
        ' Seven queries, indexes 0 to 6; index 6 is the one EstimateCraneFastRunX reads for the
        ' bridge.
        ReDim CollisionQuery(6)
        For I1 As Integer = 0 To 6
            CollisionQuery(I1) = New IxrarixCollisionQuery
        Next
    End Sub

    ''' <summary>
    ''' Outside callers can change only bit 0 (VideosperrungBruecke) through this setter; the class
    ''' itself changes the other bits through mDeviceOutputBits.
    ''' </summary>
    Public Overrides Property DeviceOutputBits() As UInt32
        Get
            Return Me.mDeviceOutputBits
        End Get
        Set(ByVal value As UInt32)
            ' Clears bit 0 and then copies bit 0 of value, so every other bit keeps its current
            ' state.
            Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFFFFFFEUL
            Me.mDeviceOutputBits = Me.mDeviceOutputBits Or (value And &H1UL)
        End Set
    End Property

    ''' <summary>
    ''' Any of the six axis stop buttons stops all motion at once, not only its own axis.
    ''' </summary>
    Private Sub Button7_Click() Handles IxrarixCraneAxis1.StopButtonClick, IxrarixCraneAxis2.StopButtonClick, IxrarixCraneAxis3.StopButtonClick, IxrarixCraneAxis4.StopButtonClick, IxrarixCraneAxis5.StopButtonClick, IxrarixCraneAxis6.StopButtonClick
        SendEmergencyStopBitsImmediately()
    End Sub

    ''' <summary>
    ''' A changed set position on any axis panel recalculates the target bodies.
    ''' </summary>
    Private Sub ButtonSetPos_Click() Handles IxrarixCraneAxis1.SetPositionChanged, IxrarixCraneAxis2.SetPositionChanged, IxrarixCraneAxis3.SetPositionChanged, IxrarixCraneAxis4.SetPositionChanged, IxrarixCraneAxis5.SetPositionChanged, IxrarixCraneAxis6.SetPositionChanged
        UpdateTargetBodies()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ClearErrors()
    End Sub

    ''' <summary>
    ''' Closes both board connections when the form is disposed.
    ''' </summary>
    Private Sub Ixrarix6223_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        WebIoK1.Close()
        WebIoK2.Close()
    End Sub


    ''' <summary>
    ''' Setup order matters: the config values and the crane file are loaded first, then the axes,
    ''' then the collision data, then the motion parameters, and only then are the boards opened and
    ''' the initialisation error cleared. A missing crane file, a wrong axis count or an index
    ''' mismatch throws before the boards are touched. Board failures only log and set the
    ''' communication error.
    ''' </summary>
    Public Overrides Sub Initialize(DriveSetup As IxrarixDriveDeclaration)
        Dim ErrorLines As String = ""
        Dim I1 As Integer

        Dim Dev1Name As String = ""

        ' Copy fields from DriveSetup to Me
        Me.mModel = DriveSetup.Model
        Me.mName = DriveSetup.Name
        Me.mIpAddress = DriveSetup.IpAddress
        Me.mLongName = DriveSetup.LongName
        Me.mDisplayInformation = DriveSetup.DisplayInformation
        Me.mParentDevice = DriveSetup.ParentDevice
        Me.mBusAddress = "----"
        Me.mBusTimeForStatusUpdate = -1
        Me.mPositioningOrder = DriveSetup.PositioningOrder
        Me.mEmergencyOrder = DriveSetup.EmergencyOrder
        ' Keeps a copy of the config lines so later changes to the caller's array do not reach
        ' this device.
        Me.mStaticConfigData = DirectCast(DriveSetup.ConfigData.Clone, String())
        CommaListToNamesArray(DriveSetup.CollisionEnvironment, Me.mCollisionEnvironmentNames)

        ' The six axis panels and all the per-axis code below use fixed indexes 0 to 5, so any
        ' other count is rejected here.
        If DriveSetup.Axes.Length <> 6 Then
            Throw New ArgumentException("Number of DriveAxes must be 6.", "DriveAxes")
        End If

        ' Keys that are not found leave the target as it was: an empty string for the IPs and
        ' Nothing for the RC names.
        FindConfigValue(DriveSetup.ConfigData, "WEBIO1IP", Me.WebIoIpK1)
        FindConfigValue(DriveSetup.ConfigData, "WEBIO2IP", Me.WebIoIpK2)
        FindConfigValue(DriveSetup.ConfigData, "CRANECFG", Dev1Name)
        FindConfigValue(DriveSetup.ConfigData, "RCHOISTLEFT", Me.RcHoistLeftName)
        FindConfigValue(DriveSetup.ConfigData, "RCHOISTRIGHT", Me.RcHoistRightName)
        FindConfigValue(DriveSetup.ConfigData, "RCTURNLEFT", Me.RcTurnLeftName)
        FindConfigValue(DriveSetup.ConfigData, "RCTURNRIGHT", Me.RcTurnRightName)

        ' CRANECFG is the only key that is required; it names the crane parameter file.
        If (Dev1Name Is Nothing) OrElse (Dev1Name = "") Then
            Throw New ArgumentException("Config data error, invalid filename.", "CRANECFG")
        End If
        ' The file name is taken relative to the shared config folder.
        Dev1Name = (IxrarixDriveServices.ConfigPath & Dev1Name)
        Dim CraneConfig As IxrarixCrane6223Config
        Try
            ' A Nothing result becomes an exception carrying the parser's ErrorLines, but the
            ' Catch below replaces that message with one that names the file and keeps the
            ' original as the inner exception.
            CraneConfig = IxrarixCrane6223Config.ReadFromFile(Dev1Name, ErrorLines)
            If CraneConfig Is Nothing Then Throw New Exception(ErrorLines)
        Catch ex As Exception
            ErrorLines = "Datei " & Dev1Name & " konnte nicht gelesen werden." & vbCrLf
            Throw New Exception(ErrorLines, ex)
        End Try

        ' Create and append the DriveAxis
        Dim NewAxis As IxrarixDriveAxis
        ' mDriveAxis has to be empty at this point, so that Item(I1) is the axis just added and
        ' the panel at slot I1 is linked to it.
        For I1 = 0 To DriveSetup.Axes.Length - 1
            NewAxis = New IxrarixDriveAxis
            ' Axes must be listed in index order; for example, an entry at position 2 with Index 3
            ' stops initialisation.
            If (DriveSetup.Axes(I1).Index = I1) Then
                NewAxis.mName = DriveSetup.Axes(I1).Name
                NewAxis.mLongName = DriveSetup.Axes(I1).LongName
                NewAxis.ParkPosition = DriveSetup.Axes(I1).ParkPosition
                Me.mDriveAxis.Add(NewAxis)
                CraneAxis(I1).DriveAxisReference = mDriveAxis.Item(I1)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next

        ' Compile the collision environment data
        InitializeCollisionData(DriveSetup)

        ' init Control Parameter
        Me.mDeviceOutputBits = &H0UL
        ' Resets the motion flags on every axis so that no axis starts out as moving or waiting.
        For I1 = 0 To mDriveAxis.Count - 1
            mDriveAxis(I1).mUnit = "mm"
            mDriveAxis(I1).mIsMoving = False
            mDriveAxis(I1).mDestinationReached = False
            mDriveAxis(I1).mCollisionWait = False
            mDriveAxis(I1).mStopJam = False
            ' Each panel gets a startup count of 4.
            Me.CraneAxis(I1).JamStartupInhibitCountDown = 4
        Next
        Me.mSerial = CraneConfig.Serial

        ' Parameter für Bewegung X
        mDriveAxis.Item(0).mMinPos = CraneConfig.X1.MinPos
        mDriveAxis.Item(0).mMaxPos = CraneConfig.X1.MaxPos
        mDriveAxis.Item(0).mTolerance = CraneConfig.X1.Tolerance
        IxrarixCraneAxis1.GroupBox2.Text = mDriveAxis.Item(0).Name
        mDriveAxis.Item(0).TravelPerSecond = CraneConfig.X1.TravelPerSecond
        mDriveAxis.Item(0).BrakingDistance = CraneConfig.X1.BrakingDistance
        mDriveAxis.Item(0).BrakingRamp = CraneConfig.X1.BrakingRamp
        mDriveAxis.Item(0).TravelPerSecondFast = CraneConfig.X1.TravelPerSecondFast
        mDriveAxis.Item(0).BrakingDistanceFast = CraneConfig.X1.BrakingDistanceFast
        mDriveAxis.Item(0).BrakingRampFast = CraneConfig.X1.BrakingRampFast

        ' The bridge starts in normal speed; CanRunFast is decided later by EstimateCraneFastRunX.
        mDriveAxis.Item(0).mIsRunningFastSpeed = False
        mDriveAxis.Item(0).OemDistanceLimit = CraneConfig.X1.OemDistanceLimit

        ' Parameter für Bewegung Y1
        mDriveAxis.Item(1).mMinPos = CraneConfig.Y1.MinPos
        mDriveAxis.Item(1).mMaxPos = CraneConfig.Y1.MaxPos
        mDriveAxis.Item(1).mTolerance = CraneConfig.Y1.Tolerance
        IxrarixCraneAxis2.GroupBox2.Text = mDriveAxis.Item(1).Name
        mDriveAxis.Item(1).TravelPerSecond = CraneConfig.Y1.TravelPerSecond
        mDriveAxis.Item(1).BrakingDistance = CraneConfig.Y1.BrakingDistance
        mDriveAxis.Item(1).BrakingRamp = CraneConfig.Y1.BrakingRamp
        ' Set to 0 so that the loop below always copies BrakingRamp into BrakingRampFast for this
        ' axis.
        mDriveAxis.Item(1).BrakingRampFast = 0

        ' Parameter für Bewegung Y2
        mDriveAxis.Item(2).mMinPos = CraneConfig.Y2.MinPos
        mDriveAxis.Item(2).mMaxPos = CraneConfig.Y2.MaxPos
        mDriveAxis.Item(2).mTolerance = CraneConfig.Y2.Tolerance
        IxrarixCraneAxis3.GroupBox2.Text = mDriveAxis.Item(2).Name
        mDriveAxis.Item(2).TravelPerSecond = CraneConfig.Y2.TravelPerSecond
        mDriveAxis.Item(2).BrakingDistance = CraneConfig.Y2.BrakingDistance
        mDriveAxis.Item(2).BrakingRamp = CraneConfig.Y2.BrakingRamp
        mDriveAxis.Item(2).BrakingRampFast = 0

        ' Parameter für Bewegung Y3
        mDriveAxis.Item(3).mMinPos = CraneConfig.Y3.MinPos
        mDriveAxis.Item(3).mMaxPos = CraneConfig.Y3.MaxPos
        mDriveAxis.Item(3).mTolerance = CraneConfig.Y3.Tolerance
        IxrarixCraneAxis4.GroupBox2.Text = mDriveAxis.Item(3).Name
        mDriveAxis.Item(3).TravelPerSecond = CraneConfig.Y3.TravelPerSecond
        mDriveAxis.Item(3).BrakingDistance = CraneConfig.Y3.BrakingDistance
        mDriveAxis.Item(3).BrakingRamp = CraneConfig.Y3.BrakingRamp
        mDriveAxis.Item(3).BrakingRampFast = 0

        ' Parameter für Bewegung Y4
        mDriveAxis.Item(4).mMinPos = CraneConfig.Y4.MinPos
        mDriveAxis.Item(4).mMaxPos = CraneConfig.Y4.MaxPos
        mDriveAxis.Item(4).mTolerance = CraneConfig.Y4.Tolerance
        IxrarixCraneAxis5.GroupBox2.Text = mDriveAxis.Item(4).Name
        mDriveAxis.Item(4).TravelPerSecond = CraneConfig.Y4.TravelPerSecond
        mDriveAxis.Item(4).BrakingDistance = CraneConfig.Y4.BrakingDistance
        mDriveAxis.Item(4).BrakingRamp = CraneConfig.Y4.BrakingRamp
        mDriveAxis.Item(4).BrakingRampFast = 0

        ' Parameter für Bewegung Y5
        mDriveAxis.Item(5).mMinPos = CraneConfig.Y5.MinPos
        mDriveAxis.Item(5).mMaxPos = CraneConfig.Y5.MaxPos
        mDriveAxis.Item(5).mTolerance = CraneConfig.Y5.Tolerance
        IxrarixCraneAxis6.GroupBox2.Text = mDriveAxis.Item(5).Name
        mDriveAxis.Item(5).TravelPerSecond = CraneConfig.Y5.TravelPerSecond
        mDriveAxis.Item(5).BrakingDistance = CraneConfig.Y5.BrakingDistance
        mDriveAxis.Item(5).BrakingRamp = CraneConfig.Y5.BrakingRamp
        mDriveAxis.Item(5).BrakingRampFast = 0

        ' Parameter für TravelPerSecondFast
        For I1 = 1 To mDriveAxis.Count - 1
            If (mDriveAxis.Item(I1).TravelPerSecondFast = 0) Then
                mDriveAxis.Item(I1).TravelPerSecondFast = mDriveAxis.Item(I1).TravelPerSecond
            End If
            If (mDriveAxis.Item(I1).BrakingDistanceFast = 0) Then
                mDriveAxis.Item(I1).BrakingDistanceFast = mDriveAxis.Item(I1).BrakingDistance
            End If
            If (mDriveAxis.Item(I1).BrakingRampFast = 0) Then
                mDriveAxis.Item(I1).BrakingRampFast = mDriveAxis.Item(I1).BrakingRamp
            End If
        Next

        ' These are simulation start positions per crane name. Any other name starts all axes at 0.
        If Me.mName = "BR1" Then
            ProcessDataSimulated.ActualValue = New Integer() {30000, -8000, -4000, 0, 4000, 6500}
        ElseIf Me.mName = "BR2" Then
            ProcessDataSimulated.ActualValue = New Integer() {16000, -8000, -4200, 250, 4500, 8200}
        ElseIf Me.mName = "BR3" Then
            ProcessDataSimulated.ActualValue = New Integer() {-5000, -8000, -4500, 500, 5000, 7500}
        Else
            ' The default array has one zero entry per axis, six in all.
            ProcessDataSimulated.ActualValue = New Integer(mDriveAxis.Count - 1) {}
        End If

        ' Starts with a new, empty X group and a cleared error state before the drive buttons are
        ' locked.
        GroupX = New IxrarixCraneController.IxrarixCraneGroupX
        GroupX.Clear()
        Me.ClearErrors()

        ' Driving starts locked: the group dead-man button is reset and all drive buttons stay
        ' disabled until UpdateWebIoK1 reports the enable inputs and Paint unlocks the buttons.
        IxrarixDeadmanButton1.Reset()
        mDriveEnableStatus = False
        GuiEnableDriveBtns(False)

        ' The dead-man timer gets a 3 s interval; SetMoveForwardBitsAxis and
        ' SetMoveReverseBitsAxis start it on each move command.
        DeadmanTimer.Interval = 3000
        ErrorLines = ""
        ' ErrorLines was cleared just above, so any text in it after Open comes only from this
        ' board.
        If Not IsSimulationMode Then
            ' The board is opened only if it answers a 600 ms ping; the connection uses port
            ' 13314. On success, or in simulation mode, the output word is masked with 0xC00FFFF,
            ' which keeps bits 0 to 15 and bits 26 and 27 and clears bits 16 to 25 before the
            ' first K1 write.
            If (My.Computer.Network.Ping(WebIoIpK1, 600) = True) Then
                WebIoK1.Open(Net.IPAddress.Parse(WebIoIpK1), 13314, ErrorLines)
                ' A failed open is logged and flagged as a communication error, but initialisation
                ' still continues.
                If (ErrorLines <> "") Then
                    mHasCommunicationError = True
                    Log(3, ErrorLines)
                Else
                    Log(1, "Web-IO K1 successfully opened.")
                    ' clear the relevant bits but keep the unit power off;
                    mDeviceOutputBits = mDeviceOutputBits And &HC00FFFFUL
                    ' The first write also reads the K1 inputs, so mDriveEnableStatus reflects the
                    ' hardware before the timer starts.
                    UpdateWebIoK1()
                End If
            Else
                mHasCommunicationError = True
                Log(3, "Web-IO K1 ping failed.")
            End If
        Else
            ' clear the relevant bits but keep the unit power off;
            mDeviceOutputBits = mDeviceOutputBits And &HC00FFFFUL
            UpdateWebIoK1()
        End If

        ' Same sequence for board K2, which carries the low 16 bits.
        ErrorLines = ""
        If Not IsSimulationMode Then
            If (My.Computer.Network.Ping(WebIoIpK2, 600) = True) Then
                WebIoK2.Open(Net.IPAddress.Parse(WebIoIpK2), 13314, ErrorLines)
                If (ErrorLines <> "") Then
                    mHasCommunicationError = True
                    Log(3, ErrorLines)
                Else
                    Log(1, "Web-IO K2 successfully opened.")
                    ' clear the relevant bits but keep the unit power off;
                    mDeviceOutputBits = mDeviceOutputBits And &HC00FFFFUL
                    UpdateWebIoK2()
                End If
            Else
                mHasCommunicationError = True
                Log(3, "Web-IO K2 ping failed.")
            End If
        Else
            ' clear the relevant bits but keep the unit power off;
            mDeviceOutputBits = mDeviceOutputBits And &HC00FFFFUL
            UpdateWebIoK2()
        End If

        ' Enable the init procedure which reads the positions and sets the diff. between actual position and setposition
        ' this usually should avoid positioning after restart when the cranes are in parking position.  
        DoOnceInitSetPosFromCurrentPos = True

        ' reset this flag as this will not happen when device error is set
        CountProcessDataFailsAfterInit = 0

        ' Prepare the Gui form
        TickTimer.Interval = 1000
        ' The horn button stays disabled until CheckBox10 starts the tick timer.
        BtnCraneHorn.Enabled = False
        ' Clearing this bit is the last step, so the device reports as initialised only after all
        ' the steps above have finished without throwing.
        ClearDeviceError(eErrorBits.DriveNotInitialized)
    End Sub

    ''' <summary>
    ''' Decides whether the bridge may run at fast speed, using only collision query 6.
    ''' </summary>
    Protected Overrides Sub EstimateCraneFastRunX(IsCollisionCheckingActive As Boolean)
        If (IsCollisionCheckingActive) Then
            ' A stop or wait result forbids fast running and NoCollision allows it; any other
            ' result leaves CanRunFast as it was.
            Select Case Me.CollisionQuery(6).Result
                Case eCollisionQueryResult.CollisionStop
                    mDriveAxis(0).CanRunFast = False
                Case eCollisionQueryResult.CollisionWait
                    mDriveAxis(0).CanRunFast = False
                Case eCollisionQueryResult.NoCollision
                    mDriveAxis(0).CanRunFast = True
            End Select
        Else
            ' Without collision checking the bridge may always run fast.
            mDriveAxis(0).CanRunFast = True
        End If
    End Sub

    ''' <summary>
    ''' Only sets the bridge's collision wait; this method never clears it.
    ''' </summary>
    Protected Overrides Sub EstimateCooperationWaitX()
        Dim OemLimitReached As Boolean
        If (CheckOemDistanceLimit IsNot Nothing) Then
            ' The callback receives this crane's name and the fixed name list "BR3", "BR2", "BR1";
            ' a True result means the OEM distance limit has been reached.
            OemLimitReached = CheckOemDistanceLimit(mName, New String() {"BR3", "BR2", "BR1"})
            If (OemLimitReached) Then
                If Not mDriveAxis(0).mCollisionWait Then
                    mDriveAxis(0).mCollisionWait = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always reports a collision-free destination.
    ''' </summary>
    Protected Overrides Function IsDestinationCollisionFree() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes both boards at the same time and waits for both; each update changes only its own
    ''' half of the input word under InputBitsLock.
    ''' </summary>
    Protected Overrides Sub UpdateWebIO()
        Dim Task1 As New Task(Sub() UpdateWebIoK1())
        Dim Task2 As New Task(Sub() UpdateWebIoK2())
        Try
            Task1.Start()
            Task2.Start()
            ' If either task throws, WaitAll raises an AggregateException after both have
            ' finished, and the Catch below logs its inner exception.
            Task.WaitAll(Task1, Task2)
        Catch ex As Exception
            ' Any exception from either board sets the NotClassified device error.
            Log(3, "Exception from " & ex.InnerException.Source & ", " & ex.InnerException.Message)
            SetDeviceError(eErrorBits.NotClassified)
        End Try
    End Sub

    ''' <summary>
    ''' Selects axis a for motion: it first clears all five trolley selections and both trolley
    ''' direction bits, then sets the bridge selection, then sets the bit for the chosen axis.
    ''' </summary>
    Protected Overrides Sub SetSelectionBitsAxis(a As Integer)
        ' The mask ...C1 clears bits 1 to 5, which are the K2 trolley selection bits (0x3E).
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFFFFFC1UL
        ' These two masks clear KatzeNachRechts (0x800000) and KatzeNachLinks (0x400000), so a
        ' newly selected trolley axis does not inherit a direction.
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFF7FFFFFUL
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFBFFFFFUL
        Me.mDeviceOutputBits = Me.mDeviceOutputBits Or eRcBits.AnwahlBruecke              ' set the Anwahl Brücke in Hub-Order to run the bridge 
        ' Each trolley axis sets the same bit as its CraneStopY mask: 1 sets 0x20, 2 sets 0x4, 3
        ' sets 0x10, 4 sets 0x2 and 5 sets 0x8. Any other value of a selects no axis bit.
        Select Case a
            Case 0              ' AnwahlHubVorne
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or eRcBits.AnwahlHubVorne
            Case 1
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or &H20UL
            Case 2
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or &H4UL
            Case 3
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or &H10UL
            Case 4
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or &H2UL
            Case 5
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or &H8UL
        End Select
    End Sub

    ''' <summary>
    ''' Sets the forward direction for axis a and restarts the dead-man timer; the opposite
    ''' direction bit is cleared first, so both are never set together.
    ''' </summary>
    Protected Overrides Sub SetMoveForwardBitsAxis(a As Integer)

        Select Case a
            Case 0
                ' Clears KranbrueckeRueckwaerts (0x100000) before setting forward.
                Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFEFFFFFUL
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or eRcBits.KranbrueckeVorwaerts
            ' All trolley axes use the same direction pair; SetSelectionBitsAxis decides which
            ' trolley actually moves.
            Case 1, 2, 3, 4, 5
                Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFF7FFFFFUL
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or eRcBits.KatzeNachLinks
            Case Else
        End Select
        ' The timer restarts even when a is outside 0 to 5.
        DeadmanTimer.Start()
    End Sub

    ''' <summary>
    ''' Mirror of SetMoveForwardBitsAxis: the bridge runs backwards and the trolleys move right.
    ''' </summary>
    Protected Overrides Sub SetMoveReverseBitsAxis(a As Integer)

        Select Case a
            Case 0
                ' Clears KranbrueckeVorwaerts (0x80000) before setting backwards.
                Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFF7FFFFUL
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or eRcBits.KranbrueckeRueckwaerts
            Case 1, 2, 3, 4, 5
                Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFBFFFFFUL
                Me.mDeviceOutputBits = Me.mDeviceOutputBits Or eRcBits.KatzeNachRechts
            Case Else
        End Select
        DeadmanTimer.Start()

    End Sub

    ''' <summary>
    ''' Keeps only the horn and video bits (0x40001) and drops every selection and direction bit in
    ''' both halves. It also marks every axis as not moving.
    ''' </summary>
    Protected Overrides Sub ClearCraneSelectionBits()

        ' Bits 16 to 31 are cleared here except Hupe; the K1 output half can therefore change even
        ' if only the selection was meant to change.
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &H40001UL
        For I1 As Integer = 0 To mDriveAxis.Count - 1
            mDriveAxis(I1).mIsMoving = False
        Next

    End Sub

    ''' <summary>
    ''' Same bit result as ClearCraneSelectionBits; SendEmergencyStopBitsImmediately calls it before
    ''' writing to the boards.
    ''' </summary>
    Private Sub SetCraneEmergencyStopBits()

        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &H40001UL
        For I1 As Integer = 0 To mDriveAxis.Count - 1
            mDriveAxis(I1).mIsMoving = False
        Next

    End Sub

    ''' <summary>
    ''' Clears the two bridge directions, the bridge fast bit and both trolley directions (0x80000
    ''' to 0x800000), but leaves the selection bits set.
    ''' </summary>
    Protected Overrides Sub ClearCraneRunCmdBits()
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFF7FFFFUL
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFEFFFFFUL
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFDFFFFFUL
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFFBFFFFFUL
        Me.mDeviceOutputBits = Me.mDeviceOutputBits And &HFFFFFFFFFF7FFFFFUL
    End Sub

    ''' <summary>
    ''' Output masks used by the base class for the horn, the fast-run enable and the bridge fast
    ''' bit.
    ''' </summary>
    Protected Overrides ReadOnly Property OutBitsHupe As UInt32
        Get
            Return eRcBits.Hupe
        End Get
    End Property

    Protected Overrides ReadOnly Property OutBitsEnableFastRunning As UInt32
        Get
            Return eRcBits.SchnellfahrtFreigabe
        End Get
    End Property

    Protected Overrides ReadOnly Property OutBitsRunFast As UInt32
        Get
            Return eRcBits.KranbrueckeSchnell
        End Get
    End Property

    ''' <summary>
    ''' State of the pendant decoder, kept between calls: the key code and device name from the
    ''' previous poll decide whether a press starts, continues or stops.
    ''' </summary>
    Dim KeyCode As Integer
    Dim KeyCodeLast As Integer = 0
    Dim RcDeviceName As String = ""
    Dim RcDeviceNameLast As String = ""
    Dim MoveDirectionFromRcBtn As eRemoteDirection
    Dim DriveActionFromRc As eRemoteAction

    ''' <summary>
    ''' Decodes the pendant bits once per call and reports press transitions through
    ''' DoRemoteCtlAction. Save and light keys take priority over turn keys, and turn keys over
    ''' hoist keys. Unknown combinations count as no key.
    ''' </summary>
    Protected Overrides Sub HandleRemoteControlRequest()
        Dim RcRequestBitsPressed As Boolean
        ' monitor the input bits which drive the device in remote control mode 
        RcRequestBitsPressed = (Me.mDeviceInputBits And eRcBits.ZustandNotHalt) <> 0
        ' The pendant is accepted only while ZustandNotHalt (0x4000000) is set and
        ' FreigabeAutoPCBetrieb (0x1000000) is clear.
        RcRequestBitsPressed = RcRequestBitsPressed And (Me.mDeviceInputBits And eRcBits.FreigabeAutoPCBetrieb) = 0
        ' At least one of the front/rear selections has to be active.
        RcRequestBitsPressed = RcRequestBitsPressed And (Me.mDeviceInputBits And (eRcBits.AnwahlHubVorne Or eRcBits.AnwahlHubHinten)) <> 0
        ' An early return leaves KeyCodeLast and RcDeviceNameLast as they are, so the decoder
        ' picks up from its previous state once the conditions hold again.
        If Not RcRequestBitsPressed Then
            Exit Sub
        End If
        ' Example: left sail, lift, front selected gives input 0x890000, and the mask keeps
        ' 0x890000.
        KeyCode = Me.mDeviceInputBits And eRcBits.RelevantMoveBits

        ' SAVEPOSITIONS and LIGHTON are tested on single bits, so they win even if movement bits
        ' are pressed at the same time.
        If (KeyCode And eRcBits.SaveCurrentPositions) <> 0 Then
            RcDeviceName = "SAVEPOSITIONS"
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf (KeyCode And eRcBits.RequestLightOn) <> 0 Then
            RcDeviceName = "LIGHTON"
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf (KeyCode And eRcBits.IgnoreHubAnwahl) = eRcBits.SailLeftTurnLeft Then
            RcDeviceName = Me.RcTurnLeftName
            MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
        ElseIf (KeyCode And eRcBits.IgnoreHubAnwahl) = eRcBits.SailLeftTurnRight Then
            RcDeviceName = Me.RcTurnLeftName
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf (KeyCode And eRcBits.IgnoreHubAnwahl) = eRcBits.SailRightTurnLeft Then
            RcDeviceName = Me.RcTurnRightName
            MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
        ElseIf (KeyCode And eRcBits.IgnoreHubAnwahl) = eRcBits.SailRightTurnRight Then
            RcDeviceName = Me.RcTurnRightName
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf KeyCode = (eRcBits.SailLeftHoistFrontUp) Then
            RcDeviceName = (Me.RcHoistLeftName & "-0")
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf KeyCode = (eRcBits.SailLeftHoistFrontDn) Then
            RcDeviceName = (Me.RcHoistLeftName & "-0")
            MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
        ElseIf KeyCode = (eRcBits.SailLeftHoistRearUp) Then
            RcDeviceName = (Me.RcHoistLeftName & "-1")
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf KeyCode = (eRcBits.SailLeftHoistRearDn) Then
            RcDeviceName = (Me.RcHoistLeftName & "-1")
            MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
        ElseIf KeyCode = (eRcBits.SailRightHoistFrontUp) Then
            RcDeviceName = (Me.RcHoistRightName & "-0")
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf KeyCode = (eRcBits.SailRightHoistFrontDn) Then
            RcDeviceName = (Me.RcHoistRightName & "-0")
            MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
        ElseIf KeyCode = (eRcBits.SailRightHoistRearUp) Then
            RcDeviceName = (Me.RcHoistRightName & "-1")
            MoveDirectionFromRcBtn = eRemoteDirection.MAXPOS
        ElseIf KeyCode = (eRcBits.SailRightHoistRearDn) Then
            RcDeviceName = (Me.RcHoistRightName & "-1")
            MoveDirectionFromRcBtn = eRemoteDirection.MINPOS
        Else
            RcDeviceName = ""
        End If

        ' Transition table: no name to no name gives NoAction, no name to a name gives DriveStart,
        ' a name to no name gives DriveStop, and the same name with the same code gives
        ' DriveContinue.
        If (RcDeviceNameLast = "") Then

            If (RcDeviceName = "") Then
                ' all inputs are reset to zero
                DriveActionFromRc = eRemoteAction.NoAction
                RcDeviceNameLast = RcDeviceName
            Else
                ' new start request
                DriveActionFromRc = eRemoteAction.DriveStart
                RcDeviceNameLast = RcDeviceName
            End If

        Else
            ' On release, the stop is reported for the device that was running, with the last
            ' direction decoded.
            If (RcDeviceName = "") Then
                ' accept key in released condition and only once
                RcDeviceName = RcDeviceNameLast
                DriveActionFromRc = eRemoteAction.DriveStop
                RcDeviceNameLast = ""
            Else
                ' Both the name and the raw code have to stay the same. Switching front-up
                ' 0x890000 to front-down 0x850000 keeps the name "...-0" but changes the code, so
                ' it is handled as a stop.
                If (RcDeviceName = RcDeviceNameLast) AndAlso (KeyCode = KeyCodeLast) Then
                    ' same key is still pressed
                    DriveActionFromRc = eRemoteAction.DriveContinue
                    RcDeviceNameLast = RcDeviceName
                Else
                    ' stop for erroneous condition of multiple releases
                    RcDeviceName = RcDeviceNameLast
                    DriveActionFromRc = eRemoteAction.DriveStop
                    RcDeviceNameLast = ""

                End If
            End If
        End If
        ' Updated on every accepted poll, including stops.
        KeyCodeLast = KeyCode

        ' trigger final event
        If (Me.DoRemoteCtlAction IsNot Nothing) AndAlso (DriveActionFromRc <> eRemoteAction.NoAction) Then
            ' Example sequence for holding one hoist key for three polls and then releasing:
            ' Start, Continue, Continue, Stop.
            Me.DoRemoteCtlAction(RcDeviceName, MoveDirectionFromRcBtn, DriveActionFromRc)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes every axis panel and mirrors two device error bits in CheckBox4 and CheckBox6.
    ''' </summary>
    Private Sub UpdateGuiCranePositions()
        For I = 0 To Me.CraneAxis.Length - 1
            Me.CraneAxis(I).UpdateGui()
        Next
        CheckBox4.Checked = IsDeviceErrorBitSet(&H20)
        CheckBox6.Checked = IsDeviceErrorBitSet(&H2000)
    End Sub

    ''' <summary>
    ''' Clears all motion bits, sets the crane state to IdleFinished and writes both boards directly
    ''' on the calling thread, K1 first, without going through the UpdateWebIO tasks.
    ''' </summary>
    Protected Overrides Sub SendEmergencyStopBitsImmediately()
        Me.SetCraneEmergencyStopBits()

        Me.NewCraneState(eCraneState.IdleFinished)

        ' The K1 half holds the bridge and trolley direction bits, so it is written first.
        UpdateWebIoK1()
        UpdateWebIoK2()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Manual writes of each board from the test form, for the checkbox edits.
    ''' </summary>
    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        ' Set Output-Bits according to GUI and read back input bits
        UpdateWebIoK1()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Set Output-Bits according to GUI and read back input bits
        UpdateWebIoK2()
    End Sub


    ''' <summary>
    ''' CheckBox60 to CheckBox67 each control one K1 output bit, from 0x10000 to 0x800000, in enum
    ''' order. Paint sets these boxes from the output word, which fires these handlers again, but
    ''' they only write back the bit that was just read, so the word does not change.
    ''' </summary>
    Private Sub CheckBox60_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox60.CheckedChanged
        If CheckBox60.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H10000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFEFFFFUL
        End If
    End Sub

    Private Sub CheckBox61_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox61.CheckedChanged
        If CheckBox61.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H20000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFDFFFFUL
        End If
    End Sub

    Private Sub CheckBox62_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox62.CheckedChanged
        If CheckBox62.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H40000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFBFFFFUL
        End If
    End Sub

    Private Sub CheckBox63_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox63.CheckedChanged
        If CheckBox63.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H80000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFF7FFFFUL
        End If
    End Sub

    Private Sub CheckBox64_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox64.CheckedChanged
        If CheckBox64.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H100000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFEFFFFFUL
        End If
    End Sub

    Private Sub CheckBox65_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox65.CheckedChanged
        If CheckBox65.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H200000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFDFFFFFUL
        End If
    End Sub

    Private Sub CheckBox66_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox66.CheckedChanged
        If CheckBox66.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H400000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFBFFFFFUL
        End If
    End Sub

    Private Sub CheckBox67_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox67.CheckedChanged
        If CheckBox67.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H800000UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFF7FFFFFUL
        End If
    End Sub

    ''' <summary>
    ''' CheckBox80 to CheckBox85 each control one K2 output bit, from 0x1 to 0x20, in the same order
    ''' as the K2 output masks.
    ''' </summary>
    Private Sub CheckBox80_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox80.CheckedChanged
        If CheckBox80.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H1UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFEUL
        End If
    End Sub

    Private Sub CheckBox81_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox81.CheckedChanged
        If CheckBox81.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H2UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFDUL
        End If
    End Sub

    Private Sub CheckBox82_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox82.CheckedChanged
        If CheckBox82.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H4UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFBUL
        End If
    End Sub

    Private Sub CheckBox83_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox83.CheckedChanged
        If CheckBox83.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H8UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFF7UL
        End If
    End Sub

    Private Sub CheckBox84_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox84.CheckedChanged
        If CheckBox84.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H10UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFEFUL
        End If
    End Sub

    Private Sub CheckBox85_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox85.CheckedChanged
        If CheckBox85.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H20UL
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFDFUL
        End If
    End Sub
    ''' <summary>
    ''' Writes the low output half to board K2, reads its inputs into the low half of the input
    ''' word, and then derives the emergency stop and escape flags from those inputs. It can run on
    ''' a worker task, so the GUI is only flagged here and never updated directly.
    ''' </summary>
    Friend Sub UpdateWebIoK2()
        Dim OutBitsK2 As UInt16
        Dim InBitsK2 As UInt16
        Dim ReadBackBitsK2 As UInt16
        Dim ErrorLines As String = ""

        ' Only bits 0 to 15 are sent; for example, an output word of 0x00A20014 sends 0x0014.
        OutBitsK2 = CUShort(mDeviceOutputBits And &HFFFFUL)
        ' The read is done only after a successful write. If the write fails, InBitsK2 and
        ' ReadBackBitsK2 stay at 0, so the low input half is cleared, and the readback check below
        ' also reports an error unless the output was 0.
        If Not IsSimulationMode Then
            WebIoK2.WritePorts(OutBitsK2, ErrorLines)
            If (ErrorLines = "") Then
                WebIoK2.ReadPorts(InBitsK2, ReadBackBitsK2, ErrorLines)
            End If
            ' Only the low 16 bits are replaced, and the lock keeps the high half written by
            ' UpdateWebIoK1 on the parallel task.
            SyncLock InputBitsLock
                mDeviceInputBits = (mDeviceInputBits And &HFFFFFFFFFFFF0000UL) Or InBitsK2
            End SyncLock
        Else
            SyncLock InputBitsLock
                mDeviceInputBits = (mDeviceInputBits And &HFFFFFFFFFFFF0000UL)
                mDeviceInputBits = mDeviceInputBits Or InBitsK2
            End SyncLock
        End If
        ' Communication errors are logged and flagged, but processing goes on with the values
        ' already read.
        If (ErrorLines <> "") Then
            Log(3, ErrorLines)
            HasCommunicationError = True
        End If
        ' The board's readback has to match what was written; any difference sets
        ' ErrorWebIODataReadback.
        If Not IsSimulationMode Then
            If ReadBackBitsK2 <> OutBitsK2 Then
                ErrorLines = "Web-IO read back outbits are inconsistent."
                Log(3, ErrorLines)
                SetDeviceError(eSpecificErrorBits.ErrorWebIODataReadback)

            End If
        End If


        ' Emergency escape is debounced across two polls: two set polls in a row turn it on, two
        ' clear polls in a row turn it off, and a single change keeps the previous value. Example:
        ' polls 0, 1, 1 turn it on at the third poll.
        Me.EmergencyBitLast = Me.EmergencyBit
        If (mDeviceInputBits And eRcBits.Emergency) <> 0 Then
            Me.EmergencyBit = True
        Else
            Me.EmergencyBit = False
        End If

        ' Check for state change
        If Me.EmergencyBitLast AndAlso Me.EmergencyBit Then
            ' escape condition still exist
            mIsEmergencyEscape = True
        End If
        ' Only the pattern of two clear polls resets the escape.
        If Not Me.EmergencyBitLast AndAlso Not Me.EmergencyBit Then
            ' escape condition has been cleared
            mIsEmergencyEscape = False
        End If
        ' Emergency stop is active whenever StatusZNH (0x200) is clear.
        If Not IsSimulationMode Then
            If (mDeviceInputBits And eRcBits.StatusZNH) <> 0 Then
                mIsEmergencyStop = False
            Else
                mIsEmergencyStop = True
            End If
        Else
            If (mDeviceInputBits And &H8000000UL) <> 0 Then
                mIsEmergencyStop = False
            Else
                mIsEmergencyStop = True
            End If
            mIsEmergencyStop = False
            mIsEmergencyEscape = False
        End If

        ' Each completed K2 poll marks the emergency source as alive.
        mIsEmergencyProviderAlive = True
        ' Paint refreshes the K2 checkboxes on the UI thread once the form repaints.
        Me.MustUpdateK2GuiAfterGetStatus = True
        Me.Invalidate()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Writes the high output half to board K1, reads its inputs into the high half of the input
    ''' word, and sets mDriveEnableStatus from two of those inputs. Like the K2 update, it only
    ''' flags the GUI for the next repaint.
    ''' </summary>
    Friend Sub UpdateWebIoK1()
        Dim OutBitsK1 As UInt16
        Dim InBitsK1 As UInt16
        Dim ReadBackBitsK1 As UInt16
        Dim InBitsU32 As UInt32
        Dim ErrorLines As String = ""

        ' Bits 16 to 31 are sent; for example, an output word of 0x00A20014 sends 0x00A2.
        OutBitsK1 = CUShort(mDeviceOutputBits >> 16)
        If Not IsSimulationMode Then
            WebIoK1.WritePorts(OutBitsK1, ErrorLines)
            If (ErrorLines = "") Then
                WebIoK1.ReadPorts(InBitsK1, ReadBackBitsK1, ErrorLines)
            End If
            ' Widened to 32 bits before the shift so that the board's 16 bits land on bits 16 to
            ' 31.
            InBitsU32 = InBitsK1
            ' Keeps the low half owned by UpdateWebIoK2, for the same locking reason.
            SyncLock InputBitsLock
                mDeviceInputBits = (mDeviceInputBits And &HFFFFUL) Or (InBitsU32 << 16)
            End SyncLock
        Else
            SyncLock InputBitsLock
                mDeviceInputBits = (mDeviceInputBits And &HFFFFUL)
                InBitsU32 = InBitsK1
                mDeviceInputBits = mDeviceInputBits Or (InBitsU32 << 16)
            End SyncLock
        End If
        If (ErrorLines <> "") Then
            Log(3, ErrorLines)
            HasCommunicationError = True
        End If
        If Not IsSimulationMode Then
            If ReadBackBitsK1 <> OutBitsK1 Then
                ErrorLines = "Web-IO read back outbits are inconsistent."
                Log(3, ErrorLines)
                SetDeviceError(eSpecificErrorBits.ErrorWebIODataReadback)

            End If
        End If

        ' Driving is enabled only while both the Auto/PC release (0x1000000) and the Zielfahren
        ' confirm key (0x2000000) are set.
        If ((mDeviceInputBits And eRcBits.FreigabeAutoPCBetrieb) <> 0) _
                AndAlso (mDeviceInputBits And eRcBits.ZustimmZielfahren) <> 0 Then
            mDriveEnableStatus = True
        Else
            mDriveEnableStatus = False
        End If
        ' In simulation, driving is always enabled, whatever the input bits are.
        If Me.IsSimulationMode Then
            mDriveEnableStatus = True
        End If
        ' Paint compares the new enable status with the previous one and updates the drive buttons
        ' only when it has changed.
        Me.MustUpdateK1GuiAfterGetStatus = True
        Me.Invalidate()
        Exit Sub
 
     End Sub
    ''' <summary>
    ''' Mirrors the ten K2 input bits in CheckBox50 to CheckBox59, using the IN masks in enum order.
    ''' </summary>
    Private Sub UpdateGuiWebInBitsK2()
        If (mDeviceInputBits And eRcBits.SaveCurrentPositions) = 0 Then
            CheckBox50.Checked = False
        Else
            CheckBox50.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.RequestLightOn) = 0 Then
            CheckBox51.Checked = False
        Else
            CheckBox51.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.Distanzierung1) = 0 Then
            CheckBox52.Checked = False
        Else
            CheckBox52.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.Distanzierung2) = 0 Then
            CheckBox53.Checked = False
        Else
            CheckBox53.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.Distanzierung3) = 0 Then
            CheckBox54.Checked = False
        Else
            CheckBox54.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.Distanzierung4) = 0 Then
            CheckBox55.Checked = False
        Else
            CheckBox55.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.Emergency) = 0 Then
            CheckBox56.Checked = False
        Else
            CheckBox56.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.StatusZH) = 0 Then
            CheckBox57.Checked = False
        Else
            CheckBox57.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.StatusZA) = 0 Then
            CheckBox58.Checked = False
        Else
            CheckBox58.Checked = True
        End If
        If (mDeviceInputBits And eRcBits.StatusZNH) = 0 Then
            CheckBox59.Checked = False
        Else
            CheckBox59.Checked = True
        End If
     
    End Sub

    ''' <summary>
    ''' Mirrors the six K2 output bits in CheckBox80 to CheckBox85; this also fires their handlers,
    ''' which write back the same bits.
    ''' </summary>
    Private Sub UpdateGuiWebOutBitsK2()
        If (Me.mDeviceOutputBits And eRcBits.VideosperrungBruecke) = 0 Then
            CheckBox80.Checked = False
        Else
            CheckBox80.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.AuswahlKatzeSegelLinks) = 0 Then
            CheckBox81.Checked = False
        Else
            CheckBox81.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.AuswahlKatzeSegelRechts) = 0 Then
            CheckBox82.Checked = False
        Else
            CheckBox82.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.AuswahlKatzeKameraLinks) = 0 Then
            CheckBox83.Checked = False
        Else
            CheckBox83.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.AuswahlKatzeKameraMitte) = 0 Then
            CheckBox84.Checked = False
        Else
            CheckBox84.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.AuswahlKatzeKameraRechts) = 0 Then
            CheckBox85.Checked = False
        Else
            CheckBox85.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Mirrors the eleven K1 input bits in CheckBox30 to CheckBox40, using the high-word masks.
    ''' </summary>
    Private Sub UpdateGuiWebInBitsK1()
        If (Me.mDeviceInputBits And eRcBits.AnwahlHubVorne) = 0 Then
            CheckBox30.Checked = False
        Else
            CheckBox30.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.AnwahlHubHinten) = 0 Then
            CheckBox31.Checked = False
        Else
            CheckBox31.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.HubwerkHeben) = 0 Then
            CheckBox32.Checked = False
        Else
            CheckBox32.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.HubwerkSenken) = 0 Then
            CheckBox33.Checked = False
        Else
            CheckBox33.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.DrehenLinks) = 0 Then
            CheckBox34.Checked = False
        Else
            CheckBox34.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.DrehenRechts) = 0 Then
            CheckBox35.Checked = False
        Else
            CheckBox35.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.AuswahlLichtkatzeLinks) = 0 Then
            CheckBox36.Checked = False
        Else
            CheckBox36.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.AuswahlLichtkatzeRechts) = 0 Then
            CheckBox37.Checked = False
        Else
            CheckBox37.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.FreigabeAutoPCBetrieb) = 0 Then
            CheckBox38.Checked = False
        Else
            CheckBox38.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.ZustimmZielfahren) = 0 Then
            CheckBox39.Checked = False
        Else
            CheckBox39.Checked = True
        End If
        If (Me.mDeviceInputBits And eRcBits.ZustandNotHalt) = 0 Then
            CheckBox40.Checked = False
        Else
            CheckBox40.Checked = True
        End If
     
    End Sub
    ''' <summary>
    ''' Mirrors the eight K1 output bits in CheckBox60 to CheckBox67.
    ''' </summary>
    Private Sub UpdateGuiWebOutBitsK1()
        If (Me.mDeviceOutputBits And eRcBits.SchnellfahrtFreigabe) = 0 Then
            CheckBox60.Checked = False
        Else
            CheckBox60.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.AnwahlBruecke) = 0 Then
            CheckBox61.Checked = False
        Else
            CheckBox61.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.Hupe) = 0 Then
            CheckBox62.Checked = False
        Else
            CheckBox62.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.KranbrueckeVorwaerts) = 0 Then
            CheckBox63.Checked = False
        Else
            CheckBox63.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.KranbrueckeRueckwaerts) = 0 Then
            CheckBox64.Checked = False
        Else
            CheckBox64.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.KranbrueckeSchnell) = 0 Then
            CheckBox65.Checked = False
        Else
            CheckBox65.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.KatzeNachLinks) = 0 Then
            CheckBox66.Checked = False
        Else
            CheckBox66.Checked = True
        End If
        If (Me.mDeviceOutputBits And eRcBits.KatzeNachRechts) = 0 Then
            CheckBox67.Checked = False
        Else
            CheckBox67.Checked = True
        End If
    End Sub
  
    ''' <summary>
    ''' Starts or stops the whole polling cycle; the horn button is usable only while the tick timer
    ''' is running.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked Then
            TickTimer.Start()
            BtnCraneHorn.Enabled = True
        Else
            BtnCraneHorn.Enabled = False
            TickTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Runs once per second while the timer is running and either drives the group dead-man button
    ''' (CheckBox1 checked) or the six per-axis buttons. Label1 alternates colour on each tick as a
    ''' visible heartbeat.
    ''' </summary>
    Private Sub TickTimer_Tick(sender As System.Object, e As System.EventArgs) Handles TickTimer.Tick
        Dim ReqEnableDriving As Boolean
        ' Set by a dead man action that already ran this tick's update.
        IsGetStatusDone = False

        ' In group mode the dead-man state chooses the action: the first press starts a move,
        ' holding continues, and releasing stops the move and resets the button. In the idle state
        ' only the status is polled.
        If CheckBox1.Checked Then
            Select Case IxrarixDeadmanButton1.DeadmanState
                Case eDeadmanState.DoOnceAction
                    UpdateDriveBusAsync(eDriveAction.StartMove)
                Case eDeadmanState.Confirmed
                    UpdateDriveBusAsync(eDriveAction.ContinueMove)
                Case eDeadmanState.NotConfirmed
                    UpdateDriveBusAsync(eDriveAction.StopMoving)
                    IxrarixDeadmanButton1.Reset()
                Case eDeadmanState.Idle
                    UpdateDriveBusAsync(eDriveAction.GetStatus)
                Case Else
            End Select
        Else
            ' All alarm reset required first 
            ReqEnableDriving = (Me.mDriveEnableStatus) AndAlso (Me.mErrorBits = 0UL)
            ' Without the release inputs or with any error bit set, a running crane is stopped at
            ' once; a crane that is already idle or stopped is left alone, so the stop is not sent
            ' again on each tick.
            If Not ReqEnableDriving Then
                If Me.CraneState <> eCraneState.StopAndFinish Then
                    If Me.CraneState <> eCraneState.IdleFinished Then
                        SendEmergencyStopBitsImmediately()
                    End If
                End If
            Else
                ' Started before this tick's update, which stops it at its end.
                SupervisorTimer.Interval = 1000
                ' The supervisor timer restarts with a 1 s interval on every tick on which driving
                ' is allowed.
                SupervisorTimer.Start()

                ' Each axis panel button is processed in index order, from 0 to 5.
                Me.DoDeadmanBtnAction(0, Me.IxrarixCraneAxis1.IxrarixDeadmanButton1)
                Me.DoDeadmanBtnAction(1, Me.IxrarixCraneAxis2.IxrarixDeadmanButton1)
                Me.DoDeadmanBtnAction(2, Me.IxrarixCraneAxis3.IxrarixDeadmanButton1)
                Me.DoDeadmanBtnAction(3, Me.IxrarixCraneAxis4.IxrarixDeadmanButton1)
                Me.DoDeadmanBtnAction(4, Me.IxrarixCraneAxis5.IxrarixDeadmanButton1)
                Me.DoDeadmanBtnAction(5, Me.IxrarixCraneAxis6.IxrarixDeadmanButton1)
            End If
            ' Status is polled on every tick in single-axis mode that no dead man action updated,
            ' whether or not driving is allowed.
            If Not IsGetStatusDone Then UpdateDriveBusAsync(eDriveAction.GetStatus)
        End If
        ' Alternates between two colours on each tick, so a frozen timer shows up as a label that
        ' no longer changes.
        If Label1.BackColor = Color.YellowGreen Then
            Label1.BackColor = SystemColors.Control
        Else
            Label1.BackColor = Color.YellowGreen
        End If
    End Sub

    ''' <summary>
    ''' Applies the flags set by the board updates and the base class on the UI thread; each flag is
    ''' cleared before its GUI work, so one update is shown once.
    ''' </summary>
    Private Sub Ixrarix6223_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim K1ValueChanged As Boolean
        ' The K1 block also unlocks or locks the drive buttons when mDriveEnableStatus has changed
        ' since the last repaint.
        If (Me.MustUpdateK1GuiAfterGetStatus) Then
            Me.MustUpdateK1GuiAfterGetStatus = False
            Me.UpdateGuiWebInBitsK1()
            Me.UpdateGuiWebOutBitsK1()
            ' Example: the confirm key is pressed, so the status goes from False to True, and the
            ' buttons are enabled once, not on every repaint.
            K1ValueChanged = Me.mDriveEnableStatus <> Me.mDriveEnableStatusLast
            If (K1ValueChanged) Then
                Me.mDriveEnableStatusLast = Me.mDriveEnableStatus
                GuiEnableDriveBtns(Me.mDriveEnableStatus)
            End If
        End If
        If (Me.MustUpdateK2GuiAfterGetStatus) Then
            Me.MustUpdateK2GuiAfterGetStatus = False
            Me.UpdateGuiWebInBitsK2()
            Me.UpdateGuiWebOutBitsK2()
        End If
        ' Set outside this class when new positions are available.
        If (MustUpdateCranePositions) Then
            MustUpdateCranePositions = False
            UpdateGuiCranePositions()
        End If
        ' After the initial set positions are taken from the current positions, the six
        ' set-position boxes show them once.
        If Me.DoOnceInitSetPosGui Then
            Me.DoOnceInitSetPosGui = False
            IxrarixCraneAxis1.TextBox1.Text = Me.mDriveAxis(0).SetPosition
            IxrarixCraneAxis2.TextBox1.Text = Me.mDriveAxis(1).SetPosition
            IxrarixCraneAxis3.TextBox1.Text = Me.mDriveAxis(2).SetPosition
            IxrarixCraneAxis4.TextBox1.Text = Me.mDriveAxis(3).SetPosition
            IxrarixCraneAxis5.TextBox1.Text = Me.mDriveAxis(4).SetPosition
            IxrarixCraneAxis6.TextBox1.Text = Me.mDriveAxis(5).SetPosition
        End If
        ' Keeps CheckBox10 in step with the timer state; if the box actually changes, its handler
        ' runs and sets the horn button to match.
        CheckBox10.Checked = Me.TickTimer.Enabled
    End Sub

    ''' <summary>
    ''' Switching between group and single-axis mode moves the enable state from one set of dead-man
    ''' buttons to the other.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        GuiEnableDriveBtns(Me.mDriveEnableStatus)
    End Sub


    ''' <summary>
    ''' Only one mode is ever usable at a time: the per-axis buttons when CheckBox1 is unchecked,
    ''' and the group button when it is checked. Both sets are disabled while Enabled is False.
    ''' </summary>
    Private Sub GuiEnableDriveBtns(Enabled As Boolean)
        IxrarixCraneAxis1.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox1.Checked
        IxrarixCraneAxis2.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox1.Checked
        IxrarixCraneAxis3.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox1.Checked
        IxrarixCraneAxis4.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox1.Checked
        IxrarixCraneAxis5.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox1.Checked
        IxrarixCraneAxis6.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox1.Checked

        ' The group button is enabled only in group mode and while driving is allowed.
        IxrarixDeadmanButton1.Enabled = Enabled And CheckBox1.Checked

    End Sub

End Class
