' Polls and drives two axes, front in mDriveAxis(0) and rear in mDriveAxis(1), over a text command
' bus, and mirrors their state on the form. TickTimer_Tick drives the cycle: it sends any pending
' target with SPOS, reads the operator-panel deadman buttons to start or stop moves, then sends a
' GSTS query to each side. Each GSTS answer is decoded into axis fields, limit flags and deadman
' error bits. Controls are only touched from the Paint handler: the status methods store the raw
' answer, set MustUpdateGuiAfterGetStatus and call Invalidate, and Paint then runs the UpdateGui
' methods. Limit flags found by one tick's polls decide which moves the next tick may start.
Partial Class Ixrarix6103D
    Inherits RenmeRixlerBase

#Region "Communication"

    ''' <summary>
    ''' Sends a target position to the rear controller as an SPOS command. Any answer other than
    ''' exactly "OK" is logged and passed to RaiseAnswerErrorFlags. A transport error sets
    ''' mHasCommunicationError instead.
    ''' </summary>
    Private Sub DeviceSetPositionRear(ByVal p As Int16)
        Dim queryAnswer As String = ""
        Dim queryError As String = ""
        ' With polynomial scaling the caller's value is first mapped through TiltAngle.InvVal1.
        ' CShort rounds the result and throws OverflowException if it falls outside the Int16
        ' range.
        If MustUsePolynomScaling Then
            p = CShort(TiltAngle.InvVal1(p))
        End If
        ' X04 on an Int16 gives its two's-complement form in four hex digits, so 300 becomes
        ' "012C" and -100 becomes "FF9C". The frame is "#", the bus address, "SPOS", the digits
        ' and a line feed.
        mComInterface.RemoteCmd("#" & mBusAddressRear & "SPOS" & p.ToString("X04") & vbLf, queryAnswer, queryError)
        If queryError = "" Then
            If queryAnswer <> "OK" Then
                Log(3, queryAnswer & vbCrLf)
                RaiseAnswerErrorFlags(queryAnswer)
            End If
        Else
            Log(3, queryError & vbCrLf)
            ' TickTimer_Tick skips all sending and polling while HasCommunicationError reads true.
            mHasCommunicationError = True
        End If
    End Sub

    ''' <summary>
    ''' Renders a stored GSTS answer for the front side. The first hex byte (characters 0-1) and the
    ''' second (2-3) are split bit by bit onto check boxes, and characters 4-7 are shown as a signed
    ''' 16-bit position. DeviceGetStatusFront assigns LastGstsAnswerFront only after parsing these
    ''' same substrings without error.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatusFront(ByVal ans As String)
        ' Example: an answer starting "31" gives 0x31 = 49 = 1 + 16 + 32. MoveExtern, Enable
        ' Extern and Motor Run are checked, and the other five boxes of this byte are cleared.
        Dim iVal As Byte = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (iVal And 1) <> 0 Then
            CheckBox2.Checked = True   'MoveExtern
        Else
            CheckBox2.Checked = False
        End If
        If (iVal And 2) <> 0 Then
            CheckBox3.Checked = True   'MoveCW
        Else
            CheckBox3.Checked = False
        End If
        If (iVal And 4) <> 0 Then
            CheckBox11.Checked = True   'Ref1
        Else
            CheckBox11.Checked = False
        End If
        If (iVal And 8) <> 0 Then
            CheckBox12.Checked = True   'Ref2
        Else
            CheckBox12.Checked = False
        End If
        If (iVal And 16) <> 0 Then
            CheckBox4.Checked = True   'Enable Extern
        Else
            CheckBox4.Checked = False
        End If
        If (iVal And 32) <> 0 Then
            CheckBox10.Checked = True   'Motor Run
        Else
            CheckBox10.Checked = False
        End If
        If (iVal And 64) <> 0 Then
            CheckBox15.Checked = True   'RC Speed
        Else
            CheckBox15.Checked = False
        End If
        If (iVal And 128) <> 0 Then
            CheckBox8.Checked = True   'RC Position
        Else
            CheckBox8.Checked = False
        End If

        ' The second byte uses bits 1, 2, 4 and 16; bit 8 and bits 32 to 128 are not shown on any
        ' box.
        iVal = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (iVal And 1) <> 0 Then
            CheckBox14.Checked = True   'MotorCurrent
        Else
            CheckBox14.Checked = False
        End If
        If (iVal And 2) <> 0 Then
            CheckBox13.Checked = True   'Enabled
        Else
            CheckBox13.Checked = False
        End If
        If (iVal And 4) <> 0 Then
            CheckBox5.Checked = True   'Emergency
        Else
            CheckBox5.Checked = False
        End If
        If (iVal And 16) <> 0 Then
            CheckBox7.Checked = True   'Motor Running
        Else
            CheckBox7.Checked = False
        End If
        ' Shows the device's raw position from the answer text, before any TiltAngle scaling, so
        ' it can differ from mDriveAxis(0).mCurrentPosition when polynomial scaling is on. "FF9C"
        ' shows as -100 because Int16.Parse reads hex as two's complement.
        Label10.Text = Int16.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        ' Refreshes the operator-panel labels and icons for the same side right after the check
        ' boxes.
        UpdateOperatorPanelFront()
    End Sub

    ''' <summary>
    ''' Same decoding as UpdateGuiDeviceStatusFront, mapped onto the rear side's check boxes, Label1
    ''' and UpdateOperatorPanelRear.
    ''' </summary>
    Private Sub UpdateGuiDeviceStatusRear(ByVal ans As String)
        Dim iVal As Byte = Byte.Parse(ans.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (iVal And 1) <> 0 Then
            CheckBox26.Checked = True   'MoveExtern
        Else
            CheckBox26.Checked = False
        End If
        If (iVal And 2) <> 0 Then
            CheckBox25.Checked = True   'MoveCW
        Else
            CheckBox25.Checked = False
        End If
        If (iVal And 4) <> 0 Then
            CheckBox24.Checked = True   'Ref1
        Else
            CheckBox24.Checked = False
        End If
        If (iVal And 8) <> 0 Then
            CheckBox23.Checked = True   'Ref2
        Else
            CheckBox23.Checked = False
        End If
        If (iVal And 16) <> 0 Then
            CheckBox22.Checked = True   'Enable Extern
        Else
            CheckBox22.Checked = False
        End If
        If (iVal And 32) <> 0 Then
            CheckBox17.Checked = True   'Motor Run
        Else
            CheckBox17.Checked = False
        End If
        If (iVal And 64) <> 0 Then
            CheckBox1.Checked = True   'RC Speed
        Else
            CheckBox1.Checked = False
        End If
        If (iVal And 128) <> 0 Then
            CheckBox18.Checked = True   'RC Position
        Else
            CheckBox18.Checked = False
        End If

        iVal = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
        If (iVal And 1) <> 0 Then
            CheckBox9.Checked = True   'MotorCurrent
        Else
            CheckBox9.Checked = False
        End If
        If (iVal And 2) <> 0 Then
            CheckBox16.Checked = True   'Enabled
        Else
            CheckBox16.Checked = False
        End If
        If (iVal And 4) <> 0 Then
            CheckBox21.Checked = True   'Emergency
        Else
            CheckBox21.Checked = False
        End If
        If (iVal And 16) <> 0 Then
            CheckBox19.Checked = True   'Motor Running
        Else
            CheckBox19.Checked = False
        End If
        Label1.Text = Int16.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        UpdateOperatorPanelRear()
    End Sub

    ''' <summary>
    ''' Queries the front controller with GSTS and decodes the answer into mDriveAxis(0) and the
    ''' shared flags. Answer layout, all hex: characters 0-1 state byte, 2-3 error byte, 4-7 current
    ''' position, 8-11 set position reported by the device. The command carries DeadmanCounterFront
    ''' as two hex digits.
    ''' </summary>
    Private Sub DeviceGetStatusFront(ByVal IsDeadManTick As Boolean)
        Dim queryAnswer As String = ""
        Dim queryError As String = ""
        ' During a deadman tick the counter runs 1, 2 and so on to 255, then wraps to 1, skipping
        ' 0 (254, 255, 1). So 0 is sent only on a non-deadman tick, which always resets it to 0.
        If IsDeadManTick Then
            If DeadmanCounterFront = 255 Then
                DeadmanCounterFront = 1
            Else
                DeadmanCounterFront += CByte(1)
            End If
        Else
            DeadmanCounterFront = 0
        End If
        mComInterface.RemoteCmd("#" & mBusAddressFront & "GSTS" & DeadmanCounterFront.ToString("X02") & vbLf, queryAnswer, queryError)
        If queryError = "" Then
            Try
                Dim newPosState As Byte
                Dim iVal As Byte
                ' From here on, any exception jumps to the Catch, for example from an answer
                ' shorter than 12 characters (Substring throws) or from non-hex text (Parse
                ' throws). Fields assigned before the failing parse keep their new values.
                newPosState = Byte.Parse(queryAnswer.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)
                ' Bit 1 means moving, and the axis stopwatch runs only while it is set. Start on a
                ' running Stopwatch and Stop on a stopped one change nothing, so the stopwatch
                ' adds up total moving time across polls.
                If (newPosState And 1) = 0 Then
                    mDriveAxis(0).mIsMoving = False
                    mDriveAxis(0).OperatingStopwatch.Stop()
                Else
                    mDriveAxis(0).mIsMoving = True
                    mDriveAxis(0).OperatingStopwatch.Start()
                End If
                If (newPosState And 2) = 0 Then
                    mDriveAxis(0).mDestinationReached = False
                Else
                    mDriveAxis(0).mDestinationReached = True
                End If
                ' Enable reads true when feature bit &H20 of mFeatureBitsFront is set, whatever
                ' the device reports, or when state bit 16 is set.
                If (mFeatureBitsFront And &H20) <> 0 Or (newPosState And 16) <> 0 Then
                    mDriveEnableStatusFront = True
                Else
                    mDriveEnableStatusFront = False
                End If
                ' Combines the front value just read with the rear value from the last rear poll;
                ' DeviceGetStatusRear recomputes it the same way.
                mDriveEnableStatus = mDriveEnableStatusFront And mDriveEnableStatusRear

                ' Any of state bits 4, 8 or 32 sets the stop-limit flag. Example: state byte 0x24
                ' (36) has bits 4 and 32, so mStopLimit becomes True.
                If (newPosState And 32) <> 0 OrElse (newPosState And 4) <> 0 OrElse (newPosState And 8) <> 0 Then
                    mDriveAxis(0).mStopLimit = True
                Else
                    mDriveAxis(0).mStopLimit = False
                End If


                iVal = Byte.Parse(queryAnswer.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                ' A jam is reported only if the device sets error bit 1 and the front feature bits
                ' include &H10; without that feature bit the device's jam bit is ignored.
                If (iVal And 1) <> 0 AndAlso (mFeatureBitsFront And &H10) <> 0 Then
                    mDriveAxis(0).mStopJam = True
                Else
                    mDriveAxis(0).mStopJam = False
                End If
                If (iVal And 2) = 0 Then
                    ErrDeadmanMissingFront = False
                Else
                    ErrDeadmanMissingFront = True
                End If
                ' Error 8192 is shared by both sides: it is set while either side reports a
                ' missing deadman, using the rear flag from the last rear poll, and cleared only
                ' when both are clear.
                If ErrDeadmanMissingFront OrElse ErrDeadmanMissingRear Then
                    SetDeviceError(8192UI)
                Else
                    ClearDeviceError(8192UI)
                End If

                ' Int16.Parse reads the four hex digits as a signed value, so "0064" gives 100 and
                ' "FF9C" gives -100.
                mDriveAxis(0).mCurrentPosition = Int16.Parse(queryAnswer.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)
                mDriveAxis(0).mSetPositionFromDevice = Int16.Parse(queryAnswer.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)

                ' The limit flags compare the raw device position with mMaxPos and mMinPos, before
                ' the polynomial scaling below. Both comparisons are strict, so a position exactly
                ' at a limit counts as reached. With mMaxPos 1000, a position of 1000 makes
                ' IsBelowMaxFront False and blocks the next move toward max.
                If mDriveAxis(0).mCurrentPosition < mDriveAxis(0).mMaxPos Then
                    IsBelowMaxFront = True
                Else
                    IsBelowMaxFront = False
                End If
                If mDriveAxis(0).mCurrentPosition > mDriveAxis(0).mMinPos Then
                    IsAboveMinFront = True
                Else
                    IsAboveMinFront = False
                End If

                ' With polynomial scaling, both positions are converted with TiltAngle.Val after
                ' the limit check and replace the raw values.
                If MustUsePolynomScaling Then
                    mDriveAxis(0).mCurrentPosition = CInt(TiltAngle.Val(mDriveAxis(0).mCurrentPosition))
                    mDriveAxis(0).mSetPositionFromDevice = CInt(TiltAngle.Val(mDriveAxis(0).mSetPositionFromDevice))
                End If
                ' Stored only after every field parsed. MustUpdateGuiAfterGetStatus plus
                ' Invalidate leaves all control updates to the Paint handler.
                LastGstsAnswerFront = queryAnswer
                MustUpdateGuiAfterGetStatus = True
                Invalidate()
            Catch
                ' The raw answer is logged and handed to RaiseAnswerErrorFlags as "ERR:PARM".
                ' mHasCommunicationError is not set here, so polling goes on at the next tick.
                Log(3, "Decode error: " & queryAnswer & vbCrLf)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try
        Else
            ' A transport error leaves the axis fields and LastGstsAnswerFront as the previous
            ' successful poll left them.
            mHasCommunicationError = True
            Log(3, queryError & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Rear counterpart of DeviceGetStatusFront with the same layout and rules. It writes
    ''' mDriveAxis(1), DeadmanCounterRear and the Rear flags, tests mFeatureBitsRear, and recomputes
    ''' mDriveEnableStatus and the shared error 8192 from both sides.
    ''' </summary>
    Private Sub DeviceGetStatusRear(ByVal IsDeadManTick As Boolean)
        Dim queryAnswer As String = ""
        Dim queryError As String = ""
        If IsDeadManTick Then
            If DeadmanCounterRear = 255 Then
                DeadmanCounterRear = CByte(1)
            Else
                DeadmanCounterRear += CByte(1)
            End If
        Else
            DeadmanCounterRear = CByte(0)
        End If

        mComInterface.RemoteCmd("#" & mBusAddressRear & "GSTS" & DeadmanCounterRear.ToString("X02") & vbLf, queryAnswer, queryError)
        If queryError = "" Then
            Try
                Dim newPosState As Byte
                Dim iVal As Byte
                newPosState = Byte.Parse(queryAnswer.Substring(0, 2), Globalization.NumberStyles.AllowHexSpecifier)

                If (newPosState And 1) = 0 Then
                    mDriveAxis(1).mIsMoving = False
                    mDriveAxis(1).OperatingStopwatch.Stop()
                Else
                    mDriveAxis(1).mIsMoving = True
                    mDriveAxis(1).OperatingStopwatch.Start()
                End If
                If (newPosState And 2) = 0 Then
                    mDriveAxis(1).mDestinationReached = False
                Else
                    mDriveAxis(1).mDestinationReached = True
                End If
                If (mFeatureBitsRear And 32) <> 0 Or (newPosState And 16) <> 0 Then
                    mDriveEnableStatusRear = True
                Else
                    mDriveEnableStatusRear = False
                End If
                mDriveEnableStatus = mDriveEnableStatusFront And mDriveEnableStatusRear

                If (newPosState And 32) <> 0 OrElse (newPosState And 4) <> 0 OrElse (newPosState And 8) <> 0 Then
                    mDriveAxis(1).mStopLimit = True
                Else
                    mDriveAxis(1).mStopLimit = False
                End If

                iVal = Byte.Parse(queryAnswer.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                If (iVal And 1) <> 0 AndAlso (mFeatureBitsRear And &H10) <> 0 Then
                    mDriveAxis(1).mStopJam = True
                Else
                    mDriveAxis(1).mStopJam = False
                End If
                If (iVal And 2) = 0 Then
                    ErrDeadmanMissingRear = False
                Else
                    ErrDeadmanMissingRear = True
                End If

                If ErrDeadmanMissingFront OrElse ErrDeadmanMissingRear Then
                    SetDeviceError(8192UI)
                Else
                    ClearDeviceError(8192UI)
                End If

                mDriveAxis(1).mCurrentPosition = Int16.Parse(queryAnswer.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier)
                mDriveAxis(1).mSetPositionFromDevice = Int16.Parse(queryAnswer.Substring(8, 4), Globalization.NumberStyles.AllowHexSpecifier)

                If mDriveAxis(1).mCurrentPosition < mDriveAxis(1).mMaxPos Then
                    IsBelowMaxRear = True
                Else
                    IsBelowMaxRear = False
                End If
                If mDriveAxis(1).mCurrentPosition > mDriveAxis(1).mMinPos Then
                    IsAboveMinRear = True
                Else
                    IsAboveMinRear = False
                End If

                If MustUsePolynomScaling Then
                    mDriveAxis(1).mCurrentPosition = CInt(TiltAngle.Val(mDriveAxis(1).mCurrentPosition))
                    mDriveAxis(1).mSetPositionFromDevice = CInt(TiltAngle.Val(mDriveAxis(1).mSetPositionFromDevice))
                End If

                LastGstsAnswerRear = queryAnswer
                MustUpdateGuiAfterGetStatus = True
                Invalidate()
            Catch
                Log(3, "Decode error: " & queryAnswer & vbCrLf)
                RaiseAnswerErrorFlags("ERR:PARM")
            End Try
        Else
            mHasCommunicationError = True
            Log(3, queryError & vbCrLf)
        End If
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Writes the front axis's limits, positions, name and six status icons. Each icon uses an
    ''' image pair: an odd index for the active state and the next even index otherwise, e.g. 1 and
    ''' 2 for destination reached. Index 0 is used for every icon while mEnabled is False.
    ''' </summary>
    Private Sub UpdateOperatorPanelFront()
        Dim myAxis As IxrarixDriveAxis = mDriveAxis(0)
        ' When disabled, only the name and icons are cleared before returning; the four number
        ' labels keep whatever text they last had.
        If Not mEnabled Then
            Label40.Text = ""
            ToolStripStatusLabel1.ImageIndex = 0
            ToolStripStatusLabel2.ImageIndex = 0
            ToolStripStatusLabel3.ImageIndex = 0
            ToolStripStatusLabel4.ImageIndex = 0
            ToolStripStatusLabel5.ImageIndex = 0
            ToolStripStatusLabel6.ImageIndex = 0
            Exit Sub
        End If
        Label47.Text = myAxis.MinPos.ToString               'Min Limit
        Label44.Text = myAxis.MaxPos.ToString               'Max Limit
        Label42.Text = myAxis.CurrentPosition.ToString      'Tatsachliche Position
        Label38.Text = myAxis.SetPosition.ToString          'Soll Position
        Label40.Text = myAxis.LongName                      'Name
        If myAxis.DestinationReached Then
            ToolStripStatusLabel1.ImageIndex = 1
        Else
            ToolStripStatusLabel1.ImageIndex = 2
        End If
        If myAxis.IsMoving Then
            ToolStripStatusLabel2.ImageIndex = 3
        Else
            ToolStripStatusLabel2.ImageIndex = 4
        End If

        If myAxis.StopLimit Then
            ToolStripStatusLabel3.ImageIndex = 5
        Else
            ToolStripStatusLabel3.ImageIndex = 6
        End If
        If myAxis.StopJam Then
            ToolStripStatusLabel4.ImageIndex = 7
        Else
            ToolStripStatusLabel4.ImageIndex = 8
        End If
        If myAxis.StopCollision Then
            ToolStripStatusLabel5.ImageIndex = 9
        Else
            ToolStripStatusLabel5.ImageIndex = 10
        End If
        ' The deadman icon reads the class-level flag set by DeviceGetStatusFront, not a member of
        ' the axis.
        If ErrDeadmanMissingFront Then
            ToolStripStatusLabel6.ImageIndex = 11
        Else
            ToolStripStatusLabel6.ImageIndex = 12
        End If
    End Sub

    ''' <summary>
    ''' Rear counterpart of UpdateOperatorPanelFront, with the same image pairs on
    ''' ToolStripStatusLabel21 to 26 and the rear labels.
    ''' </summary>
    Private Sub UpdateOperatorPanelRear()
        Dim myAxis As IxrarixDriveAxis = mDriveAxis(1)
        If Not mEnabled Then
            Label39.Text = ""
            ToolStripStatusLabel21.ImageIndex = 0
            ToolStripStatusLabel22.ImageIndex = 0
            ToolStripStatusLabel23.ImageIndex = 0
            ToolStripStatusLabel24.ImageIndex = 0
            ToolStripStatusLabel25.ImageIndex = 0
            ToolStripStatusLabel26.ImageIndex = 0
            Exit Sub
        End If
        Label31.Text = myAxis.MinPos.ToString                   'Min Limit
        Label34.Text = myAxis.MaxPos.ToString                   'Max Limit
        Label33.Text = myAxis.CurrentPosition.ToString    'Tatsachliche Position
        Label37.Text = myAxis.SetPosition.ToString  'Soll Position
        Label39.Text = myAxis.LongName                         'Name
        If myAxis.DestinationReached Then
            ToolStripStatusLabel21.ImageIndex = 1
        Else
            ToolStripStatusLabel21.ImageIndex = 2
        End If
        If myAxis.IsMoving Then
            ToolStripStatusLabel22.ImageIndex = 3
        Else
            ToolStripStatusLabel22.ImageIndex = 4
        End If
        If myAxis.StopLimit Then
            ToolStripStatusLabel23.ImageIndex = 5
        Else
            ToolStripStatusLabel23.ImageIndex = 6
        End If
        If myAxis.StopJam Then
            ToolStripStatusLabel24.ImageIndex = 7
        Else
            ToolStripStatusLabel24.ImageIndex = 8
        End If
        If myAxis.StopCollision Then
            ToolStripStatusLabel25.ImageIndex = 9
        Else
            ToolStripStatusLabel25.ImageIndex = 10
        End If
        If ErrDeadmanMissingRear Then
            ToolStripStatusLabel26.ImageIndex = 11
        Else
            ToolStripStatusLabel26.ImageIndex = 12
        End If
    End Sub

    ''' <summary>
    ''' Takes the front target from TextBox17, clamps it into mMinPos..mMaxPos and assigns it to the
    ''' axis; unparsable text does nothing. Nothing is sent here; TickTimer_Tick sends a target when
    ''' SetPositionChangeFlag is raised. Example: with limits -1000 and 1000, input 1500 becomes
    ''' 1000.
    ''' </summary>
    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox17.Text, IValue) Then
            ' Label38 shows "(not set)" until the next operator-panel refresh writes SetPosition
            ' again.
            Label38.Text = "(not set)"
            ' If mMaxPos were below mMinPos, the second check runs last and the value ends at
            ' mMinPos.
            If IValue > mDriveAxis(0).mMaxPos Then
                IValue = mDriveAxis(0).mMaxPos
            End If
            If IValue < mDriveAxis(0).mMinPos Then
                IValue = mDriveAxis(0).mMinPos
            End If
            mDriveAxis(0).SetPosition = IValue
        End If
    End Sub

    ''' <summary>
    ''' Marks TextBox17 yellow while its text is not a valid Integer, the same test that Button31
    ''' and the step buttons apply.
    ''' </summary>
    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged
        Dim IValue As Integer
        If Integer.TryParse(TextBox17.Text, IValue) Then
            TextBox17.BackColor = SystemColors.Window
        Else
            TextBox17.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Steps only the text of TextBox17 by +100; the value is neither clamped nor assigned until
    ''' Button31 is clicked. Button29, Button28 and Button27 do the same with +500, -100 and -500.
    ''' </summary>
    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox17.Text, IValue) Then
            TextBox17.Text = (IValue + 100).ToString
        End If
    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox17.Text, IValue) Then
            TextBox17.Text = (IValue + 500).ToString
        End If
    End Sub

    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox17.Text, IValue) Then
            TextBox17.Text = (IValue - 100).ToString
        End If
    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox17.Text, IValue) Then
            TextBox17.Text = (IValue - 500).ToString
        End If
    End Sub

    ''' <summary>
    ''' Rear counterpart of Button31_Click: reads TextBox16, clamps into the rear axis limits and
    ''' assigns mDriveAxis(1).SetPosition.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox16.Text, IValue) Then
            Label37.Text = "(not set)"
            If IValue > mDriveAxis(1).mMaxPos Then
                IValue = mDriveAxis(1).mMaxPos
            End If
            If IValue < mDriveAxis(1).mMinPos Then
                IValue = mDriveAxis(1).mMinPos
            End If
            mDriveAxis(1).SetPosition = IValue
        End If
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
        Dim IValue As Integer
        If Integer.TryParse(TextBox16.Text, IValue) Then
            TextBox16.BackColor = SystemColors.Window
        Else
            TextBox16.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Rear step buttons: Button24, Button23, Button22 and Button21 change TextBox16 by +100, +500,
    ''' -100 and -500, without clamping or assigning.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox16.Text, IValue) Then
            TextBox16.Text = (IValue + 100).ToString
        End If
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox16.Text, IValue) Then
            TextBox16.Text = (IValue + 500).ToString
        End If
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox16.Text, IValue) Then
            TextBox16.Text = (IValue - 100).ToString
        End If
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Dim IValue As Integer
        If Integer.TryParse(TextBox16.Text, IValue) Then
            TextBox16.Text = (IValue - 500).ToString
        End If
    End Sub

    ''' <summary>
    ''' Runs one control cycle: send pending targets, handle the operator-panel deadman buttons,
    ''' then poll both sides. It does nothing while the control is disabled, the interface is
    ''' missing or closed, or HasCommunicationError is true.
    ''' </summary>
    Private Sub TickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TickTimer.Tick
        ' DirectCast to Control reads the control's own Enabled property, which is separate from
        ' the mEnabled field that the panel methods test.
        If Not DirectCast(Me, Control).Enabled Then
            Return
        End If
        If mComInterface Is Nothing Then
            Return
        End If
        If Not mComInterface.IsOpen Then
            Return
        End If
        If HasCommunicationError Then
            Exit Sub
        End If

        ' Targets assigned since the last tick, for example by Button31_Click, are sent first,
        ' before any deadman handling in this tick.
        If mDriveAxis(0).SetPositionChangeFlag Then    'Send pending position download after finishing last move
            DeviceSetPositionFront(CShort(mDriveAxis(0).mSetPositionRequested))
            mDriveAxis(0).SetPositionChangeFlag = False
        End If

        If mDriveAxis(1).SetPositionChangeFlag Then    'Send pending position download after finishing last move
            DeviceSetPositionRear(CShort(mDriveAxis(1).mSetPositionRequested))
            mDriveAxis(1).SetPositionChangeFlag = False
        End If

        ' Each side's deadman flag starts False. Any button of that side that starts a move or is
        ' still confirmed sets it. The final GSTS calls then advance that side's counter;
        ' otherwise they reset it to 0.
        Dim DeadmanTick As eDeadmanState
        Dim getStatusFrontIsDeadmanTick As Boolean = False
        Dim getStatusRearIsDeadmanTick As Boolean = False

        ' Deadman buttons are read only in operator-panel appearance. In any other appearance both
        ' flags stay False and every tick sends counter 0 to both sides.
        If Appearance = eAppearance.OperatorPanel Then
            ' Uses the limit flags from the previous tick's polls, since this tick's polls run at
            ' the end.
            If IsBelowMaxFront AndAlso IsAboveMinFront AndAlso IsBelowMaxRear AndAlso IsAboveMinRear Then
                IsInLimits = True
            Else
                IsInLimits = False
            End If

            ' Every button follows one pattern. DoOnceAction checks a limit flag, sets the target
            ' to an axis limit, sends it if flagged, then sends the run command. Confirmed only
            ' keeps the counter advancing. NotConfirmed pulls the target back to the current
            ' position, calls DeviceMotorStop and resets the button. This button drives the front
            ' axis toward mMaxPos.
            DeadmanTick = IxrarixDeadmanButton2.DeadmanState()
            If DeadmanTick = eDeadmanState.DoOnceAction Then
                ' Refused when the last poll saw the front position at or above mMaxPos.
                If IsBelowMaxFront Then
                    mDriveAxis(0).SetPosition = mDriveAxis(0).mMaxPos
                    If mDriveAxis(0).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionFront(CShort(mDriveAxis(0).mSetPositionRequested))
                        mDriveAxis(0).SetPositionChangeFlag = False
                    End If
                    getStatusFrontIsDeadmanTick = True
                    DeviceMotorRunFront()
                Else
                    Log(2, "Not started, reason: R Limit reached.")
                End If
            ElseIf DeadmanTick = eDeadmanState.Confirmed Then
                getStatusFrontIsDeadmanTick = True
            ElseIf DeadmanTick = eDeadmanState.NotConfirmed Then
                ' The target is pulled back to the current position before the stop is sent.
                mDriveAxis(0).SetPosition = mDriveAxis(0).CurrentPosition
                DeviceMotorStop()
                IxrarixDeadmanButton2.Reset()
            End If

            ' Front axis toward mMinPos, refused while IsAboveMinFront is False.
            DeadmanTick = IxrarixDeadmanButton3.DeadmanState()
            If DeadmanTick = eDeadmanState.DoOnceAction Then
                If IsAboveMinFront Then
                    mDriveAxis(0).SetPosition = mDriveAxis(0).mMinPos
                    If mDriveAxis(0).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionFront(CShort(mDriveAxis(0).mSetPositionRequested))
                        mDriveAxis(0).SetPositionChangeFlag = False
                    End If
                    getStatusFrontIsDeadmanTick = True
                    DeviceMotorRunFront()
                Else
                    Log(2, "Not started, reason: L Limit reached.")
                End If
            ElseIf DeadmanTick = eDeadmanState.Confirmed Then
                getStatusFrontIsDeadmanTick = True
            ElseIf DeadmanTick = eDeadmanState.NotConfirmed Then
                mDriveAxis(0).SetPosition = mDriveAxis(0).CurrentPosition
                DeviceMotorStop()
                IxrarixDeadmanButton3.Reset()
            End If

            ' Rear axis toward mMaxPos, gated by IsBelowMaxRear.
            DeadmanTick = IxrarixDeadmanButton6.DeadmanState()
            If DeadmanTick = eDeadmanState.DoOnceAction Then
                If IsBelowMaxRear Then
                    mDriveAxis(1).SetPosition = mDriveAxis(1).mMaxPos
                    If mDriveAxis(1).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionRear(CShort(mDriveAxis(1).mSetPositionRequested))
                        mDriveAxis(1).SetPositionChangeFlag = False
                    End If
                    getStatusRearIsDeadmanTick = True
                    DeviceMotorRunRear()
                Else
                    Log(2, "Not started, reason: R Limit reached.")
                End If
            ElseIf DeadmanTick = eDeadmanState.Confirmed Then
                getStatusRearIsDeadmanTick = True
            ElseIf DeadmanTick = eDeadmanState.NotConfirmed Then
                mDriveAxis(1).SetPosition = mDriveAxis(1).CurrentPosition
                DeviceMotorStop()
                IxrarixDeadmanButton6.Reset()
            End If

            ' Rear axis toward mMinPos, gated by IsAboveMinRear.
            DeadmanTick = IxrarixDeadmanButton7.DeadmanState()
            If DeadmanTick = eDeadmanState.DoOnceAction Then
                If IsAboveMinRear Then
                    mDriveAxis(1).SetPosition = mDriveAxis(1).mMinPos
                    If mDriveAxis(1).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionRear(CShort(mDriveAxis(1).mSetPositionRequested))
                        mDriveAxis(1).SetPositionChangeFlag = False
                    End If
                    getStatusRearIsDeadmanTick = True
                    DeviceMotorRunRear()
                Else
                    Log(2, "Not started, reason: L Limit reached.")
                End If
            ElseIf DeadmanTick = eDeadmanState.Confirmed Then
                getStatusRearIsDeadmanTick = True
            ElseIf DeadmanTick = eDeadmanState.NotConfirmed Then
                mDriveAxis(1).SetPosition = mDriveAxis(1).CurrentPosition
                DeviceMotorStop()
                IxrarixDeadmanButton7.Reset()
            End If

            ' Both axes toward their maxima; either both are below max or neither starts. Both
            ' targets are sent before either run command.
            DeadmanTick = IxrarixDeadmanButton4.DeadmanState()
            If DeadmanTick = eDeadmanState.DoOnceAction Then
                If IsBelowMaxFront AndAlso IsBelowMaxRear Then
                    mDriveAxis(0).SetPosition = mDriveAxis(0).mMaxPos
                    mDriveAxis(1).SetPosition = mDriveAxis(1).mMaxPos
                    If mDriveAxis(0).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionFront(CShort(mDriveAxis(0).mSetPositionRequested))
                        mDriveAxis(0).SetPositionChangeFlag = False
                    End If
                    If mDriveAxis(1).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionRear(CShort(mDriveAxis(1).mSetPositionRequested))
                        mDriveAxis(1).SetPositionChangeFlag = False
                    End If
                    getStatusFrontIsDeadmanTick = True
                    getStatusRearIsDeadmanTick = True
                    DeviceMotorRunFront()
                    DeviceMotorRunRear()
                Else
                    Log(2, "Not started, reason: Limit reached.")
                End If
            ElseIf DeadmanTick = eDeadmanState.Confirmed Then
                getStatusFrontIsDeadmanTick = True
                getStatusRearIsDeadmanTick = True
            ElseIf DeadmanTick = eDeadmanState.NotConfirmed Then
                mDriveAxis(0).SetPosition = mDriveAxis(0).CurrentPosition
                mDriveAxis(1).SetPosition = mDriveAxis(1).CurrentPosition
                DeviceMotorStop()
                IxrarixDeadmanButton4.Reset()
            End If

            ' Both axes toward their minima, with the same all-or-nothing check and send-then-run
            ' order.
            DeadmanTick = IxrarixDeadmanButton5.DeadmanState()
            If DeadmanTick = eDeadmanState.DoOnceAction Then
                If IsAboveMinFront AndAlso IsAboveMinRear Then
                    mDriveAxis(0).SetPosition = mDriveAxis(0).mMinPos
                    mDriveAxis(1).SetPosition = mDriveAxis(1).mMinPos
                    If mDriveAxis(0).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionFront(CShort(mDriveAxis(0).mSetPositionRequested))
                        mDriveAxis(0).SetPositionChangeFlag = False
                    End If
                    If mDriveAxis(1).SetPositionChangeFlag Then    'Send pending position download after finishing last move
                        DeviceSetPositionRear(CShort(mDriveAxis(1).mSetPositionRequested))
                        mDriveAxis(1).SetPositionChangeFlag = False
                    End If
                    getStatusFrontIsDeadmanTick = True
                    getStatusRearIsDeadmanTick = True
                    DeviceMotorRunFront()
                    DeviceMotorRunRear()
                Else
                    Log(2, "Not started, reason: Limit reached.")
                End If
            ElseIf DeadmanTick = eDeadmanState.Confirmed Then
                getStatusFrontIsDeadmanTick = True
                getStatusRearIsDeadmanTick = True
            ElseIf DeadmanTick = eDeadmanState.NotConfirmed Then
                mDriveAxis(0).SetPosition = mDriveAxis(0).CurrentPosition
                mDriveAxis(1).SetPosition = mDriveAxis(1).CurrentPosition
                DeviceMotorStop()
                IxrarixDeadmanButton5.Reset()
            End If

            ' Runs both motors toward their existing targets without setting new ones, and only
            ' when all four limit flags allow it. On release only DeviceMotorStop is called and
            ' the targets stay unchanged.
            DeadmanTick = IxrarixDeadmanButton1.DeadmanState()
            If DeadmanTick = eDeadmanState.DoOnceAction Then
                If IsInLimits Then
                    getStatusFrontIsDeadmanTick = True
                    getStatusRearIsDeadmanTick = True
                    DeviceMotorRunFront()
                    DeviceMotorRunRear()
                Else
                    Log(2, "Not started, reason: Limit reached.")
                End If
            ElseIf DeadmanTick = eDeadmanState.Confirmed Then
                getStatusFrontIsDeadmanTick = True
                getStatusRearIsDeadmanTick = True
            ElseIf DeadmanTick = eDeadmanState.NotConfirmed Then
                DeviceMotorStop()
                IxrarixDeadmanButton1.Reset()
            End If
        End If

        ' Both sides are polled on every tick that passes the guards, even with no button active.
        ' These calls also refresh the limit flags for the next tick.
        DeviceGetStatusFront(getStatusFrontIsDeadmanTick)
        DeviceGetStatusRear(getStatusRearIsDeadmanTick)
    End Sub

    ''' <summary>
    ''' Applies results stored elsewhere to the controls. Each block has its own flag, cleared
    ''' before use, so a repaint without new data changes nothing.
    ''' </summary>
    Private Sub Ixrarix6103D_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If MustUpdateGuiAfterInitialize Then
            MustUpdateGuiAfterInitialize = False
            ' Seeds both target boxes once with the current positions, so the step buttons start
            ' from where the axes are.
            TextBox17.Text = mDriveAxis(0).CurrentPosition.ToString
            TextBox16.Text = mDriveAxis(1).CurrentPosition.ToString
        End If
        If MustUpdateGuiAfterGetStatus Then
            MustUpdateGuiAfterGetStatus = False
            ' One flag covers both sides, so a poll of either side re-renders both stored answers.
            UpdateGuiDeviceStatusFront(LastGstsAnswerFront)
            UpdateGuiDeviceStatusRear(LastGstsAnswerRear)
        End If
        ' Configuration answers are rendered the same deferred way, from LastRdcfAnswerFront and
        ' LastRdcfAnswerRear.
        If MustUpdateGuiAfterReadConfig Then
            MustUpdateGuiAfterReadConfig = False
            UpdateGuiReadConfigFront(LastRdcfAnswerFront)
            UpdateGuiReadConfigRear(LastRdcfAnswerRear)
        End If
    End Sub

    ''' <summary>
    ''' Raises InvokeTimeout when the supervisor timer elapses, then stops the timer, so the error
    ''' is raised once for each time the timer is started.
    ''' </summary>
    Private Sub SupervisorTimer_Elapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupervisorTimer.Elapsed
        SetDeviceError(eDeviceError.InvokeTimeout)
        SupervisorTimer.Stop()
    End Sub

    Private Sub Ixrarix6103D_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' A disposed panel's ticks would keep polling the bus.
        TickTimer.Stop()
        UpdateAsyncWorker.Dispose()
    End Sub

#End Region

End Class
