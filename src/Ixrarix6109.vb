' Drives a two-axis positioning device over a text command bus. Each command is "#", the bus
' address, a four-letter code, optional hex arguments and a line feed, and a reply of "OK" counts
' as success. UpdateDrive queues the latest requested action for a BackgroundWorker, which sends
' pending set positions, runs the action, reads status with GSTS and raises the status event. GSTS
' parsing fills the per-axis state and the shared device error bit 8192, then stores the raw
' reply. The Paint handler later copies that reply into the setup panel's indicators and labels on
' the UI thread.
Imports System.Globalization
Imports System.Threading

Partial Public Class Ixrarix6109
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Times one worker cycle from dequeuing an action to finishing it, and the result goes into
    ''' mBusTimeForStatusUpdate.
    ''' </summary>
    Dim stpw As New Stopwatch
    ''' <summary>
    ''' Raw text of the last GSTS reply that decoded without error; the Paint handler redraws the
    ''' panel from it.
    ''' </summary>
    Private LastGstsAnswer As String
    ''' <summary>
    ''' Set by the worker and the buttons, cleared by Paint, so the indicators are rebuilt only
    ''' after something has changed.
    ''' </summary>
    Private MustUpdateGuiAfterGetStatus As Boolean
#Region "Properties"
    Public Overrides Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal value As Boolean)
            mEnabled = value
            If mEnabled = True Then
            Else
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter always reports SetupPanel, and the setter changes nothing for either value.
    ''' </summary>
    Public Overrides Property Appearance() As eAppearance
        Get
            Return eAppearance.SetupPanel
        End Get
        Set(ByVal value As eAppearance)
            If value = eAppearance.OperatorPanel Then
            ElseIf value = eAppearance.SetupPanel Then
            End If
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Resetting errors may send IDFY and CLRS; the flag makes the next paint redraw from the
    ''' stored reply.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ClearErrors()
        MustUpdateGuiAfterGetStatus = True
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Nothing is sent unless both boxes hold a number from -32768 to 32767.
        Dim p1, p2 As Short
        If Short.TryParse(TextBox1.Text, p1) AndAlso Short.TryParse(TextBox2.Text, p2) Then DeviceSetPositions(p1, p2)
        MustUpdateGuiAfterGetStatus = True
    End Sub

    ''' <summary>
    ''' Reads status straight from the UI thread, without going through the worker queue.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DeviceGetStatus()
        MustUpdateGuiAfterGetStatus = True
    End Sub

    ''' <summary>
    ''' The stop and run buttons pass a one-axis mask: 1 is the first axis, 2 the second.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        DeviceMotorStop(1)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        DeviceMotorStop(2)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        DeviceMotorRun(1)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        DeviceMotorRun(2)
    End Sub

    ''' <summary>
    ''' Copies the setup, builds the axis list, resets errors, then identifies the device. Axis
    ''' limits, units and tolerances are only assigned when IDFY answers. The bus time starts at -1,
    ''' meaning no cycle has been measured yet.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)
        Dim Ans As String = ""
        Dim Err As String = ""

        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        mSerial = mBusAddress
        mBusTimeForStatusUpdate = -1
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder

        ' DriveAxis beschreiben: Der Index aus der XML, den wir hier als starr unterstellen bestimmt Position der Achse im Array mDriveAxis 
        Dim I As Integer
        ' The axes must appear in the XML in index order. An axis at position 1 whose Index is 2
        ' aborts initialization with an exception.
        For I = 0 To DriveSetup.Axes.Length - 1
            Dim DriveAxis As New IxrarixDriveAxis
            If DriveSetup.Axes(I).Index = I Then
                DriveAxis.mName = DriveSetup.Axes(I).Name
                DriveAxis.mLongName = DriveSetup.Axes(I).LongName
                DriveAxis.mIsReadOnlyAxis = False
                mDriveAxis.Add(DriveAxis)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next

        ' Runs before IDFY, so CLRS is sent on a fresh start and any stale error bits are cleared.
        ClearErrors()

        mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & ControlChars.Lf, Ans, Err)
        If Err = String.Empty Then
            ' The firmware string is the four characters starting at offset 11 of the IDFY reply.
            mFirmware = Ans.Substring(11, 4)
            ' Both axes get the range 20 to 990 in tenths of a millimetre. A tolerance of 10 means
            ' a position within 1 mm of the target counts as reached.
            mDriveAxis(0).mMinPos = 20
            mDriveAxis(0).mMaxPos = 990
            mDriveAxis(0).mUnit = "1/10 mm"
            mDriveAxis(0).mTolerance = 10

            mDriveAxis(1).mMinPos = 20
            mDriveAxis(1).mMaxPos = 990
            mDriveAxis(1).mUnit = "1/10 mm"
            mDriveAxis(1).mTolerance = 10
        Else
            ' On failure, the limits and tolerances stay unset and only the communication flag and
            ' the log record the problem.
            mHasCommunicationError = True
            Log(eseverity.severeerror, Err)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Has no body, so base points are never recalculated for this device.
    ''' </summary>
    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)

    End Sub

    ''' <summary>
    ''' The worker is created here, after InitializeComponent; its WithEvents handlers attach on
    ''' assignment.
    ''' </summary>
    Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker
    End Sub

#Region "Drive Control"
    ''' <summary>
    ''' Returns False without queuing anything when CanUpdate is false. Otherwise it returns True
    ''' once the action is stored, even if the worker was already running.
    ''' </summary>
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean
        ' Gibt es eigentlich Grund zur Annahme , dass das Device nicht will(Latch-Relais)
        ' CanUpdate auswerten und nur dann weiter tun.

        If CanUpdate Then
            ' A newer request overwrites an unprocessed one, so only the latest action survives.
            ' For example, GetStatus followed by StopMoving before the worker reads it runs only
            ' StopMoving.
            SyncLock ActionLock
                RequestedAction = Action
            End SyncLock

            ' A busy worker will pick up the new value in its loop, or the completed handler will
            ' restart it.
            If Not UpdateAsyncWorker.IsBusy Then
                UpdateAsyncWorker.RunWorkerAsync()
            End If
            Return True
        Else
            Return False
        End If
    End Function

    Private WithEvents UpdateAsyncWorker As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Loops until no request is pending, so several requests arriving during one bus cycle are
    ''' handled in one more pass, not one pass each.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork
        While RequestedAction <> eDriveAction.Idle
            ' Taking the action and resetting it to Idle under the lock means a request made
            ' meanwhile is neither lost nor run twice.
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock
            stpw.Reset()
            stpw.Start()
            ' If the cycle has not stopped the timer within 1000 ms, its Elapsed handler flags
            ' InvokeTimeout.
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()
            UpdateDriveBusAsync(TmpAction)
        End While
    End Sub

    ''' <summary>
    ''' Covers a request that arrived after the DoWork loop saw Idle but while IsBusy still blocked
    ''' UpdateDrive from starting the worker.
    ''' </summary>
    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        If RequestedAction <> eDriveAction.Idle Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

