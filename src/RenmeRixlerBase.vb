' Holds the shared state of a drive controller control: identity strings, bit fields for status,
' errors, features and I/O, and the logger and checkers handed in through write-only properties.
' It also holds the collision geometry of the device and its axes. InitializeCollisionData builds
' the bodies from a drive declaration. A parent then calls BasePointChanged or TargetPosChanged,
' which move the device's own bodies, let the subclass compute axis base points, place the axis
' bodies, and pass each axis base point to the devices mounted on that axis, so positions cascade
' down the mount tree. CollectCollisionBodies gathers device and axis bodies into one list. Most
' protocol members are empty virtual methods.
Imports System.ComponentModel
Imports Ixrarix.mCoreServices
Imports Ixrarix.mExpressionCalculator
Imports System.Drawing.Design
Imports System.IO.Ports

''' <summary>
''' Base for drive controllers. It holds the bit-coded status, the axis list and the collision
''' geometry; subclasses supply the device protocol and must override UpdateAxisBasePoints before
''' any base point change reaches them.
''' </summary>
Public Class RenmeRixlerBase
    Inherits UserControl
    Implements RenmeRixler

    ''' <summary>
    ''' Tells UpdateAxisBasePoints whether to compute axis base points from current or from target
    ''' positions. UpdateCollisionData passes Current and UpdateTargetBodies passes Target.
    ''' </summary>
    Protected Enum ePosMode
        Current = 1
        Target = 2
    End Enum

    Public IsSimulationMode As Boolean = False
    Friend mDriveServices As IxrarixDriveServices
    Protected mComInterface As IxrarixCmdInterface
    ''' <summary>
    ''' The count of this list drives the axis loop in InitializeCollisionData. That loop reads
    ''' DriveSetup.Axes at the same index, so the order here must match the declaration.
    ''' </summary>
    Friend mDriveAxis As New List(Of IxrarixDriveAxis)
    Protected mLogFeeder As mLogWithSource
    Protected CheckCollisionRules As mCollisionRuleChecker
    Protected CheckOemDistanceLimit As mOemDistanceLimitChecker
    Protected ProcessDataReader As mProcessDataProvider
    Protected DeadmanCounter As Byte = 0
    ''' <summary>
    ''' Several names share one value. ErrDvst and WrongStartCondition are both &amp;H4, and
    ''' DriveNotInitialized and eConnection are both &amp;H200. A set bit therefore cannot tell
    ''' these names apart, and ToString on such a value may show either name.
    ''' </summary>
    Enum eErrorBits As Integer
        ErrCmdUnknown = &H1
        ErrParam = &H2
        ErrDvst = &H4
        ErrChksum = &H8
        ErrOvrTemp = &H10
        None = 0
        WrongStartCondition = &H4
        CommError = &H20
        eUnsecureConfig = &H40
        DriveNotInitialized = &H200
        eConnection = &H200
        CommunicationError = &H400
        BusFail = &H400
        InvalidParkPosition = &H800
        eConfigError = &H800
        DriveIsInconsistant = &H1000
        eOtherErrors = &H1000
        NotClassified = &H1000
        Timeout = &H2000
        CollisionCondition = &H8000
        eJammedMotor = &H8000
    End Enum
    Enum eDeviceError As UInteger
        Off = 0
        DriveError = &H100
        BusError = &H200
        ConstructorRuns = &H200
        InvokeTimeout = &H400
        ControlLoopTiming = &H400
        InitializeError = &H800
        InvokeRequired = &H1000
        ProgramError = &H1000
        UserAckn = &H2000
        StoppedOnError = &H8000
    End Enum
    Enum eErrorLevels
        [error] = 3
    End Enum
    ''' <summary>
    ''' These bits start at &amp;H10000, above every eErrorBits value, so both kinds can be ORed
    ''' into mErrorBits without overlapping.
    ''' </summary>
    Enum eSpecificErrorBits As Integer
        ErrorVahleData = &H10000
        ErrorVahleTimeout = &H20000
        ErrorWebIODataReadback = &H40000
        ErrorInverterVerifyFailed = &H80000
    End Enum

    Protected mModel As String
    Protected mSerial As String
    Protected mFirmware As String
    Protected mIpAddress As String
    Protected mBusAddress As String
    Protected mEnabled As Boolean = True

    Friend mDisplayInformation As String
    Friend mName As String
    Friend mLongName As String
    Friend mParentDevice As String

    Friend mHasCommunicationError As Boolean
    Protected mBusTimeForStatusUpdate As Integer
    Friend mDriveEnableStatus As Boolean
    ''' <summary>
    ''' These are bit masks changed through SetStatusBit, SetDeviceError and their Clear
    ''' counterparts. Any nonzero mErrorBits makes CanUpdate False until the bits are cleared.
    ''' </summary>
    Protected mStatusBits As UInt32
    Protected mErrorBits As UInt32
    Protected mFeatureBits As UInt32
    Protected mPositioningOrder As Integer = 0
    Protected mEmergencyOrder As Integer = 0
    Protected mIsEmergencyEscape As Boolean = False
    Protected mIsEmergencyStop As Boolean = False
    Protected mIsEmergencyProvider As Boolean = False
    Protected mIsEmergencyProviderAlive As Boolean = False
    Protected mNeedsUpdateTick As Boolean
    Friend mDeviceInputBits As UInt32
    Friend mDeviceOutputBits As UInt32

    Friend mStaticConfigData As String()

    ''' <summary>
    ''' DeviceCollisionSize keeps each box relative to the device base point, and
    ''' DeviceCollisionBodies holds the same boxes at absolute positions. Both arrays share length
    ''' and index, so body i is always rebuilt from size i.
    ''' </summary>
    Protected DeviceCollisionSize() As IxrarixNamedVolume
    Protected DeviceCollisionBodies() As IxrarixNamedVolume
    Protected mCollisionEnvironmentNames() As String
    ''' <summary>
    ''' DeviceOffset is the fixed distance from the parent's base point, and DeviceBasePoint is the
    ''' parent base plus that offset. DeviceBasePoint starts equal to the offset, as if the parent
    ''' sat at the origin.
    ''' </summary>
    Protected DeviceBasePoint As IxrarixPoint
    Protected DeviceOffset As IxrarixPoint
    ''' <summary>
    ''' These hold the last values received by BasePointChanged. UpdateCollisionBodies applies them
    ''' to axis bodies and passes them on to mounted devices. Until the first call, the elongation
    ''' is (0,0,0).
    ''' </summary>
    Protected ParentIsStatic As Boolean = True
    Protected ParentElongation As IxrarixPoint

    Public ReadOnly Property DriveAxis As IReadOnlyList(Of IxrarixDriveAxis) Implements RenmeRixler.DriveAxis
        Get
            ' Returns a read-only view of the live list, so callers see later changes but cannot
            ' add or remove axes.
            Return mDriveAxis.AsReadOnly
        End Get
    End Property

    Public ReadOnly Property Model As String Implements RenmeRixler.Model
        Get
            Return mModel
        End Get
    End Property

    ''' <summary>
    ''' Reads the device name from the facility file. The Designers' Me.Name assignment sets the
    ''' control name only.
    ''' </summary>
    Public Shadows Property Name As String Implements RenmeRixler.Name
        Get
            Return mName
        End Get
        Set(value As String)
            ' Only the control name changes here. The getter keeps returning mName, so after
            ' setting "Panel1" the property still reads the device name.
            MyBase.Name = value
        End Set
    End Property

    Public ReadOnly Property DeviceName As String
        Get
            Return mName
        End Get
    End Property

    Public ReadOnly Property LongName As String Implements RenmeRixler.LongName
        Get
            Return mLongName
        End Get
    End Property

    Public ReadOnly Property Serial As String Implements RenmeRixler.Serial
        Get
            Return mSerial
        End Get
    End Property

    Public ReadOnly Property Firmware As String Implements RenmeRixler.Firmware
        Get
            Return mFirmware
        End Get
    End Property

    Public ReadOnly Property IpAddress As String Implements RenmeRixler.IpAddress
        Get
            Return mIpAddress
        End Get
    End Property

    Public ReadOnly Property BusAddress As String Implements RenmeRixler.BusAddress
        Get
            Return mBusAddress
        End Get
    End Property

    Public Property DisplayInformation As String Implements RenmeRixler.DisplayInformation
        Get
            Return mDisplayInformation
        End Get
        Set(Value As String)
            mDisplayInformation = Value
        End Set
    End Property

    Public ReadOnly Property ParentDevice As String Implements RenmeRixler.ParentDevice
        Get
            Return mParentDevice
        End Get
    End Property

    Public ReadOnly Property StaticConfigData As String() Implements RenmeRixler.StaticConfigData
        Get
            Return mStaticConfigData
        End Get
    End Property


    WriteOnly Property LogFeeder As mLogWithSource Implements RenmeRixler.LogFeeder
        Set(value As mLogWithSource)
            mLogFeeder = value
        End Set
    End Property

    WriteOnly Property CollisionRuleChecker As mCollisionRuleChecker Implements RenmeRixler.CollisionRuleChecker
        Set(value As mCollisionRuleChecker)
            CheckCollisionRules = value
        End Set
    End Property

    ReadOnly Property CollisionEnvironmentNames As String() Implements RenmeRixler.CollisionEnvironmentNames
        Get
            Return mCollisionEnvironmentNames
        End Get
    End Property

    WriteOnly Property OemDistanceLimitChecker As mOemDistanceLimitChecker Implements RenmeRixler.OemDistanceLimitChecker
        Set(value As mOemDistanceLimitChecker)
            CheckOemDistanceLimit = value
        End Set
    End Property

    ReadOnly Property BasePoints As IxrarixPoint() Implements RenmeRixler.BasePoints
        Get
            ' Element 0 is the device base point and element i+1 is the base point of axis i. The
            ' upper bound is Count, so two axes give three points.
            Dim result(mDriveAxis.Count - 1 + 1) As IxrarixPoint
            result(0) = DeviceBasePoint
            For i = 0 To mDriveAxis.Count - 1
                result(i + 1) = mDriveAxis(i).AxisBasePoint
            Next
            Return result
        End Get
    End Property

    ReadOnly Property BaseOffsets As IxrarixPoint() Implements RenmeRixler.BaseOffsets
        Get
            ' Uses the same layout as BasePoints: element 0 is the device offset, followed by one
            ' offset per axis.
            Dim result(mDriveAxis.Count - 1 + 1) As IxrarixPoint
            result(0) = DeviceOffset
            For i = 0 To mDriveAxis.Count - 1
                result(i + 1) = mDriveAxis(i).AxisOffset
            Next
            Return result
        End Get
    End Property

    WriteOnly Property ProcessDataProvider As mProcessDataProvider Implements RenmeRixler.ProcessDataProvider
        Set(Value As mProcessDataProvider)
            ProcessDataReader = Value
        End Set
    End Property

    'mComInterface as object, weil sich Range-Devices intern nicht als CmdInterface verstehen, sondern als PiggyBack-Device.
    Public Overridable Property ComInterface As Object Implements RenmeRixler.ComInterface
        Get
            Return mComInterface
        End Get
        Set(Value As Object)
            ' The Object is converted to IxrarixCmdInterface at run time. A subclass that stores
            ' another kind of interface must override this property.
            mComInterface = Value
        End Set
    End Property

    Public Overridable Property Appearance As eAppearance Implements RenmeRixler.Appearance
    Public Property HasCommunicationError As Boolean Implements RenmeRixler.HasCommunicationError
        Get
            Return mHasCommunicationError
        End Get
        Set(Value As Boolean)
            mHasCommunicationError = Value
        End Set
    End Property
    Public ReadOnly Property BusTimeForStatusUpdate As Integer Implements RenmeRixler.BusTimeForStatusUpdate
        Get
            Return mBusTimeForStatusUpdate
        End Get
    End Property
    Public Overridable ReadOnly Property CanUpdate As Boolean Implements RenmeRixler.CanUpdate
        Get
            ' Blocks updates while a communication error or any error bit is set, or while the
            ' control is shown as an operator or setup panel. For example, mErrorBits = &H8
            ' (checksum) keeps this False until ClearDeviceError removes the bit.
            If mHasCommunicationError OrElse mErrorBits <> 0 OrElse Me.Appearance = eAppearance.OperatorPanel OrElse Me.Appearance = eAppearance.SetupPanel Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public ReadOnly Property DriveEnable As Boolean Implements RenmeRixler.DriveEnable
        Get
            Return mDriveEnableStatus
        End Get
    End Property

    Public ReadOnly Property DeviceStatusBits As UInt32 Implements RenmeRixler.DeviceStatusBits
        Get
            Return mStatusBits
        End Get
    End Property

    Public ReadOnly Property DeviceErrorBits As UInt32 Implements RenmeRixler.DeviceErrorBits
        Get
            Return mErrorBits
        End Get
    End Property

    Public ReadOnly Property DeviceFeatureBits As UInt32 Implements RenmeRixler.DeviceFeatureBits
        Get
            Return mFeatureBits
        End Get
    End Property

    Public ReadOnly Property DeviceInputBits As UInt32 Implements RenmeRixler.DeviceInputBits
        Get
            Return mDeviceInputBits
        End Get
    End Property

    Public Overridable Property DeviceOutputBits As UInt32 Implements RenmeRixler.DeviceOutputBits
        Get
            Return mDeviceOutputBits
        End Get
        Set(Value As UInt32)
            mDeviceOutputBits = Value
        End Set
    End Property

    Public Overridable Property Enabled As Boolean Implements RenmeRixler.Enabled
        Get
            ' In the base class this always reads False and ignores writes. Devices that can be
            ' switched must override both accessors.
            Return False
        End Get
        Set(Value As Boolean)
        End Set
    End Property

    Public ReadOnly Property IsEmergencyProvider As Boolean Implements RenmeRixler.IsEmergencyProvider
        Get
            Return mIsEmergencyProvider
        End Get
    End Property

    Public Property IsEmergencyProviderAlive As Boolean Implements RenmeRixler.IsEmergencyProviderAlive
        Get
            Return mIsEmergencyProviderAlive
        End Get
        Set(Value As Boolean)
            mIsEmergencyProviderAlive = Value
        End Set
    End Property

    Public ReadOnly Property IsEmergencyEscape As Boolean Implements RenmeRixler.IsEmergencyEscape
        Get
            Return mIsEmergencyEscape
        End Get
    End Property

    Public ReadOnly Property IsEmergencyStop As Boolean Implements RenmeRixler.IsEmergencyStop
        Get
            Return mIsEmergencyStop
        End Get
    End Property

    Public Property NeedsUpdateTick As Boolean Implements RenmeRixler.NeedsUpdateTick
        Get
            Return mNeedsUpdateTick
        End Get
        Set(value As Boolean)
            mNeedsUpdateTick = value
        End Set
    End Property
    Public ReadOnly Property PositioningOrder As Integer Implements RenmeRixler.PositioningOrder
        Get
            Return mPositioningOrder
        End Get
    End Property
    Public ReadOnly Property EmergencyOrder As Integer Implements RenmeRixler.EmergencyOrder
        Get
            Return mEmergencyOrder
        End Get
    End Property
    Public Overridable Sub Initialize(DriveSetup As IxrarixDriveDeclaration) Implements RenmeRixler.Initialize
    End Sub
    Public Overridable Sub ClearErrors() Implements RenmeRixler.ClearErrors
    End Sub
    Public Overridable Function UpdateDrive(Action As eDriveAction) As Boolean Implements RenmeRixler.UpdateDrive
        ' The base class performs no action and reports False.
        Return False
    End Function

    Public Overridable Sub ShutDown() Implements RenmeRixler.ShutDown
    End Sub
    Public Overridable Function ReadTedsBackupString() As String Implements RenmeRixler.ReadTedsBackupString
        Return ""
    End Function

    Public Event DriveStatusUpdated(Sender As RenmeRixler) Implements RenmeRixler.DriveStatusUpdated
    Protected Sub RaiseEventDriveStatusUpdated(Sender As RenmeRixler)
        ' VB events can be raised only by the declaring class, so subclasses go through this
        ' method.
        RaiseEvent DriveStatusUpdated(Sender)
    End Sub
    Protected Sub [Log](Level As Integer, Message As String)
        ' Messages are dropped until LogFeeder is set. mName is passed as the source.
        If mLogFeeder IsNot Nothing Then
            mLogFeeder(Level, mName, Message)
        End If
    End Sub
    Public Overridable Sub Configure(ConfigData As String()) Implements RenmeRixler.Configure
    End Sub
    Protected Sub SetStatusBit(e As UInt32)
        mStatusBits = mStatusBits Or e
    End Sub
    Protected Sub ClearStatusBit(e As UInt32)
        mStatusBits = mStatusBits And Not e
    End Sub
    Protected Sub SetDeviceError(e As UInt32)
        ' The argument is a mask, so several bits can change at once. For example,
        ' SetDeviceError(&H8 Or &H2) sets both the checksum and parameter errors and leaves other
        ' bits as they are.
        mErrorBits = mErrorBits Or e
    End Sub
    Protected Sub ClearDeviceError(e As UInt32)
        ' Clears only the bits in the mask. ClearDeviceError(&H8) removes the checksum error and
        ' keeps any other error bits, so CanUpdate stays False while those remain.
        mErrorBits = mErrorBits And Not e 'AND NOT
    End Sub
    Protected Function IsDeviceStatusBitSet(BitPos As UInt32) As Boolean
        Return (mStatusBits And BitPos) <> 0
    End Function
    Protected Function IsDeviceErrorBitSet(BitPos As UInt32) As Boolean
        Return (mErrorBits And BitPos) <> 0
    End Function
    Protected Sub RaiseAnswerErrorFlags(ErrorString As String)
        ' Trailing carriage returns are removed before matching. Only the four exact answers below
        ' set an error bit, and any other text, including a normal reply, changes nothing.
        ErrorString = ErrorString.TrimEnd(vbCr)
        Select Case ErrorString
            Case "ERR:DVST" : SetDeviceError(eErrorBits.ErrDvst)
            Case "ERR:PARM" : SetDeviceError(eErrorBits.ErrParam)
            Case "ERR:CHKS" : SetDeviceError(eErrorBits.ErrChksum)
            Case "ERR:UKWN" : SetDeviceError(eErrorBits.ErrCmdUnknown)
        End Select
    End Sub
    ''' <summary>
    ''' Finds the first entry of the form Key=Value whose key matches exactly, with no trimming.
    ''' Entries without "=" or with more than one "=" are skipped, so a value that contains "="
    ''' cannot be found. Value becomes Nothing when the list is Nothing or no key matches. For
    ''' example, {"Port=COM3","Baud=9600"} with Key "Baud" gives "9600", while "Baud = 9600" would
    ''' not match.
    ''' </summary>
    Protected Sub FindConfigValue(ConfigStrings As String(), Key As String, ByRef Value As String)
        If ConfigStrings Is Nothing Then
            Value = Nothing
        Else
            Dim Items As String()
            For i = 0 To ConfigStrings.Length - 1
                Items = ConfigStrings(i).Split("=")
                If Items.Length = 2 AndAlso Items(0) = Key Then
                    Value = Items(1)
                    Exit Sub
                End If
            Next
            Value = Nothing
        End If
    End Sub
    Protected Function IsFirmwareLater(CheckMe As String, RefRev As String) As Boolean
        Dim DayStamp As Date
        ' Each revision's first letter adds years, its second letter months, and the next two
        ' digits days, all counted from the same base date, with "A" (&H41) as the lowest letter.
        ' Both strings get the same conversion, so only their order matters. For example, "CB10"
        ' against "CA28" has the same year letter and one more month, giving True; equal strings
        ' also give True. Characters past the fourth are ignored. Fewer than four characters, or a
        ' non-numeric day, throws.
        DayStamp = DayStamp.AddYears(2000 + AscW(CheckMe.Substring(0, 1)) - &H41).AddMonths(1 + AscW(CheckMe.Substring(1, 1)) - &H41).AddDays(Integer.Parse(CheckMe.Substring(2, 2)))
        Dim DayReference As Date
        DayReference = DayReference.AddYears(2000 + AscW(RefRev.Substring(0, 1)) - &H41).AddMonths(1 + AscW(RefRev.Substring(1, 1)) - &H41).AddDays(Integer.Parse(RefRev.Substring(2, 2)))
        ' Only a strictly earlier date gives False.
        If DayStamp < DayReference Then
            Return False
        End If
        Return True
    End Function
    Protected Sub CommaListToNamesArray(CommaSeparatedNames As String, ByRef Names As String())
        ' Nothing leaves Names unchanged rather than clearing it.
        If CommaSeparatedNames Is Nothing Then
            Exit Sub
        End If
        ' Each part is trimmed of spaces only. For example, "A, B ,C" gives {"A","B","C"}, and a
        ' doubled comma yields an empty entry.
        Names = CommaSeparatedNames.Split(",")
        For i = 0 To Names.Length - 1
            Names(i) = Names(i).Trim(" ")
        Next
    End Sub
    Protected Sub InitializeCollisionData(DriveSetup As IxrarixDriveDeclaration)
        ' Parse throws FormatException for a malformed offset and returns (0,0,0) for a missing
        ' one. Body owners take mName as it is at this point, so mName must be set before this
        ' method runs.
        DeviceOffset = IxrarixPoint.Parse(DriveSetup.DeviceOffset)
        DeviceBasePoint = DeviceOffset
        If DriveSetup.CollisionSize IsNot Nothing Then
            Dim Length As Integer = DriveSetup.CollisionSize.Length
            ReDim DeviceCollisionSize(Length - 1)
            For i = 0 To Length - 1
                DeviceCollisionSize(i) = New IxrarixNamedVolume(DriveSetup.CollisionSize(i))
            Next
            ' Bodies start at size plus base point, and their target and elongated bounds equal
            ' the current bounds. For example, a size from (0,0,0) to (100,50,20) with offset
            ' (10,0,5) gives a body from (10,0,5) to (110,50,25).
            ReDim DeviceCollisionBodies(Length - 1)
            For i = 0 To Length - 1
                DeviceCollisionBodies(i) = New IxrarixNamedVolume
                DeviceCollisionBodies(i).Owner = Me.mName
                DeviceCollisionBodies(i).Name = DeviceCollisionSize(i).Name
                DeviceCollisionBodies(i).IsStatic = DeviceCollisionSize(i).IsStatic
                DeviceCollisionBodies(i).Min = DeviceCollisionSize(i).Min + DeviceBasePoint
                DeviceCollisionBodies(i).Max = DeviceCollisionSize(i).Max + DeviceBasePoint
                DeviceCollisionBodies(i).TargetMin = DeviceCollisionBodies(i).Min
                DeviceCollisionBodies(i).TargetMax = DeviceCollisionBodies(i).Max
                DeviceCollisionBodies(i).ElongatedMin = DeviceCollisionBodies(i).Min
                DeviceCollisionBodies(i).ElongatedMax = DeviceCollisionBodies(i).Max
            Next
        End If

        ' Axis i reads DriveSetup.Axes(i), so the declaration needs at least as many axes as
        ' mDriveAxis holds. Any extra declared axes are not read.
        For i = 0 To Me.mDriveAxis.Count - 1
            With DriveSetup.Axes(i)
                Select Case .GlobalDirection
                    Case "X" : Me.mDriveAxis(i).GlobalDirection = New IxrarixPoint(+1, 0, 0)
                    Case "-X" : Me.mDriveAxis(i).GlobalDirection = New IxrarixPoint(-1, 0, 0)
                    Case "Y" : Me.mDriveAxis(i).GlobalDirection = New IxrarixPoint(0, +1, 0)
                    Case "-Y" : Me.mDriveAxis(i).GlobalDirection = New IxrarixPoint(0, -1, 0)
                    Case "Z" : Me.mDriveAxis(i).GlobalDirection = New IxrarixPoint(0, 0, +1)
                    Case "-Z" : Me.mDriveAxis(i).GlobalDirection = New IxrarixPoint(0, 0, -1)
                    ' An unknown or empty direction gives the zero vector, which
                    ' IxrarixPoint.IsPositiveDirection rejects with an exception.
                    Case Else : Me.mDriveAxis(i).GlobalDirection = New IxrarixPoint(0, 0, 0)
                End Select
            End With
            ' Each axis base point starts at its offset. UpdateAxisBasePoints sets it later.
            Me.mDriveAxis(i).AxisOffset = IxrarixPoint.Parse(DriveSetup.Axes(i).AxisOffset)
            Me.mDriveAxis(i).AxisBasePoint = Me.mDriveAxis(i).AxisOffset
            If DriveSetup.Axes(i).CollisionSize IsNot Nothing Then
                Dim Length As Integer = DriveSetup.Axes(i).CollisionSize.Length

                ReDim Me.mDriveAxis(i).CollisionSize(Length - 1)
                For j = 0 To Length - 1
                    Me.mDriveAxis(i).CollisionSize(j) = New IxrarixNamedVolume(DriveSetup.Axes(i).CollisionSize(j))
                Next

                ReDim Me.mDriveAxis(i).CollisionBodies(Length - 1)
                For j = 0 To Length - 1
                    Me.mDriveAxis(i).CollisionBodies(j) = New IxrarixNamedVolume
                    ' Owners combine the device name and the axis index. For example, with mName
                    ' "Dev", the bodies of axis 1 are owned by "Dev:1".
                    Me.mDriveAxis(i).CollisionBodies(j).Owner = Me.mName & ":" & i.ToString
                    Me.mDriveAxis(i).CollisionBodies(j).Name = Me.mDriveAxis(i).CollisionSize(j).Name
                    Me.mDriveAxis(i).CollisionBodies(j).IsStatic = Me.mDriveAxis(i).CollisionSize(j).IsStatic
                    Me.mDriveAxis(i).CollisionBodies(j).Min = Me.mDriveAxis(i).CollisionSize(j).Min + Me.mDriveAxis(i).AxisBasePoint
                    Me.mDriveAxis(i).CollisionBodies(j).Max = Me.mDriveAxis(i).CollisionSize(j).Max + Me.mDriveAxis(i).AxisBasePoint
                    Me.mDriveAxis(i).CollisionBodies(j).TargetMin = Me.mDriveAxis(i).CollisionBodies(j).Min
                    Me.mDriveAxis(i).CollisionBodies(j).TargetMax = Me.mDriveAxis(i).CollisionBodies(j).Max
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Being Protected, this is reachable only through a RenmeRixler reference, which is how
    ''' UpdateCollisionBodies calls it on mounted devices. For example, parent base (0,200,0) with
    ''' offset (10,0,5) gives DeviceBasePoint (10,200,5).
    ''' </summary>
    Protected Sub BasePointChanged(NewBase As IxrarixPoint, Elongation As IxrarixPoint, IsStatic As Boolean) Implements RenmeRixler.BasePointChanged
        DeviceBasePoint = NewBase + DeviceOffset
        ParentIsStatic = IsStatic
        ParentElongation = Elongation
        If DeviceCollisionBodies IsNot Nothing Then
            Dim Length As Integer = DeviceCollisionBodies.Length
            For i = 0 To Length - 1
                ' The bounds are rebuilt from the relative sizes on every call, then the parent's
                ' static flag and elongation are applied.
                DeviceCollisionBodies(i).Min = DeviceCollisionSize(i).Min + DeviceBasePoint
                DeviceCollisionBodies(i).Max = DeviceCollisionSize(i).Max + DeviceBasePoint
                DeviceCollisionBodies(i).IsStatic = IsStatic
                DeviceCollisionBodies(i).Elongate(ParentElongation)
            Next
        End If
        UpdateCollisionData()
    End Sub
    Protected Sub TargetPosChanged(NewTargetBase As IxrarixPoint) Implements RenmeRixler.TargetPosChanged
        ' This overwrites the same DeviceBasePoint that BasePointChanged sets. Until the next
        ' BasePointChanged call, it and BasePoints(0) describe the target position.
        DeviceBasePoint = NewTargetBase + DeviceOffset
        If DeviceCollisionBodies IsNot Nothing Then
            Dim Length As Integer = DeviceCollisionBodies.Length
            For i = 0 To Length - 1
                ' Target bounds come from the size's TargetMin and TargetMax. Current bounds are
                ' left untouched.
                DeviceCollisionBodies(i).TargetMin = DeviceCollisionSize(i).TargetMin + DeviceBasePoint
                DeviceCollisionBodies(i).TargetMax = DeviceCollisionSize(i).TargetMax + DeviceBasePoint
            Next
        End If
        UpdateTargetBodies()
    End Sub
    Protected Sub UpdateCollisionData()
        ' Axis base points must be recomputed before the bodies are placed from them. A subclass
        ' without an UpdateAxisBasePoints override therefore throws on the first BasePointChanged
        ' call.
        UpdateAxisBasePoints(ePosMode.Current)
        UpdateCollisionBodies()
    End Sub
    ''' <summary>
    ''' This is the target counterpart of UpdateCollisionData. It sets only TargetMin and TargetMax
    ''' of the axis bodies from the target-mode axis base points. It then passes each base point to
    ''' the mounted devices' TargetPosChanged, so the whole mount tree gets its target geometry.
    ''' </summary>
    Protected Sub UpdateTargetBodies()
        UpdateAxisBasePoints(ePosMode.Target)

        Dim Length As Integer
        For i = 0 To mDriveAxis.Count - 1
            With mDriveAxis(i)
                If .CollisionBodies IsNot Nothing Then
                    Length = .CollisionBodies.Length
                    For j = 0 To Length - 1
                        .CollisionBodies(j).TargetMin = .CollisionSize(j).Min + .AxisBasePoint
                        .CollisionBodies(j).TargetMax = .CollisionSize(j).Max + .AxisBasePoint
                    Next
                End If

                If .MountedDevices IsNot Nothing Then
                    For j = 0 To mDriveAxis(i).MountedDevices.Length - 1
                        .MountedDevices(j).TargetPosChanged(.AxisBasePoint)
                    Next
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Overrides must set AxisBasePoint on every axis for the given Mode before returning, because
    ''' both callers read those points right afterwards.
    ''' </summary>
    Protected Overridable Sub UpdateAxisBasePoints(Mode As ePosMode)
        Throw New NotImplementedException("Function UpdateAxisBasePoints failed in class RenmeRixlerBase.")
    End Sub

    ''' <summary>
    ''' Places each axis' bodies at its base point and hands the base point on to the devices
    ''' mounted on that axis. Devices whose bodies are elongated by their own travel override it.
    ''' </summary>
    Protected Overridable Sub UpdateCollisionBodies()
        For i = 0 To mDriveAxis.Count - 1
            With mDriveAxis(i)
                If .CollisionBodies IsNot Nothing Then
                    For j = 0 To .CollisionBodies.Length - 1
                        .CollisionBodies(j).Min = .CollisionSize(j).Min + .AxisBasePoint
                        .CollisionBodies(j).Max = .CollisionSize(j).Max + .AxisBasePoint
                        ' An axis body counts as static only while the parent is static and the
                        ' axis has reached its destination. The same combined flag goes to the
                        ' mounted devices, so a moving axis makes everything mounted on it
                        ' non-static.
                        .CollisionBodies(j).IsStatic = ParentIsStatic And .DestinationReached
                        .CollisionBodies(j).Elongate(ParentElongation)
                    Next
                End If
                If .MountedDevices IsNot Nothing Then
                    For j = 0 To .MountedDevices.Length - 1
                        .MountedDevices(j).BasePointChanged(.AxisBasePoint, ParentElongation, ParentIsStatic And .DestinationReached)
                    Next
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Appends to the caller's list and returns it: device bodies first, then the bodies of each
    ''' axis through that axis's own collector. This lets a caller chain several devices into one
    ''' list.
    ''' </summary>
    Protected Function CollectActualCollisionBodies(BodiesSoFar As List(Of IxrarixNamedVolume)) As List(Of IxrarixNamedVolume)
        If DeviceCollisionBodies IsNot Nothing Then
            For i = 0 To DeviceCollisionBodies.Length - 1
                BodiesSoFar.Add(DeviceCollisionBodies(i))
            Next
        End If
        For i = 0 To mDriveAxis.Count - 1
            BodiesSoFar = mDriveAxis(i).CollectCollisionBodies(BodiesSoFar)
        Next
        Return BodiesSoFar
    End Function
    ''' <summary>
    ''' This is reachable only through a RenmeRixler reference. It forwards to the protected
    ''' collector so that subclasses can use the same gathering code.
    ''' </summary>
    Private Function CollectCollisionBodies(BodiesSoFar As List(Of IxrarixNamedVolume)) As List(Of IxrarixNamedVolume) Implements RenmeRixler.CollectCollisionBodies
        Return CollectActualCollisionBodies(BodiesSoFar)
    End Function

End Class
