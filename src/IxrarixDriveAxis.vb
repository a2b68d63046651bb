''' <summary>
''' Represents the declaration data of an axis loaded from a
''' TOC sheet.
''' </summary>
''' <remarks></remarks>
Public Class IxrarixDriveDeclaration

    Public IpAddress As String
    Public BusAddress As String
    Public DisplayInformation As String
    Public Name As String
    Public LongName As String
    Public ParentDevice As String
    Public Model As String
    Public PositioningOrder As Integer = 0
    Public EmergencyOrder As Integer = 0
    Public CollisionEnvironment As String
    Public CollisionSize() As String
    Public DeviceOffset As String
    Public Axes() As AxisDeclaration
    Public ConfigData() As String

    Public Class AxisDeclaration
        Public Index As Integer
        Public Name As String
        Public LongName As String
        Public ParkPosition As Integer
        ''' <summary>
        ''' Int32.MaxValue is the value kept when no retract position is declared.
        ''' </summary>
        Public RetractPosition As Integer = System.Int32.MaxValue
        Public GlobalDirection As String
        Public CollisionSize() As String
        Public AxisOffset As String
        Public MountedDevices As String
    End Class

End Class
''' <summary>
''' Represents the general level digital input-output capabilities
''' </summary>
''' <remarks></remarks>
Public Class IxrarixDriveAxis

    Friend mTag As Object = Nothing
    ''' <summary>
    ''' Holds the milliseconds already moved out of OperatingStopwatch. OperatingDuration adds
    ''' the stopwatch time to it and then clears the stopwatch, so no interval is counted twice.
    ''' </summary>
    Friend mAccountedMilliseconds As Long
    Friend OperatingStopwatch As New System.Diagnostics.Stopwatch

    Friend mName As String               ' The base name
    Friend mLongName As String           ' The long name
    Friend mParkPosition As Integer      ' The park position
    Friend mRetractPosition As Integer = System.Int32.MaxValue  ' The retract position
    Friend GlobalDirection As IxrarixPoint   ' The global direction
    Friend MountedDevices() As RenmeRixler    ' The devices
    Friend CollisionSize() As IxrarixNamedVolume
    Friend CollisionBodies() As IxrarixNamedVolume
    Friend AxisOffset As IxrarixPoint
    Friend mIdTag As String
    Friend mMinPos As Integer
    Friend mMaxPos As Integer
    Friend mTolerance As Integer
    Friend mUnit As String
    Friend mIsReadOnlyAxis As Boolean
    Friend mStopLimit As Boolean
    Friend mStopJam As Boolean
    Friend mCollisionWait As Boolean
    Friend mCollisionStop As Boolean
    Friend mDestinationReached As Boolean
    Friend mIsMoving As Boolean
    Friend mIsRunningFastSpeed As Boolean = False
    Friend mCurrentPosition As Integer
    Friend mSetPositionRequested As Integer
    Friend mSetPositionFromDevice As Integer
    Friend mIsInBrakingDistance As Boolean
    Friend SetPositionChangeFlag As Boolean = False

    Friend AxisBasePoint As IxrarixPoint
    Friend TravelPerSecond As Integer
    Friend BrakingDistance As Integer
    Friend BrakingRamp As Integer

    Friend TravelPerSecondFast As Integer = 0
    Friend BrakingDistanceFast As Integer = 0
    Friend BrakingRampFast As Integer = 0


    Friend OemDistanceLimit As Integer
    Friend CanRunFast As Boolean = False
    Friend AllowFastRunOneTime As Boolean = False
    Friend mUseHysteresis As Boolean = False
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Return the name of the axis
    ''' </summary>
    ''' <value>Name as a string</value>
    ''' <returns>The name of the axis as defined in the declration file by TOC</returns>
    ''' <remarks>Not writable. This prevents renaming of axes during runtime.
    ''' Define the name consistent for maintainability and use</remarks>
    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property

    ''' <summary>
    ''' Return the long name of the axis
    ''' </summary>
    ''' <value>Long name as a string</value>
    ''' <returns>The name as defined in the TOC ile</returns>
    ''' <remarks>Should be related to the regimentation -> the machine physical context</remarks>
    Public ReadOnly Property LongName() As String
        Get

            ' Returns a long name typically expressing the regimentation. With some applications,
            ' it makes good sense to let this function output a dynamically concatenated string.
            Return mLongName

        End Get
    End Property

    ''' <summary>
    ''' Return the id tag of the axis
    ''' </summary>
    ''' <value>Id tag as a string</value>
    ''' <returns>The tag as initialized as an application tag. This may not be used
    ''' directly with the controller</returns>
    ''' <remarks>This can be initialized with an application specific tag or descriptor
    ''' which may help to identify the physical device or subsystem which connects to the 
    ''' axis. It may contain a word as controlx or pump or servo.</remarks>
    Public ReadOnly Property IdTag() As String
        Get
            Return mIdTag
        End Get
    End Property

    ''' <summary>
    ''' Return whether the axis is read only
    ''' </summary>
    ''' <value>Boolean, True, if axis is read only</value>
    ''' <returns>see value</returns>
    Public ReadOnly Property IsReadOnlyAxis() As Boolean
        Get
            Return mIsReadOnlyAxis
        End Get
    End Property

    ''' <summary>
    ''' Return the status of limit input
    ''' </summary>
    ''' <value>Boolean, True, if axis is at a physical stop</value>
    ''' <returns>see value</returns>
    ''' <remarks>Hardware supported jam limit through a dry signal</remarks>
    Public ReadOnly Property StopLimit() As Boolean
        Get
            Return mStopLimit
        End Get
    End Property

    ''' <summary>
    ''' Return the status of jam limit
    ''' </summary>
    ''' <value>Boolean, True, if axis is at a physical stop</value>
    ''' <returns>see value</returns>
    ''' <remarks>Hardware supported jam limit through current</remarks>
    Public ReadOnly Property StopJam() As Boolean
        Get
            Return mStopJam
        End Get
    End Property

    ''' <summary>
    ''' Return the status of collision stop
    ''' </summary>
    ''' <value>Boolean, True, if axis is stopped by collision</value>
    ''' <returns>see value</returns>
    Public ReadOnly Property StopCollision() As Boolean
        Get
            Return mCollisionStop
        End Get
    End Property

    ''' <summary>
    ''' Return the status of collision wait
    ''' </summary>
    ''' <value>Boolean, True, if axis waits due to collision</value>
    ''' <returns>see value</returns>
    Public ReadOnly Property CollisionWait() As Boolean
        Get
            Return mCollisionWait
        End Get
    End Property

    ''' <summary>
    ''' Return the status of axis even if backlashe exists
    ''' </summary>
    ''' <value>Boolean, True, if axis is in target position within tolerance range</value>
    ''' <returns>see value</returns>
    ''' <remarks>Supports backlash compensation up to the tolerance value</remarks>
    Public ReadOnly Property DestinationReached() As Boolean
        Get
            If mUseHysteresis Then
                ' With hysteresis, the flag from the drive is ignored. The axis counts as
                ' arrived within 1.5 tolerances of the set position reported by the device,
                ' not the requested one. Because '/' is floating division, a tolerance of 3
                ' accepts a difference of up to 4.5.
                If System.Math.Abs(mCurrentPosition - mSetPositionFromDevice) <= 3 * mTolerance / 2 Then Return True Else Return False
            Else
                Return mDestinationReached
            End If
        End Get
    End Property

    ''' <summary>
    ''' Return the status if axis is moving
    ''' </summary>
    ''' <value>Boolean, True, if axis is moving</value>
    ''' <returns>see value</returns>
    ''' <remarks>This indicator signals fine the end position movement. At the
    ''' time of a movement completion, it is expected that the motors brake following
    ''' a stop command.</remarks>
    Public ReadOnly Property IsMoving() As Boolean
        Get
            Return mIsMoving
        End Get
    End Property

    ''' <summary>
    ''' Returns the low (negative most) position limit
    ''' </summary>
    ''' <value>MinPos in predefined units</value>
    ''' <returns>see value</returns>
    ''' <remarks>This value is read from the parametrization file. Reading
    ''' but not writing through the interface is allowed to support the application. 
    ''' The MinPos value is setup during device initialization to prevent
    ''' mechanical loading of the drive at a mechanical stop</remarks>
    Public ReadOnly Property MinPos() As Integer
        Get
            Return mMinPos
        End Get
    End Property

    ''' <summary>
    ''' Returns the high (positive most) position limit
    ''' </summary>
    ''' <value>MaxPos in predefined units</value>
    ''' <returns>see value</returns>
    ''' <remarks>This value is read from the parametrization file. Reading
    ''' but not writing through the interface is allowed to support the application. 
    ''' The MaxPos value is setup during device initialization to prevent
    ''' mechanical loading of the drive at a mechanical stop</remarks>
    Public ReadOnly Property MaxPos() As Integer
        Get
            Return mMaxPos
        End Get
    End Property

    ''' <summary>
    ''' Returns the tolerance due to mechanical inaccuracy at the destination of the axis
    ''' </summary>
    ''' <value>Tolerance in predefined units. Should be in the range of 3mm</value>
    ''' <returns>see value</returns>
    ''' <remarks>This value is read from the parametrization file. Reading
    ''' but not writing through the interface is allowed to support the application. 
    ''' The Tolerance value is setup during device initialization to prevent
    ''' mechanical loading of the drive at a mechanical stop</remarks>
    Public ReadOnly Property Tolerance() As Integer
        Get
            Return mTolerance
        End Get
    End Property

    ''' <summary>
    ''' Returns the dimension Unit, e.g. cm or inch
    ''' </summary>
    ''' <value>String to identify the unit. SI is a good choice</value>
    ''' <returns>see value</returns>
    ''' <remarks>Used for user display and interface. </remarks>
    Public ReadOnly Property Unit() As String
        Get
            Return mUnit
        End Get
    End Property

    ''' <summary>
    ''' Returns the current position as measured by Potentiometer or incrementally
    ''' </summary>
    ''' <value>CurrentPosition in predefined units from MinPos to MaxPos</value>
    ''' <returns>see value</returns>
    ''' <remarks>This value is read from the hardware. Reading
    ''' but not writing through the interface is allowed to support the application. 
    ''' The go position value is communcated to the driver module by
    ''' SetPosition property setting. </remarks>
    Public ReadOnly Property CurrentPosition() As Integer
        Get
            Return mCurrentPosition
        End Get
    End Property

    ''' <summary>
    ''' Returns the last set position as provided by drive
    ''' </summary>
    ''' <value>SetPosition in predefined units (MinPos =&lt; Value &lt;= MaxMPos)</value>
    ''' <returns>see value</returns>
    ''' <remarks>The go position value is communcated to the driver module by
    ''' SetPosition property setting. Reading returns the set position as reported
    ''' by the drive controller. The destination reached bit then will correspond to the status read back from the
    ''' drive controller</remarks>
    Public Property SetPosition() As Integer
        Get
            Return mSetPositionFromDevice
        End Get
        Set(ByVal Value As Integer)
            ' Both limits are inclusive. An out-of-range value throws and leaves the requested
            ' position and the change flag unchanged.
            If (Value < mMinPos) OrElse (Value > mMaxPos) Then
                Throw New System.ArgumentOutOfRangeException("SetPosition", "SetPosition was not in the allowed range from Minpos to MaxPos.")
            Else
                ' Only the requested value is stored. The getter returns the device-reported
                ' value, so reading right after a write can still return the previous set
                ' position.
                mSetPositionRequested = Value
                ' Set on every accepted write, even when the value equals the previous
                ' request.
                SetPositionChangeFlag = True

                ' The reached flag is only ever cleared here, and only for a target beyond
                ' tolerance. With tolerance 3 and current position 100, a target of 102 keeps
                ' the flag and a target of 104 clears it.
                If Math.Abs(mSetPositionRequested - mCurrentPosition) > mTolerance Then
                    mDestinationReached = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Park position of the axis
    ''' </summary>
    ''' <value>Parking position in predefined units</value>
    ''' <returns>Axis position, even if moving</returns>
    ''' <remarks>Parking position, just a convinient serve to always move the axis to a park location.</remarks>
    Public Property ParkPosition() As Integer
        Get
            Return mParkPosition
        End Get
        Set(ByVal Value As Integer)
            mParkPosition = Value
        End Set
    End Property

    ''' <summary>
    ''' Retraction position of the axis relative to its gear axis
    ''' </summary>
    ''' <value>Retraction position in predefined units</value>
    ''' <returns>Retraction position</returns>
    Public Property RetractPosition() As Integer
        Get
            Return mRetractPosition
        End Get
        Set(ByVal Value As Integer)
            mRetractPosition = Value
        End Set
    End Property

    ''' <summary>
    ''' Tag parameter to store an application specific reference
    ''' </summary>
    ''' <value>Anything you like</value>
    ''' <returns>Anything that is connected with the property</returns>
    ''' <remarks>Available as a convinience tool to provide a useful element to an application.
    ''' Use it to publush an UID or object reference for the current tab page use. Cast to proper
    ''' when returning an object</remarks>
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property

    ''' <summary>
    ''' Return the operating duration of amovement. This shall be available even following a controlled
    ''' restart of the application. It then will start accounting from that time. In this case, 
    ''' reading the Ole values will return a total time including the time prior to an unexpected 
    ''' restart
    ''' </summary>
    ''' <value>Integer, claculated seconds</value>
    ''' <returns>Time accumulated</returns>
    ''' <remarks>Use this property to estimate valve or drive live. Be aware of the accounting cycle
    ''' to evaluate average time repoorting is not desired.</remarks>
    Public Property OperatingDuration() As Integer
        Get
            ' Reading has side effects: elapsed time is folded into the accumulator, and the
            ' stopwatch is cleared. Restart keeps a running stopwatch running; Reset leaves a
            ' stopped one stopped.
            Me.mAccountedMilliseconds += OperatingStopwatch.ElapsedMilliseconds
            If OperatingStopwatch.IsRunning Then
                OperatingStopwatch.Restart()
            Else
                OperatingStopwatch.reset
            End If
            ' Integer division truncates, but the full milliseconds stay accumulated. For
            ' example, 2999 ms reads as 2 s.
            Return CInt(mAccountedMilliseconds \ 1000)
        End Get
        Set(value As Integer)
            ' The value is in seconds, kept as milliseconds in a Long. Reset also stops the
            ' stopwatch, so timing resumes only when it is started again.
            mAccountedMilliseconds = 1000L * value
            OperatingStopwatch.Reset()
        End Set
    End Property
    ''' <summary>
    ''' Return whether an axis owns a group of devices
    ''' </summary>
    Friend ReadOnly Property HasMountedDevices() As Boolean
        Get
            ' Nothing and an empty array both mean no mounted devices.
            If MountedDevices Is Nothing Then
                Return False
            ElseIf MountedDevices.Length = 0 Then
                Return False
            End If
            Return True

        End Get

    End Property

    ''' <summary>
    ''' Collect collision bodies from all axis devices
    ''' </summary>
    Friend Function CollectCollisionBodies(ByVal BodiesSoFar As Generic.List(Of IxrarixNamedVolume)) As Generic.List(Of IxrarixNamedVolume)

        Dim i As Integer
        ' Bodies are appended to the list passed in, which is also returned. The axis's own
        ' bodies come first, then each mounted device's bodies in array order.
        If CollisionBodies IsNot Nothing Then
            For i = 0 To CollisionBodies.Length - 1
                BodiesSoFar.Add(CollisionBodies(i))
            Next
        End If

        If MountedDevices IsNot Nothing Then
            For i = 0 To MountedDevices.Length - 1
                ' The list returned by the device is the one passed on to the next device.
                BodiesSoFar = MountedDevices(i).CollectCollisionBodies(BodiesSoFar)
            Next
        End If

        Return BodiesSoFar

    End Function
    ''' <summary>
    ''' Estimate the travel of the axis within one second including the braking distance
    ''' </summary>
    Friend Function EstimateDeltaTravel(ByVal CraneSpeed As eCraneSpeed) As Integer

        ' The result is signed by direction: requested at or above current counts as positive.
        ' Example: travel 200, braking 50, requested 1000, current 1200 gives -250. Fast
        ' values default to 0, so an axis without fast data returns 0 at fast speed, as does
        ' any other speed value.
        If CraneSpeed = eCraneSpeed.Slow Then
            If mSetPositionRequested >= mCurrentPosition Then
                Return Me.TravelPerSecond + Me.BrakingDistance
            Else
                Return -(Me.TravelPerSecond + Me.BrakingDistance)
            End If
        ElseIf CraneSpeed = eCraneSpeed.Fast Then
            If mSetPositionRequested >= mCurrentPosition Then
                Return Me.TravelPerSecondFast + Me.BrakingDistanceFast
            Else
                Return -(Me.TravelPerSecondFast + Me.BrakingDistanceFast)
            End If
        End If

        Return 0

    End Function

End Class