#End Region

#Region "Updatestates Async"

    Private RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    Private TmpAction As eDriveAction

    ''' <summary>
    ''' One bus cycle. It writes any changed set positions first, so a following start or status
    ''' read already uses them. Exceptions are logged as ProgramError, and the status event is
    ''' raised in every case.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)
        Dim AllRunningStoppedMask As Byte = &H0
        Dim CheckOtherReasonMask As Boolean

        Try
            ' Both axes are always sent together in one SPOS, even if only one flag changed; the
            ' unchanged axis gets its current requested value again.
            If mDriveAxis(0).SetPositionChangeFlag = True Or mDriveAxis(1).SetPositionChangeFlag = True Then
                DeviceSetPositions(CShort(mDriveAxis(0).mSetPositionRequested), CShort(mDriveAxis(1).mSetPositionRequested))
                ' Flag wieder zurücksetzen
                mDriveAxis(0).SetPositionChangeFlag = False
                mDriveAxis(1).SetPositionChangeFlag = False
            End If

            ' StartMove and ContinueMove share the same restart logic, and StopMoving and any
            ' unknown action both stop both axes.
            Select Case Action
                Case eDriveAction.GetStatus
                    Call DeviceGetStatus()
                    ' Alles prima, was sonst gemacht werden soll, stoppt oder startet bereits immer aktuellen Status holen.

                Case eDriveAction.ContinueMove
                    Call DeviceGetStatus()
                    ' Repeat start if necessary.
                    With mDriveAxis(0)
                        ' The shared error bit 8192 is included, so an overtime on either axis
                        ' blocks restarting this axis too.
                        CheckOtherReasonMask = .mCollisionStop Or .mStopJam Or .mStopLimit Or IsDeviceErrorBitSet(8192UI)
                        If Not .IsMoving Then
                            If Not CheckOtherReasonMask Then
                                ' Is possibly stopped!
                                ' If destination is not reached
                                If Not .DestinationReached Then
                                    ' An axis is restarted only if it is stopped, has no stop
                                    ' reason and has not reached its target. For example, axis 0
                                    ' stopped short while axis 1 still moves gives mask 1, which
                                    ' sends only MRUN01.
                                    AllRunningStoppedMask = AllRunningStoppedMask Or &H1
                                End If
                            End If
                        End If
                    End With
                    ' Repeat start if necessary.
                    With mDriveAxis(1)
                        CheckOtherReasonMask = .mCollisionStop Or .mStopJam Or .mStopLimit Or IsDeviceErrorBitSet(8192UI)
                        If Not .IsMoving Then
                            If Not CheckOtherReasonMask Then
                                ' Is possibly stopped!
                                ' If destination is not reached
                                If Not .DestinationReached Then
                                    AllRunningStoppedMask = AllRunningStoppedMask Or &H2
                                End If
                            End If
                        End If
                    End With
                    ' The mask is at most 3, so its hex text "01" to "03" reads back as the same
                    ' byte value.
                    If AllRunningStoppedMask > &H0 Then DeviceMotorRun(CByte(AllRunningStoppedMask.ToString("X02")))

                Case eDriveAction.StartMove
                    Call DeviceGetStatus()
                    ' Repeat start if necessary.
                    With mDriveAxis(0)
                        CheckOtherReasonMask = .mCollisionStop Or .mStopJam Or .mStopLimit Or IsDeviceErrorBitSet(8192UI)
                        If Not .IsMoving Then
                            If Not CheckOtherReasonMask Then
                                ' Is possibly idle!
                                ' If destination is not reached
                                If Not .DestinationReached Then
                                    AllRunningStoppedMask = AllRunningStoppedMask Or &H1
                                End If
                            End If
                        End If
                    End With
                    ' Repeat start if necessary.
                    With mDriveAxis(1)
                        CheckOtherReasonMask = .mCollisionStop Or .mStopJam Or .mStopLimit Or IsDeviceErrorBitSet(8192UI)
                        If Not .IsMoving Then
                            If Not CheckOtherReasonMask Then
                                ' Is possibly idle!
                                ' If destination is not reached
                                If Not .DestinationReached Then
                                    AllRunningStoppedMask = AllRunningStoppedMask Or &H2
                                End If
                            End If
                        End If
                    End With
                    If AllRunningStoppedMask > &H0 Then DeviceMotorRun(CByte(AllRunningStoppedMask.ToString("X02")))

                ' Stops first and then reads status, so the reported state shows the result of the
                ' stop.
                Case eDriveAction.StopMoving
                    Call DeviceMotorStop(&H3)
                    Call DeviceGetStatus()

                Case Else
                    Call DeviceMotorStop(&H3)
                    Call DeviceGetStatus()
            End Select
            SupervisorTimer.Stop()
            stpw.Stop()
            ' Whole milliseconds of the completed cycle; the timer and stopwatch are stopped only
            ' on the success path.
            mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)

        Catch ex As Exception
            Log(eseverity.severeerror, "Exception from " & ex.Source & ", " & ex.Message)
            SetDeviceError(eDeviceError.ProgramError)
        End Try
        ' Outside the Try, so listeners are told about the result after both successful and failed
        ' cycles.
        RaiseEventDriveStatusUpdated(Me)
    End Sub

    ''' <summary>
    ''' Zeroes the error bits locally first. If a communication error is pending, IDFY must answer
    ''' before CLRS is sent. A failed IDFY keeps the communication flag set and skips CLRS.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        Dim Ans As String = ""
        Dim Err As String = ""

        mErrorBits = 0
        If mHasCommunicationError Then
            ' Call Identify. If no Reply, Status remains, un Comm-Error is reset otherwise.
            mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & ControlChars.Lf, Ans, Err)
            If Err = String.Empty Then
                mHasCommunicationError = False
            Else
                Log(eseverity.severeerror, Err)
                Exit Sub
            End If
        End If
        ' Ggf. zudem CLRS
        DeviceClearStatus()
    End Sub
#End Region

#Region "Device Commands"
    ''' <summary>
    ''' Stops both axes' operating stopwatches whatever the mask is, then sends the mask as two hex
    ''' digits, so 3 becomes "MSTP03".
    ''' </summary>
    Private Sub DeviceMotorStop(ByVal Mask As Byte)
        Dim Ans As String = ""
        Dim Err As String = ""

        mDriveAxis(0).OperatingStopwatch.Stop()
        mDriveAxis(1).OperatingStopwatch.Stop()

        ' A non-"OK" reply is passed to RaiseAnswerErrorFlags. A transport error sets only the
        ' communication flag.
        mComInterface.RemoteCmd("#" & mBusAddress & "MSTP" & Mask.ToString("X02") & ControlChars.Lf, Ans, Err)
        If Err = String.Empty Then
            If Ans <> "OK" Then
                Log(eseverity.severeerror, Ans & vbCrLf)
                RaiseAnswerErrorFlags(Ans)
            End If
        Else
            mHasCommunicationError = True
            Log(eseverity.severeerror, Err & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Each set bit sends its own MRUN command, and the operating stopwatch starts before sending
    ''' even if the command then fails.
    ''' </summary>
    Private Sub DeviceMotorRun(ByVal Mask As Byte)
        Dim Ans As String = ""
        Dim Err As String = ""

        If (Mask And &H1) <> 0 Then
            mDriveAxis(0).OperatingStopwatch.Start()
            mComInterface.RemoteCmd("#" & mBusAddress & "MRUN01" & ControlChars.Lf, Ans, Err)
            If Err = String.Empty Then
                If Ans <> "OK" Then
                    Log(eseverity.severeerror, Ans & vbCrLf)
                    RaiseAnswerErrorFlags(Ans)
                End If
            Else
                mHasCommunicationError = True
                Log(eseverity.severeerror, Err & vbCrLf)
            End If
        End If

        ' Err and Ans are reset so a failure on the first axis is not reported again for the
        ' second.
        Err = ""
        If (Mask And &H2) <> 0 Then
            Ans = ""
            mDriveAxis(1).OperatingStopwatch.Start()
            mComInterface.RemoteCmd("#" & mBusAddress & "MRUN02" & ControlChars.Lf, Ans, Err)
            If Err = String.Empty Then
                If Ans <> "OK" Then
                    Log(eseverity.severeerror, Ans & vbCrLf)
                    RaiseAnswerErrorFlags(Ans)
                End If
            Else
                mHasCommunicationError = True
                Log(eseverity.severeerror, Err & vbCrLf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Negative values become two's-complement hex, so -1 is sent as FFFF.
    ''' </summary>
    Private Sub DeviceSetPositions(ByVal p0 As Short, ByVal p1 As Short)
        Dim Ans As String = ""
        Dim Err As String = ""

        ' For example, p0 = 500 and p1 = 990 give "SPOS01F403DE" after the address.
        mComInterface.RemoteCmd("#" & mBusAddress & "SPOS" & p0.ToString("X04") & p1.ToString("X04") & ControlChars.Lf, Ans, Err)
        If Err = String.Empty Then
            If Ans <> "OK" Then
                Log(eseverity.severeerror, Ans & vbCrLf)
                RaiseAnswerErrorFlags(Ans)
            End If
        Else
            mHasCommunicationError = True
            Log(eseverity.severeerror, Err & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Clears the communication flag before sending; only a transport failure of CLRS sets it
    ''' again.
    ''' </summary>
    Private Sub DeviceClearStatus()
        Dim Ans As String = ""
        Dim Err As String = ""

        mHasCommunicationError = False
        mComInterface.RemoteCmd("#" & mBusAddress & "CLRS" & ControlChars.Lf, Ans, Err)
        If Err = String.Empty Then
            If Ans <> "OK" Then
                Log(eseverity.severeerror, Ans & vbCrLf)
                RaiseAnswerErrorFlags(Ans)
            End If
        Else
            mHasCommunicationError = True
            Log(eseverity.severeerror, Err & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' The reply holds 20 hex characters: a status byte, then current and set positions for axis 1
    ''' at offsets 0, 2 and 6, and the same for axis 2 at offsets 10, 12 and 16. A reply that is too
    ''' short or not hex ends in the Catch, which flags ERR:PARM and leaves the stored reply and GUI
    ''' unchanged.
    ''' </summary>
    Private Sub DeviceGetStatus()
        Dim Ans As String = ""
        Dim Err As String = ""
        Dim TmpInt As Byte

        mComInterface.RemoteCmd("#" & mBusAddress & "GSTS" & ControlChars.Lf, Ans, Err)
        If Err = String.Empty Then
            ' YY ZZ = StatusChannel1, StatusChannel2
            Try
                ' In the status byte, bit 01 means moving, 10 drive enable (axis 1 only), 40 jam
                ' stop and 80 the overtime error.
                TmpInt = Byte.Parse(Ans.Substring(0, 2), NumberStyles.AllowHexSpecifier)
                If (TmpInt And &H1) = 0 Then
                    mDriveAxis(0).mIsMoving = False
                    ' The operating stopwatches follow the device's moving bit, so they measure
                    ' reported motion time.
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    mDriveAxis(0).mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If

                If (TmpInt And &H10) = 0 Then
                    mDriveEnableStatus = False
                Else
                    mDriveEnableStatus = True
                End If

                If (TmpInt And &H40) = 0 Then
                    mDriveAxis(0).mStopJam = False
                Else
                    mDriveAxis(0).mStopJam = True
                End If

                ' Both status bytes report into the same device error bit 8192: axis 1 sets or
                ' clears it, axis 2 can only add to it. Both OvrTime indicators show this one bit.
                If (TmpInt And &H80) = 0 Then
                    ClearDeviceError(8192UI)
                Else
                    SetDeviceError(8192UI)
                End If


                ' Four hex digits parse as a signed 16-bit value, so "03DE" is 990 and "FFFF" is
                ' -1.
                mDriveAxis(0).mCurrentPosition = Short.Parse(Ans.Substring(2, 4), NumberStyles.AllowHexSpecifier)
                mDriveAxis(0).mSetPositionFromDevice = Short.Parse(Ans.Substring(6, 4), NumberStyles.AllowHexSpecifier)


                TmpInt = Byte.Parse(Ans.Substring(10, 2), NumberStyles.AllowHexSpecifier)
                If (TmpInt And &H1) = 0 Then
                    mDriveAxis(1).mIsMoving = False
                    mDriveAxis(1).OperatingStopwatch.Stop()
                Else
                    mDriveAxis(1).mIsMoving = True
                    mDriveAxis(1).OperatingStopwatch.Start()
                End If

                If (TmpInt And &H40) = 0 Then
                    mDriveAxis(1).mStopJam = False
                Else
                    mDriveAxis(1).mStopJam = True
                End If

                If (TmpInt And &H80) <> 0 Then SetDeviceError(8192UI)


                mDriveAxis(1).mCurrentPosition = Short.Parse(Ans.Substring(12, 4), NumberStyles.AllowHexSpecifier)
                mDriveAxis(1).mSetPositionFromDevice = Short.Parse(Ans.Substring(16, 4), NumberStyles.AllowHexSpecifier)

                ' An axis counts as arrived when the distance is within its tolerance. With
                ' current 495, set 500 and tolerance 10, the distance is 5, so the axis has
                ' arrived.
                If Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).mSetPositionFromDevice) <= mDriveAxis(0).mTolerance Then
                    mDriveAxis(0).mDestinationReached = True
                Else
                    mDriveAxis(0).mDestinationReached = False
                End If

                If Math.Abs(mDriveAxis(1).mCurrentPosition - mDriveAxis(1).mSetPositionFromDevice) <= mDriveAxis(1).mTolerance Then
                    mDriveAxis(1).mDestinationReached = True
                Else
                    mDriveAxis(1).mDestinationReached = False
                End If
                ' The reply is stored only after all fields have parsed. Invalidate defers the
                ' indicator update to the Paint handler instead of touching controls from the
                ' worker.
                LastGstsAnswer = Ans
                MustUpdateGuiAfterGetStatus = True
                Me.Invalidate()
            Catch ex As Exception
                ' Hier werden wir wahrscheinlich bei jedem Kompatibelen Device
                ' einen Decode Error bekommen.
                Log(eseverity.severeerror, "Decode error: " & Ans & vbCrLf)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try
        Else
            Log(eseverity.severeerror, Err & vbCrLf)
            mHasCommunicationError = True
        End If
    End Sub
