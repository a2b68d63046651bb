' Controls an IXRARIX6108 positioner with one or two axes over a text command bus, and mirrors its
' state on a WinForms panel. Initialize copies the drive setup and starts a background
' identification (IDFY, then RDCF and GSTS). That identification fills the axis limits and
' positions, and the DriveNotInitialized bit stays set until it succeeds. After that, each
' UpdateDrive call records the latest requested action, and a BackgroundWorker sends any pending
' set positions, then the command for that action, and always ends by raising a status event. Each
' command is sent through mComInterface.RemoteCmd as "#", the bus address, a four-letter command,
' hex arguments and LF. A non-empty error message sets mHasCommunicationError, and decoding code
' only sets MustUpdateGui flags and calls Invalidate instead of writing controls itself.
Imports System.ComponentModel

Partial Public Class Ixrarix6108
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Copies the setup into fields, builds one IxrarixDriveAxis per configured axis, and returns
    ''' while identification is still running on a task. Limits, positions and NumAxes are therefore
    ''' not yet valid when it returns. Axes must be listed in index order: the first entry whose
    ''' Index differs from its list position throws ArgumentException, and the axes added before it
    ''' stay in mDriveAxis.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)

        mModel = DriveSetup.Model
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddress = DriveSetup.BusAddress
        ' -1 means no bus round trip has been timed yet; UpdateDriveBusAsync overwrites it with
        ' the elapsed milliseconds of each pass that completes.
        mBusTimeForStatusUpdate = -1

        mLongName = DriveSetup.LongName
        Appearance = eAppearance.Hidden
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder

        If DriveSetup.ConfigData IsNot Nothing Then
            ' The array is cloned so that later changes to the caller's array do not reach
            ' mStaticConfigData; a missing array becomes an empty array rather than Nothing.
            mStaticConfigData = CType(DriveSetup.ConfigData.Clone, String())
        Else
            mStaticConfigData = New String() {}
        End If

        For ix = 0 To DriveSetup.Axes.Length - 1
            Dim tmp As New IxrarixDriveAxis
            If DriveSetup.Axes(ix).Index = ix Then
                tmp.mName = DriveSetup.Axes(ix).Name
                tmp.mLongName = DriveSetup.Axes(ix).LongName
                ' Park positions are read from the device by DeviceReadConfig, so a non-zero value
                ' from the setup only produces a warning.
                If DriveSetup.Axes(ix).ParkPosition <> 0 Then
                    Log(eLogType.Warning, "XML-Parkposition is ignored, taken from device." & vbCrLf)
                End If
                tmp.mIsReadOnlyAxis = False
                mDriveAxis.Add(tmp)
            Else
                Throw New ArgumentException("XML-File DriveAxis Index mismatch.", "DriveAxis-Index")
            End If
        Next

        mComInterface.IsBusInUse = False

        ' Only the "not initialized" bit 512 set in the constructor stays on until the background
        ' identification below has read IDFY, RDCF and GSTS.
        mErrorBits = eErrorBits.DriveNotInitialized
        mHasCommunicationError = False

        ' Identification runs on a background task so the bus round-trips do not block the caller.
        ' Exceptions thrown there, such as model or axis-count mismatch, do not reach the caller of
        ' Initialize: they are logged and bit 512 stays set.
        Dim InitializeBusHardwareTask As New System.Threading.Tasks.Task(AddressOf InitializeBusHardwareAsync)
        ' The continuation runs only when the task faults, and logs just the message of the first
        ' inner exception.
        InitializeBusHardwareTask.ContinueWith(Sub(t) Log(eLogType.Error, t.Exception.InnerException.Message & vbCrLf), Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted)
        InitializeBusHardwareTask.Start()


    End Sub

    ''' <summary>
    ''' This function will be started as async task to avoid blocking actions.
    ''' </summary>
    Private Sub InitializeBusHardwareAsync()
        ' Runs the identification sequence: IDFY, then RDCF through DeviceReadConfig, GSTS through
        ' DeviceGetStatus, and plausibility checks. Initialize runs it on a task and ClearErrors
        ' runs it synchronously, so the exceptions it throws are handled by each caller.
        Dim ans As String = ""
        Dim errmsg As String = ""

        ' The name is set only when the thread has none, because a .NET thread name can be set
        ' just once and ClearErrors may call this method on a thread that is already named.
        If System.Threading.Thread.CurrentThread.Name Is Nothing Then System.Threading.Thread.CurrentThread.Name = "InitAsync-Thread"

        mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, ans, errmsg)

        If errmsg = "" Then
            ' The IDFY answer is fixed-width: four characters from index 3 hold the model,
            ' followed by serial (7), firmware (11), axis count as two hex digits (15) and feature
            ' bits (17). An answer shorter than 19 characters makes Substring throw
            ' ArgumentOutOfRangeException.
            If ans.Substring(3, 4) <> "6108" Then
                Throw New NotSupportedException("Device is not a model IXRARIX6108. It reports: " & ans.Substring(3, 4))
            Else
                mSerial = ans.Substring(7, 4)
                mFirmware = ans.Substring(11, 4)
                ' The axis count is hex, so "02" parses to 2 and "0A" to 10.
                NumAxes = Byte.Parse(ans.Substring(15, 2), Globalization.NumberStyles.AllowHexSpecifier)
                mFeatureBits = Byte.Parse(ans.Substring(17, 2), Globalization.NumberStyles.AllowHexSpecifier)

                ' A mismatch throws before config and status are read, so bit 512 stays set; on
                ' the Initialize path the task continuation logs the message.
                If mDriveAxis.Count <> NumAxes Then
                    Throw New IndexOutOfRangeException("Number of device axes is " & NumAxes.ToString & ", but DriveSetup configures " & mDriveAxis.Count.ToString)
                End If

                DeviceReadConfig()
                DeviceGetStatus(False)
                ' Units are fixed here, not read from the device; a position value of 900 means 90
                ' degrees.
                mDriveAxis(0).mUnit = "0.1°"
                If NumAxes = 2 Then
                    mDriveAxis(1).mUnit = "0.1°"
                End If

                'Check config values from device here for plausibility
                If mDriveAxis(0).mParkPosition < mDriveAxis(0).mMinPos OrElse mDriveAxis(0).mParkPosition > mDriveAxis(0).mMaxPos Then
                    ' Reached when the park position from RDCF lies outside the axis's
                    ' MinPos..MaxPos range. This sets eConfigError, but identification continues
                    ' and can still clear bit 512.
                    SetDeviceError(RenmeRixlerBase.eErrorBits.eConfigError)
                End If
                If NumAxes = 2 Then
                    If mDriveAxis(1).mParkPosition < mDriveAxis(1).mMinPos OrElse mDriveAxis(1).mParkPosition > mDriveAxis(1).mMaxPos Then
                        SetDeviceError(RenmeRixlerBase.eErrorBits.eConfigError)
                    End If
                End If

                ' DeviceSetPositions always sends both axes. Seeding the requested positions from
                ' the current ones means that changing only one axis resends the other's current
                ' position rather than a stale or zero target.
                mDriveAxis(0).mSetPositionRequested = mDriveAxis(0).mCurrentPosition
                If NumAxes > 1 Then
                    mDriveAxis(1).mSetPositionRequested = mDriveAxis(1).mCurrentPosition
                End If

                ' Controls are not written from this background thread; only the flag is set, and
                ' Invalidate requests a repaint.
                MustUpdateGuiAfterInitialize = True
                Invalidate()

                ' The "not initialized" bit 512 is cleared only after identification, config read,
                ' status poll and checks have all run, and only when none of them lost the bus.
                If Not mHasCommunicationError Then
                    ClearDeviceError(eErrorBits.DriveNotInitialized)
                End If
            End If
        Else
            ' After a failed identification the control stays disabled until ClearErrors identifies
            ' it again.
            mHasCommunicationError = True
            ' With mEnabled False, both operator panels blank their labels and status icons.
            mEnabled = False
            Log(eLogType.Warning, errmsg)
        End If
    End Sub

    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)
        'Nothing to do here
    End Sub

    'Timer timeout calls update event. 
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean

        ' Returns False without queuing anything when CanUpdate is False. Otherwise only the
        ' latest action is kept: a second call before the worker picks up the first overwrites it,
        ' so GetStatus followed by StopMoving leaves just StopMoving.
        If CanUpdate Then
            SyncLock ActionLock
                RequestedAction = Action
            End SyncLock
            ' When the worker is busy, the stored action is taken up by its DoWork loop, or by
            ' RunWorkerCompleted restarting the worker if the loop has just ended.
            If Not UpdateAsyncWorker.IsBusy Then
                UpdateAsyncWorker.RunWorkerAsync()
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Drains requested actions until none is pending. Each action is taken and reset to Idle under
    ''' ActionLock, so an action stored by UpdateDrive during the bus work is run on the next pass
    ''' instead of being lost.
    ''' </summary>
    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork

        Dim TmpAction As eDriveAction

        Do Until RequestedAction = eDriveAction.Idle
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock
            ' The stopwatch times one full pass for mBusTimeForStatusUpdate, and SupervisorTimer
            ' is armed at 1000 ms around the bus work. UpdateDriveBusAsync stops both only after a
            ' pass without an exception.
            stpw.Reset()
            stpw.Start()
            SupervisorTimer.Interval = 1000
            SupervisorTimer.Start()

            UpdateDriveBusAsync(TmpAction)
        Loop

    End Sub

    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        ' Covers the case where UpdateDrive stores an action after the DoWork loop has exited but
        ' while IsBusy is still True, so UpdateDrive did not start the worker itself.
        If RequestedAction <> eDriveAction.Idle Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Performs one update pass on the worker thread: pending set positions first, then the
    ''' requested action. Any exception in the pass is logged and sets eOtherErrors. The status
    ''' event is raised outside the Try, so listeners get it after failures as well.
    ''' </summary>
    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)

        Try
            'Handle position setting
            If NumAxes = 2 Then
                ' SPOS always carries both axes, so a change on either axis resends both requested
                ' positions and clears both change flags.
                If mDriveAxis(0).SetPositionChangeFlag Or mDriveAxis(1).SetPositionChangeFlag Then
                    DeviceSetPositions(CShort(mDriveAxis(0).mSetPositionRequested),
                                       CShort(mDriveAxis(1).mSetPositionRequested))
                    mDriveAxis(0).SetPositionChangeFlag = False
                    mDriveAxis(1).SetPositionChangeFlag = False
                End If
            Else
                If mDriveAxis(0).SetPositionChangeFlag Then
                    ' A one-axis drive still receives an SPOS with zero as the second position.
                    DeviceSetPositions(CShort(mDriveAxis(0).mSetPositionRequested), 0)
                    mDriveAxis(0).SetPositionChangeFlag = False
                End If
            End If

            Select Case Action
                Case eDriveAction.GetStatus
                    DeviceGetStatus(False)

                Case eDriveAction.ContinueMove
                    ' ContinueMove polls with an advancing non-zero counter, whereas GetStatus
                    ' always sends counter 00.
                    DeviceGetStatus(True)

                Case eDriveAction.StopMoving
                    If NumAxes = 2 Then
                        ' Mask 3 addresses both axes and mask 1 only axis 0; the poll that follows
                        ' sends counter 00.
                        DeviceMotorStop(3)
                    Else
                        DeviceMotorStop(1)
                    End If
                    DeviceGetStatus(False)

                Case eDriveAction.StartMove
                    With mDriveAxis(0)
                        ' Each axis starts only if it is idle and neither it nor the drive has an
                        ' error flag. Any non-zero mErrorBits, including bit 512 while
                        ' identification is pending, blocks both axes. Hysteresis is switched off
                        ' for the move, and DeviceGetStatus switches it on again once the device
                        ' reports destination reached.
                        Dim HasErrors As Boolean = (.mCollisionStop Or .mStopJam Or .mStopLimit Or mErrorBits <> 0)
                        If Not .IsMoving AndAlso Not HasErrors Then
                            .mUseHysteresis = False
                            DeviceMotorRun(1)
                            DeviceGetStatus(True)
                        Else
                            If HasErrors Then
                                Log(eLogType.Warning, "Not started because error flag set.")
                            End If
                        End If
                    End With

                    If NumAxes = 2 Then
                        With mDriveAxis(1)
                            Dim HasErrors As Boolean = (.mCollisionStop Or .mStopJam Or .mStopLimit Or mErrorBits <> 0)
                            If Not .IsMoving AndAlso Not HasErrors Then
                                .mUseHysteresis = False
                                DeviceMotorRun(2)
                                DeviceGetStatus(True)
                            Else
                                If HasErrors Then
                                    Log(eLogType.Warning, "Not started because error flag set.")
                                End If
                            End If
                        End With
                    End If

                Case Else
                    ' Any action not handled above, Idle included, stops all axes and then polls.
                    If NumAxes = 2 Then
                        DeviceMotorStop(3)
                    Else
                        DeviceMotorStop(1)
                    End If
                    DeviceGetStatus(False)
            End Select

            SupervisorTimer.Stop()
            stpw.Stop()
            ' Covers the set positions, the action and the status polls of this pass.
            mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)

        Catch ex As Exception
            Log(eLogType.Warning, "Exception from " & ex.Source & ", " & ex.Message)
            SetDeviceError(eErrorBits.eOtherErrors)
        End Try

        RaiseEventDriveStatusUpdated(Me)

    End Sub

    ''' <summary>
    ''' Resets all error bits locally, retries identification if the bus failed earlier, and finally
    ''' sends CLRS. If the retried IDFY fails, the method returns early: CLRS is not sent and
    ''' mHasCommunicationError stays set.
    ''' </summary>
    Public Overrides Sub ClearErrors()
        Dim ans As String = ""
        Dim errmsg As String = ""

        ' eUnsecureConfig and eJammedMotor are set again by the next status poll if the device
        ' still reports them.
        mErrorBits = 0

        'Try Re-Identification if communication error occured during initialize
        If mHasCommunicationError Then
            mComInterface.RemoteCmd("#" & mBusAddress & "IDFY" & vbLf, ans, errmsg)
            If errmsg = "" Then
                mHasCommunicationError = False
            Else
                Log(eLogType.Warning, errmsg)
                Exit Sub
            End If
        End If

        ' An identification that failed at start (no axis count yet) is run again as Initialize
        ' runs it: model, axis count, config and status, then bit 512 is cleared.
        If NumAxes = 0 Then
            ' mEnabled is restored because a failed identification cleared it. Identification then
            ' runs synchronously on the calling thread, which blocks for the bus round trips, and
            ' its exceptions are only logged.
            mEnabled = True
            mErrorBits = eErrorBits.DriveNotInitialized
            Try
                InitializeBusHardwareAsync()
            Catch ex As Exception
                Log(eLogType.Error, ex.Message & vbCrLf)
            End Try
        End If

        DeviceClearStatus()

    End Sub

    ''' <summary>
    ''' Reads the configuration with RDCF and decodes its fixed-width hex fields. Each axis 1 field
    ''' sits 26 characters after the matching axis 0 field: min at 12 vs 38, max 16 vs 42, park 20
    ''' vs 46, tolerance 24 vs 50. A short or non-hex answer throws out of this method to its
    ''' caller.
    ''' </summary>
    Private Sub DeviceReadConfig()
        Dim ans As String = ""
        Dim errmsg As String = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "RDCF" & vbLf, ans, errmsg)
        If errmsg <> "" Then
            Log(eLogType.Warning, errmsg & vbCrLf)
            mHasCommunicationError = True
        Else
            Dim TmpByte As Byte
            Dim dpar As Int16

            TmpByte = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
            ' Only bit 7 of the first byte is used here: "80" or "C1" enable the limit-switch
            ' feature and "7F" does not. DeviceGetStatus needs this flag to treat a limit input as
            ' a stop.
            If (TmpByte And &H80) <> 0 Then
                IsFeatureLimSwitchEnabled = True
            Else
                IsFeatureLimSwitchEnabled = False
            End If

            ' Four hex digits are read as a signed 16-bit value, so "0384" gives 900 and "FC7C"
            ' gives -900.
            dpar = Int16.Parse(ans.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mMinPos = dpar

            dpar = Int16.Parse(ans.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mMaxPos = dpar

            dpar = Int16.Parse(ans.Substring(20, 4), Globalization.NumberStyles.AllowHexSpecifier)
            mDriveAxis(0).mParkPosition = dpar

            TmpByte = Byte.Parse(ans.Substring(24, 2), Globalization.NumberStyles.AllowHexSpecifier)
            ' The tolerance is an unsigned byte from 0 to 255, for example "0A" = 10.
            ' DeviceGetStatus widens the MinPos..MaxPos window by this value on each side.
            mDriveAxis(0).mTolerance = TmpByte

            If NumAxes = 2 Then
                dpar = Int16.Parse(ans.Substring(38, 4), Globalization.NumberStyles.AllowHexSpecifier)
                mDriveAxis(1).mMinPos = dpar

                dpar = Int16.Parse(ans.Substring(42, 4), Globalization.NumberStyles.AllowHexSpecifier)
                mDriveAxis(1).mMaxPos = dpar

                dpar = Int16.Parse(ans.Substring(46, 4), Globalization.NumberStyles.AllowHexSpecifier)
                mDriveAxis(1).mParkPosition = dpar

                TmpByte = Byte.Parse(ans.Substring(50, 2), Globalization.NumberStyles.AllowHexSpecifier)
                mDriveAxis(1).mTolerance = TmpByte
            End If

            ' The raw answer is kept in LastRdcfAnswer, and a GUI refresh is only requested here,
            ' not performed.
            LastRdcfAnswer = ans
            MustUpdateGuiAfterReadConfig = True
            Invalidate()

        End If
    End Sub

    ''' <summary>
    ''' Shows an RDCF answer in the configuration text boxes. The byte at 2 and the raw signed
    ''' fields at 4 and 8 (axis 0) and at 30 and 34 (axis 1) are decoded here, while limits, park
    ''' position and tolerance come from the values DeviceReadConfig stored. It writes controls, so
    ''' it must run on the UI thread, and it must run after DeviceReadConfig.
    ''' </summary>
    Private Sub UpdateGuiReadConfig(ByVal ans As String)

        Dim TmpByte As Byte
        Dim VDpar As Int16

        TmpByte = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox13.Text = TmpByte.ToString
        VDpar = Int16.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox8.Text = VDpar.ToString
        VDpar = Int16.Parse(ans.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)
        TextBox6.Text = VDpar.ToString

        TextBox9.Text = CStr(mDriveAxis(0).mMinPos)
        TextBox10.Text = CStr(mDriveAxis(0).mMaxPos)
        TextBox11.Text = CStr(mDriveAxis(0).mParkPosition)
        TextBox12.Text = CStr(mDriveAxis(0).mTolerance)

        ' The operator panels clamp the current position into these ranges before setting
        ' TrackBar.Value.
        TrackBar1.Minimum = mDriveAxis(0).mMinPos
        TrackBar1.Maximum = mDriveAxis(0).mMaxPos
        If NumAxes = 2 Then
            VDpar = Int16.Parse(ans.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox4.Text = VDpar.ToString
            VDpar = Int16.Parse(ans.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox3.Text = VDpar.ToString

            TextBox5.Text = CStr(mDriveAxis(1).mMinPos)
            TextBox7.Text = CStr(mDriveAxis(1).mMaxPos)
            TextBox14.Text = CStr(mDriveAxis(1).mParkPosition)
            TextBox15.Text = CStr(mDriveAxis(1).mTolerance)

            TrackBar2.Minimum = mDriveAxis(1).mMinPos
            TrackBar2.Maximum = mDriveAxis(1).mMaxPos
        End If
    End Sub

    ''' <summary>
    ''' Reads two raw potentiometer values with DGVL as unsigned 16-bit hex from indexes 4 and 8.
    ''' They are only shown, in hex, by UpdateGuiDeviceStatus, which is why the status refresh flag
    ''' is set here.
    ''' </summary>
    Private Sub DeviceReadDebugValues()
        Dim ans As String = ""
        Dim errmsg As String = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "DGVL" & vbLf, ans, errmsg)
        If errmsg <> "" Then
            Log(eLogType.Warning, errmsg & vbCrLf)
            mHasCommunicationError = True
        Else
            PotRawP = UShort.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)
            PotRawT = UShort.Parse(ans.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)

            MustUpdateGuiAfterGetStatus = True
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Stops motors by bit mask (1 = axis 0, 2 = axis 1, 3 = both), sent as two hex digits, so mask
    ''' 3 gives MSTP03. The local stopwatches are stopped before the command is sent, so operating
    ''' time stops counting even if the bus fails; axis 0's stopwatch is stopped for any mask.
    ''' </summary>
    Private Sub DeviceMotorStop(ByVal Mask As Byte)
        Dim ans As String = ""
        Dim errmsg As String = ""

        mDriveAxis(0).OperatingStopwatch.Stop()
        If (Mask And 2) <> 0 Then
            mDriveAxis(1).OperatingStopwatch.Stop()
        End If

        mComInterface.RemoteCmd("#" & mBusAddress & "MSTP" & Mask.ToString("X02") & vbLf, ans, errmsg)
        If errmsg = "" Then
            If ans <> "OK" Then
                Log(eLogType.Warning, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            mHasCommunicationError = True
            Log(eLogType.Warning, errmsg & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Starts motors with separate MRUN01 and MRUN02 commands, one per mask bit. With mask 3, a
    ''' failure of the first command does not prevent the second from being sent.
    ''' </summary>
    Private Sub DeviceMotorRun(ByVal Mask As Byte)
        Dim ans As String = ""
        Dim errmsg As String = ""

        mDriveAxis(0).OperatingStopwatch.Start()

        If (Mask And 1) <> 0 Then
            mComInterface.RemoteCmd("#" & mBusAddress & "MRUN01" & vbLf, ans, errmsg)
            If errmsg = "" Then
                If ans <> "OK" Then
                    Log(eLogType.Warning, ans & vbCrLf)
                    RaiseAnswerErrorFlags(ans)
                End If
            Else
                mHasCommunicationError = True
                Log(eLogType.Warning, errmsg & vbCrLf)
            End If
        End If

        If (Mask And 2) <> 0 Then
            mDriveAxis(1).OperatingStopwatch.Start()
            ' Both strings are cleared so that the results of MRUN01 cannot be mistaken for those
            ' of MRUN02.
            errmsg = ""
            ans = ""
            mComInterface.RemoteCmd("#" & mBusAddress & "MRUN02" & vbLf, ans, errmsg)
            If errmsg = "" Then
                If ans <> "OK" Then
                    Log(eLogType.Warning, ans & vbCrLf)
                    RaiseAnswerErrorFlags(ans)
                End If
            Else
                mHasCommunicationError = True
                Log(eLogType.Warning, errmsg & vbCrLf)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sends both set positions in one SPOS, four hex digits each, with negative values in two's
    ''' complement: p0 = -5 and p1 = 900 give SPOSFFFB0384.
    ''' </summary>
    Private Sub DeviceSetPositions(ByVal p0 As Int16, ByVal p1 As Int16)
        Dim ans As String = ""
        Dim errmsg As String = ""

        mComInterface.RemoteCmd("#" & mBusAddress & "SPOS" & p0.ToString("X04") & p1.ToString("X04") & vbLf, ans, errmsg)
        If errmsg = "" Then
            If ans <> "OK" Then
                Log(eLogType.Warning, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            mHasCommunicationError = True
            Log(eLogType.Warning, errmsg & vbCrLf)
        End If
    End Sub

    Private Sub DeviceClearStatus()
        Dim ans As String = ""
        Dim errmsg As String = ""

        ' ClearErrors sends this command last, after the local error bits are reset and any
        ' re-identification has run.
        mComInterface.RemoteCmd("#" & mBusAddress & "CLRS" & vbLf, ans, errmsg)
        If errmsg = "" Then
            If ans <> "OK" Then
                Log(eLogType.Warning, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            mHasCommunicationError = True
            Log(eLogType.Warning, errmsg & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors a GSTS answer into the diagnostic check boxes and labels, then refreshes both
    ''' operator panels. The answer must have at least 16 characters because Substring(12, 4) is
    ''' read; a shorter answer throws. It writes controls, so it runs on the UI thread.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatus(ByVal ans As String)

        Dim SBits As Byte = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)

        '7 = Drive direction Tive 
        '6 = Drive direction Ntive
        '5 = Drive direction Backward (CW)
        '4 = Drive direction Forward (CCW)
        '3 = drive enabled
        '2 = T moving
        '1 = P moving
        '0 = T & P Destination reached

        If (SBits And 1) <> 0 Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If

        If (SBits And 2) <> 0 Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If

        If (SBits And 4) <> 0 Then
            CheckBox11.Checked = True
        Else
            CheckBox11.Checked = False
        End If

        If (SBits And 8) <> 0 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If

        If (SBits And 16) <> 0 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        If (SBits And 32) <> 0 Then
            CheckBox7.Checked = True
        Else
            CheckBox7.Checked = False
        End If

        If (SBits And &H40) <> 0 Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        If (SBits And &H80) <> 0 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If

        '7 = T clutch stopping jam (any position)
        '6 = T end jam
        '5 = T limit
        '4 = T stopping jam                                        
        '3 = P limit
        '2 = P clutch stopping jam (any position)
        '1 = P end jam
        '0 = P stopping jam                                        
        SBits = Byte.Parse(ans.Substring(10, 2), Globalization.NumberStyles.AllowHexSpecifier)
        Dim dpar As Int16

        If (SBits And 1) <> 0 Then
            CheckBox17.Checked = True
        Else
            CheckBox17.Checked = False
        End If

        If (SBits And 2) <> 0 Then
            CheckBox16.Checked = True
        Else
            CheckBox16.Checked = False
        End If

        If (SBits And 4) <> 0 Then
            CheckBox15.Checked = True
        Else
            CheckBox15.Checked = False
        End If

        If (SBits And 8) <> 0 Then
            CheckBox13.Checked = True
        Else
            CheckBox13.Checked = False
        End If

        If (SBits And &H10) <> 0 Then
            CheckBox12.Checked = True
        Else
            CheckBox12.Checked = False
        End If

        If (SBits And &H20) <> 0 Then
            CheckBox8.Checked = True
        Else
            CheckBox8.Checked = False
        End If

        If (SBits And &H40) <> 0 Then
            CheckBox10.Checked = True
        Else
            CheckBox10.Checked = False
        End If

        If (SBits And &H80) <> 0 Then
            CheckBox9.Checked = True
        Else
            CheckBox9.Checked = False
        End If


        ' Raw current positions of both axes, decoded as signed 16-bit values as in
        ' DeviceGetStatus, so "FFF6" is shown as -10.
        dpar = Int16.Parse(ans.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier)
        Label10.Text = dpar.ToString

        dpar = Int16.Parse(ans.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier)
        Label1.Text = dpar.ToString

        Label3.Text = PotRawP.ToString("X04")
        Label4.Text = PotRawT.ToString("X04")

        ' These flags come from the error byte at index 20 as decoded by DeviceGetStatus; they
        ' keep their last value when answers lack that byte.
        CheckBox14.Checked = IsErrPotRangeP
        CheckBox18.Checked = IsErrPotRangeT

        UpdateOperatorPanel()

    End Sub

    ''' <summary>
    ''' Polls GSTS and updates the axes, status bits and error bits. Axis 0 data come from index 0
    ''' (status byte), 2 (current position) and 6 (set position from the device); axis 1 data from
    ''' 10, 12 and 16. Answers longer than 20 characters also carry an error byte at 20. A decode
    ''' failure is caught and logged with the raw answer, and fields already decoded in this call
    ''' keep their new values.
    ''' </summary>
    Private Sub DeviceGetStatus(ByVal IsDeadManTick As Boolean)

        Dim ans As String = ""
        Dim errmsg As String = ""

        Dim SBits As Byte
        Dim u0 As Boolean
        Dim u1 As Boolean
        Dim TmpBits As Byte

        Dim p1Cur As IxrarixDriveAxis = Nothing
        Dim p2Cur As IxrarixDriveAxis = Nothing

        Dim jamP As Boolean
        Dim jamT As Boolean
        Dim outOfPot As Boolean = False
        Dim t2LimSwitch As Boolean = False
        Dim t1LimSwitch As Boolean = False

        p1Cur = mDriveAxis(0)
        If NumAxes = 2 Then
            p2Cur = mDriveAxis(1)
        End If

        If IsDeadManTick Then
            ' The counter sent with GSTS is 00 for plain polls and cycles through 1..255 for
            ' dead-man ticks, skipping 0 on wrap (254 → 255 → 1), so a tick is never sent as 00.
            If DeadmanCounter = 255 Then
                DeadmanCounter = 1
            Else
                DeadmanCounter += CByte(1)
            End If
        Else
            DeadmanCounter = 0
        End If

        ' The counter is sent as two hex digits, so counter 26 gives GSTS1A.
        mComInterface.RemoteCmd("#" & mBusAddress & "GSTS" & DeadmanCounter.ToString("X02") & vbLf, ans, errmsg)

        If errmsg = "" Then

            Try
                'Status bits from first part of answer are for axis 1
                '7 = don't care here
                '6 = don't care here
                '5 = T end switch reached for Posi movement 
                '4 = T end step reached 
                '3 = drive enabled
                '2 = T stopping clutch rotating
                '1 = T moving
                '0 = Axis 1 Destination reached

                SBits = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)

                ' Bit 0 sets mIsMoving and starts or stops axis 0's operating stopwatch, so
                ' operating time accumulates only between polls that report movement.
                If (SBits And &H1) = 0 Then
                    p1Cur.mIsMoving = False
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    p1Cur.mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If
                If (SBits And &H2) = 0 Then
                    p1Cur.mDestinationReached = False
                Else
                    'Enable hysteresis only here, if set destination is reached.
                    p1Cur.mDestinationReached = True
                    ' Hysteresis stays on until the StartMove branch of UpdateDriveBusAsync
                    ' switches it off for the next move.
                    p1Cur.mUseHysteresis = True
                End If

                'New for IXRARIX6108 from FW 3.1.0.0
                'Stop condition if out of pot (displayed value outside limit)
                If p1Cur.CurrentPosition > p1Cur.MaxPos + p1Cur.mTolerance OrElse
                    p1Cur.CurrentPosition < p1Cur.MinPos - p1Cur.mTolerance Then
                    ' outOfPot is a local check against MinPos..MaxPos widened by the tolerance on
                    ' each side; with MaxPos 900 and tolerance 5, any CurrentPosition above 905
                    ' sets it. It decides mStopLimit only when the answer has no error byte.
                    outOfPot = True
                End If

                If (SBits And &H4) <> 0 Then
                    'Limit switch feature is per channel, but error bits are shared. 
                    t1LimSwitch = IsFeatureLimSwitchEnabled
                    ' Bit 1 of mStatusBits mirrors axis 0's limit input even when the limit-switch
                    ' feature is off; only t1LimSwitch depends on the feature.
                    mStatusBits = mStatusBits Or CULng(1 << 1)
                Else
                    'We cannot drive away from an actived limit switch, 
                    't1LimSwitch means 'drive away only' here.
                    t1LimSwitch = False
                    mStatusBits = mStatusBits And Not CULng(1 << 1)
                End If

                If ans.Length > 20 Then
                    ' The error byte holds the pot-range error for axis 0 in bit 0 and for axis 1
                    ' in bit 1. TmpBits is read only here and reused in the axis 1 block under the
                    ' same length test.
                    TmpBits = Byte.Parse(ans.Substring(20, 2), Globalization.NumberStyles.AllowHexSpecifier)
                    If (TmpBits And &H1) = 0 Then
                        IsErrPotRangeP = False
                    Else
                        IsErrPotRangeP = True
                    End If
                    'Ftw version 3.01.00
                    'The logic for outOfPot has changed. 
                    'The device sends out pot readings outside range, if the tolerance 
                    'window is slightly exceeded because feature 'end switch' is on. 
                    'Thus we print a warning, if the error bit is set in device firmware. 
                    '-> Use flag 'out of pot' from this PC-application instead error bit.
                    p1Cur.mStopLimit = (IsErrPotRangeP) Or t1LimSwitch
                Else
                    p1Cur.mStopLimit = outOfPot Or t1LimSwitch
                End If

                If (SBits And &H8) = 0 Then
                    ' Bit 3 is a single drive-enable status for the whole device.
                    mDriveEnableStatus = False
                Else
                    mDriveEnableStatus = True
                End If

                If (SBits And &H10) = 0 Then
                    ' Bit 4 marks a stopping jam on axis 0; together with mStopLimit and
                    ' mCollisionStop it blocks StartMove for that axis.
                    p1Cur.mStopJam = False
                Else
                    p1Cur.mStopJam = True
                End If

                If (SBits And &H40) = 0 Then
                    ' Bits 6 and 7 of axis 0's byte are combined further down with axis 1's jam
                    ' bits into the drive-wide eUnsecureConfig and eJammedMotor errors.
                    u0 = False
                Else
                    u0 = True
                End If
                If (SBits And &H80) = 0 Then
                    u1 = False
                Else
                    u1 = True
                End If

                ' Current and set positions are signed 16-bit hex, so "0064" is 100.
                p1Cur.mCurrentPosition = Int16.Parse(ans.Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier)

                p1Cur.mSetPositionFromDevice = Int16.Parse(ans.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier)

                '***************************
                '*******  Read bits for axis 2 if available
                If NumAxes = 2 Then
                    ' Axis 1 uses the same bit layout in its byte at index 10, with its position
                    ' fields at 12 and 16.
                    SBits = Byte.Parse(ans.Substring(10, 2), Globalization.NumberStyles.AllowHexSpecifier)

                    If (SBits And &H1) = 0 Then
                        p2Cur.mIsMoving = False
                        mDriveAxis(1).OperatingStopwatch.Stop()
                    Else
                        p2Cur.mIsMoving = True
                        mDriveAxis(1).OperatingStopwatch.Start()
                    End If
                    If (SBits And &H2) = 0 Then
                        p2Cur.mDestinationReached = False
                    Else
                        'Enable hysteresis only here, if set destination is reached.
                        p2Cur.mDestinationReached = True
                        p2Cur.mUseHysteresis = True
                    End If

                    'New for IXRARIX6108 from FW 3.1.0.0
                    'Stop condition if out of pot (displayed value outside limit)
                    If p2Cur.CurrentPosition > p2Cur.MaxPos + p2Cur.mTolerance OrElse
                        p2Cur.CurrentPosition < p2Cur.MinPos - p2Cur.mTolerance Then
                        outOfPot = True
                    End If

                    'New for IXRARIX6108 from FW 3.1.0.0
                    If (SBits And &H4) <> 0 Then
                        'Limit switch feature is per channel, but error bits are shared. 
                        t2LimSwitch = IsFeatureLimSwitchEnabled
                        ' Bit 2 of mStatusBits mirrors axis 1's limit input.
                        mStatusBits = mStatusBits Or CULng(1 << 2)
                    Else
                        'We cannot drive away from an actived limit switch, 
                        't2LimSwitch means 'drive away only' here.
                        t2LimSwitch = False
                        mStatusBits = mStatusBits And Not CULng(1 << 2)
                    End If

                    'mStopLimit is set by out of pot condition or active limit switch only.
                    'Display error messages in the end, if feature is off.
                    If ans.Length > 20 Then
                        If (TmpBits And &H2) = 0 Then
                            IsErrPotRangeT = False
                        Else
                            IsErrPotRangeT = True
                        End If
                        'Limit switch event sets the error bit also.
                        p2Cur.mStopLimit = (IsErrPotRangeT) Or t2LimSwitch
                    Else
                        p2Cur.mStopLimit = outOfPot Or t2LimSwitch
                    End If

                    If (SBits And &H10) = 0 Then
                        p2Cur.mStopJam = False
                    Else
                        p2Cur.mStopJam = True
                    End If

                    If (SBits And &H40) = 0 Then
                        ' In axis 1's byte, bits 6 and 7 feed jamP and jamT rather than u0 and u1.
                        jamP = False
                    Else
                        jamP = True
                    End If

                    If (SBits And &H80) = 0 Then
                        jamT = False
                    Else
                        jamT = True
                    End If

                    p2Cur.mCurrentPosition = Int16.Parse(ans.Substring(12, 4), Globalization.NumberStyles.AllowHexSpecifier)
                    p2Cur.mSetPositionFromDevice = Int16.Parse(ans.Substring(16, 4), Globalization.NumberStyles.AllowHexSpecifier)
                Else
                    'With device having 1 axis only, debug bits are for T-axis. Handle it hardly here.
                    jamP = False
                    jamT = False
                End If

                ' Both errors are set or cleared on every successful decode, so they follow the
                ' device, and they come back after ClearErrors zeroes mErrorBits if the device
                ' still reports them. On a one-axis drive, only u0 and u1 decide them.
                If u0 OrElse jamP Then
                    SetDeviceError(eErrorBits.eUnsecureConfig)
                Else
                    ClearDeviceError(eErrorBits.eUnsecureConfig)
                End If

                If u1 OrElse jamT Then
                    SetDeviceError(eErrorBits.eJammedMotor)
                Else
                    ClearDeviceError(eErrorBits.eJammedMotor)
                End If

                ' Stored only after the complete decode, so LastGstsAnswer holds the last answer
                ' that decoded fully.
                LastGstsAnswer = ans

                'Start updating GUI
                MustUpdateGuiAfterGetStatus = True
                Invalidate()

            Catch
                ' Reached when Substring meets a short answer or Parse meets non-hex text.
                Log(eLogType.Warning, "Decode error: " & ans & vbCrLf)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try

        Else
            Log(eLogType.Warning, errmsg & vbCrLf)
            mHasCommunicationError = True
        End If   'reply to POLL unit

    End Sub

    Private Sub UpdateOperatorPanel()
        ' The second panel returns at once on a one-axis drive.
        UpdateOperatorPanel1()
        UpdateOperatorPanel2()
    End Sub

    ''' <summary>
    ''' Shows axis 0's range, unit, positions and status icons while mEnabled is True. Each status
    ''' uses an image pair (1/2, 3/4, up to 11/12), and index 0 blanks every icon when the drive is
    ''' disabled.
    ''' </summary>
    Private Sub UpdateOperatorPanel1()

        Dim trk As Integer
        Dim CurAxis As IxrarixDriveAxis = mDriveAxis(0)

        If mEnabled Then
            With CurAxis
                'Value range and actual result position
                Label121.Text = .MinPos.ToString   'minimum position of linear axis in units of value label
                Label123.Text = .MaxPos.ToString  'maximum position of linear axis in units of value label
                Label127.Text = .Unit                'units value
                Label129.Text = .CurrentPosition.ToString 'current position in units label
                Label131.Text = .SetPosition.ToString 'set position in units label
                Label22.Text = .LongName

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
                ' The error icon reflects every drive-wide bit, including bit 512 while
                ' identification is pending.
                If mErrorBits <> 0 Then
                    ToolStripStatusLabel16.ImageIndex = 11
                Else
                    ToolStripStatusLabel16.ImageIndex = 12
                End If

                ' TrackBar.Value throws outside Minimum..Maximum, so the position is clamped
                ' first: 950 in a -900..900 range is shown as 900.
                trk = .CurrentPosition
                If trk > TrackBar1.Maximum Then
                    trk = TrackBar1.Maximum
                End If
                If trk < TrackBar1.Minimum Then
                    trk = TrackBar1.Minimum
                End If
                TrackBar1.Value = trk

            End With
        Else
            Label22.Text = ""
            ToolStripStatusLabel11.ImageIndex = 0
            ToolStripStatusLabel12.ImageIndex = 0
            ToolStripStatusLabel13.ImageIndex = 0
            ToolStripStatusLabel14.ImageIndex = 0
            ToolStripStatusLabel15.ImageIndex = 0
            ToolStripStatusLabel16.ImageIndex = 0
        End If    'mEnabled

    End Sub

    ''' <summary>
    ''' Axis 1 counterpart of UpdateOperatorPanel1 with its own controls. It does nothing unless
    ''' NumAxes is 2, so panel 2's controls otherwise keep what they showed last.
    ''' </summary>
    Private Sub UpdateOperatorPanel2()

        Dim trk As Integer
        Dim CurAxis As IxrarixDriveAxis

        If NumAxes <> 2 Then
            Exit Sub
        End If

        CurAxis = mDriveAxis(1)
        If mEnabled Then
            With CurAxis
                'Value range and actual result position
                Label221.Text = .MinPos.ToString   'minimum position of linear axis in units of value label
                Label223.Text = .MaxPos.ToString  'maximum position of linear axis in units of value label
                Label227.Text = .Unit                'units value
                Label229.Text = .CurrentPosition.ToString 'current position in units label
                Label231.Text = .SetPosition.ToString 'set position in units label
                Label14.Text = .LongName

                If .DestinationReached Then
                    ToolStripStatusLabel1.ImageIndex = 1
                Else
                    ToolStripStatusLabel1.ImageIndex = 2
                End If
                If .IsMoving Then
                    ToolStripStatusLabel2.ImageIndex = 3
                Else
                    ToolStripStatusLabel2.ImageIndex = 4
                End If


                If .StopLimit Then
                    ToolStripStatusLabel3.ImageIndex = 5
                Else
                    ToolStripStatusLabel3.ImageIndex = 6
                End If

                If .StopJam Then
                    ToolStripStatusLabel4.ImageIndex = 7
                Else
                    ToolStripStatusLabel4.ImageIndex = 8
                End If
                If .StopCollision Then
                    ToolStripStatusLabel5.ImageIndex = 9
                Else
                    ToolStripStatusLabel5.ImageIndex = 10
                End If
                If mErrorBits <> 0 Then
                    ToolStripStatusLabel6.ImageIndex = 11
                Else
                    ToolStripStatusLabel6.ImageIndex = 12
                End If

                trk = .CurrentPosition
                If trk > TrackBar2.Maximum Then
                    trk = TrackBar2.Maximum
                End If
                If trk < TrackBar2.Minimum Then
                    trk = TrackBar2.Minimum
                End If
                TrackBar2.Value = trk

            End With
        Else
            Label14.Text = ""
            ToolStripStatusLabel1.ImageIndex = 0
            ToolStripStatusLabel2.ImageIndex = 0
            ToolStripStatusLabel3.ImageIndex = 0
            ToolStripStatusLabel4.ImageIndex = 0
            ToolStripStatusLabel5.ImageIndex = 0
            ToolStripStatusLabel6.ImageIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Applies the axis 0 entry from TextBox16 as the new set position; text that is not an integer
    ''' does nothing. The label shows "(not set)" until the next panel refresh writes SetPosition
    ''' into it.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Dim pos As Integer
        If Integer.TryParse(TextBox16.Text, pos) Then
            Label131.Text = "(not set)"
            ' The entry is clamped to MinPos..MaxPos, as SetPosition throws outside them.
            If pos > mDriveAxis(0).mMaxPos Then pos = mDriveAxis(0).mMaxPos
            ' The entry is first capped at mMaxPos and then raised to at least mMinPos, so with a
            ' range of -900..900, 1200 becomes 900 and -1000 becomes -900.
            If pos < mDriveAxis(0).mMinPos Then pos = mDriveAxis(0).mMinPos
            mDriveAxis(0).SetPosition = pos
        End If
    End Sub

    ''' <summary>
    ''' TextBox16 turns yellow while its text is not an integer; the step buttons and Button18
    ''' ignore such text.
    ''' </summary>
    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged
        Dim pos As Integer
        If Integer.TryParse(TextBox16.Text, pos) Then
            TextBox16.BackColor = System.Drawing.SystemColors.Window
        Else
            TextBox16.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 0 entry by +20, which is 2° in the 0.1° unit set at identification. Only the
    ''' text changes and nothing is clamped here; Button18 must be clicked to apply the value.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox16.Text, trk) Then
            TextBox16.Text = (trk + 20).ToString
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 0 entry by +200 (20°); the value is applied only through Button18.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox16.Text, trk) Then
            TextBox16.Text = (trk + 200).ToString
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 0 entry by +1000 (100°); clamping to the axis range happens only when
    ''' Button18 applies it.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox16.Text, trk) Then
            TextBox16.Text = (trk + 1000).ToString
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 0 entry by -20 (2°) without sending anything.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox16.Text, trk) Then
            TextBox16.Text = (trk - 20).ToString
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 0 entry by -200 (20°).
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox16.Text, trk) Then
            TextBox16.Text = (trk - 200).ToString
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 0 entry by -1000 (100°).
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox16.Text, trk) Then
            TextBox16.Text = (trk - 1000).ToString
        End If
    End Sub

    ''' <summary>
    ''' Axis 1 counterpart of Button18 using TextBox17. It is ignored on a one-axis drive and before
    ''' identification has set NumAxes to 2.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Dim pos As Integer

        If NumAxes <> 2 Then
            Exit Sub
        End If

        If Integer.TryParse(TextBox17.Text, pos) Then
            Label231.Text = "(not set)"
            If pos > mDriveAxis(1).mMaxPos Then pos = mDriveAxis(1).mMaxPos
            If pos < mDriveAxis(1).mMinPos Then pos = mDriveAxis(1).mMinPos
            mDriveAxis(1).SetPosition = pos
        End If
    End Sub

    ''' <summary>
    ''' Same validation colouring as TextBox16, for the axis 1 entry.
    ''' </summary>
    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged
        Dim pos As Integer
        If Integer.TryParse(TextBox17.Text, pos) Then
            TextBox17.BackColor = System.Drawing.SystemColors.Window
        Else
            TextBox17.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 1 entry by +20 (2°); Button26 applies and clamps it.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox17.Text, trk) Then
            TextBox17.Text = (trk + 20).ToString
        End If
    End Sub

    ''' <summary>
    ''' Steps the axis 1 entry by +200 (20°); the value is sent only when Button26 is clicked.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Dim trk As Integer
        If Integer.TryParse(TextBox17.Text, trk) Then
            TextBox17.Text = (trk + 200).ToString
        End If
    End Sub

End Class
