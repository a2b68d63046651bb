#Region "Enumerations"
''' <summary>
''' The default value is Idle (0), so a field of this type that is never set reads as Idle.
''' </summary>
Public Enum eDeadmanState
    ''' <summary>
    '''     Deadman is alive or not yet checked.
    ''' </summary>
    Idle
    ''' <summary>
    '''     Deadman state is not available, but pending at next status evaluation.
    ''' </summary>
    DoOnceAction
    ''' <summary>
    '''     Deadman is alive.
    ''' </summary>
    Confirmed
    ''' <summary>
    '''     Deadman has been checked but is not responding
    ''' </summary>
    NotConfirmed
End Enum
''' <summary>
'''     Return values from a collision rule check
''' </summary>
Public Enum eCollisionQueryResult
    ''' <summary>
    ''' NoCollision is 0, so the Result of a new tCollisionLogData reads as NoCollision until it is
    ''' set.
    ''' </summary>
    NoCollision
    CollisionWait
    CollisionStop
End Enum

''' <summary>
''' Values start at 1, so a LogType that is never set is 0 and matches no named member.
''' </summary>
Public Enum eCollisionLogType
    MessageOnly = 1
    CollisionResult = 2
End Enum
''' <summary>
'''     Supported drive control and response operations for the drive base class.
''' </summary>
Public Enum eDriveAction
    ''' <summary>
    ''' GetStatus is 0 and is the default value of a field of this type.
    ''' </summary>
    GetStatus
    ContinueMove
    StopMoving
    StartMove
    Idle
End Enum

Public Enum eAppearance
    Hidden
    SetupPanel
    OperatorPanel
    StatusPanel
End Enum

''' <summary>
'''     Define the list of common (crane system wide) status bits. 
''' </summary>
Public Enum eCommonStatusBits
    ''' <summary>
    '''     The device is busy (Moving or selfdiagnostic).
    ''' </summary>
    DeviceIsBusy = 1
    ''' <summary>
    '''     SwitchOne is pressed.
    ''' </summary>
    Switch1State = 2
    ''' <summary>
    '''     SwitchTwo is pressed.
    ''' </summary>
    Switch2State = 4
End Enum

''' <summary>
''' Each member is a single bit, so several errors can be Or-ed into one word. ErrSubSystem
''' (&amp;H10000) needs more than 16 bits.
''' </summary>
Public Enum eCommonErrorBits
    ''' <summary>
    '''     Common command not recognized.
    ''' </summary>
    ErrCmdUnknown = &H1
    ''' <summary>
    '''     Common command recognized but missing or incorrect parameters.
    ''' </summary>
    ErrParam = &H2
    ''' <summary>
    '''     Drive is not started.
    ''' </summary>
    ErrDvst = &H4
    ''' <summary>
    '''     Checksum error on incoming Crane command.
    ''' </summary>
    ErrChksum = &H8
    ''' <summary>
    '''     Over temperature.
    ''' </summary>
    ErrOvrTemp = &H10
    ''' <summary>
    '''     One or more process data are missing.
    ''' </summary>
    ErrNoProcessData = &H20
    ''' <summary>
    '''     At least one operational drive has not been SETUPS and the DRV_NOK feature is off.
    ''' </summary>
    ErrSetup = &H40
    ''' <summary>
    '''     One or more drive positions cannot be measured. Positioning is impossible.
    ''' </summary>
    ErrPositionMeas = &H80
    ''' <summary>
    '''     The drive has detected a hardware error.
    ''' </summary>
    ErrHardware = &H100
    ''' <summary>
    '''     The controller has not been in proper state for this operation.
    ''' </summary>
    ErrNotInitialized = &H200
    ''' <summary>
    '''     One of the drives took too long to update its status or respond to a command.
    ''' </summary>
    ErrUpdateTimeout = &H400
    ''' <summary>
    '''     Inconsistencies in the XML parameter set
    ''' </summary>
    ErrXmlParam = &H800
    ''' <summary>
    '''     Not handled exception has been raised
    ''' </summary>
    ErrException = &H1000
    ''' <summary>
    '''     Automatic movement requires Deadman Switch to be activated.
    ''' </summary>
    ErrDeadmanMissing = &H2000
    ''' <summary>
    '''     Over current occured
    ''' </summary>
    ErrOvrCurrent = &H4000
    ''' <summary>
    '''     Positioning process has been aborted
    ''' </summary>
    ErrPositioningAborted = &H8000
    ''' <summary>
    '''     Error in any hardware subsystem
    ''' </summary>
    ErrSubSystem = &H10000
End Enum

Public Enum eCraneSpeed
    Slow
    Fast
End Enum

Public Enum eIntersectMode
    BasicBodies
    TargetBodies
    ElongatedBodies
End Enum
#End Region

#Region "Delegates"
#Region "Declare some fundamental interface function pointers..."
''' <summary>
''' mTraceFeed and DlgTraceFeed have the same signature but are distinct delegate types, so an
''' instance of one cannot be assigned to the other.
''' </summary>
Public Delegate Sub mTraceFeed(Source As String, Message As String)
Public Delegate Sub mLogWithSource(Level As Integer, Source As String, Message As String)
Public Delegate Sub DlgTraceFeed(Source As String, Message As String)
Public Delegate Sub DlgDiagTransaction(BusAddress as integer, SendBytes() AS Byte, RecvBytes() AS Byte, ElapsedTime as integer)
#End Region

#Region "Declare providers/Checkers"
''' <summary>
'''     Received by Device to tick rule tests and possibly
'''     verify it by test logic
''' </summary>
Public Delegate Sub mCollisionRuleChecker(
        ByVal CollisionQuery() As IxrarixCollisionQuery,
        ByVal Environment() As String
)
''' <summary>
'''     Store a collision check result to the persistant log
''' </summary>
Public Delegate Sub mCollisionLogFeeder(LogData as tCollisionLogData)
''' <summary>
''' The result is typed Object, so the caller has to cast it to whatever the checker returns.
''' </summary>
Public Delegate Function mOemDistanceLimitChecker(
        Sender As String,
        Environment() As String
) As Object
''' <summary>
''' ProcessData is ByRef, so the provider may fill the caller's variable or replace it.
''' </summary>
Public Delegate Sub mProcessDataProvider(ByRef ProcessData As IxrarixProcessData)
#End Region
#End Region

''' <summary>
''' This is a value type, so each feeder call receives its own copy.
''' </summary>
Public Structure tCollisionLogData
    Public LogType As eCollisionLogType
    Public Message As String
    Public QuestionedVolumeName As String
    Public EnvironmentVolumeName As String
    Public Result As eCollisionQueryResult
End Structure

''' <summary>
''' A default instance has Mask 0 and both permission flags False. DecodeSettingString sets Mask to
''' 65535 and both flags to True before it applies any options.
''' </summary>
Public Structure InverterSetting
    Public Register As UShort
    Public Value As UShort
    Public Mask As UShort
    Public Comment As String
    Public IsReadAllowed As Boolean
    Public IsWriteAllowed As Boolean
End Structure
