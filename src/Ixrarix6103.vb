Partial Class Ixrarix6103
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' True only after POLYNOMSCALING in the config data parsed into exactly three numbers. It then
    ''' switches the unit to "0.1°" and routes every position read from or written to the device
    ''' through TiltAngle.
    ''' </summary>
    Private MustUsePolynomScaling As Boolean = False
    ''' <summary>
    ''' Built once in Initialize from the three parsed factors and used only while
    ''' MustUsePolynomScaling is True. Val converts device values to axis values in DeviceReadConfig
    ''' and DeviceGetStatus, and InvVal1 converts a requested position back in DeviceSetPosition.
    ''' </summary>
    Private TiltAngle As IxrarixPolynom2ndOrder

    ''' <summary>
    ''' Watchdog for one bus round in UpdateAsyncWorker_DoWork. It starts with a 1000 ms interval
    ''' before each action and stops when UpdateDriveBusAsync finishes, so Elapsed fires only when a
    ''' round takes longer than a second.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer
    ''' <summary>
    ''' Times each worker bus round. Its elapsed milliseconds become mBusTimeForStatusUpdate after a
    ''' round that ends without an exception.
    ''' </summary>
    Private stpw As New System.Diagnostics.Stopwatch

    ''' <summary>
    ''' Raw RDCF answer, kept for UpdateGuiReadConfig on the UI thread and returned by
    ''' ReadTedsBackupString. A failed read leaves the previous answer in place.
    ''' </summary>
    Private LastRdcfAnswer As String
    ''' <summary>
    ''' Raw GSTS answer, kept so UpdateGuiDeviceStatus can decode it again on the UI thread.
    ''' </summary>
    Private LastGstsAnswer As String

    ''' <summary>
    ''' Each flag is set by code that may run off the UI thread and is followed by Invalidate.
    ''' Ixrarix6103_Paint clears the flag and applies the matching GUI update.
    ''' </summary>
    Private MustUpdateGuiAfterInitialize As Boolean = False
    Private MustUpdateGuiAfterGetStatus As Boolean = False
    Private MustUpdateGuiAfterReadConfig As Boolean = False

#Region " Setup "

    ''' <summary>
    ''' Runs UpdateDriveBusAsync off the UI thread for actions requested through UpdateDrive.
    ''' </summary>
    Private WithEvents UpdateAsyncWorker As System.ComponentModel.BackgroundWorker

    Private Const DesignWidth As Integer = 632
    Private Const DesignHeight As Integer = 441

