''' <summary>
''' Open and RemoteCmd report problems through the ByRef errs string.
''' </summary>
Public Interface IxrarixCmdInterface
    Property InterfaceParams As String
    Sub Open(ByRef errs As String)
    ReadOnly Property IsOpen As Boolean
    Sub RemoteCmd(Cmd As String, ByRef Response As String, ByRef errs As String)
    Property IsBusInUse As Boolean
    Property MutexTimeoutMilliseconds As Integer
End Interface

''' <summary>
'''     Provides the functions that an application needs to access DECIS bus members
''' </summary>
Public Interface RenmeRixler
    ''' <summary>
    '''     IP address of embedded CAN Bus EtherNET
    ''' </summary>
    ReadOnly Property IpAddress As String

    ''' <summary>
    '''     CAN address of the device
    ''' </summary>
    ReadOnly Property BusAddress As String

    Property DisplayInformation As String
    ReadOnly Property Name As String
    ReadOnly Property LongName As String

    ''' <summary>
    '''     The name of the UserControl (parent) that shows this device
    ''' </summary>
    ReadOnly Property ParentDevice As String
    ReadOnly Property Model As String

    ''' <summary>
    '''     Retrieve the configuration data contant from the configuration XML node
    '''     When called for model 6110 drives, the settings shall be returned
    ''' </summary>
    ReadOnly Property StaticConfigData As String()
    ReadOnly Property CollisionEnvironmentNames As String()
    ''' <summary>
    ''' This callback is write-only, so the host hands it over and cannot read it back.
    ''' </summary>
    WriteOnly Property LogFeeder As mLogWithSource
    Property Enabled As Boolean

    ''' <summary>
    ''' These checker and provider callbacks are assigned by the host. The device can only call
    ''' them.
    ''' </summary>
    WriteOnly Property CollisionRuleChecker As mCollisionRuleChecker
    WriteOnly Property OemDistanceLimitChecker As mOemDistanceLimitChecker
    WriteOnly Property ProcessDataProvider As mProcessDataProvider

    ''' <summary>
    '''     Defines the connection to the serial communication interface
    '''     This interface is used to commuicate with a DECIS bus member device.
    ''' </summary>
    Property ComInterface As Object
    Property Appearance As eAppearance
    ''' <summary>
    '''     The serial number of the inverter controlling the drive.
    '''     This information is available after state setup, when the inverter
    '''     has been fully initialized but even before the first status is retrieved.
    ''' </summary>
    ReadOnly Property Serial As String
    ReadOnly Property Firmware As String
    ReadOnly Property IsEmergencyProvider As Boolean
    Property IsEmergencyProviderAlive As Boolean

    ''' <summary>
    '''     Positioning priority from low(1) to high (n)
    ''' </summary>
    ReadOnly Property PositioningOrder As Integer

    ''' <summary>
    '''     Emergency Escape priority from low(1) to high (n)
    ''' </summary>
    ReadOnly Property EmergencyOrder As Integer

    Property HasCommunicationError As Boolean

    ''' <summary>
    '''     Check for a valid communication channel.
    ''' </summary>
    ReadOnly Property CanUpdate As Boolean

    ReadOnly Property DriveEnable As Boolean

    ReadOnly Property IsEmergencyEscape As Boolean
    ReadOnly Property IsEmergencyStop As Boolean
    Property NeedsUpdateTick As Boolean

    ''' <summary>
    '''     Returns the estimated bus time in milliseconds to update this drives status.
    '''     E.g. if 2 status serial plus a moving serial had to be performed, the 
    '''     return value is 4.5*3=13.5ms
    '''     Add a little for slow A/D response, less on acceleration.
    ''' </summary>
    ReadOnly Property BusTimeForStatusUpdate As Integer
    ReadOnly Property BasePoints() As IxrarixPoint()
    ReadOnly Property BaseOffsets() As IxrarixPoint()

    ''' <summary>
    ''' These bit words are 32 bits wide. eCommonErrorBits already uses bit 16 (&amp;H10000), which
    ''' a 16-bit field could not hold.
    ''' </summary>
    ReadOnly Property DeviceStatusBits As UInt32
    ReadOnly Property DeviceFeatureBits As UInt32
    ReadOnly Property DeviceErrorBits As UInt32
    ReadOnly Property DeviceInputBits As UInt32
    Property DeviceOutputBits As UInt32
    ''' <summary>
    ''' The list is read-only, so callers cannot add or remove axes through it.
    ''' </summary>
    ReadOnly Property DriveAxis As IReadOnlyList(Of IxrarixDriveAxis)

    ''' <summary>
    '''     Perform low level initialization.
    '''     Leave ready for communication with the the inverter.
    '''     Start up GUI and create 
    ''' </summary>
    Sub Initialize(DriveSetup As IxrarixDriveDeclaration)

    ''' <summary>
    '''     Take and remember drive
    '''     specific paramaters that come from the XML Node.
    '''     This XML node is offline configuration for the related DECIS bus member.
    ''' </summary>
    Sub Configure(ConfigData() As String)


    ''' <remarks>
    '''     - Request status / handle the response of type tIxrarixResult.
    '''     - Handle a pending drive command.
    '''     - Return true(1) if this drive contains position info
    ''' </remarks>
    Function UpdateDrive(Action As eDriveAction) As Boolean

    Sub ClearErrors()
    Sub ShutDown()

    ''' <summary>
    ''' Takes the bodies gathered so far from other drives. Callers should continue with the
    ''' returned list.
    ''' </summary>
    Function CollectCollisionBodies(BodiesSoFar As List(Of IxrarixNamedVolume)) As List(Of IxrarixNamedVolume)

    ''' <summary>
    '''     A distinct coordinate changed could have changed and this has 
    '''     effect of the coordinate in live mode.
    '''     Therefor, this function is called after this drive wants to
    '''     report the location of the base or an elongtaion.
    ''' </summary>
    Sub BasePointChanged(NewBase As IxrarixPoint,
                         Elongation As IxrarixPoint,
                         IsStatic As Boolean)

    Sub TargetPosChanged(NewTargetBase As IxrarixPoint)

    ''' <summary>
    '''     When the DECIS bus member device is initialized, the TEDS memory
    '''     as bee read out. The function will deliver the result in string format.
    ''' </summary>
    Function ReadTedsBackupString() As String
    ''' <summary>
    ''' The handler receives the drive that raised the event, so one handler can serve several
    ''' drives.
    ''' </summary>
    Event DriveStatusUpdated(Sender As RenmeRixler)
End Interface