#End Region

#Region "GetStatus Updates"
    ''' <summary>
    ''' Runs from Paint and decodes the status bytes again for bits 02 and 20, which are shown on
    ''' the panel but not stored on the axes. Other indicators reuse the values DeviceGetStatus
    ''' already stored.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ans As String)
        Dim TmpInt As Byte
        TmpInt = Byte.Parse(ans.Substring(0, 2), NumberStyles.AllowHexSpecifier)
        BoolIndicator1.IndicatorState = mDriveAxis(0).mIsMoving

        If (TmpInt And &H2) = 0 Then
            BoolIndicator9.IndicatorState = False
        Else
            BoolIndicator9.IndicatorState = True
        End If

        If (TmpInt And &H10) = 0 Then
            BoolIndicator7.IndicatorState = False
        Else
            BoolIndicator7.IndicatorState = True
        End If

        If (TmpInt And &H20) = 0 Then
            BoolIndicator8.IndicatorState = False
        Else
            BoolIndicator8.IndicatorState = True
        End If

        BoolIndicator2.IndicatorState = mDriveAxis(0).mStopJam
        ' Both overtime indicators show the same device error bit, so they always agree.
        BoolIndicator3.IndicatorState = IsDeviceErrorBitSet(8192UI)

        Label8.Text = mDriveAxis(0).mCurrentPosition.ToString()
        Label2.Text = mDriveAxis(0).mSetPositionFromDevice.ToString()

        TmpInt = Byte.Parse(ans.Substring(10, 2), NumberStyles.AllowHexSpecifier)
        BoolIndicator4.IndicatorState = mDriveAxis(1).mIsMoving

        If (TmpInt And &H2) = 0 Then
            BoolIndicator10.IndicatorState = False
        Else
            BoolIndicator10.IndicatorState = True
        End If

        BoolIndicator5.IndicatorState = mDriveAxis(1).mStopJam
        BoolIndicator6.IndicatorState = IsDeviceErrorBitSet(8192UI)

        Label10.Text = mDriveAxis(1).mCurrentPosition.ToString()
        Label4.Text = mDriveAxis(1).mSetPositionFromDevice.ToString()

        ' Reads two more hex characters at offset 20, past the 20 that DeviceGetStatus parses, and
        ' shows their decimal value.
        TmpInt = Byte.Parse(ans.Substring(20, 2), NumberStyles.AllowHexSpecifier)
        Label6.Text = TmpInt.ToString()
        BoolIndicator11.IndicatorState = mDriveAxis(0).mDestinationReached
        BoolIndicator12.IndicatorState = mDriveAxis(1).mDestinationReached
    End Sub

    ''' <summary>
    ''' Clears the flag before redrawing, so a request arriving during the redraw triggers another
    ''' pass on the next paint. Nothing is drawn until one GSTS reply has decoded.
    ''' </summary>
    Private Sub Ixrarix6109_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            If LastGstsAnswer IsNot Nothing Then
                UpdateGuiDeviceStatus(LastGstsAnswer)
            End If
        End If
    End Sub
#End Region

#Region "Supervisor Timer"
    ''' <summary>
    ''' A System.Timers.Timer, so Elapsed is raised on a thread-pool thread, not on the UI thread.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer

    ''' <summary>
    ''' Fires once per armed cycle because it stops itself; the worker arms it again for the next
    ''' cycle.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As Object, e As EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceError.InvokeTimeout)
        SupervisorTimer.Stop()
    End Sub
#End Region

    ''' <summary>
    ''' Disposes the worker together with the control.
    ''' </summary>
    Private Sub Ixrarix6109_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        UpdateAsyncWorker.Dispose()
    End Sub


End Class