#End Region
#Region " Operator panel "

    ''' <summary>
    ''' Its Tick event runs on the UI thread once per second. It polls the device and drives the
    ''' hold-to-move button while the operator or setup panel is shown.
    ''' </summary>
    Private WithEvents TickTimer As New Timer
    Public Event OperatorRequest1(ByVal data As Integer)
    ''' <summary>
    ''' Result of CheckOperatorRequest. ContinueMove means the left mouse button is still held down
    ''' over Button10.
    ''' </summary>
    Public Enum eOperatorRequest As Integer
        ContinueMove = 0
        DoNotMove = 1
    End Enum


    ''' <summary>
    ''' Latest action handed from UpdateDrive to the worker. It is guarded by ActionLock and reset
    ''' to Idle once the worker takes it, so a newer request overwrites an older one that was not
    ''' yet taken.
    ''' </summary>
    Private RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    ''' <summary>
    ''' Copy of the action the current worker loop pass is executing.
    ''' </summary>
    Private TmpAction As eDriveAction
    ''' <summary>
    ''' Set on Button10 MouseDown and cleared on MouseUp, or when CheckOperatorRequest finds the
    ''' cursor has left the button. Sliding back onto the button without a new press therefore does
    ''' not resume motion.
    ''' </summary>
    Private MouseIsDownOverButton10 As Boolean = False

#End Region

#Region " Drive Interface overrides "

#Region " Basic Properties "

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        SetDeviceError(eDeviceError.ConstructorRuns)

        ' Both panels sit at the origin and overlap, and the Appearance property decides which one
        ' is seen. ConstructorRuns, set just above, is cleared only at the end of a successful
        ' InitializeBusHardwareAsync.
        Panel1.Location = New System.Drawing.Point(0, 0)
        Panel2.Location = New System.Drawing.Point(0, 0)

        Panel1.Size = New System.Drawing.Size(608, 587)
        Panel2.Size = New System.Drawing.Size(593, 587)
        ' The control takes the size of the larger setup panel so either panel fits.
        Me.Size = Panel1.Size

        ' Setting OperatorPanel also starts TickTimer. TickTimer_Tick checks mComInterface and its
        ' IsOpen state first, so ticks sent before communication is available do nothing.
        Appearance = eAppearance.OperatorPanel

        ' Setup Operator panel
        StatusStrip2.ImageList = ImageList2
        PictureBox1.Image = ImageList1.Images(0)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        TickTimer.Interval = 1000

        ' Because the field is WithEvents, assigning it here binds the DoWork and
        ' RunWorkerCompleted handlers below.
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker
    End Sub

    Public Overrides Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Disabling greys Panel3 and switches to the second image. UpdateOperatorPanel checks
            ' mEnabled and blanks the name and the status icons when it is False.
            mEnabled = value
            If mEnabled Then
                Panel3.Enabled = True
                PictureBox1.Image = ImageList1.Images(0)
            Else
                Panel3.Enabled = False
                PictureBox1.Image = ImageList1.Images(1)
            End If
        End Set
    End Property

    Public Overrides Property Appearance() As eAppearance
        Get
            ' Operator and status appearance differ only by Button10.Enabled.
            If Panel1.Visible Then Return eAppearance.SetupPanel
            If Panel2.Visible Then
                If Button10.Enabled Then
                    Return eAppearance.OperatorPanel
                Else
                    Return eAppearance.StatusPanel
                End If
            End If
            Return eAppearance.Hidden
        End Get
        Set(ByVal value As eAppearance)
            ' OperatorPanel and SetupPanel keep TickTimer running, and Hidden and StatusPanel stop
            ' it. On the status panel the device is then polled only through UpdateDrive.
            If value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()
                ' Button10 is the hold-to-move button. Its Enabled state is what the getter uses
                ' to tell the operator panel from the status panel.
                Button10.Enabled = True
                TickTimer.Start()
            ElseIf value = eAppearance.SetupPanel Then
                Panel2.Hide()
                Panel1.Show()
                TickTimer.Start()
            ElseIf value = eAppearance.Hidden Then
                Panel1.Hide()
                Panel2.Hide()
                TickTimer.Stop()
            Else
                '   StatusPanel
                Panel2.Show()
                Panel1.Hide()
                Button10.Enabled = False
                TickTimer.Stop()
            End If
        End Set
    End Property

#End Region

#Region " Setup device "

    ''' <summary>
    ''' Copies the setup into the base fields, builds one axis per declared axis and parses the
    ''' optional polynomial scaling. It then starts bus initialization on a separate task, so the
    ''' caller does not wait for device answers.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)
        '   Store everything from setup into mData variables
        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        ' The bus address doubles as the serial number. Button2_Click uses the length of Model
        ' plus this value as the prefix length of the backup string.
        mSerial = mBusAddress

        ' -1 means no bus round has been timed yet. UpdateDriveBusAsync overwrites it after each
        ' round that ends without an exception.
        mBusTimeForStatusUpdate = -1

        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder


        If DriveSetup.ConfigData IsNot Nothing Then
            ' Cloned, so later changes to the declaration's array do not reach this device. With
            ' no config data an empty array is used instead.
            mStaticConfigData = DriveSetup.ConfigData.Clone
        Else
            ReDim mStaticConfigData(-1)
        End If


        ' Axes must be listed in index order: entry i must carry Index i, otherwise initialization
        ' aborts with an exception. The device code below addresses only mDriveAxis(0).
        For i As Integer = 0 To DriveSetup.Axes.Length - 1
            Dim DriveAxis As New IxrarixDriveAxis()
            '   Reset all aspects of this axis
            If DriveSetup.Axes(i).Index = i Then
                DriveAxis.mName = DriveSetup.Axes(i).Name
                DriveAxis.mLongName = DriveSetup.Axes(i).LongName
                If DriveSetup.Axes(i).ParkPosition <> 0 Then
                    ' The park position comes from the device's RDCF answer, so a non-zero value
                    ' in the declaration only produces this warning.
                    Log(eLogLevel.Warning, "XML-Parkposition is ignored, taken from device." & vbNewLine)
                End If
                DriveAxis.mIsReadOnlyAxis = False
                mDriveAxis.Add(DriveAxis)

            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next
        InitializeCollisionData(DriveSetup)


        '   Is the "polynom" config data found?
        Dim PolynomScalingString = ""
        FindConfigValue(DriveSetup.ConfigData, "POLYNOMSCALING", PolynomScalingString)
        ' Example: "(1.5,-0.02, 300)" passes the bracket check and loses its outer spaces and
        ' brackets. It splits into three parts, which parse with "." as the decimal separator into
        ' the factors 1.5, -0.02 and 300. Two or four parts, or a number that fails to parse,
        ' leave scaling off.
        If PolynomScalingString <> "" Then
            '   Is the format "(1.23,-1.23, 0.23)"? then process. 
            If PolynomScalingString.IndexOf("("c) > -1 AndAlso PolynomScalingString.IndexOf(")"c) > 0 Then
                '   Ok: Remove brackets, split into 3 parts, convert them to double.
                PolynomScalingString = PolynomScalingString.Trim(" "c)
                PolynomScalingString = PolynomScalingString.Trim("("c)
                PolynomScalingString = PolynomScalingString.Trim(")"c)
                Dim ScalingArray() As String = PolynomScalingString.Split(","c)
                If ScalingArray IsNot Nothing Then
                    If ScalingArray.Length = 3 Then
                        Dim dFac1, dFac2, dFac0 As Double
                        Dim tcp As System.Globalization.NumberFormatInfo
                        Dim DotOk = True
                        tcp = New System.Globalization.NumberFormatInfo
                        tcp.NumberDecimalSeparator = "."
                        ' Any parse failure is swallowed here. The check after this block then
                        ' flags InitializeError, because the string was present but scaling stayed
                        ' off.
                        Try
                            dFac1 = Double.Parse(ScalingArray(0), tcp)
                            dFac2 = Double.Parse(ScalingArray(1), tcp)
                            dFac0 = Double.Parse(ScalingArray(2), tcp)

                            MustUsePolynomScaling = True
                            TiltAngle = New IxrarixPolynom2ndOrder(dFac1, dFac2, dFac0)

                        Catch ex As Exception
                            '   Must use directly entered park position then!
                        End Try
                    End If
                End If
            End If
        End If

        ' Only a non-empty but rejected scaling string sets InitializeError. A missing entry
        ' simply means millimetre units.
        If PolynomScalingString <> "" AndAlso (Not MustUsePolynomScaling) Then
            SetDeviceError(eDeviceError.InitializeError)
        End If


        ' Cleared before the bus task starts, so the task's IDFY failure can set it again.
        mHasCommunicationError = False

        ' Exceptions escaping InitializeBusHardwareAsync, such as a too-short IDFY answer reaching
        ' Substring, are not rethrown. The continuation logs the inner message, and it runs only
        ' when the task faults.
        Dim t1 As New System.Threading.Tasks.Task(AddressOf InitializeBusHardwareAsync)
        t1.Start()
        t1.ContinueWith(Sub(ft) Log(eLogLevel.ErrorMessage, ft.Exception.InnerException.Message & vbCrLf), Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted)
    End Sub

    ''' <summary>
    ''' Runs on the task started by Initialize, and the order matters. Units come first, then RDCF
    ''' for the limits and park position, then GSTS for the position, then the park-range check,
    ''' which needs both limits. An IDFY error stops here and leaves ConstructorRuns set.
    ''' </summary>
    Private Sub InitializeBusHardwareAsync()
        Dim ans = ""
        Dim ans_err = ""

        '   Identify
        '   This section runs under own thread!
        If System.Threading.Thread.CurrentThread.Name Is Nothing Then System.Threading.Thread.CurrentThread.Name = "InitAsync-Thread"
        mComInterface.RemoteCmd("#" & Me.mBusAddress & "IDFY" & vbLf, ans, ans_err)
        If ans_err <> "" Then
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            mHasCommunicationError = True
            Exit Sub
        End If
        ' The firmware is the four characters starting at offset 11 of the IDFY answer.
        mFirmware = ans.Substring(11, 4)


        '   Set units
        If MustUsePolynomScaling Then
            mDriveAxis(0).mUnit = "0.1°"

        Else
            mDriveAxis(0).mUnit = "mm"
        End If

        DeviceReadConfig()
        DeviceGetStatus(False)
        ' Without scaling this compares against the buffered limits. A park position within 50
        ' counts of a raw limit is therefore reported as out of range.
        If mDriveAxis(0).mParkPosition < mDriveAxis(0).mMinPos OrElse mDriveAxis(0).mParkPosition > mDriveAxis(0).mMaxPos Then
            SetDeviceError(eDeviceError.InitializeError)
            Log(2, "Park-Position is outside MinPos-MaxPos range." & vbNewLine)
        End If

        ' The GUI is refreshed from Paint, not here, because this code runs off the UI thread.
        MustUpdateGuiAfterInitialize = True
        Invalidate()
        ClearDeviceError(eDeviceError.ConstructorRuns)
    End Sub


    ''' <summary>
    ''' Clears the error bits and the device status. The IDFY probe is sent only after a
    ''' communication error, and it clears that flag only when the device answers without error.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        Dim ans = ""
        Dim ans_err = ""


        If mHasCommunicationError Then
            mComInterface.RemoteCmd("#" & Me.mBusAddress & "IDFY" & vbLf, ans, ans_err)
            If ans_err = "" Then
                mHasCommunicationError = False
            End If
        End If
        mErrorBits = 0
        DeviceClearStatus()

    End Sub

#End Region

#Region " Update Drive "


#Region " Update Axis "

    ''' <summary>
    ''' The current position is multiplied by GlobalDirection, so the axis can count against the
    ''' global direction. The result is added to the device base point and the axis offset.
    ''' </summary>
    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)
        mDriveAxis(0).AxisBasePoint = DeviceBasePoint + mDriveAxis(0).AxisOffset + (mDriveAxis(0).mCurrentPosition * mDriveAxis(0).GlobalDirection)
    End Sub

#End Region

    ''' <summary>
    ''' Returns False only when CanUpdate is False. Otherwise the request is queued and True is
    ''' returned before any bus traffic happens.
    ''' </summary>
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean
        If Not CanUpdate Then Return False

        SyncLock ActionLock
            RequestedAction = Action
        End SyncLock
        ' When the worker is busy the request is not lost, because the running DoWork loop reads
        ' RequestedAction again after finishing its current action, or the completion handler
        ' starts the worker again.
        If Not UpdateAsyncWorker.IsBusy Then
            UpdateAsyncWorker.RunWorkerAsync()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loops until no request is pending, so actions that arrive during a bus round run in the same
    ''' worker run. Only the latest request is kept.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        Do Until RequestedAction = eDriveAction.Idle
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock

            '   Initialize timeout watchdog
            stpw.Reset()
            stpw.Start()
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()

            UpdateDriveBusAsync(TmpAction)

        Loop
    End Sub

    ''' <summary>
    ''' Covers a request that arrived after the loop saw Idle but before the worker finished. IsBusy
    ''' is checked so a worker already restarted by UpdateDrive is not started twice.
    ''' </summary>
    Private Sub UpdateAsyncWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        If RequestedAction <> eDriveAction.Idle AndAlso Not UpdateAsyncWorker.IsBusy Then
            UpdateAsyncWorker.RunWorkerAsync()
        End If
    End Sub


    ''' <summary>
    ''' Sends a pending set position first, then handles the action. GetStatus only polls. StartMove
    ''' and ContinueMove poll as a dead-man tick and start the motor only if it is neither moving
    ''' nor at its destination. StopMoving and every other action stop the motor first and then
    ''' poll.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)
        Try
            '   Depending on Action...
            '   ... set Position, get all status, run,  stop, .... 
            '   Set Position if changed by user input. This does not occur
            '   outside operator panel.
            If mDriveAxis(0).SetPositionChangeFlag Then
                DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
                mDriveAxis(0).SetPositionChangeFlag = False
            End If

            '   Check Action
            Select Case Action
                Case eDriveAction.GetStatus
                    DeviceGetStatus(False)

                Case eDriveAction.ContinueMove
                    DeviceGetStatus(True)
                    With mDriveAxis(0)
                        If Not .IsMoving AndAlso Not .DestinationReached Then DeviceMotorRun()
                    End With

                Case eDriveAction.StopMoving
                    DeviceMotorStop()
                    DeviceGetStatus(False)

                Case eDriveAction.StartMove
                    DeviceGetStatus(True)
                    With mDriveAxis(0)
                        If Not .IsMoving AndAlso Not .DestinationReached Then DeviceMotorRun()
                    End With

                Case Else
                    DeviceMotorStop()
                    DeviceGetStatus(False)
            End Select

            ' Reached only when no exception occurred, so mBusTimeForStatusUpdate keeps the last
            ' good timing after a failed round.
            SupervisorTimer.Stop()
            stpw.Stop()
            mBusTimeForStatusUpdate = stpw.ElapsedMilliseconds
        Catch ex As Exception
            Log(eLogLevel.Warning, "Exception from " & ex.Source & ", " & ex.Message)
            SetDeviceError(eDeviceError.InvokeRequired)
        End Try

        ' Raised after every round, whether it failed or not.
        RaiseEventDriveStatusUpdated(Me)
    End Sub

#End Region

    '============================================= DEVICE I/O ========================================


    Private Sub DeviceClearStatus()
        Dim ans = ""
        Dim ans_err = ""

        ' Sends CLRS. An answer other than "OK" is logged and passed to RaiseAnswerErrorFlags,
        ' while a transport error sets mHasCommunicationError.
        mComInterface.RemoteCmd("#" & mBusAddress & "CLRS" & vbLf, ans, ans_err)
        If ans_err = "" Then
            If ans <> "OK" Then
                Log(eLogLevel.Warning, ans & vbNewLine)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the configuration with RDCF. The hex fields are the feature bits at offset 2, the
    ''' limits at 26 and 30, the park position at 34 and the tolerance at 38.
    ''' </summary>
    Private Sub DeviceReadConfig()
        Dim ans = ""
        Dim ans_err = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "RDCF" & vbLf, ans, ans_err)
        If ans_err <> "" Then
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            mHasCommunicationError = True
            Exit Sub
        Else
            mFeatureBits = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)

            Dim dummyb As Byte
            Dim dummyw As Short
            ' Four hex digits parse as a signed 16-bit value, so "FFCE" gives -50. Example: a
            ' minimum of "0100" becomes 256 + 50 = 306 and a maximum of "0F00" becomes 3840 - 50 =
            ' 3790, which keeps the axis 50 counts inside the device limits.
            dummyw = Short.Parse(ans.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mMinPos = CInt(dummyw) + 50 ' kleiner Puffer
            dummyw = Short.Parse(ans.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mMaxPos = CInt(dummyw) - 50 ' kleiner Puffer
            dummyw = Short.Parse(ans.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mParkPosition = CInt(dummyw)
            dummyb = Byte.Parse(ans.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mTolerance = dummyb

            ' Scaling is applied after the 50-count buffer, so with scaling the limits are the
            ' converted buffered raw values.
            If MustUsePolynomScaling Then
                mDriveAxis(0).mMinPos = CInt(TiltAngle.Val(mDriveAxis(0).mMinPos))
                mDriveAxis(0).mMaxPos = CInt(TiltAngle.Val(mDriveAxis(0).mMaxPos))
                mDriveAxis(0).mParkPosition = CInt(TiltAngle.Val(mDriveAxis(0).mParkPosition))
            End If


            ' Stored before Invalidate so that Paint finds the answer ready.
            LastRdcfAnswer = ans
            ' This flag is consumed by Ixrarix6103_Paint, which also sets the TrackBar range.
            MustUpdateGuiAfterReadConfig = True
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread from Paint. Offsets 18 and 22 hold ActualPot and RawPot, which are
    ''' shown as read, without buffer or scaling.
    ''' </summary>
    Private Sub UpdateGuiReadConfig(ByVal ans As String)
        TextBox13.Text = mFeatureBits.ToString

        Dim dummyw As Short
        dummyw = Short.Parse(ans.Substring(18, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox6.Text = dummyw.ToString
        dummyw = Short.Parse(ans.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox8.Text = dummyw.ToString

        ' With scaling, mMinPos and mMaxPos are in converted units. The raw fields are re-read so
        ' the text boxes stay in raw counts that Button6_Click can write back.
        If MustUsePolynomScaling Then
            ' there are raw pot values as min and max, with the buffer that Write takes off again
            dummyw = Short.Parse(ans.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox9.Text = CInt(dummyw) + 50
            dummyw = Short.Parse(ans.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox10.Text = CInt(dummyw) - 50
            dummyw = Short.Parse(ans.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox11.Text = CInt(dummyw)

        Else
            ' Without scaling the axis limits already hold raw plus or minus 50, the same values
            ' the scaled branch computes.
            TextBox9.Text = mDriveAxis(0).mMinPos.ToString
            TextBox10.Text = mDriveAxis(0).mMaxPos.ToString
            TextBox11.Text = mDriveAxis(0).mParkPosition.ToString
        End If

        TextBox12.Text = mDriveAxis(0).mTolerance.ToString

        ' The TrackBar range follows the axis limits in axis units, and UpdateOperatorPanel clamps
        ' the position to this range.
        TrackBar1.Minimum = mDriveAxis(0).mMinPos
        TrackBar1.Maximum = mDriveAxis(0).mMaxPos
    End Sub

    ''' <summary>
    ''' The operating stopwatch stops and DeadmanCounter returns to 0 whatever the answer is. A
    ''' failed MSTP therefore still makes the next dead-man tick count from zero.
    ''' </summary>
    Private Sub DeviceMotorStop()
        Dim ans = ""
        Dim ans_err = ""

        mDriveAxis(0).OperatingStopwatch.Stop()
        mComInterface.RemoteCmd("#" & mBusAddress & "MSTP" & vbLf, ans, ans_err)
        DeadmanCounter = 0
        If ans_err = "" Then
            If ans <> "OK" Then
                Log(eLogLevel.Warning, ans & vbNewLine)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Sends MRUN with a fixed argument. DeadmanCounter becomes 1 only when the device answers
    ''' "OK", so later dead-man ticks in DeviceGetStatus continue from 1. A non-OK answer here is
    ''' only logged.
    ''' </summary>
    Private Sub DeviceMotorRun()
        Dim ans = ""
        Dim ans_err = ""

        mDriveAxis(0).OperatingStopwatch.Start()
        mComInterface.RemoteCmd("#" & mBusAddress & "MRUN0A" & vbLf, ans, ans_err)
        If ans_err = "" Then
            If ans <> "OK" Then
                Log(eLogLevel.Warning, ans & vbNewLine)
            Else
                DeadmanCounter = 1
            End If
        Else
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' p arrives in axis units, and with scaling InvVal1 turns it back into a device value. It is
    ''' sent as four hex digits, e.g. 300 as "012C" and -1 as "FFFF".
    ''' </summary>
    Private Sub DeviceSetPosition(ByVal p As Short)
        Dim ans = ""
        Dim ans_err = ""

        If MustUsePolynomScaling Then
            p = TiltAngle.InvVal1(p)
        End If

        mComInterface.RemoteCmd("#" & mBusAddress & "SPOS" & p.ToString("X04") & vbLf, ans, ans_err)
        If ans_err = "" Then
            If ans <> "OK" Then
                Log(eLogLevel.Warning, ans & vbNewLine)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread from Paint and decodes the same GSTS layout as DeviceGetStatus: status
    ''' byte at offset 0, second status byte at 2, position at 4. Label10 shows the raw device
    ''' position, without scaling.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ByVal ans As String)
        Dim dummyb As Byte

        '   Set status bits
        dummyb = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)
        ' Each bit of the first status byte drives one check box, and the trailing comments name
        ' the bit.
        If dummyb And &H1 Then CheckBox2.Checked = True Else CheckBox2.Checked = False 'IsMoving
        If dummyb And &H2 Then CheckBox3.Checked = True Else CheckBox3.Checked = False 'Reached
        If dummyb And &H4 Then CheckBox11.Checked = True Else CheckBox11.Checked = False 'SoftLimFWD
        If dummyb And &H8 Then CheckBox12.Checked = True Else CheckBox12.Checked = False 'SoftLimRVS
        If dummyb And &H10 Then CheckBox4.Checked = True Else CheckBox4.Checked = False 'DrvEna
        If dummyb And &H20 Then CheckBox10.Checked = True Else CheckBox10.Checked = False 'HardLim
        If dummyb And &H40 Then CheckBox15.Checked = True Else CheckBox15.Checked = False 'CtlFwd
        If dummyb And &H80 Then CheckBox8.Checked = True Else CheckBox8.Checked = False 'CtlRvs

        dummyb = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        ' Of the second status byte, only bits 0x01, 0x02, 0x04 and 0x10 are shown.
        If dummyb And &H1 Then CheckBox14.Checked = True Else CheckBox14.Checked = False 'Jam
        If dummyb And &H2 Then CheckBox13.Checked = True Else CheckBox13.Checked = False 'OverTime
        If dummyb And &H4 Then CheckBox5.Checked = True Else CheckBox5.Checked = False 'OvrCur
        If dummyb And &H10 Then CheckBox7.Checked = True Else CheckBox7.Checked = False 'OvrTmpr

        '   Set Actual Position
        Label10.Text = Short.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString

        UpdateOperatorPanel()
    End Sub

    ''' <summary>
    ''' Polls with GSTS plus a two-digit hex counter. A dead-man tick increments the counter and
    ''' wraps from 255 to 1, skipping 0, e.g. 254, 255, 1, 2. Any other poll sends 0.
    ''' </summary>
    Private Sub DeviceGetStatus(ByVal IsDeadManTick As Boolean)
        Dim ans = ""
        Dim ans_err = ""
        Dim devs As Byte
        Dim devc1 As Byte

        If IsDeadManTick Then
            If DeadmanCounter = 255 Then DeadmanCounter = 1 Else DeadmanCounter += 1
        Else
            DeadmanCounter = 0
        End If

        mComInterface.RemoteCmd("#" & mBusAddress & "GSTS" & DeadmanCounter.ToString("X02") & vbLf, ans, ans_err)

        If ans_err = "" Then
            Try
                ' Any decode failure in this block, including an answer shorter than 12
                ' characters, lands in the Catch below and is reported as ERR:PARM.
                devs = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)
                ' The moving bit also starts and stops the axis operating stopwatch, so operating
                ' time follows the device's own report.
                If (devs And &H1) = 0 Then
                    mDriveAxis(0).mIsMoving = False
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    mDriveAxis(0).mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If
                If (devs And &H2) = 0 Then mDriveAxis(0).mDestinationReached = False Else mDriveAxis(0).mDestinationReached = True
                ' Drive enable reads as on whenever the feature bits have DispEnableBit set, even
                ' if the DrvEna status bit is clear.
                If (mFeatureBits And eTedsFeatureBits.DispEnableBit) <> 0 Or (devs And eStatusBits0.DrvEna) <> 0 Then mDriveEnableStatus = True Else mDriveEnableStatus = False
                ' The hard limit bit or either soft limit bit sets StopLimit.
                If ((devs And eStatusBits0.HardLim) OrElse (devs And eStatusBits0.SoftLimFWD) OrElse (devs And eStatusBits0.SoftLimRVS)) Then mDriveAxis(0).mStopLimit = True Else mDriveAxis(0).mStopLimit = False
                devc1 = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                ' A jam bit counts only when the feature bits declare JamBit support.
                If (devc1 And eStatusBits1.Jam) AndAlso (mFeatureBits And eTedsFeatureBits.JamBit) Then mDriveAxis(0).mStopJam = True Else mDriveAxis(0).mStopJam = False
                ' The OverTime bit sets or clears the UserAckn device error on every poll, and
                ' UpdateOperatorPanel shows it in the last status field.
                If (devc1 And eStatusBits1.OverTime) = 0 Then ClearDeviceError(eDeviceError.UserAckn) Else SetDeviceError(eDeviceError.UserAckn)
                ' Get Actual Position
                mDriveAxis(0).mCurrentPosition = Short.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)
                ' Offset 8 holds the device's own set position. Both positions go through the same
                ' scaling as the limits, so all axis values share one unit.
                mDriveAxis(0).mSetPositionFromDevice = Short.Parse(ans.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)
                If MustUsePolynomScaling Then
                    mDriveAxis(0).mCurrentPosition = CInt(TiltAngle.Val(mDriveAxis(0).mCurrentPosition))
                    mDriveAxis(0).mSetPositionFromDevice = CInt(TiltAngle.Val(mDriveAxis(0).mSetPositionFromDevice))
                End If

                ' Controls are not touched here because this can run on the worker or init thread.
                ' The answer is stored, and Ixrarix6103_Paint applies it on the UI thread.
                LastGstsAnswer = ans
                MustUpdateGuiAfterGetStatus = True
                Invalidate()
            Catch
                Log(eLogLevel.Warning, "Decode error: " & ans & vbNewLine)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try
        Else
            ' A transport error leaves every axis value and the GUI unchanged.
            mHasCommunicationError = True
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            Exit Sub
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Runs on the UI thread. When disabled, only the long name and the status icons are blanked.
    ''' Otherwise labels and icons are refreshed from the axis, with one image index pair per flag,
    ''' from 1/2 up to 11/12.
    ''' </summary>
    Private Sub UpdateOperatorPanel()
        With mDriveAxis(0)
            If Not mEnabled Then
                Label22.Text = ""
                ToolStripStatusLabel11.ImageIndex = 0
                ToolStripStatusLabel12.ImageIndex = 0
                ToolStripStatusLabel13.ImageIndex = 0
                ToolStripStatusLabel14.ImageIndex = 0
                ToolStripStatusLabel15.ImageIndex = 0
                ToolStripStatusLabel16.ImageIndex = 0
                Exit Sub

            End If


            '   Set Min/Max/SetValue Labels
            Label121.Text = .MinPos.ToString
            Label123.Text = .MaxPos.ToString

            Label127.Text = .Unit
            Label129.Text = .CurrentPosition.ToString
            Label131.Text = .SetPosition.ToString
            Label22.Text = .LongName

            '   Update Status bar
            If .DestinationReached Then
                ToolStripStatusLabel11.ImageIndex = 1
            Else
                ToolStripStatusLabel11.ImageIndex = 2
            End If
            If .IsMoving Then
                ToolStripStatusLabel12.ImageIndex = 3
            Else
                ToolStripStatusLabel12.ImageIndex = 4
            End If
            If .StopLimit Then
                ToolStripStatusLabel13.ImageIndex = 5
            Else
                ToolStripStatusLabel13.ImageIndex = 6
            End If
            If .StopJam Then
                ToolStripStatusLabel14.ImageIndex = 7
            Else
                ToolStripStatusLabel14.ImageIndex = 8
            End If
            If .StopCollision Then
                ToolStripStatusLabel15.ImageIndex = 9
            Else
                ToolStripStatusLabel15.ImageIndex = 10
            End If

            If IsDeviceErrorBitSet(eDeviceError.UserAckn) Then
                ToolStripStatusLabel16.ImageIndex = 11
            Else
                ToolStripStatusLabel16.ImageIndex = 12
            End If

            ' Clamped because TrackBar.Value throws for values outside Minimum..Maximum. Example:
            ' with a range of 306..3790, a position of 4000 is shown as 3790.
            Dim tmpPos As Integer = .CurrentPosition
            If tmpPos > TrackBar1.Maximum Then tmpPos = TrackBar1.Maximum
            If tmpPos < TrackBar1.Minimum Then tmpPos = TrackBar1.Minimum
            TrackBar1.Value = tmpPos
        End With
    End Sub

    ''' <summary>
    ''' Applies the typed value as the axis set position, clamped to the buffered limits; e.g. 5000
    ''' with a maximum of 3790 becomes 3790. Text that is not an integer is ignored.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            ' Shown until the next panel update writes SetPosition again.
            Label131.Text = "(not set)"
            If sp > mDriveAxis(0).mMaxPos Then sp = mDriveAxis(0).mMaxPos
            If sp < mDriveAxis(0).mMinPos Then sp = mDriveAxis(0).mMinPos
            mDriveAxis(0).SetPosition = sp
        End If
    End Sub

    ''' <summary>
    ''' Yellow marks text that Button17_Click and the step buttons would ignore.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            TextBox14.BackColor = SystemColors.Window
        Else
            TextBox14.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' The six step buttons (+20, +200, +1000, -20, -200, -1000) only change the text. Nothing is
    ''' sent and nothing is clamped until Button17 is clicked.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            TextBox14.Text = (sp + 20).ToString
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            TextBox14.Text = (sp + 200).ToString
        End If
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            TextBox14.Text = (sp + 1000).ToString
        End If
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            TextBox14.Text = (sp - 20).ToString
        End If
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            TextBox14.Text = (sp - 200).ToString
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim sp As Integer
        If Integer.TryParse(TextBox14.Text, sp) Then
            TextBox14.Text = (sp - 1000).ToString
        End If
    End Sub


    ''' <summary>
    ''' Implements the hold-to-move check. ContinueMove requires that Button10 was pressed, the left
    ''' button is still down and the cursor is still over Button10. The button is coloured gold
    ''' while movement is allowed.
    ''' </summary>
    Private Function CheckOperatorRequest() As eOperatorRequest
        Dim status As eOperatorRequest = eOperatorRequest.DoNotMove
        If MouseIsDownOverButton10 AndAlso Control.MouseButtons = MouseButtons.Left Then
            ' PointToClient gives button coordinates, and offsetting by Location turns them into
            ' parent coordinates, the same system Bounds uses. The offset changes the copy held by
            ' the With block, which is the copy .X and .Y then read.
            With Button10.PointToClient(MousePosition)
                .Offset(Button10.Location)
                If Button10.Bounds.Contains(.X, .Y) Then
                    status = eOperatorRequest.ContinueMove
                Else
                    ' Leaving the button ends the press for good, so a new MouseDown is needed to
                    ' move again.
                    MouseIsDownOverButton10 = False
                End If
            End With
        End If
        If status = eOperatorRequest.ContinueMove Then
            Button10.BackColor = Color.Gold
        Else
            Button10.BackColor = SystemColors.Control
            Button10.UseVisualStyleBackColor = True
        End If
        Return status
    End Function


    Private Sub Button10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseDown
        MouseIsDownOverButton10 = True
    End Sub

    Private Sub Button10_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseUp
        MouseIsDownOverButton10 = False
    End Sub

    ''' <summary>
    ''' Polling runs only when the control is enabled, an open interface exists and no communication
    ''' error is set. ClearErrors is what lifts the last condition.
    ''' </summary>
    Private Sub TickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TickTimer.Tick
        If Not DirectCast(Me, Control).Enabled Then Exit Sub
        If mComInterface Is Nothing Then Exit Sub
        If Not mComInterface.IsOpen Then Exit Sub
        If HasCommunicationError Then Exit Sub

        ' Same handling of a pending set position as in UpdateDriveBusAsync, so a position entered
        ' on the panel is sent on the next tick.
        If mDriveAxis(0).SetPositionChangeFlag Then
            DeviceSetPosition(mDriveAxis(0).mSetPositionRequested)
            mDriveAxis(0).SetPositionChangeFlag = False
        End If

        Dim OpReq As eOperatorRequest = CheckOperatorRequest()
        ' Without a held button, each tick polls with counter 0 and stops a moving drive, so
        ' motion ends about one tick after release. With the button held, each tick is a dead-man
        ' tick, and the motor starts if it is neither moving nor at its destination.
        If OpReq = eOperatorRequest.DoNotMove Then
            DeviceGetStatus(False)
            If mDriveAxis(0).IsMoving Then DeviceMotorStop()
        Else
            If OpReq = eOperatorRequest.ContinueMove Then
                DeviceGetStatus(True)
                With mDriveAxis(0)
                    If Not .IsMoving AndAlso Not .DestinationReached Then DeviceMotorRun()
                End With
            Else
                DeviceMotorStop()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies GUI updates queued by other threads, in the order initialize, status, config. Each
    ''' flag is cleared before its update, so a request that arrives meanwhile triggers another
    ''' paint.
    ''' </summary>
    Private Sub Ixrarix6103_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If MustUpdateGuiAfterInitialize Then
            MustUpdateGuiAfterInitialize = False
            ' The set-position box starts at the current position read during initialization.
            TextBox14.Text = mDriveAxis(0).CurrentPosition.ToString
        End If
        If MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            UpdateGuiDeviceStatus(LastGstsAnswer)
        End If
        If MustUpdateGuiAfterReadConfig Then
            MustUpdateGuiAfterReadConfig = False
            UpdateGuiReadConfig(LastRdcfAnswer)
        End If

    End Sub

#Region " ReadBackupTedsString "

    ''' <summary>
    ''' Reads RDCF on the calling thread and returns the raw answer. After a communication error it
    ''' returns the previous answer, or Nothing if none was ever read.
    ''' </summary>
    Public Overrides Function ReadTedsBackupString() As String
        DeviceReadConfig()
        Return LastRdcfAnswer
    End Function
#End Region


    ''' <summary>
    ''' Sends GMDV and shows the two four-digit hex fields of the answer as upper-case hex. Answers
    ''' shorter than eight characters are rejected.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ans = ""
        Dim ans_err = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "GMDV" & vbLf, ans, ans_err)
        ' The raw answer is logged before it is checked.
        Log(eLogLevel.Info, ans & vbNewLine)
        If ans_err <> "" OrElse ans.Length < 8 Then
            Log(eLogLevel.Warning, ans_err & vbNewLine)
            Exit Sub
        End If
        Label6.Text = UShort.Parse(ans.Substring(0, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
        Label7.Text = UShort.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        DeviceClearStatus()
    End Sub


    ''' <summary>
    ''' Loads the stored backup into the setup text boxes using the RDCF offsets, without writing
    ''' anything to the device.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim s As String
        s = IxrarixDriveServices.GetTbkString(Me)
        If s = "" Then Log(eLogLevel.Warning, "No TBK backup found." & vbNewLine) : Exit Sub

        Dim hfb As Byte
        Dim minp As Short

        ' The backup starts with Model & Serial & ":"; the rest has the RDCF offsets. The limits
        ' are shown with the buffer that Write takes off again.
        s = s.Substring(mModel.Length + mSerial.Length + 1)
        hfb = Byte.Parse(s.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox13.Text = hfb.ToString
        TextBox6.Text = Short.Parse(s.Substring(18, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox8.Text = Short.Parse(s.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        ' Example: a minimum field of "0100" shows as 306 and a maximum field of "0F00" as 3790,
        ' the same as UpdateGuiReadConfig shows for these raw values.
        minp = Short.Parse(s.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox9.Text = (minp + 50).ToString
        TextBox10.Text = (Short.Parse(s.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier) - 50).ToString
        TextBox11.Text = Short.Parse(s.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox12.Text = Byte.Parse(s.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString
    End Sub

    ''' <summary>
    ''' Re-reads the configuration, and the text boxes refresh through Paint.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DeviceReadConfig()

    End Sub

    ''' <summary>
    ''' Builds the WRCF payload from the setup text boxes in the field order of the RDCF answer,
    ''' with the fixed fields zeroed. STCF is sent only when WRCF answered "OK", and the success
    ''' message appears only when both answered "OK".
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Dim ans = ""
        Dim ans_err = ""
        Dim tmp1 As Byte
        Dim tmp2 As Short
        Dim s1 = "16"

        '   Flash new config
        'RDCF sends 
        '   Device NR,
        '   Byte feature bits (mask of supported features)
        '   Repeat for every IxrarixEnumMasterTags
        '   WRCF receives 
        '   Device NR,
        '   Byte feature bits (mask of supported features)
        '   Byte[0] length in bytes
        '   Byte Data - device number, must transmit all fields from rdcf including WriteProtect-Byte

        ' FeatureBits
        Try
        ' Text boxes are parsed as decimal and written as hex. Any FormatException or
        ' OverflowException aborts before anything is sent.
        tmp1 = Byte.Parse(TextBox13.Text)
        s1 = s1 & tmp1.ToString("X02")
        ' WriteProtect
        s1 = s1 & "00"
        ' IxrarixEnumMasterTags.Distantcircuitnumber
        s1 = s1 & "0000"
        ' IxrarixEnumMasterTags.Motortoswitchonnumber
        s1 = s1 & "00"
        s1 = s1 & "00"
        ' Offset
        s1 = s1 & "0000"
        ' ActualPot
        tmp2 = Short.Parse(TextBox6.Text)
        s1 = s1 & tmp2.ToString("X04")
        ' RawPot
        tmp2 = Short.Parse(TextBox8.Text)
        s1 = s1 & tmp2.ToString("X04")
        ' Minimum
        tmp2 = Short.Parse(TextBox9.Text)
        ' Removes the buffer added for display, e.g. 306 is written as 256, "0100". The arithmetic
        ' is checked, so -32768 here overflows and is reported instead of wrapping.
        tmp2 = tmp2 - 50
        s1 = s1 & tmp2.ToString("X04")
        ' Maximum
        tmp2 = Short.Parse(TextBox10.Text)
        ' Adds the buffer back, e.g. 3790 is written as 3840, "0F00".
        tmp2 = tmp2 + 50
        s1 = s1 & tmp2.ToString("X04")
        ' ParkPosition in Potentialen
        tmp2 = Short.Parse(TextBox11.Text)
        s1 = s1 & tmp2.ToString("X04")
        ' Tolerance
        tmp1 = Byte.Parse(TextBox12.Text)
        s1 = s1 & tmp1.ToString("X02")
        s1 = s1 & "0000"
        ' Geometric DriveAxisCount
        s1 = s1 & "00"

        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        mComInterface.RemoteCmd("#" & mBusAddress & "WRCF" & s1 & vbLf, ans, ans_err)
        Log(eLogLevel.Info, ans & vbNewLine)
        ' A transport error or a non-OK answer ends the method with only the log entry, and STCF
        ' is not sent.
        If ans_err <> "" Then
            Exit Sub
        End If
        If ans <> "OK" Then
            Exit Sub
        End If

        mComInterface.RemoteCmd("#" & mBusAddress & "STCF" & vbLf, ans, ans_err)
        Log(eLogLevel.Info, ans & vbNewLine)
        If ans <> "OK" Then
            Exit Sub
        End If

        MsgBox("Config written and flashed.")
    End Sub

    ''' <summary>
    ''' Sends DGMR with "!!00" and then stops the motor through DeviceMotorStop, which also resets
    ''' the dead-man counter. The DGMR answer is not checked.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim ans = ""
        Dim ans_err = ""
        mComInterface.RemoteCmd("#" & mBusAddress & "DGMR!!00" & vbLf, ans, ans_err)

        DeviceMotorStop()
    End Sub

    ''' <summary>
    ''' Asks the operator which end to drive to and gives a hint from the current position: within
    ''' 20 percent of the range from an end counts as near it. Example: with limits 300..3800 and
    ''' position 700, 400 * 100 / 3500 = 11.4, so the hint is "near to MIN end".
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim DistMin As Integer
        Dim DistMax As Integer
        DistMin = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MinPos)
        DistMax = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MaxPos)


        Dim PositionMode = ""
        Dim ans = ""
        Dim ans_err = ""
        Dim UserAnswer As String
        If ((100 * DistMin) / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos)) <= 20.0 Then
            PositionMode = "near to MIN end"
        ElseIf ((100 * DistMax) / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos)) <= 20.0 Then
            PositionMode = "near to MAX end"
        Else
            PositionMode = "not near to one end"
        End If

        Dim topm As Boolean
        topm = Me.ParentForm.TopMost
        ' TopMost is switched off while the input box is open, so the box is not hidden behind the
        ' parent form, and restored afterwards.
        Me.ParentForm.TopMost = False
        UserAnswer = InputBox("Drive reports its current position is " & PositionMode & "." & vbNewLine & _
                       "To which end should drive move now? Enter MIN or MAX." & vbNewLine & _
                       "Be aware that moving to the wrong end can cause damages.", "")
        Me.ParentForm.TopMost = topm


        ' Only the exact upper-case answers act, and anything else, including a cancelled box,
        ' sends nothing. Each choice sends one DGMR command, waits 400 ms on the calling thread,
        ' then sends DGMR with "!!00".
        If UserAnswer = "MIN" Then
            mComInterface.RemoteCmd("#" & mBusAddress & "DGMR!!91" & vbLf, ans, ans_err)
            System.Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" & mBusAddress & "DGMR!!00" & vbLf, ans, ans_err)
            Exit Sub
        End If
        If UserAnswer = "MAX" Then
            mComInterface.RemoteCmd("#" & mBusAddress & "DGMR!!6F" & vbLf, ans, ans_err)
            System.Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" & mBusAddress & "DGMR!!00" & vbLf, ans, ans_err)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Raised by the System.Timers.Timer when a worker round runs longer than one second. It flags
    ''' InvokeTimeout once and then stops the timer.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceError.InvokeTimeout)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Stops polling and disposes the worker when the control is disposed.
    ''' </summary>
    Private Sub Ixrarix6103_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        UpdateAsyncWorker.Dispose()
        Debug.WriteLine("Disposed")
    End Sub

End Class
