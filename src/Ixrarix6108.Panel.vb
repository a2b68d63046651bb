' These handlers run the operator panel of a one- or two-axis drive. Jog buttons edit the second
' axis's position text. A periodic tick first sends any changed set positions, then turns each
' deadman button's state into a motor start, an acknowledged status poll or a stop, and otherwise
' makes a plain poll. Paint applies GUI updates only when their pending flags are set, using the
' cached device answers. A supervisor timer raises an invoke timeout, and the reference buttons
' ask the operator for an end and send a move command.
Imports System.IO.File

Partial Public Class Ixrarix6108
    Inherits RenmeRixlerBase

#Region "private variables"

    ''' <summary>
    ''' Its Tick handler is where the periodic device traffic happens: set positions, deadman
    ''' handling and status polling.
    ''' </summary>
    Private WithEvents TickTimer As Timer
    ''' <summary>
    ''' Its Elapsed handler reports an invoke timeout and then stops the timer.
    ''' </summary>
    Private WithEvents SupervisorTimer As System.Timers.Timer
    Private WithEvents UpdateAsyncWorker As System.ComponentModel.BackgroundWorker

#End Region

#Region "visual studio event handler"

    ''' <summary>
    ''' The four jog buttons only edit TextBox17: +1000 here, then -20, -200 and -1000. Text that
    ''' does not parse as an Integer is left unchanged.
    ''' </summary>
    Private Sub Button23_Click(sender As System.Object, e As System.EventArgs) Handles Button23.Click
        Dim iTemp As Integer
        If Integer.TryParse(TextBox17.Text, iTemp) Then
            TextBox17.Text = (iTemp + 1000).ToString
        End If
    End Sub

    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        Dim iTemp As Integer
        If Integer.TryParse(TextBox17.Text, iTemp) Then
            TextBox17.Text = (iTemp - 20).ToString
        End If
    End Sub

    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        Dim iTemp As Integer
        If Integer.TryParse(TextBox17.Text, iTemp) Then
            TextBox17.Text = (iTemp - 200).ToString
        End If
    End Sub

    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        Dim iTemp As Integer
        If Integer.TryParse(TextBox17.Text, iTemp) Then
            TextBox17.Text = (iTemp - 1000).ToString
        End If
    End Sub

    Private Sub TickTimer_Tick(sender As System.Object, e As System.EventArgs) Handles TickTimer.Tick
        ' Nothing is sent in four cases: the control is disabled, there is no interface, the port
        ' is closed, or a communication error is already recorded.
        If CType(Me, Control).Enabled = False Then Exit Sub
        If mComInterface Is Nothing Then Exit Sub
        If Not mComInterface.IsOpen Then Exit Sub
        If HasCommunicationError Then Exit Sub

        ' With two axes, one combined send carries both requested positions when either flag is
        ' set, and both flags are cleared afterwards. Requested positions must fit in a Short
        ' (-32768..32767), or CShort throws.
        If NumAxes = 2 Then
            If mDriveAxis(0).SetPositionChangeFlag Or mDriveAxis(1).SetPositionChangeFlag Then

                DeviceSetPositions(CShort(mDriveAxis(0).mSetPositionRequested), CShort(mDriveAxis(1).mSetPositionRequested))
                mDriveAxis(0).SetPositionChangeFlag = False
                mDriveAxis(1).SetPositionChangeFlag = False
            End If
        Else
            If mDriveAxis(0).SetPositionChangeFlag Then

                ' A single-axis device still takes two values, so 0 is passed for the second axis.
                DeviceSetPositions(CShort(mDriveAxis(0).mSetPositionRequested), 0)
                mDriveAxis(0).SetPositionChangeFlag = False
            End If
        End If

        Dim DeadmanState As eDeadmanState

        Dim BitMask As UInt64
        Dim Blocked As Boolean
        Dim MoveRequested As Boolean = False

        ' A one-shot start of motor 1 needs axis 0 to be idle and unblocked. Any stop bit on the
        ' axis, or any device-wide error bit, blocks it: for example, mStopLimit = 4 with
        ' everything else 0 gives a mask of 4, so the start is refused and logged.
        DeadmanState = IxrarixDeadmanButton1.DeadmanState
        If DeadmanState = eDeadmanState.DoOnceAction Then
            With mDriveAxis(0)
                BitMask = .mCollisionStop Or .mStopJam Or .mStopLimit Or mErrorBits
                Blocked = BitMask <> 0

                If (Not .IsMoving) AndAlso (Not Blocked) Then
                    DeviceMotorRun(1)
                    DeviceGetStatus(True)
                    MoveRequested = True
                Else
                    If Blocked Then
                        Log(3, "Not started because error flag set.")
                    End If
                End If
            End With
        ElseIf DeadmanState = eDeadmanState.Confirmed Then
            ' While the deadman is held, the status poll passes True. On release it passes False
            ' and stops the motors.
            DeviceGetStatus(True)
            MoveRequested = True
        ElseIf DeadmanState = eDeadmanState.NotConfirmed Then
            DeviceGetStatus(False)
            MoveRequested = True

            If NumAxes = 2 Then
                ' Mask 3 combines the single-axis masks 1 and 2, so both axes stop on a two-axis
                ' device.
                DeviceMotorStop(3)
            Else
                DeviceMotorStop(1)
            End If
            ' The button is reset after the stop has been issued.
            IxrarixDeadmanButton1.Reset()
        End If

        ' This mirrors the first deadman button for axis 1 and motor 2. On a single-axis device, a
        ' release stops with mask 2.
        DeadmanState = IxrarixDeadmanButton2.DeadmanState
        If DeadmanState = eDeadmanState.DoOnceAction Then
            With mDriveAxis(1)
                BitMask = .mCollisionStop Or .mStopJam Or .mStopLimit Or mErrorBits
                Blocked = BitMask <> 0

                If (Not .IsMoving) AndAlso (Not Blocked) Then
                    DeviceMotorRun(2)
                    DeviceGetStatus(True)
                    MoveRequested = True
                Else
                    If Blocked Then
                        Log(3, "Not started because error flag set.")
                    End If
                End If
            End With
        ElseIf DeadmanState = eDeadmanState.Confirmed Then
            DeviceGetStatus(True)
            MoveRequested = True
        ElseIf DeadmanState = eDeadmanState.NotConfirmed Then
            DeviceGetStatus(False)
            MoveRequested = True

            If NumAxes = 2 Then
                DeviceMotorStop(3)
            Else
                DeviceMotorStop(2)
            End If
            IxrarixDeadmanButton2.Reset()
        End If

        'Do not check status during a movement, the balancing mechanism reports are ambivalent
        If MoveRequested = False Then DeviceGetStatus(False)
    End Sub

    ''' <summary>
    ''' Each pending flag is cleared before its update runs, so each request is applied once, from
    ''' the last cached answer.
    ''' </summary>
    Private Sub Ixrarix6108_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If MustUpdateGuiAfterInitialize Then
            MustUpdateGuiAfterInitialize = False
            TextBox16.Text() = mDriveAxis(0).CurrentPosition.ToString

            ' TextBox17, GroupBox3 and Panel4 belong to the second axis. They are filled or
            ' enabled only when the device has two axes.
            If NumAxes = 2 Then
                TextBox17.Text() = mDriveAxis(1).CurrentPosition.ToString
                GroupBox3.Enabled = True
                Panel4.Enabled = True
            Else
                GroupBox3.Enabled = False
                Panel4.Enabled = False
            End If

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

    ''' <summary>
    ''' Stopping here means one timeout error is reported per Start.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(sender As System.Object, e As System.EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceError.InvokeTimeout)
        SupervisorTimer.Stop()
    End Sub

    ''' <summary>
    ''' Nearness is measured as a percentage of axis 0's travel range. With MinPos 0, MaxPos 1000
    ''' and current 150: 100*150/1000 = 15, which is 20 or less, so the message says "near to MIN
    ''' end". With current 900, the MIN test gives 90 and the MAX test gives 10, so it says "near to
    ''' MAX end".
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Dim PositionDelta1 As Integer
        Dim PositionDelta2 As Integer
        Dim Status As String
        Dim Dummy As String
        Dim ComStatus As String

        PositionDelta1 = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MinPos)
        PositionDelta2 = Math.Abs(mDriveAxis(0).mCurrentPosition - mDriveAxis(0).MaxPos)
        Status = ""
        Dummy = ""
        ComStatus = ""

        If 100 * PositionDelta1 / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20.0 Then
            Status = "near to MIN end"
        ElseIf 100 * PositionDelta2 / (mDriveAxis(0).MaxPos - mDriveAxis(0).MinPos) <= 20.0 Then
            Status = "near to MAX end"
        Else
            Status = "not near to one end"
        End If

        Dim OldEnabled As Boolean
        Dim Command As String

        ' TopMost is cleared so the InputBox can appear above the parent form, then restored to
        ' its previous value.
        Dim TopMostState As Boolean = ParentForm.TopMost
        ParentForm.TopMost = False

        Dim Answer As String = InputBox("Drive reports its current position is " & Status & "." & vbCrLf & "To which end should drive move now? Enter MIN or MAX." & vbCrLf & "Be aware that moving to the wrong end can cause damages.", "")

        ParentForm.TopMost = TopMostState

        'Wait for reply from controller, block all interaction in the meantime
        OldEnabled = mEnabled
        mEnabled = False

        Command = ""
        ' Only an exact, case-sensitive "MIN" or "MAX" builds a command. Any other text, including
        ' an empty answer, sends nothing.
        If Answer = "MIN" Then
            Command = "DGMR!!01FF"
        ElseIf Answer = "MAX" Then
            Command = "DGMR!!0100"
        End If

        If Command <> "" Then
            ' The frame is "#", the bus address, the command and a line feed. The reply text and
            ' status are discarded.
            mComInterface.RemoteCmd("#" & mBusAddress & Command & vbLf, Dummy, ComStatus)
        End If

        ' mEnabled goes back to its earlier value rather than to True.
        mEnabled = OldEnabled
    End Sub

    ''' <summary>
    ''' This is the axis 1 counterpart of Button8, with the same 20 % nearness test and its own MIN
    ''' and MAX commands.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim PositionDelta1 As Integer
        Dim PositionDelta2 As Integer
        Dim Status As String
        Dim Dummy As String
        Dim ComStatus As String

        PositionDelta1 = Math.Abs(mDriveAxis(1).mCurrentPosition - mDriveAxis(1).MinPos)
        PositionDelta2 = Math.Abs(mDriveAxis(1).mCurrentPosition - mDriveAxis(1).MaxPos)
        Status = ""
        Dummy = ""
        ComStatus = ""

        If 100 * PositionDelta1 / (mDriveAxis(1).MaxPos - mDriveAxis(1).MinPos) <= 20.0 Then
            Status = "near to MIN end"
        ElseIf 100 * PositionDelta2 / (mDriveAxis(1).MaxPos - mDriveAxis(1).MinPos) <= 20.0 Then
            Status = "near to MAX end"
        Else
            Status = "not near to one end"
        End If

        Dim OldEnabled As Boolean
        Dim Command As String

        Dim TopMostState As Boolean = ParentForm.TopMost
        ParentForm.TopMost = False

        Dim Answer As String = InputBox("Drive reports its current position is " & Status & "." & vbCrLf & "To which end should drive move now? Enter MIN or MAX." & vbCrLf & "Be aware that moving to the wrong end can cause damages.", "")

        ParentForm.TopMost = TopMostState

        'Wait for reply from controller, block all interaction in the meantime
        OldEnabled = mEnabled
        mEnabled = False

        Command = ""
        If Answer = "MIN" Then
            Command = "DGMR!!02FF"
        ElseIf Answer = "MAX" Then
            Command = "DGMR!!0200"
        End If

        If Command <> "" Then
            mComInterface.RemoteCmd("#" & mBusAddress & Command & vbLf, Dummy, ComStatus)
        End If

        mEnabled = OldEnabled
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        DeviceClearStatus()
    End Sub

    ''' <summary>
    ''' Setup STOP: the same stop mask as the host's StopMoving.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Uses the same stop masks as a deadman release: 3 for two axes, 1 otherwise.
        If NumAxes = 2 Then
            DeviceMotorStop(3)
        Else
            DeviceMotorStop(1)
        End If
    End Sub

    ''' <summary>
    ''' Setup Read of the status, a plain poll without deadman acknowledge.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        DeviceGetStatus(False)
    End Sub

    ''' <summary>
    ''' Setup Read of the raw pot values (DGVL) of both axes.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        DeviceReadDebugValues()
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        DeviceReadConfig()
    End Sub

    ''' <summary>
    ''' The tick timer is stopped on disposal so no tick reaches the device after the control is
    ''' gone. The background worker is disposed as well.
    ''' </summary>
    Private Sub Ixrarix6108_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        TickTimer.Stop()
        UpdateAsyncWorker.Dispose()
    End Sub

#End Region

End Class
