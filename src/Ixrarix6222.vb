' Controls nine crane axes through two Web-IO modules by keeping one 32-bit output word and one
' 32-bit input word: the low 16 bits of each belong to module K4 and the high 16 bits to module
' K3. Axes 0, 3 and 6 are X axes, grouped in GroupX. Each X axis is paired with two further axes,
' which are selected by that axis's crane bit plus one of two trolley bits. Initialize reads the
' axis limits from a crane configuration file, links every GUI axis panel to its drive axis and
' opens both modules; New must run first, and the tick timer only makes sense after Initialize. On
' each one-second tick the code reads either the single group deadman button or every panel's own
' deadman button and issues a bus action, falling back to a status request. The selection and
' direction helpers only edit the output word, which UpdateWebIoK3 and UpdateWebIoK4 send while
' merging the inputs back; those two methods just raise flags, and the Paint handler turns the
' flags into checkbox and button updates.
Imports System.IO.Ports
Imports System.Threading.Thread
Imports System.Xml
Imports System.Net

''' <summary>
''' Overrides the IxrarixCraneController hooks that build output bits (selection, direction,
''' run-command clearing, horn and fast-run masks) and the X-group collision and fast-run rules, and
''' adds the Web-IO traffic and the GUI mirroring of both bit words.
''' </summary>
Public Class Ixrarix6222
    Inherits IxrarixCraneController


    'Property to access Serial Port
    Private p As SerialPort

    'Objekt WebIO K3 mit seinen Zugriffsmethoden
    Private WebIoK3 As New IxrarixWebIo("")
    ''' <summary>
    ''' Both modules are created unopened. Initialize opens each one only after a successful ping,
    ''' and the Disposed handler closes both. K4 carries bits 0-15 of the output and input words, K3
    ''' bits 16-31.
    ''' </summary>
    Private WebIoK4 As New IxrarixWebIo("")

    ' Sperrobjekt für das gemeinsame Eingangswort von K3 und K4
    Private ReadOnly InputBitsLock As New Object

    'Flag zur Auslösung des GUI-Updates
    Dim MustUpdateK3GuiAfterGetStatus As Boolean = False
    ''' <summary>
    ''' Raised by UpdateWebIoK3 and UpdateWebIoK4, which UpdateWebIO runs on worker tasks. Only the
    ''' Paint handler clears them, so the checkboxes are only changed during painting.
    ''' </summary>
    Dim MustUpdateK4GuiAfterGetStatus As Boolean = False

    Dim MustUpdateGuiCranePositions As Boolean = False

    Dim SelectedAxis As Integer = -1

    'Gruppe X Positionen zu prüfen
    Dim GroupXIsMoving As Boolean = False

    Dim BusTask As Task


    'Kran Hupe aktivieren von außen
    Private mActivateHornFromApp As Boolean

    ' Kran Hupe aktivieren vom Positionier-Sequencer
    Private ActivateHornFromPositioningSequencer As Boolean

    ' Kran Hupe aktivieren von DeadmanButtom
    Private ActivateHornFromDeadmanBtn As Boolean

    ' Kran Notausflucht
    Private EmergencyEscapeBit As Boolean = False

    ' Kran Notausflucht
    Private EmergencyEscapeBitLast As Boolean = False

    ' local IP address used if config entry contains new values
    Private WebIoIpK3, WebIoIpK4 As String

    ''' <summary>
    ''' Layout of the output word. Bits 0-4 go out on K4; bits 16-25 go out on K3 after the 16-bit
    ''' shift in UpdateWebIoK3. CraneStopAll has the same value as AnlageEIN, so And-masking the
    ''' word with it keeps only that one bit.
    ''' </summary>
    Public Enum eRcBits As Integer
        CraneStopAll = &H10                    ' 16

        ''' <summary>
        ''' Combines KranRrueckwaerts (0x200000) and KranVorwaerts (0x400000) into one mask covering
        ''' both crane directions.
        ''' </summary>
        RunCmdBits = &H600000                  ' 6291456

        ''' <summary>
        ''' SetSelectionBitsAxis combines one crane bit with an optional trolley bit. For example,
        ''' axis 4 gives AnwahlKran2 Or AnwahlKatze1 = 0x20000 Or 0x80000 = 0xA0000.
        ''' </summary>
        AnwahlKran1 = &H10000                  ' 65536
        AnwahlKran2 = &H20000                  ' 131072
        AnwahlKran3 = &H40000                  ' 262144
        AnwahlKatze1 = &H80000                 ' 524288
        AnwahlKatze2 = &H100000                ' 1048576
        ''' <summary>
        ''' SetMoveForwardBitsAxis and SetMoveReverseBitsAxis each clear the opposite crane
        ''' direction bit before setting their own.
        ''' </summary>
        KranVorwaerts = &H400000               ' 4194304
        KranRrueckwaerts = &H200000            ' 2097152
        Schnellgang = &H800000                 ' 8388608

        ''' <summary>
        ''' Shared by every trolley axis. Which trolley is addressed is told apart only by the
        ''' AnwahlKatze selection bits.
        ''' </summary>
        KatzeNachRechts = &H1000000            ' 16777216
        KatzeNachLinks = &H2000000             ' 33554432

        ''' <summary>
        ''' These five low bits are the only ones a caller can change through the DeviceOutputBits
        ''' setter.
        ''' </summary>
        Hupe = &H1
        SegelSindOben1 = &H2                 ' SegelOKOben1
        SegelSindOben2 = &H4                 ' SegelOKOben2
        SegelSindOben3 = &H8                 ' SegelOKOben3
        AnlageEIN = &H10                     ' Anlage EIN
    End Enum


    ''' <summary>
    ''' Reading returns the whole output word. Writing replaces only bits 0-4; selection and
    ''' direction bits cannot be changed this way.
    ''' </summary>
    Public Overrides Property DeviceOutputBits() As UInteger
        ' *********************************************************************************
        '   Change of length of output structures in process image
        ' *********************************************************************************
        Get
            Return mDeviceOutputBits
        End Get
        Set(ByVal value As UInteger)
            ' Keeps every bit above bit 4 and replaces bits 0-4 with those of value; any higher
            ' bits in value are dropped. For example, a word of 0x00410010 with value 0x13 becomes
            ' 0x00410000, then 0x00410013.
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFE0
            mDeviceOutputBits = mDeviceOutputBits Or (value And &H1F)
            ' Copies bits 0-4 onto CheckBox80-84. Their CheckedChanged handlers then write the
            ' same values back, so the word is left as just computed.
            UpdateGuiWebOutBitsK4()
        End Set
    End Property


    ''' <summary>
    ''' A stop button on any of the nine axis panels stops all axes and writes both modules at once,
    ''' not only the panel's own axis.
    ''' </summary>
    Private Sub Button7_Click() Handles IxrarixCraneAxis7.StopButtonClick, _
                                        IxrarixCraneAxis6.StopButtonClick, _
                                        IxrarixCraneAxis5.StopButtonClick, _
                                        IxrarixCraneAxis4.StopButtonClick, _
                                        IxrarixCraneAxis9.StopButtonClick, _
                                        IxrarixCraneAxis8.StopButtonClick, _
                                        IxrarixCraneAxis3.StopButtonClick, _
                                        IxrarixCraneAxis2.StopButtonClick, _
                                        IxrarixCraneAxis1.StopButtonClick
        SendEmergencyStopBitsImmediately()
    End Sub

    ''' <summary>
    ''' A set position typed into an axis panel moves the target bodies.
    ''' </summary>
    Private Sub ButtonSetPos_Click() Handles IxrarixCraneAxis7.SetPositionChanged, _
                                            IxrarixCraneAxis6.SetPositionChanged, _
                                            IxrarixCraneAxis5.SetPositionChanged, _
                                            IxrarixCraneAxis4.SetPositionChanged, _
                                            IxrarixCraneAxis9.SetPositionChanged, _
                                            IxrarixCraneAxis8.SetPositionChanged, _
                                            IxrarixCraneAxis3.SetPositionChanged, _
                                            IxrarixCraneAxis2.SetPositionChanged, _
                                            IxrarixCraneAxis1.SetPositionChanged
        UpdateTargetBodies()
    End Sub

    ' ************************************************************************************************************
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)
    ' ************************************************************************************************************

        Dim ErrText As String = ""
        Dim i As Integer
        Dim CraneConfigFile As String = ""
        Dim Cc As IxrarixCrane6222Config


        ' Copies the identity and ordering fields first, then validates the axes and
        ' configuration. Any exception thrown here leaves the DriveNotInitialized bit that New
        ' set, because that bit is only cleared on the last line of this method.
        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        mBusAddress = "----"
        mBusTimeForStatusUpdate = -1
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder     ' Notausreihenfolge
        ' Array.Clone gives a separate array, so later edits to DriveSetup.ConfigData do not alter
        ' mStaticConfigData.
        mStaticConfigData = CType(DriveSetup.ConfigData.Clone(), String())

        ' Exactly nine axes are required, because the code below indexes mDriveAxis 0 to 8
        ' directly and CraneAxis has nine slots.
        If DriveSetup.Axes.Length <> 9 Then
            Throw New ArgumentException("Number of DriveAxes must be 9.", "DriveAxes")
        End If

        ' Config portion for web-io.

        ' The ip addresses can be redefined here.
        FindConfigValue(DriveSetup.ConfigData, "WEBIO1IP", WebIoIpK3)
        ' WEBIO1IP feeds K3 and WEBIO2IP feeds K4. Both values must be literal IP addresses, since
        ' they are later passed to IPAddress.Parse.
        FindConfigValue(DriveSetup.ConfigData, "WEBIO2IP", WebIoIpK4)


        ' Config portion for cranes.

        ' Open the crane configuration file for second portion of config info.
        FindConfigValue(DriveSetup.ConfigData, "CRANECFG", CraneConfigFile)

        ' A missing or empty CRANECFG entry fails here, before any file is touched.
        If CraneConfigFile Is Nothing OrElse CraneConfigFile = "" Then
            Throw New ArgumentException("Config data error, invalid filename.", "CRANECFG")
        End If
        ' The configured name is joined to IxrarixDriveServices.ConfigPath by plain string
        ' concatenation.
        CraneConfigFile = IxrarixDriveServices.ConfigPath & CraneConfigFile


        'Gerätespezifische Files einlesen
        Try
            ' ReadFromFile reports failure by returning Nothing and filling ErrText. Turning that
            ' into an exception sends both failure paths into the same Catch, which wraps the
            ' error with the file name.
            Cc = IxrarixCrane6222Config.ReadFromFile(CraneConfigFile, ErrText)
            If Cc Is Nothing Then Throw New Exception(ErrText)
        Catch ex As Exception
            ErrText = "Datei " & CraneConfigFile & " konnte nicht gelesen werden." & vbNewLine
            Throw New Exception(ErrText, ex)
        End Try


        ' Drive axes declaration
        ' ********************************************************************************

        For i = 0 To DriveSetup.Axes.Length - 1
            Dim Da As New IxrarixDriveAxis

            ' Entry i must carry Index i, so axes must be listed in index order; any mismatch
            ' stops the whole initialization. mDriveAxis(i) is the axis just added only when the
            ' list starts empty.
            If DriveSetup.Axes(i).Index = i Then
                Da.mName = DriveSetup.Axes(i).Name
                Da.mLongName = DriveSetup.Axes(i).LongName
                Da.ParkPosition = DriveSetup.Axes(i).ParkPosition
                mDriveAxis.Add(Da)
                ' Links GUI panel i to drive axis i. The limits and speeds copied below are
                ' therefore set on the same object the panel refers to.
                CraneAxis(i).DriveAxisReference = mDriveAxis(i)
            Else
                Throw New System.Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next



        ' Reset all output bits.
        mDeviceOutputBits = 0
        ' The output word starts as AnlageEIN alone, 0x10.
        mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnlageEIN

        ' Every axis starts stopped, with no destination reached, no collision wait and no jam
        ' stop.
        For i = 0 To mDriveAxis.Count - 1
            mDriveAxis(i).mUnit = "mm"
            mDriveAxis(i).mIsMoving = False
            mDriveAxis(i).mDestinationReached = False
            mDriveAxis(i).mCollisionWait = False
            mDriveAxis(i).mStopJam = False

            ' wird benötigt da sonst vom Stillstand nie abgebremst wird.
            CraneAxis(i).JamStartupInhibitCountDown = 4
        Next

        mSerial = Cc.Serial


        ' *****************************************************************************
        '   LESEN VON DATEI 
        ' *****************************************************************************

        mDriveAxis(0).mMinPos = Cc.X1.MinPos
        mDriveAxis(0).mMaxPos = Cc.X1.MaxPos
        mDriveAxis(0).mTolerance = Cc.X1.Tolerance
        ' The panel caption uses the axis name taken from DriveSetup in the loop above.
        IxrarixCraneAxis1.GroupBox2.Text = mDriveAxis(0).Name
        mDriveAxis(0).TravelPerSecond = Cc.X1.TravelPerSecond
        mDriveAxis(0).BrakingDistance = Cc.X1.BrakingDistance
        mDriveAxis(0).BrakingRamp = Cc.X1.BrakingRamp
        mDriveAxis(0).TravelPerSecondFast = Cc.X1.TravelPerSecondFast
        mDriveAxis(0).BrakingDistanceFast = Cc.X1.BrakingDistanceFast
        mDriveAxis(0).BrakingRampFast = Cc.X1.BrakingRampFast
        mDriveAxis(0).mIsRunningFastSpeed = False
        mDriveAxis(0).OemDistanceLimit = Cc.X1.OemDistanceLimit

        ' Y axes get normal-speed values only. BrakingRampFast is forced to 0, and their other
        ' fast fields stay as the new drive axis object left them.
        mDriveAxis(1).mMinPos = Cc.Y11.MinPos
        mDriveAxis(1).mMaxPos = Cc.Y11.MaxPos
        mDriveAxis(1).mTolerance = Cc.Y11.Tolerance
        IxrarixCraneAxis2.GroupBox2.Text = mDriveAxis(1).Name
        mDriveAxis(1).TravelPerSecond = Cc.Y11.TravelPerSecond
        mDriveAxis(1).BrakingDistance = Cc.Y11.BrakingDistance
        mDriveAxis(1).BrakingRamp = Cc.Y11.BrakingRamp
        mDriveAxis(1).BrakingRampFast = 0      'Reset brakingramp

        mDriveAxis(2).mMinPos = Cc.Y12.MinPos
        mDriveAxis(2).mMaxPos = Cc.Y12.MaxPos
        mDriveAxis(2).mTolerance = Cc.Y12.Tolerance
        IxrarixCraneAxis3.GroupBox2.Text = mDriveAxis(2).Name
        mDriveAxis(2).TravelPerSecond = Cc.Y12.TravelPerSecond
        mDriveAxis(2).BrakingDistance = Cc.Y12.BrakingDistance
        mDriveAxis(2).BrakingRamp = Cc.Y12.BrakingRamp
        mDriveAxis(2).BrakingRampFast = 0      'Reset brakingramp

        mDriveAxis(3).mMinPos = Cc.X2.MinPos
        mDriveAxis(3).mMaxPos = Cc.X2.MaxPos
        mDriveAxis(3).mTolerance = Cc.X2.Tolerance
        IxrarixCraneAxis4.GroupBox2.Text = mDriveAxis(3).Name
        mDriveAxis(3).TravelPerSecond = Cc.X2.TravelPerSecond
        mDriveAxis(3).BrakingDistance = Cc.X2.BrakingDistance
        mDriveAxis(3).BrakingRamp = Cc.X2.BrakingRamp
        mDriveAxis(3).TravelPerSecondFast = Cc.X2.TravelPerSecondFast
        mDriveAxis(3).BrakingDistanceFast = Cc.X2.BrakingDistanceFast
        mDriveAxis(3).BrakingRampFast = Cc.X2.BrakingRampFast
        mDriveAxis(3).mIsRunningFastSpeed = False
        mDriveAxis(3).OemDistanceLimit = Cc.X2.OemDistanceLimit

        mDriveAxis(4).mMinPos = Cc.Y21.MinPos
        mDriveAxis(4).mMaxPos = Cc.Y21.MaxPos
        mDriveAxis(4).mTolerance = Cc.Y21.Tolerance
        IxrarixCraneAxis5.GroupBox2.Text = mDriveAxis(4).Name
        mDriveAxis(4).TravelPerSecond = Cc.Y21.TravelPerSecond
        mDriveAxis(4).BrakingDistance = Cc.Y21.BrakingDistance
        mDriveAxis(4).BrakingRamp = Cc.Y21.BrakingRamp
        mDriveAxis(4).BrakingRampFast = 0      'Reset brakingramp

        mDriveAxis(5).mMinPos = Cc.Y22.MinPos
        mDriveAxis(5).mMaxPos = Cc.Y22.MaxPos
        mDriveAxis(5).mTolerance = Cc.Y22.Tolerance
        IxrarixCraneAxis6.GroupBox2.Text = mDriveAxis(5).Name
        mDriveAxis(5).TravelPerSecond = Cc.Y22.TravelPerSecond
        mDriveAxis(5).BrakingDistance = Cc.Y22.BrakingDistance
        mDriveAxis(5).BrakingRamp = Cc.Y22.BrakingRamp
        mDriveAxis(5).BrakingRampFast = 0      'Reset brakingramp

        mDriveAxis(6).mMinPos = Cc.X3.MinPos
        mDriveAxis(6).mMaxPos = Cc.X3.MaxPos
        mDriveAxis(6).mTolerance = Cc.X3.Tolerance
        IxrarixCraneAxis7.GroupBox2.Text = mDriveAxis(6).Name
        mDriveAxis(6).TravelPerSecond = Cc.X3.TravelPerSecond
        mDriveAxis(6).BrakingDistance = Cc.X3.BrakingDistance
        mDriveAxis(6).BrakingRamp = Cc.X3.BrakingRamp
        mDriveAxis(6).TravelPerSecondFast = Cc.X3.TravelPerSecondFast
        mDriveAxis(6).BrakingDistanceFast = Cc.X3.BrakingDistanceFast
        mDriveAxis(6).BrakingRampFast = Cc.X3.BrakingRampFast
        mDriveAxis(6).mIsRunningFastSpeed = False
        mDriveAxis(6).OemDistanceLimit = Cc.X3.OemDistanceLimit

        mDriveAxis(7).mMinPos = Cc.Y31.MinPos
        mDriveAxis(7).mMaxPos = Cc.Y31.MaxPos
        mDriveAxis(7).mTolerance = Cc.Y31.Tolerance
        IxrarixCraneAxis8.GroupBox2.Text = mDriveAxis(7).Name
        mDriveAxis(7).TravelPerSecond = Cc.Y31.TravelPerSecond
        mDriveAxis(7).BrakingDistance = Cc.Y31.BrakingDistance
        mDriveAxis(7).BrakingRamp = Cc.Y31.BrakingRamp
        mDriveAxis(7).BrakingRampFast = 0      'Reset brakingramp


        mDriveAxis(8).mMinPos = Cc.Y32.MinPos
        mDriveAxis(8).mMaxPos = Cc.Y32.MaxPos
        mDriveAxis(8).mTolerance = Cc.Y32.Tolerance
        IxrarixCraneAxis9.GroupBox2.Text = mDriveAxis(8).Name
        mDriveAxis(8).TravelPerSecond = Cc.Y32.TravelPerSecond
        mDriveAxis(8).BrakingDistance = Cc.Y32.BrakingDistance
        mDriveAxis(8).BrakingRamp = Cc.Y32.BrakingRamp
        mDriveAxis(8).BrakingRampFast = 0      'Reset brakingramp

        ' The three X axes are added in the order 0, 3, 6. The gap tests in EstimateCraneFastRunX
        ' subtract a later group member's position from an earlier one's, so they expect the first
        ' member to be furthest along.
        GroupX = New IxrarixCraneGroupX
        GroupX.Clear()
        GroupX.Add(mDriveAxis(0))
        GroupX.Add(mDriveAxis(3))
        GroupX.Add(mDriveAxis(6))

        ' The drive is marked disabled and all deadman buttons are turned off. They come back only
        ' when UpdateWebIoK3 sees both enable inputs and Paint then calls GuiEnableDriveBtns.
        ClearErrors()

        IxrarixDeadmanButton1.Reset()

        mDriveEnableStatus = False
        GuiEnableDriveBtns(False)

        DeadmanTimer.Interval = 4000

        ErrText = ""
        ' Each module is pinged with a 600 ms timeout before it is opened. A failed ping or open
        ' sets mHasCommunicationError and logs the error, but Initialize continues, so the
        ' controller still ends up initialized without that module.
        If My.Computer.Network.Ping(WebIoIpK3, 600) Then
            WebIoK3.Open(System.Net.IPAddress.Parse(WebIoIpK3), 13314, ErrText)
            If ErrText <> "" Then
                mHasCommunicationError = True
                Log(3, ErrText)
            Else
                Log(1, "Web-IO K3 successfully opened.")
                mDeviceOutputBits = mDeviceOutputBits And &HC00FFFF
                ' Sends the high half to K3 at once and reads its inputs. That read also sets the
                ' drive enable status.
                UpdateWebIoK3()
            End If
        Else
            mHasCommunicationError = True
            Log(3, "Web-IO K3 ping failed.")
        End If

        ErrText = ""
        ' K4 goes through the same sequence; its first write carries the low half, including
        ' AnlageEIN.
        If My.Computer.Network.Ping(WebIoIpK4, 600) Then
            WebIoK4.Open(System.Net.IPAddress.Parse(WebIoIpK4), 13314, ErrText)
            If ErrText <> "" Then
                mHasCommunicationError = True
                Log(3, ErrText)
            Else
                Log(1, "Web-IO K4 successfully opened.")
                mDeviceOutputBits = mDeviceOutputBits And &HC00FFFF
                UpdateWebIoK4()
            End If
        Else
            mHasCommunicationError = True
            Log(3, "Web-IO K4 ping failed.")
        End If


        ' init vars for SetPosFromCurrentPos routine
        DoOnceInitSetPosFromCurrentPos = True


        CountProcessDataFailsAfterInit = 0

        TickTimer.Interval = 1000

        ' Hupe
        ' *********************************************************************************

        BtnCraneHorn.Enabled = False

        ' Cleared last, so only a run that got this far counts as initialized.
        ClearDeviceError(eErrorBits.DriveNotInitialized)

    End Sub



    ' ***********************************************************************************************************************
    Protected Overrides Sub EstimateCraneFastRunX(ByVal IsCollisionCheckingActive As Boolean)
    ' ***********************************************************************************************************************

        '   Ermittelt ob die Achsen im Eilgang fahren dürfen
        ' ********************************************************************************

        Dim IsAxisIncreasing As Boolean

        ' Only the mode without collision checking is handled here; passing True throws.
        If IsCollisionCheckingActive Then
            Throw New NotImplementedException("Function EstimateCraneFastRunX is not implemented in collision checking mode for IXRARIX6222.")
        End If

        ' GroupX.Axes(0) to (2) are handled by separate rules. Each X axis only compares itself
        ' with the neighbour it moves toward.
        For i = 0 To GroupX.Axes.Length - 1

            ' Reset first, so an axis whose condition fails runs at normal speed.
            GroupX.Axes(i).CanRunFast = False

            ' An axis whose set position equals its current position counts as not increasing.
            If GroupX.Axes(i).SetPosition > GroupX.Axes(i).CurrentPosition Then
                ' cranetravel is increasing mm position
                IsAxisIncreasing = True
            Else
                IsAxisIncreasing = False
            End If

            ' The first member may always run fast when moving up. Moving down, it needs a gap of
            ' more than 8000 to the second member; for example, 30000 against 21000 gives 9000, so
            ' fast is allowed.
            If i = 0 Then

                If IsAxisIncreasing Then
                    GroupX.Axes(0).CanRunFast = True

                Else

                    ' crane is moving backwards
                    If GroupX.Axes(0).CurrentPosition - GroupX.Axes(1).CurrentPosition > 8000 Then
                        GroupX.Axes(0).CanRunFast = True
                    End If

                End If
            ElseIf i = 1 Then

                ' The middle member checks the gap to the first member when moving up and to the
                ' third when moving down. With positions 30000, 21000 and 5000, moving up gives
                ' 9000 and moving down gives 16000, so both allow fast; at 22500, moving up gives
                ' only 7500.
                If IsAxisIncreasing Then
                    If GroupX.Axes(0).CurrentPosition - GroupX.Axes(1).CurrentPosition > 8000 Then
                        GroupX.Axes(1).CanRunFast = True
                    End If
                Else
                    If GroupX.Axes(1).CurrentPosition - GroupX.Axes(2).CurrentPosition > 8000 Then
                        GroupX.Axes(1).CanRunFast = True
                    End If
                End If

            ElseIf i = 2 Then

                ' The third member mirrors the first: moving down it is always fast, and moving up
                ' it needs a gap of more than 8000 to the middle member.
                If IsAxisIncreasing Then
                    If GroupX.Axes(1).CurrentPosition - GroupX.Axes(2).CurrentPosition > 8000 Then
                        GroupX.Axes(2).CanRunFast = True
                    End If
                Else

                    ' crane is moving backwards
                    GroupX.Axes(2).CanRunFast = True
                End If
            End If
        Next


    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub EstimateCooperationWaitX()
    ' ***********************************************************************************************************************

        '   Ermittlung der Kollisionswartestatus der Kräne
        ' *********************************************************************************

        'Collisions- und Wartestatus aufheben, wird dann gleich überprüft

        If mDriveAxis(0).SetPosition > mDriveAxis(0).CurrentPosition Then

            ' Each X axis's collision wait is recomputed from its own target and its neighbour's
            ' current position. Axis 0 moving up never waits.
            mDriveAxis(0).mCollisionWait = False

        Else
            ' Travel is negative
            If mDriveAxis(0).SetPosition < mDriveAxis(3).CurrentPosition + mDriveAxis(0).OemDistanceLimit Then
                ' Moving down, axis 0 waits while its target lies less than its OemDistanceLimit
                ' above axis 3's current position. With target 20000, axis 3 at 12000 and a limit
                ' of 9000, 20000 < 21000, so it waits; a target of 25000 would not.
                mDriveAxis(0).mCollisionWait = True

            Else
                mDriveAxis(0).mCollisionWait = False
            End If
        End If


        ' Axis 3 checks axis 0 when moving up and axis 6 when moving down, each time with its own
        ' limit. With target 28000, axis 0 at 35000 and a limit of 9000, 28000 > 26000, so it
        ' waits.
        If mDriveAxis(3).SetPosition > mDriveAxis(3).CurrentPosition Then
            ' moving in positive direction

            If mDriveAxis(3).SetPosition > mDriveAxis(0).CurrentPosition - mDriveAxis(3).OemDistanceLimit Then
                mDriveAxis(3).mCollisionWait = True

            Else
                mDriveAxis(3).mCollisionWait = False
            End If

        Else

            ' Moving down, axis 3 waits if its target comes within its limit above axis 6's
            ' current position.
            If mDriveAxis(3).SetPosition < mDriveAxis(6).CurrentPosition + mDriveAxis(3).OemDistanceLimit Then
                mDriveAxis(3).mCollisionWait = True

            Else
                mDriveAxis(3).mCollisionWait = False
            End If

        End If

        ' Axis 6 only has a neighbour above it. It waits when moving up if its target comes within
        ' its limit of axis 3, and it never waits when moving down.
        If mDriveAxis(6).SetPosition > mDriveAxis(6).CurrentPosition Then
            If mDriveAxis(6).SetPosition > mDriveAxis(3).CurrentPosition - mDriveAxis(6).OemDistanceLimit Then
                mDriveAxis(6).mCollisionWait = True

            Else
                mDriveAxis(6).mCollisionWait = False
            End If
        Else
            mDriveAxis(6).mCollisionWait = False
        End If

    End Sub

    ''' <summary>
    ''' Computes the same wait flags from the absolute distance between the current positions of
    ''' neighbouring X axes instead of from the target. An axis waits when that distance is at most
    ''' the moving axis's OemDistanceLimit.
    ''' </summary>
    Protected Sub SavedOldVersion_EstimateCooperationWaitX()

        Dim tmpDistance As Integer
        '   Ermittlung der Kollisionswartestatus der Kräne
        ' *********************************************************************************


        'Collisions- und Wartestatus aufheben, wird dann gleich überprüft

        If mDriveAxis(0).SetPosition > mDriveAxis(0).CurrentPosition Then
            'Verfahren positiv  (von links nach rechts)
            mDriveAxis(0).mCollisionWait = False


        Else

            'Verfahren negativ (von rechts nach links), Kran 1 prüfen

            tmpDistance = Math.Abs(mDriveAxis(0).CurrentPosition - mDriveAxis(3).CurrentPosition)
            ' With axis 0 at 30000, axis 3 at 24000 and a limit of 7000, the distance is 6000 ≤
            ' 7000, so axis 0 waits while moving down. Math.Abs makes the result independent of
            ' which axis is ahead.
            If tmpDistance > mDriveAxis(0).OemDistanceLimit Then
                'Fahrweg einfahren, keine Kollision
                mDriveAxis(0).mCollisionWait = False

            Else
                'Fahrweg nicht einfahren, Kollision
                mDriveAxis(0).mCollisionWait = True

            End If

        End If


        ' Moving up, axis 3 measures its distance to axis 0; moving down, to axis 6.
        If mDriveAxis(3).SetPosition > mDriveAxis(3).CurrentPosition Then
            'Verfahren positiv (von links nach rechts), Kran 1 prüfen
            tmpDistance = Math.Abs(mDriveAxis(0).CurrentPosition - mDriveAxis(3).CurrentPosition)

            If tmpDistance > mDriveAxis(3).OemDistanceLimit Then
                'Fahrweg einfahren, keiene Kollision
                mDriveAxis(3).mCollisionWait = False

            Else
                'Fahrweg nicht  einfahren, Kollision
                mDriveAxis(3).mCollisionWait = True

            End If

        Else
            'Verfahren negativ (von rechts nach links), Kran 2 prüfen

            tmpDistance = Math.Abs(mDriveAxis(6).CurrentPosition - mDriveAxis(3).CurrentPosition)


            ' The distance to axis 6 uses axis 3's own limit, not axis 6's.
            If tmpDistance > mDriveAxis(3).OemDistanceLimit Then
                'Fahrweg einfahren, keine Kollision
                mDriveAxis(3).mCollisionWait = False

            Else
                'Fahrweg nicht einfahren, Kollision
                mDriveAxis(3).mCollisionWait = True

            End If

        End If


        ' Axis 6 is compared with axis 3 only when moving up. Moving down it never waits, as in
        ' EstimateCooperationWaitX.
        If mDriveAxis(6).SetPosition > mDriveAxis(6).CurrentPosition Then
            'Verfahren positiv (von links nach rechts), Kran 3 prüfen
            tmpDistance = Math.Abs(mDriveAxis(6).CurrentPosition - mDriveAxis(3).CurrentPosition)


            If tmpDistance > mDriveAxis(6).OemDistanceLimit Then
                'Fahrweg einfahren, keine Kollision
                mDriveAxis(6).mCollisionWait = False

            Else
                'Fahrweg nicht einfahren, Kollision
                mDriveAxis(6).mCollisionWait = True

            End If

        Else
            'Fahrweg einfahren, keine Kollision
            mDriveAxis(6).mCollisionWait = False

        End If

    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)
        ' *********************************************************************************************************************
    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Function CanMoveAllX() As eCanMoveAllx
    ' ***********************************************************************************************************************

        '   Kann der Kran ALL Fahren ?
        ' *********************************************************************************

        Dim XMoveForwardAllowed As Boolean
        Dim XMoveBackwardAllowed As Boolean


        ' Forward needs all three X axes to be below their requested position by more than their
        ' tolerance. With requested 10000 and tolerance 50, a position of 9940 qualifies and 9960
        ' does not; one axis that does not qualify denies the whole group move.
        XMoveForwardAllowed = (mDriveAxis(0).mCurrentPosition < (mDriveAxis(0).mSetPositionRequested - mDriveAxis(0).mTolerance) AndAlso
                               mDriveAxis(3).mCurrentPosition < (mDriveAxis(3).mSetPositionRequested - mDriveAxis(3).mTolerance) AndAlso
                               mDriveAxis(6).mCurrentPosition < (mDriveAxis(6).mSetPositionRequested - mDriveAxis(6).mTolerance))

        ' Backward mirrors forward: all three axes must be above requested plus tolerance.
        XMoveBackwardAllowed = (mDriveAxis(0).mCurrentPosition > (mDriveAxis(0).mSetPositionRequested + mDriveAxis(0).mTolerance) AndAlso
                                mDriveAxis(3).mCurrentPosition > (mDriveAxis(3).mSetPositionRequested + mDriveAxis(3).mTolerance) AndAlso
                                mDriveAxis(6).mCurrentPosition > (mDriveAxis(6).mSetPositionRequested + mDriveAxis(6).mTolerance))

        Dim OkAll As Boolean

        ' If any of the three X axes has reached its destination or has a collision stop or jam
        ' stop, the group move is blocked in both directions.
        OkAll = True
        'Coll-Wait-, Stopstatus
        OkAll = OkAll AndAlso Not mDriveAxis(0).mDestinationReached AndAlso
                               Not mDriveAxis(0).mCollisionStop AndAlso
                               Not mDriveAxis(0).mStopJam
        OkAll = OkAll AndAlso Not mDriveAxis(3).mDestinationReached AndAlso
                               Not mDriveAxis(3).mCollisionStop AndAlso
                               Not mDriveAxis(3).mStopJam
        OkAll = OkAll AndAlso Not mDriveAxis(6).mDestinationReached AndAlso
                               Not mDriveAxis(6).mCollisionStop AndAlso
                               Not mDriveAxis(6).mStopJam

        ' Forward is tested first. With non-negative tolerances both conditions cannot hold at
        ' once, and axes that need different directions give No.
        If OkAll AndAlso XMoveForwardAllowed Then

            Return eCanMoveAllx.Forward

        End If

        If OkAll AndAlso XMoveBackwardAllowed Then

            Return eCanMoveAllx.Backward

        End If

        Return eCanMoveAllx.No

    End Function

    ' ***********************************************************************************************************************
    Protected Overrides Function IsDestinationCollisionFree() As Boolean
    ' ***********************************************************************************************************************

        '   Ermitlung ob die Aufsetzpositionen kollisionsfrei sind
        ' *********************************************************************************

        Dim IsCollisionFree As Boolean = True

        'Kollsion abfragen
        If mDriveAxis(3).mSetPositionFromDevice + 2700 > mDriveAxis(0).mSetPositionFromDevice - 2700 Then
            ' Reached when the device targets of axis 0 and axis 3 are less than 5400 apart, since
            ' 2700 is added to one and subtracted from the other. Targets 20000 and 14000 pass
            ' (16700 is not above 17300); 20000 and 15000 fail; a gap of exactly 5400 passes.
            IsCollisionFree = False

        End If

        ' The same spacing rule between axis 3 and axis 6 also requires axis 3's target to lie
        ' above axis 6's.
        If mDriveAxis(6).mSetPositionFromDevice + 2700 > mDriveAxis(3).mSetPositionFromDevice - 2700 Then
            IsCollisionFree = False

        End If

        'MIN/MAX Positions-überprüfung
        If mDriveAxis(0).mSetPositionFromDevice > mDriveAxis(0).mMaxPos Then IsCollisionFree = False


        ' Only the outer limits are tested: axis 0 against MaxPos and axis 6 against MinPos.
        If mDriveAxis(6).mSetPositionFromDevice < mDriveAxis(6).mMinPos Then IsCollisionFree = False

        ' Returns False if any check failed. All checks use the targets from the device, not the
        ' current positions.
        Return IsCollisionFree

    End Function

    ' ***********************************************************************************************************************
    Protected Overrides Sub UpdateWebIO()
    ' ***********************************************************************************************************************

        'Multitasking-Task erzeugen, K3 und K4 gleichzeitig anpingen
        ' *********************************************************************************

        Dim TaskK3 As Task = New Task(Sub() UpdateWebIoK3())
        ' Updates K3 and K4 on two tasks at once and returns when both are done. Inside each
        ' update, the shared input word is guarded by InputBitsLock.
        Dim TaskK4 As Task = New Task(Sub() UpdateWebIoK4())

        Try

            TaskK3.Start()
            TaskK4.Start()
            ' WaitAll reports task failures as an AggregateException. Its InnerException is the
            ' first task's exception, which is what gets logged.
            Task.WaitAll(TaskK3, TaskK4)

        Catch ex As Exception
            Log(3, "Exception from " & ex.InnerException.Source & ", " & ex.InnerException.Message)
        End Try

    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub SetSelectionBitsAxis(ByVal a As Integer)
        '   Achse aktiveren Funkanlage;
        ' **********************************************************************************************************************

        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFF7FFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFEFFFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFEFFFFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFDFFFFFF


        ' The four masks above clear AnwahlKatze1, AnwahlKatze2 and both trolley direction bits;
        ' the crane selection bits are left as they were. Axis a adds crane bit a \ 3 + 1, and a
        ' Mod 3 of 1 or 2 adds AnwahlKatze1 or AnwahlKatze2. For example, a = 7 gives AnwahlKran3
        ' Or AnwahlKatze1 = 0xC0000. Any other value of a only clears.
        Select Case a
            Case 0
                ' Achse 1
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran1

            Case 1
                ' Achse 2
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran1

                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKatze1

            Case 2
                ' Achse 3
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran1
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKatze2

            Case 3
                ' Achse 4
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran2

            Case 4
                ' Achse 5
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran2
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKatze1

            Case 5
                ' Achse 6
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran2
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKatze2

            Case 6
                ' Achse 7
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran3

            Case 7
                ' Achse 8
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran3
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKatze1

            Case 8
                ' Achse 9
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran3
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKatze2

        End Select

    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub SetSelectionBitsAllX()
        '   Alle Achsen aktivieren Funkanlage;
        ' **********************************************************************************************************************

        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFF7FFFF
        ' Together with the mask above, these clear trolley selection and trolley direction. All
        ' three crane bits are then set, giving 0x70000 in bits 16-18 with no trolley selected.
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFEFFFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFEFFFFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFDFFFFFF

        ' Kran 1
        mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran1

        ' Kran 2
        mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran2

        ' Kran 3
        mDeviceOutputBits = mDeviceOutputBits Or eRcBits.AnwahlKran3
    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub SetMoveForwardBitsAxis(ByVal a As Integer)
        'Verfahren vorwärts aktivieren, Funkanlage;
        ' **********************************************************************************************************************

        Select Case a
            ' Crane axes clear KranRrueckwaerts before setting KranVorwaerts. Trolley axes clear
            ' KatzeNachLinks before setting KatzeNachRechts, so this method never leaves both bits
            ' of a pair set.
            Case 0, 3, 6
                ' KranVorwaerts 
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFDFFFFF
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.KranVorwaerts

            Case 1, 4, 7
                ' KatzeNachRechts
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFDFFFFFF
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.KatzeNachRechts

            ' Both trolley groups set the same bits here; only SetSelectionBitsAxis tells them
            ' apart.
            Case 2, 5, 8

                ' KatzeNachRechts
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFDFFFFFF
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.KatzeNachRechts
        End Select

        ' Every direction command restarts DeadmanTimer, whose interval of 4000 is set in
        ' Initialize.
        DeadmanTimer.Start()

    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub SetMoveReverseBitsAxis(ByVal a As Integer)
        'Verfahren rückwärts aktivieren, Funkanlage;
        ' **********************************************************************************************************************

        Select Case a
            ' Mirrors SetMoveForwardBitsAxis: the forward bit of the pair is cleared before the
            ' reverse bit is set.
            Case 0, 3, 6
                ' KranRrueckwaerts
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFBFFFFF
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.KranRrueckwaerts

            Case 1, 4, 7

                'KatzeNachLinks    
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFEFFFFFF
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.KatzeNachLinks

            Case 2, 5, 8
                'KatzeNachLinks    
                mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFEFFFFFF
                mDeviceOutputBits = mDeviceOutputBits Or eRcBits.KatzeNachLinks
        End Select

        DeadmanTimer.Start()

    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub ClearCraneSelectionBits()
    ' ***********************************************************************************************************************

        '   Achswahl- und Fahrkommandobits löschen
        ' *********************************************************************************

        System.Diagnostics.Debug.WriteLine("6222 Clear crane Selection bits")

        ' Kranauswahl und Fahren löschen
        mDeviceOutputBits = mDeviceOutputBits And eRcBits.CraneStopAll

        ' The And with CraneStopAll above keeps only bit 0x10. Selection, direction, Schnellgang
        ' and the other low bits, including Hupe, are all cleared; for example, 0x4B0011 becomes
        ' 0x10. The loop then marks every axis as not moving.
        For i = 0 To mDriveAxis.Count - 1
            mDriveAxis(i).mIsMoving = False
        Next

    End Sub

    ' ***********************************************************************************************************************
    Private Sub SetCraneEmergencyStopBits()
        ' ***********************************************************************************************************************

        '   NOT AUS
        ' *********************************************************************************

        ' Kranauswahl und Fahren löschen
        mDeviceOutputBits = mDeviceOutputBits And eRcBits.CraneStopAll

        ' Has the same effect on the bits and axes as ClearCraneSelectionBits, without the debug
        ' trace.
        For i = 0 To mDriveAxis.Count - 1
            mDriveAxis(i).mIsMoving = False
        Next

    End Sub

    ' ***********************************************************************************************************************
    Protected Overrides Sub ClearCraneRunCmdBits()
        ' ***********************************************************************************************************************

        '   Fahrbefehlbits löschne
        ' *********************************************************************************

        System.Diagnostics.Debug.WriteLine("ClearCraneRunCmdBits")

        ' Clears both crane direction bits (RunCmdBits, 0x600000), Schnellgang and both trolley
        ' direction bits. Selection bits stay, so the current axis selection survives.
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFF9FFFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFF7FFFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFDFFFFFF
        mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFEFFFFFF

    End Sub


    ''' <summary>
    ''' These three properties give the base class the output bits for the horn, fast-run enabling
    ''' and fast running.
    ''' </summary>
    Protected Overrides ReadOnly Property OutBitsHupe() As UInteger
        Get
            Return eRcBits.Hupe
        End Get
    End Property

    Protected Overrides ReadOnly Property OutBitsEnableFastRunning() As UInteger
        Get
            Return 14
        End Get
    End Property

    Protected Overrides ReadOnly Property OutBitsRunFast() As UInteger
        Get
            Return eRcBits.Schnellgang
        End Get
    End Property

    '  *********************************************************************************************************************
    Private Sub UpdateGuiCranePositions()
    '  *********************************************************************************************************************

    ' Update cranes positions from devices to user gui IxrarixCraneAxis.
    ' *********************************************************************************

        For a = 0 To CraneAxis.Length - 1
            ' Called from Paint when MustUpdateCranePositions is set; refreshes all nine panels.
            CraneAxis(a).UpdateGui()
        Next

        ' The two check boxes show whether device error bits 0x20 and 0x2000 are set.
        CheckBox4.Checked = IsDeviceErrorBitSet(&H20)
        CheckBox6.Checked = IsDeviceErrorBitSet(&H2000)

    End Sub


    '  ************************************************************************************************************************
    Protected Overrides Sub SendEmergencyStopBitsImmediately()
    '  ************************************************************************************************************************

    '  Enforce all drive axes down and update web-io.
    ' *********************************************************************************

        SetCraneEmergencyStopBits()
        ' The state is set before the writes. The tick handler checks it, so a disabled or faulted
        ' drive does not get a new stop on every tick.
        NewCraneState(IxrarixCraneController.eCraneState.IdleFinished)

        ' Both modules are written one after the other on the calling thread, without waiting for
        ' the next tick.
        UpdateWebIoK3()
        UpdateWebIoK4()

    End Sub


    ' ******************************************************************************************************
    ' **                         O U T P U T S                   RcControl                               **
    ' ******************************************************************************************************



    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' *********************************************************************************
        '   K3 SIMULATION 
        ' *********************************************************************************

        UpdateWebIoK3()
    End Sub

    ''' <summary>
    ''' Runs one manual write/read cycle for K4; Button12 does the same for K3.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' *********************************************************************************
        '   K4 SIMULATION 
        ' *********************************************************************************

        UpdateWebIoK4()
    End Sub


    ''' <summary>
    ''' CheckBox60 to CheckBox69 set or clear output bits 16-25, from AnwahlKran1 up to
    ''' KatzeNachLinks, without sending them; the next UpdateWebIoK3 carries them out. When
    ''' UpdateGuiWebOutBitsK3 sets these boxes, the resulting event writes each bit back to the
    ''' value it already has.
    ''' </summary>
    Private Sub CheckBox60_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox60.CheckedChanged
        If CheckBox60.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H10000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFEFFFF
        End If
    End Sub

    Private Sub CheckBox61_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox61.CheckedChanged
        If CheckBox61.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H20000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFDFFFF
        End If
    End Sub

    Private Sub CheckBox62_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox62.CheckedChanged
        If CheckBox62.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H40000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFBFFFF
        End If
    End Sub

    Private Sub CheckBox63_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox63.CheckedChanged
        If CheckBox63.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H80000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFF7FFFF
        End If
    End Sub

    Private Sub CheckBox64_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox64.CheckedChanged
        If CheckBox64.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H100000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFEFFFFF
        End If
    End Sub

    Private Sub CheckBox65_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox65.CheckedChanged
        If CheckBox65.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H200000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFDFFFFF
        End If
    End Sub

    Private Sub CheckBox66_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox66.CheckedChanged
        If CheckBox66.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H400000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFBFFFFF
        End If
    End Sub

    Private Sub CheckBox67_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox67.CheckedChanged
        If CheckBox67.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H800000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFF7FFFFF
        End If
    End Sub

    Private Sub CheckBox68_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox68.CheckedChanged
        If CheckBox68.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H1000000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFEFFFFFF
        End If
    End Sub

    Private Sub CheckBox69_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox69.CheckedChanged
        If CheckBox69.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H2000000
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFDFFFFFF
        End If
    End Sub


    ''' <summary>
    ''' CheckBox80 to CheckBox84 do the same for bits 0-4, Hupe to AnlageEIN, which go out with the
    ''' next UpdateWebIoK4.
    ''' </summary>
    Private Sub CheckBox80_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox80.CheckedChanged
        If CheckBox80.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H1
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFE
        End If
    End Sub

    Private Sub CheckBox81_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox81.CheckedChanged
        If CheckBox81.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H2
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFD
        End If
    End Sub

    Private Sub CheckBox82_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox82.CheckedChanged
        If CheckBox82.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H4
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFFB
        End If
    End Sub

    Private Sub CheckBox83_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox83.CheckedChanged
        If CheckBox83.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H8
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFF7
        End If
    End Sub

    Private Sub CheckBox84_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox84.CheckedChanged
        If CheckBox84.Checked Then
            mDeviceOutputBits = mDeviceOutputBits Or &H10
        Else
            mDeviceOutputBits = mDeviceOutputBits And &HFFFFFFFFFFFFFFEF
        End If
    End Sub

    '##################################################################
    '       WEB-IO MODULES REQUEST!
    '##################################################################

    Friend Sub UpdateWebIoK4()
        ' Writes the low 16 bits of the output word to K4 and reads back its input and output
        ' ports. The inputs go into bits 0-15 of mDeviceInputBits, and the readback is compared
        ' with what was written. GUI changes are left to the Paint handler.
        Dim PortDataK4_1, PortDataK4_2 As UInt16
        Dim ErrorText As String = ""

        Dim PortDataK4_1_toWrite As UInt16

        PortDataK4_1_toWrite = CUShort(mDeviceOutputBits And &HFFFF)

        ' The write comes before the read, so the read-back output port reflects this write.
        WebIoK4.WritePorts(PortDataK4_1_toWrite, ErrorText)

        ' A failed write skips the read, so both port values stay 0. The input half is then
        ' cleared, and any nonzero written word also raises the readback error.
        If ErrorText = "" Then
            WebIoK4.ReadPorts(PortDataK4_1, PortDataK4_2, ErrorText)                  ' Eingänge
        End If

        ' Locked because UpdateWebIoK3 may rewrite the upper half of the same word at the same
        ' moment. Only bits 0-15 are replaced here.
        SyncLock InputBitsLock
            mDeviceInputBits = mDeviceInputBits And &HFFFFFFFFFFFF0000
            mDeviceInputBits = mDeviceInputBits Or PortDataK4_1
        End SyncLock

        If ErrorText <> "" Then
            Log(3, ErrorText)
            HasCommunicationError = True
        End If

        ' Check states of the output ports
        If PortDataK4_2 <> PortDataK4_1_toWrite Then
            ErrorText = "Web-IO read back outbits are inconsistent."
            Log(3, ErrorText)
            SetDeviceError(eSpecificErrorBits.ErrorWebIODataReadback)
        End If

        ' Paint will update the K4 input and output check boxes.
        MustUpdateK4GuiAfterGetStatus = True
        Me.Invalidate()     'Paint Event ausführen

    End Sub


    Friend Sub UpdateWebIoK3()
        ' Runs the same cycle for K3 with the upper half of both words. It then evaluates the
        ' inputs that decide emergency escape and drive enable.
        Dim PortDataK3_1, PortDataK3_2 As UInt16
        Dim ErrorText As String = ""

        Dim PortDataK3_1_toWrite As UInt16

        ' Sends the upper half of the word; for example, an output word of 0x00C50010 sends 0x00C5
        ' to K3.
        PortDataK3_1_toWrite = CUShort(mDeviceOutputBits >> 16)

        WebIoK3.WritePorts(PortDataK3_1_toWrite, ErrorText)

        If ErrorText = "" Then
            WebIoK3.ReadPorts(PortDataK3_1, PortDataK3_2, ErrorText)                  ' Eingänge
        End If

        ' Keeps bits 0-15, which belong to K4, and replaces bits 16-31 under the same lock.
        SyncLock InputBitsLock
            mDeviceInputBits = mDeviceInputBits And &HFFFF
            ' Widened to 32 bits before shifting. In VB, shifting a 16-bit value uses the count
            ' modulo 16, so shifting it by 16 would leave it unchanged.
            Dim tmp As UInt32 = PortDataK3_1
            mDeviceInputBits = mDeviceInputBits Or (tmp << 16)
        End SyncLock

        If ErrorText <> "" Then
            Log(3, ErrorText)
            HasCommunicationError = True
        End If

        ' Check states of the output ports
        If PortDataK3_2 <> PortDataK3_1_toWrite Then
            ErrorText = "Web-IO read back outbits are inconsistent."
            Log(3, ErrorText)
            SetDeviceError(eSpecificErrorBits.ErrorWebIODataReadback)
        End If


        ' mIsEmergencyEscape only changes when two consecutive K3 reads agree. It is set after two
        ' reads with bit 0x4000000 and cleared after two without; a single differing read keeps
        ' the previous value. Reads of 1, 1 set it, a following 0 keeps it, and a second 0 clears
        ' it.
        EmergencyEscapeBitLast = EmergencyEscapeBit
        If ((mDeviceInputBits And &H4000000) <> 0) Then
            EmergencyEscapeBit = True
        Else
            EmergencyEscapeBit = False
        End If

        If EmergencyEscapeBitLast AndAlso EmergencyEscapeBit Then

            mIsEmergencyEscape = True
        End If

        If Not EmergencyEscapeBitLast AndAlso Not EmergencyEscapeBit Then

            mIsEmergencyEscape = False
        End If

        ' Emergency stop is reset on every K3 update; nothing in this method sets it.
        mIsEmergencyStop = False

        ' Drive enable needs both input bits 0x1000000 and 0x8000000. An upper input word of
        ' 0x0900 gives True; 0x0100 gives False.
        If ((mDeviceInputBits And &H1000000) <> 0) AndAlso
           ((mDeviceInputBits And &H8000000) <> 0) Then
            mDriveEnableStatus = True
        Else
            mDriveEnableStatus = False
        End If

        ' Paint will update the K3 check boxes and, if drive enable changed, the deadman buttons.
        MustUpdateK3GuiAfterGetStatus = True
        Me.Invalidate()     'Paint Event ausführen

    End Sub

    ' ******************************************************************************************************
    ' **              Funktion IsInRcStatusWord();                                                        **
    ' ******************************************************************************************************

    'INPUTS!

    Private Sub UpdateGuiWebInBitsK4()

        ' Input bits 0-9 go to CheckBox50 to CheckBox59 and bit 10 to CheckBox48. The remaining
        ' bits of the lower half are not shown.
        If (mDeviceInputBits And &H1) = 0 Then
            CheckBox50.Checked = False
        Else
            CheckBox50.Checked = True
        End If

        If (mDeviceInputBits And &H2) = 0 Then
            CheckBox51.Checked = False
        Else
            CheckBox51.Checked = True
        End If

        If (mDeviceInputBits And &H4) = 0 Then
            CheckBox52.Checked = False
        Else
            CheckBox52.Checked = True
        End If

        If (mDeviceInputBits And &H8) = 0 Then
            CheckBox53.Checked = False
        Else
            CheckBox53.Checked = True
        End If

        If (mDeviceInputBits And &H10) = 0 Then
            CheckBox54.Checked = False
        Else
            CheckBox54.Checked = True
        End If

        If (mDeviceInputBits And &H20) = 0 Then
            CheckBox55.Checked = False
        Else
            CheckBox55.Checked = True
        End If

        If (mDeviceInputBits And &H40) = 0 Then
            CheckBox56.Checked = False
        Else
            CheckBox56.Checked = True
        End If

        If (mDeviceInputBits And &H80) = 0 Then
            CheckBox57.Checked = False
        Else
            CheckBox57.Checked = True
        End If

        If (mDeviceInputBits And &H100) = 0 Then
            CheckBox58.Checked = False
        Else
            CheckBox58.Checked = True
        End If

        If (mDeviceInputBits And &H200) = 0 Then
            CheckBox59.Checked = False
        Else
            CheckBox59.Checked = True
        End If

        If (mDeviceInputBits And &H400) = 0 Then
            CheckBox48.Checked = False                      ' Funk ist ein
        Else
            CheckBox48.Checked = True
        End If
    End Sub

    ' OUTPUTS!
    Private Sub UpdateGuiWebOutBitsK4()

        ' Mirrors output bits 0-4 onto CheckBox80 to CheckBox84.
        If (mDeviceOutputBits And &H1) = 0 Then
            CheckBox80.Checked = False
        Else
            CheckBox80.Checked = True
        End If
        If (mDeviceOutputBits And &H2) = 0 Then
            CheckBox81.Checked = False
        Else
            CheckBox81.Checked = True
        End If
        If (mDeviceOutputBits And &H4) = 0 Then
            CheckBox82.Checked = False
        Else
            CheckBox82.Checked = True
        End If
        If (mDeviceOutputBits And &H8) = 0 Then
            CheckBox83.Checked = False
        Else
            CheckBox83.Checked = True
        End If
        If (mDeviceOutputBits And &H10) = 0 Then
            CheckBox84.Checked = False
        Else
            CheckBox84.Checked = True
        End If

    End Sub

    Private Sub UpdateGuiWebInBitsK3()

        ' Input bits 16-27 go to CheckBox30 to CheckBox41, one box per bit in rising order.
        If (mDeviceInputBits And &H10000) = 0 Then
            CheckBox30.Checked = False
        Else
            CheckBox30.Checked = True
        End If

        If (mDeviceInputBits And &H20000) = 0 Then
            CheckBox31.Checked = False
        Else
            CheckBox31.Checked = True
        End If

        If (mDeviceInputBits And &H40000) = 0 Then
            CheckBox32.Checked = False
        Else
            CheckBox32.Checked = True
        End If

        If (mDeviceInputBits And &H80000) = 0 Then
            CheckBox33.Checked = False
        Else
            CheckBox33.Checked = True
        End If

        If (mDeviceInputBits And &H100000) = 0 Then
            CheckBox34.Checked = False
        Else
            CheckBox34.Checked = True
        End If

        If (mDeviceInputBits And &H200000) = 0 Then
            CheckBox35.Checked = False
        Else
            CheckBox35.Checked = True
        End If

        If (mDeviceInputBits And &H400000) = 0 Then
            CheckBox36.Checked = False
        Else
            CheckBox36.Checked = True
        End If

        If (mDeviceInputBits And &H800000) = 0 Then
            CheckBox37.Checked = False
        Else
            CheckBox37.Checked = True
        End If

        If (mDeviceInputBits And &H1000000) = 0 Then
            CheckBox38.Checked = False
        Else
            CheckBox38.Checked = True
        End If

        If (mDeviceInputBits And &H2000000) = 0 Then
            CheckBox39.Checked = False
        Else
            CheckBox39.Checked = True
        End If

        If (mDeviceInputBits And &H4000000) = 0 Then
            CheckBox40.Checked = False
        Else
            CheckBox40.Checked = True
        End If


        If (mDeviceInputBits And &H8000000) = 0 Then
            CheckBox41.Checked = False
        Else
            CheckBox41.Checked = True
        End If


    End Sub

    Private Sub UpdateGuiWebOutBitsK3()


        ' Output bits 16-25 go to CheckBox60 to CheckBox69; called from Paint after a K3 update.
        If (mDeviceOutputBits And &H10000) = 0 Then
            CheckBox60.Checked = False
        Else
            CheckBox60.Checked = True
        End If
        If (mDeviceOutputBits And &H20000) = 0 Then
            CheckBox61.Checked = False
        Else
            CheckBox61.Checked = True
        End If
        If (mDeviceOutputBits And &H40000) = 0 Then
            CheckBox62.Checked = False
        Else
            CheckBox62.Checked = True
        End If
        If (mDeviceOutputBits And &H80000) = 0 Then
            CheckBox63.Checked = False
        Else
            CheckBox63.Checked = True
        End If
        If (mDeviceOutputBits And &H100000) = 0 Then
            CheckBox64.Checked = False
        Else
            CheckBox64.Checked = True
        End If
        If (mDeviceOutputBits And &H200000) = 0 Then
            CheckBox65.Checked = False
        Else
            CheckBox65.Checked = True
        End If
        If (mDeviceOutputBits And &H400000) = 0 Then
            CheckBox66.Checked = False
        Else
            CheckBox66.Checked = True
        End If
        If (mDeviceOutputBits And &H800000) = 0 Then
            CheckBox67.Checked = False
        Else
            CheckBox67.Checked = True
        End If
        If (mDeviceOutputBits And &H1000000) = 0 Then
            CheckBox68.Checked = False
        Else
            CheckBox68.Checked = True
        End If
        If (mDeviceOutputBits And &H2000000) = 0 Then
            CheckBox69.Checked = False
        Else
            CheckBox69.Checked = True
        End If


    End Sub

    ''' <summary>
    ''' Starts or stops the cyclic tick; the horn button is usable only while the tick runs. Paint
    ''' sets this box from TickTimer.Enabled, so it also follows timer changes made elsewhere.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked Then
            TickTimer.Start()
            BtnCraneHorn.Enabled = True
        Else
            BtnCraneHorn.Enabled = False
            TickTimer.Stop()
        End If
    End Sub

    Private Sub TickTimer_Tick(sender As Object, e As EventArgs) Handles TickTimer.Tick

        ' Marks whether a move action was sent on this tick. If none was, the GetStatus fallback
        ' at the end runs.
        IsGetStatusDone = False

        ' CheckBox2 selects group mode, driven by the single form-level deadman button. Otherwise
        ' each axis panel's own deadman button is used.
        If CheckBox2.Checked Then
            'START
            Dim _State As eDeadmanState
            _State = IxrarixDeadmanButton1.DeadmanState()

            ' DoOnceAction starts the move, Confirmed continues it, and NotConfirmed stops it and
            ' resets the button for the next press. Any other state leaves the flag False, so a
            ' status request goes out below.
            If _State = eDeadmanState.DoOnceAction Then
                'Deadman pressed, once, execute start request
                UpdateDriveBusAsync(eDriveAction.StartMove)
                IsGetStatusDone = True

            ElseIf _State = eDeadmanState.Confirmed Then
                'Deadman, confirmed, get status drive
                UpdateDriveBusAsync(eDriveAction.ContinueMove)
                IsGetStatusDone = True

            ElseIf _State = eDeadmanState.NotConfirmed Then
                'Deadman got unconfirmed, stop moving
                UpdateDriveBusAsync(eDriveAction.StopMoving)
                IxrarixDeadmanButton1.Reset()
                IsGetStatusDone = True
            End If
        Else

            ' With no drive enable or with any error bit set, a stop is sent. The state test keeps
            ' it from being resent while the state is already StopAndFinish or IdleFinished.
            If mDriveEnableStatus = False OrElse mErrorBits <> 0 Then

                If CraneState <> eCraneState.StopAndFinish AndAlso
                    CraneState <> eCraneState.IdleFinished Then
                    SendEmergencyStopBitsImmediately()
                End If

            Else
                ' Started with a 1000 ms interval on every tick in single axis mode, before this
                ' tick's update, which stops it at its end.
                SupervisorTimer.Interval = 1000
                SupervisorTimer.Start()

                ' Start with Grouped axes.
                DoDeadmanBtnAction(0, IxrarixCraneAxis1.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(1, IxrarixCraneAxis2.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(2, IxrarixCraneAxis3.IxrarixDeadmanButton1)

                DoDeadmanBtnAction(3, IxrarixCraneAxis4.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(4, IxrarixCraneAxis5.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(5, IxrarixCraneAxis6.IxrarixDeadmanButton1)

                DoDeadmanBtnAction(6, IxrarixCraneAxis7.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(7, IxrarixCraneAxis8.IxrarixDeadmanButton1)
                DoDeadmanBtnAction(8, IxrarixCraneAxis9.IxrarixDeadmanButton1)

            End If
        End If

        ' Keeps the status polled on ticks that sent no move action.
        If Not IsGetStatusDone Then
            UpdateDriveBusAsync(eDriveAction.GetStatus)
        End If

        ' Toggles Label1 on each tick as a visible sign that the timer is running.
        If Label1.BackColor = Color.YellowGreen Then
            Label1.BackColor = SystemColors.Control
        Else
            Label1.BackColor = Color.YellowGreen
        End If

    End Sub

    Private Sub Ixrarix6222_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Misc Sub On Paint Event
        ' *********************************************************************************

        '   GUI UPDATE StatusWord
        ' ********************************'
        If MustUpdateK3GuiAfterGetStatus Then
            ' Each flag is reset before its work. Control updates therefore happen on the UI
            ' thread during painting, even when the bit updates ran on worker tasks.
            MustUpdateK3GuiAfterGetStatus = False
            UpdateGuiWebInBitsK3()
            UpdateGuiWebOutBitsK3()

            ' The deadman buttons are re-enabled or disabled only when drive enable has changed
            ' since the last repaint that handled K3.
            If mDriveEnableStatus <> mDriveEnableStatusLast Then

                mDriveEnableStatusLast = mDriveEnableStatus
                GuiEnableDriveBtns(mDriveEnableStatus)
            End If
        End If

        If MustUpdateK4GuiAfterGetStatus Then
            MustUpdateK4GuiAfterGetStatus = False

            UpdateGuiWebInBitsK4()
            UpdateGuiWebOutBitsK4()


        End If

        If MustUpdateCranePositions Then
            MustUpdateCranePositions = False
            UpdateGuiCranePositions()
        End If

        ' When DoOnceInitSetPosGui is raised, each panel's set-position box is filled once from
        ' its drive axis set position.
        If DoOnceInitSetPosGui Then
            DoOnceInitSetPosGui = False
            IxrarixCraneAxis1.TextBox1.Text = CStr(mDriveAxis(0).SetPosition)
            IxrarixCraneAxis2.TextBox1.Text = CStr(mDriveAxis(1).SetPosition)
            IxrarixCraneAxis3.TextBox1.Text = CStr(mDriveAxis(2).SetPosition)

            IxrarixCraneAxis4.TextBox1.Text = CStr(mDriveAxis(3).SetPosition)
            IxrarixCraneAxis5.TextBox1.Text = CStr(mDriveAxis(4).SetPosition)
            IxrarixCraneAxis6.TextBox1.Text = CStr(mDriveAxis(5).SetPosition)

            IxrarixCraneAxis7.TextBox1.Text = CStr(mDriveAxis(6).SetPosition)
            IxrarixCraneAxis8.TextBox1.Text = CStr(mDriveAxis(7).SetPosition)
            IxrarixCraneAxis9.TextBox1.Text = CStr(mDriveAxis(8).SetPosition)

        End If


        ' These three updates run on every repaint, whatever flags are set.
        CheckBox10.Checked = TickTimer.Enabled
        Label2.Text = ActiveAxis.ToString
        Label3.Text = CraneState.ToString
    End Sub

    ''' <summary>
    ''' Switching between group mode and per-axis mode re-applies the button enabling with the
    ''' current drive enable status.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged

        GuiEnableDriveBtns(mDriveEnableStatus)


    End Sub

    ''' <summary>
    ''' When Enabled is True, exactly one kind of deadman control is on: the nine panel buttons when
    ''' CheckBox2 is clear, or the form-level button when it is checked. When Enabled is False, all
    ''' are off.
    ''' </summary>
    Private Sub GuiEnableDriveBtns(ByVal Enabled As Boolean)
        IxrarixCraneAxis1.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis2.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis3.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis4.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis5.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis6.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis7.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis8.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked
        IxrarixCraneAxis9.IxrarixDeadmanButton1.Enabled = Enabled And Not CheckBox2.Checked

        IxrarixDeadmanButton1.Enabled = Enabled And CheckBox2.Checked

    End Sub

    ''' <summary>
    ''' Closes both modules when the control is disposed.
    ''' </summary>
    Private Sub Ixrarix6222_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        WebIoK3.Close()
        WebIoK4.Close()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ClearErrors()
    End Sub


    ''' <summary>
    ''' Builds the panel array and the initial not-initialized state. Initialize must follow before
    ''' any axis can be moved.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Axes are positioned in plain index order.
        AxisPositioningOrder = {0, 1, 2, 3, 4, 5, 6, 7, 8}

        ' Add any initialization after the InitializeComponent() call.
        ReDim CraneAxis(8)

        BtnCraneHornRef = BtnCraneHorn

        ' Stays set until the last line of Initialize clears it.
        SetDeviceError(eErrorBits.DriveNotInitialized)

        Appearance = eAppearance.Hidden
        CountProcessDataFailsAfterInit = 0


        ' Panel i is linked to drive axis i in Initialize, so this order must match the axis
        ' indices of the drive setup.
        CraneAxis(0) = IxrarixCraneAxis1
        CraneAxis(1) = IxrarixCraneAxis2
        CraneAxis(2) = IxrarixCraneAxis3


        CraneAxis(3) = IxrarixCraneAxis4
        CraneAxis(4) = IxrarixCraneAxis5
        CraneAxis(5) = IxrarixCraneAxis6

        CraneAxis(6) = IxrarixCraneAxis7
        CraneAxis(7) = IxrarixCraneAxis8
        CraneAxis(8) = IxrarixCraneAxis9

        ' Starting in IdleFinished means the tick handler's stop path sends nothing before the
        ' first move.
        CraneState = eCraneState.IdleFinished

        mIsEmergencyProvider = True

        ' ReDim with 9 gives ten entries, indices 0 to 9, and each gets a fresh query object.
        ReDim CollisionQuery(9)
        For i As Integer = 0 To 9
            CollisionQuery(i) = New IxrarixCollisionQuery
        Next i

    End Sub

End Class
