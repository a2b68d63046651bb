' Controls a drive made of two bus units, a front unit mapped to axis 0 and a rear unit mapped to
' axis 1, by sending text commands through mComInterface.RemoteCmd and checking each reply for a
' bus error and for "OK". Initialize copies the declaration and starts a task that identifies both
' units, reads their configurations into the axes and fetches their status; the
' DriveNotInitialized bit stays set until that task finishes with no communication error.
' UpdateDrive keeps only the newest requested action under ActionLock, and a BackgroundWorker
' works through it: it sends pending set positions first, then status, run or stop commands, times
' the pass and raises the status event. The setup-panel buttons run on the UI thread; they read
' and write each unit's 46-character configuration record, decode the stored backup string and jog
' an axis toward an end. Any failed command sets mHasCommunicationError, and only ClearErrors
' clears it, after both units answer again.
Partial Friend Class Ixrarix6103D
    Inherits RenmeRixlerBase

    ''' <summary>
    ''' Initialize sets this from the declaration's BusAddress and then passes it to FindConfigValue
    ''' with the key BUSADDRESSFRONT; if it is still Nothing after that, it becomes "----". Every
    ''' front command is "#" &amp; this address &amp; a command &amp; vbLf.
    ''' </summary>
    Private mBusAddressFront As String
    ''' <summary>
    ''' Comes only from FindConfigValue with the key BUSADDRESSREAR and falls back to "----" when
    ''' Nothing. Every rear command uses it the same way the front address is used.
    ''' </summary>
    Private mBusAddressRear As String
    ''' <summary>
    ''' Index_X and Index_Y select the front and rear entries of mDriveAxis in most places, but
    ''' several methods use the literals 0 and 1 for the same axes, so these values must stay 0 and
    ''' 1. The XML must also declare at least two axes, or every index access fails.
    ''' </summary>
    Private Index_X As Integer = 0          ' front unit = axis 0
    Private Index_Y As Integer = 1          ' rear unit = axis 1
    ''' <summary>
    ''' Used only while MustUsePolynomScaling is True. Val turns device counts from the
    ''' configuration into displayed values, and InvVal1 turns a requested display position back
    ''' into counts before it is sent.
    ''' </summary>
    Private TiltAngle As IxrarixPolynom2ndOrder

    ''' <summary>
    ''' Times one pass of UpdateDriveBusAsync. The worker loop resets and starts it, the pass stops
    ''' it after its last command, and the elapsed milliseconds go into mBusTimeForStatusUpdate.
    ''' </summary>
    Private stpw As New System.Diagnostics.Stopwatch

    ''' <summary>
    ''' Raw configuration answers, stored only when the read had no bus error and every field
    ''' parsed. After a failed read the previous answer stays, and ReadTedsBackupString concatenates
    ''' the answers as they are.
    ''' </summary>
    Private LastRdcfAnswerFront As String
    Private LastRdcfAnswerRear As String
    Private LastGstsAnswerFront As String
    Private LastGstsAnswerRear As String

    ''' <summary>
    ''' MustUpdateGuiAfterInitialize and MustUpdateGuiAfterReadConfig are set to True right before
    ''' Invalidate is called, including when that code runs on the initialization task, so that code
    ''' only flags control updates instead of writing controls.
    ''' </summary>
    Private MustUpdateGuiAfterInitialize As Boolean = False
    Private MustUpdateGuiAfterGetStatus As Boolean = False
    Private MustUpdateGuiAfterReadConfig As Boolean = False

    ''' <summary>
    ''' Latest action requested through UpdateDrive, read and written under ActionLock. A new
    ''' request overwrites one the worker has not yet taken, so only the newest pending action runs.
    ''' The worker copies it into TmpAction and resets it to Idle in one locked step.
    ''' </summary>
    Private RequestedAction As eDriveAction
    Private ReadOnly ActionLock As New Object
    Private TmpAction As eDriveAction

    ''' <summary>
    ''' Feature byte taken from characters 2-3 of each unit's configuration answer and shown in
    ''' TextBox13 (front) or TextBox1 (rear).
    ''' </summary>
    Private mFeatureBitsFront As Byte
    Private mFeatureBitsRear As Byte
    Private mDriveEnableStatusFront As Boolean = False
    Private mDriveEnableStatusRear As Boolean = False
    Private ErrDeadmanMissingFront As Boolean = False
    Private ErrDeadmanMissingRear As Boolean = False
    ''' <summary>
    ''' Set to 1 after a run command is answered with "OK", and reset to 0 for both units by
    ''' DeviceMotorStop.
    ''' </summary>
    Private DeadmanCounterFront As Byte = 0
    Private DeadmanCounterRear As Byte = 0
    Private IsBelowMaxFront As Boolean = False
    Private IsBelowMaxRear As Boolean = False
    Private IsAboveMinFront As Boolean = False
    Private IsAboveMinRear As Boolean = False
    Private IsInLimits As Boolean = False

    '----- Special behavior ------------------------------------------------------------------
    Private WithEvents UpdateAsyncWorker As System.ComponentModel.BackgroundWorker '  Background thread for updating the hardware

    ''' <summary>
    ''' Queries the front unit with GMDV on the UI thread, which waits for the answer. The raw
    ''' answer is logged at level -1 before any check, so even an unusable answer appears in the
    ''' log.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim ans As String = ""
        Dim ErrAns As String = ""
        mComInterface.RemoteCmd("#" & mBusAddressFront & "GMDV" & vbLf, ans, ErrAns)
        Log(-1, ans & vbCrLf)
        If ErrAns <> "" OrElse ans.Length < 8 Then Log(3, ErrAns & vbCrLf) : Exit Sub
        ' Parse-and-format normalizes each 4-digit hex field to upper case with leading zeros. A
        ' bus error or an answer shorter than 8 characters is logged above and shows nothing.
        Label6.Text = UInt16.Parse(ans.Substring(0, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
        Label7.Text = UInt16.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
    End Sub

    ''' <summary>
    ''' Same query as Button1, sent to the rear unit; the first field goes to Label8 and the second
    ''' to Label5.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Dim ans As String = ""
        Dim ErrAns As String = ""
        mComInterface.RemoteCmd("#" & mBusAddressRear & "GMDV" & vbLf, ans, ErrAns)
        Log(-1, ans & vbCrLf)
        If ErrAns <> "" OrElse ans.Length < 8 Then Log(3, ErrAns & vbCrLf) : Exit Sub
        Label8.Text = UInt16.Parse(ans.Substring(0, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
        Label5.Text = UInt16.Parse(ans.Substring(4, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString("X04")
    End Sub


    '10-05-26
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click    '10-05-26
        ' If the clear fails, DeviceClearStatusFront sets mHasCommunicationError or raises the
        ' answer's error flags.
        DeviceClearStatusFront()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click    '10-05-26
        DeviceClearStatusRear()
    End Sub

    ''' <summary>
    ''' Decodes the front record of the backup string into the front setup boxes. Example: Model
    ''' "AB" and Serial "12" give a start offset of 2 + 2 + 1 = 5, so the front record is characters
    ''' 5-44 and the rear record starts at 51. Only the first 40 of the 46 characters are used.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim s As String = IxrarixDriveServices.GetTbkString(Me)
        ' The backup is the writer's prefix Model & Serial & ":", then the front and the rear RDCF
        ' answer (46 characters each); the unit's record is shown in its setup boxes.
        Dim tbkName As String = s.Substring(mModel.Length + mSerial.Length + 1, 40)
        ' The fields follow the layout Button6 writes: characters 2-3 are the feature byte, 18-37
        ' hold five 16-bit values and 38-39 the tolerance byte. Short.Parse with AllowHexSpecifier
        ' reads two's complement, so "FFFF" shows as -1 and "012C" as 300.
        TextBox13.Text = Byte.Parse(tbkName.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox6.Text = Short.Parse(tbkName.Substring(18, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox8.Text = Short.Parse(tbkName.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox9.Text = Short.Parse(tbkName.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox10.Text = Short.Parse(tbkName.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox11.Text = Short.Parse(tbkName.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox12.Text = Byte.Parse(tbkName.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim s As String = IxrarixDriveServices.GetTbkString(Me)
        ' The rear record follows the 46-character front record, so the same field offsets apply
        ' after skipping it. A backup string too short for either offset throws
        ' ArgumentOutOfRangeException on the UI thread.
        Dim tbkName As String = s.Substring(mModel.Length + mSerial.Length + 1 + 46, 40)
        TextBox1.Text = Byte.Parse(tbkName.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox15.Text = Short.Parse(tbkName.Substring(18, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox7.Text = Short.Parse(tbkName.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox5.Text = Short.Parse(tbkName.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox4.Text = Short.Parse(tbkName.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox3.Text = Short.Parse(tbkName.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier).ToString
        TextBox2.Text = Byte.Parse(tbkName.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier).ToString
    End Sub

    ''' <summary>
    ''' Reads both configurations synchronously and returns the front answer followed by the rear
    ''' answer. If a read fails on the bus, the older stored answer is used instead. An answer that
    ''' was never stored concatenates as an empty string, so the result can be shorter than two
    ''' records.
    ''' </summary>
    Public Overrides Function ReadTedsBackupString() As String
        DeviceReadConfigFront()
        DeviceReadConfigRear()
        Return LastRdcfAnswerFront & LastRdcfAnswerRear
    End Function

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        DeviceReadConfigFront()
    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        DeviceReadConfigRear()
    End Sub

    ''' <summary>
    ''' Builds the 46-character front payload from the setup boxes, in the same layout used to parse
    ''' a configuration read: "16", the feature byte at 2-3, zero fields up to character 17, five
    ''' 16-bit values at 18, 22, 26, 30 and 34, the tolerance byte at 38, and zero fields at 40-45.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim ans As String = ""
        Dim ErrAns As String = ""
        Dim cmd As String = "16"
        Dim b As Byte
        Dim i As Short

        Try
        b = Byte.Parse(TextBox13.Text)
        ' The boxes hold decimal text, which is written as upper-case hex with leading zeros; a
        ' feature value of "10" becomes "0A".
        cmd = cmd & b.ToString("X02")
        cmd = cmd & "00"
        cmd = cmd & "0000"
        cmd = cmd & "00"
        cmd = cmd & "00"
        cmd = cmd & "0000" 'Dummy InSpeed 10-05-26
        '
        i = Short.Parse(TextBox6.Text)
        ' X04 on a Short writes its two's-complement form, so "300" becomes "012C" and "-100"
        ' becomes "FF9C". This is the inverse of the signed parse used when reading.
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox8.Text)
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox9.Text)
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox10.Text)
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox11.Text)
        cmd = cmd & i.ToString("X04")
        '
        b = Byte.Parse(TextBox12.Text)
        cmd = cmd & b.ToString("X02")
        cmd = cmd & "0000" 'intensity 10-04-08
        cmd = cmd & "00" 'Dummy LEDDIV 10-05-26
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        ' The payload is written first. The second command runs only when the write had no bus
        ' error and answered exactly "OK". The success message appears only if that second command
        ' also answers "OK"; any other answer is only logged.
        mComInterface.RemoteCmd("#" & mBusAddressFront & "WRCF" & cmd & vbLf, ans, ErrAns)
        Log(-1, ans & vbCrLf)
        If ErrAns = "" AndAlso ans = "OK" Then
            mComInterface.RemoteCmd("#" & mBusAddressFront & "STCF" & vbLf, ans, ErrAns)
            Log(-1, ans & vbCrLf)
            If ans = "OK" Then
                MsgBox("Config written and flashed.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rear counterpart of Button6. It reads TextBox1, TextBox15, TextBox7, TextBox5, TextBox4,
    ''' TextBox3 and TextBox2 in the same field order.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Dim ans As String = ""
        Dim ErrAns As String = ""
        Dim cmd As String = "16"
        Dim b As Byte
        Dim i As Short
        '
        '
        Try
        b = Byte.Parse(TextBox1.Text)
        cmd = cmd & b.ToString("X02")
        cmd = cmd & "00"
        cmd = cmd & "0000"
        cmd = cmd & "00"
        cmd = cmd & "00"
        cmd = cmd & "0000" 'Dummy InSpeed 10-05-26
        '
        i = Short.Parse(TextBox15.Text)
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox7.Text)
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox5.Text)
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox4.Text)
        cmd = cmd & i.ToString("X04")
        i = Short.Parse(TextBox3.Text)
        cmd = cmd & i.ToString("X04")
        '
        b = Byte.Parse(TextBox2.Text)
        cmd = cmd & b.ToString("X02")
        cmd = cmd & "0000" 'intensity 10-04-08
        cmd = cmd & "00" 'Dummy LEDDIV 10-05-26
        '
        '
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            MsgBox("Invalid config value: " & ex.Message)
            Return
        End Try
        ' Sent to the rear address, with the same two-step confirmation as the front write.
        mComInterface.RemoteCmd("#" & mBusAddressRear & "WRCF" & cmd & vbLf, ans, ErrAns)
        Log(-1, ans & vbCrLf)
        If ErrAns = "" AndAlso ans = "OK" Then
            mComInterface.RemoteCmd("#" & mBusAddressRear & "STCF" & vbLf, ans, ErrAns)
            Log(-1, ans & vbCrLf)
            If ans = "OK" Then
                MsgBox("Config written and flashed.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves three buttons. Both units first get DGMR!!00, the same command that ends
    ''' the home jogs, and then DeviceMotorStop runs. Only the stop answers are checked, because
    ''' each call overwrites ans and ErrAns.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button7.Click, Button3.Click, Button26.Click
        Dim ans As String = ""
        Dim ErrAns As String = ""
        mComInterface.RemoteCmd("#" & mBusAddressFront & "DGMR!!00" & vbLf, ans, ErrAns)
        mComInterface.RemoteCmd("#" & mBusAddressRear & "DGMR!!00" & vbLf, ans, ErrAns)
        DeviceMotorStop()
    End Sub

    '10-04-14 Home buttons
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Distances use the last known front axis position. With MinPos 0 and MaxPos 1000, a
        ' position of 150 is 15 % from MIN and is reported as near MIN; 850 is 15 % from MAX and
        ' is reported as near MAX; 500 is near neither.
        Dim CurPosDiffToMin As Integer = Math.Abs(mDriveAxis(Index_X).mCurrentPosition - mDriveAxis(Index_X).MinPos)
        Dim CurPosDiffToMax As Integer = Math.Abs(mDriveAxis(Index_X).mCurrentPosition - mDriveAxis(Index_X).MaxPos)
        Dim ReferencePosition As String = ""
        Dim ans As String = ""
        Dim ErrAns As String = ""

        ' The / operator divides as Double, so the percentage is not truncated. MIN is tested
        ' first, so it wins when the position is within 20 % of both ends.
        If 100 * CurPosDiffToMin / (mDriveAxis(Index_X).MaxPos - mDriveAxis(Index_X).MinPos) <= 20 Then
            ReferencePosition = "near to MIN end"
        ElseIf 100 * CurPosDiffToMax / (mDriveAxis(Index_X).MaxPos - mDriveAxis(Index_X).MinPos) <= 20 Then
            ReferencePosition = "near to MAX end"
        Else
            ReferencePosition = "not near to one end"
        End If

        ' TopMost is cleared while the input box is open and then restored to its saved value.
        Dim TopMostState As Boolean = ParentForm.TopMost
        ParentForm.TopMost = False
        Dim REsult As String = InputBox("Drive reports its current position is " & ReferencePosition & "." & vbCrLf & "To which end should drive move now? Enter MIN or MAX." & vbCrLf & "Be aware that moving to the wrong end can cause damages.")
        ParentForm.TopMost = TopMostState

        ' Only the exact replies MIN and MAX move the drive; any other reply, including a
        ' cancelled box, sends nothing.
        If (REsult = "MIN") Then
            ' Jogs the front unit: one DGMR command, then a 400 ms pause that also blocks the UI
            ' thread, then DGMR!!00, the same command the stop buttons send.
            mComInterface.RemoteCmd("#" & mBusAddressFront & "DGMR!!91" & vbLf, ans, ErrAns)
            Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" & mBusAddressFront & "DGMR!!00" & vbLf, ans, ErrAns)
        ElseIf (REsult = "MAX") Then
            mComInterface.RemoteCmd("#" & mBusAddressFront & "DGMR!!6F" & vbLf, ans, ErrAns)
            Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" & mBusAddressFront & "DGMR!!00" & vbLf, ans, ErrAns)
        End If
    End Sub

    ''' <summary>
    ''' Rear counterpart of Button8. It uses the rear axis position for the hint and sends the jog
    ''' to the rear address.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim CurPosDiffToMin As Integer = Math.Abs(mDriveAxis(Index_Y).mCurrentPosition - mDriveAxis(Index_Y).MinPos)
        Dim CurPosDiffToMax As Integer = Math.Abs(mDriveAxis(Index_Y).mCurrentPosition - mDriveAxis(Index_Y).MaxPos)
        Dim ReferencePosition As String = ""
        Dim ans As String = ""
        Dim ErrAns As String = ""

        If 100 * CurPosDiffToMin / (mDriveAxis(Index_Y).MaxPos - mDriveAxis(Index_Y).MinPos) <= 20 Then
            ReferencePosition = "near to MIN end"
        ElseIf 100 * CurPosDiffToMax / (mDriveAxis(Index_Y).MaxPos - mDriveAxis(Index_Y).MinPos) <= 20 Then
            ReferencePosition = "near to MAX end"
        Else
            ReferencePosition = "not near to one end"
        End If

        Dim TopMostState As Boolean = ParentForm.TopMost
        ParentForm.TopMost = False
        Dim REsult As String = InputBox("Drive reports its current position is " & ReferencePosition & "." & vbCrLf & "To which end should drive move now? Enter MIN or MAX." & vbCrLf & "Be aware that moving to the wrong end can cause damages.")
        ParentForm.TopMost = TopMostState

        If (REsult = "MIN") Then
            mComInterface.RemoteCmd("#" & mBusAddressRear & "DGMR!!91" & vbLf, ans, ErrAns)
            Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" & mBusAddressRear & "DGMR!!00" & vbLf, ans, ErrAns)
        ElseIf (REsult = "MAX") Then
            mComInterface.RemoteCmd("#" & mBusAddressRear & "DGMR!!6F" & vbLf, ans, ErrAns)
            Threading.Thread.Sleep(400)
            mComInterface.RemoteCmd("#" & mBusAddressRear & "DGMR!!00" & vbLf, ans, ErrAns)
        End If
    End Sub

    ''' <summary>
    ''' Ticks every 1000 ms while the operator or setup panel is shown. It is stopped for Hidden and
    ''' for any other appearance value.
    ''' </summary>
    Private WithEvents TickTimer As New Windows.Forms.Timer


    ''' <summary>
    ''' Starts with DriveNotInitialized set; only InitializeBusHardwareAsync clears it, after both
    ''' units answer. Both panels sit at the origin, and the control is sized to Panel1.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        ' Control appearance at startup
        SetDeviceError(eErrorBits.DriveNotInitialized)       '10-04-07
        '10-04-07
        Panel1.Location = New Point(0, 0)
        Panel2.Location = New Point(0, 0)
        Panel1.Size = New Size(485, 496)
        Panel2.Size = New Size(437, 462)
        Me.Size = Panel1.Size
        ' Through the property setter this shows Panel2, hides Panel1 and starts TickTimer.
        Appearance = eAppearance.OperatorPanel
        '---- Toolbox bitmaps -------------------------------------------------------------------
        '
        StatusStrip3.ImageList = ImageList2             '10-04-07
        StatusStrip1.ImageList = ImageList2             '10-04-07
        '
        '----Configure background workers --------------------------------------------
        '
        TickTimer.Interval = 1000
        ' Assigning the WithEvents field attaches the DoWork and RunWorkerCompleted handlers, so
        ' this has to happen before UpdateDrive can start the worker.
        UpdateAsyncWorker = New System.ComponentModel.BackgroundWorker
    End Sub

#Region "XML Configuration Group"

    ''' <summary>
    ''' Started with a 1000 ms interval at the start of every worker pass and stopped at its end, so
    ''' it only elapses when a pass takes longer than that.
    ''' </summary>
    Private WithEvents SupervisorTimer As New System.Timers.Timer '  To detect Update Timeouts.


    ''' <summary>
    ''' Initialize resets this to False. While it is False, units are "mm" and positions pass
    ''' through unchanged; while it is True, units are "0.1°" and TiltAngle converts positions in
    ''' both directions.
    ''' </summary>
    Private MustUsePolynomScaling As Boolean = False
    ''' <summary>
    ''' Only Panel2 follows the enabled state; the setup panel Panel1 stays usable.
    ''' </summary>
    Public Overrides Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal Value As Boolean)
            mEnabled = Value
            If mEnabled = True Then                                                   '10-04-08
                Panel2.Enabled = True
            Else
                Panel2.Enabled = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter derives its value from what is visible. Panel1 visible means SetupPanel even if
    ''' Panel2 is also visible. Panel2 alone means OperatorPanel or StatusPanel, depending on
    ''' whether the deadman button is enabled.
    ''' </summary>
    Public Overrides Property Appearance() As eAppearance
        Get
            If Panel1.Visible = True Then Return eAppearance.SetupPanel
            If Panel2.Visible = True Then
                If IxrarixDeadmanButton1.Enabled = True Then
                    Return eAppearance.OperatorPanel
                Else
                    Return eAppearance.StatusPanel
                End If
            End If
            Return eAppearance.Hidden
        End Get
        Set(ByVal Value As eAppearance)
            If Value = eAppearance.OperatorPanel Then
                Panel2.Show()
                Panel1.Hide()
                TickTimer.Start()
            ElseIf Value = eAppearance.SetupPanel Then
                Panel2.Hide()
                Panel1.Show()
                TickTimer.Start()
            ElseIf Value = eAppearance.Hidden Then
                Panel1.Hide()
                Panel2.Hide()
                TickTimer.Stop()
            Else
                ' Any other value, StatusPanel included, only stops TickTimer and leaves both
                ' panels as they are.
                TickTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the declaration, builds one IxrarixDriveAxis per XML axis, and starts bus
    ''' initialization on a task. It returns before the device has answered.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal DriveSetup As IxrarixDriveDeclaration)

        '----- 1. Copy XML-Data ------------------------------------------------------------------

        'standard order from xml-file
        mModel = DriveSetup.Model
        ' The front address starts from the declaration's BusAddress and may be replaced further
        ' down by the BUSADDRESSFRONT config entry.
        mName = DriveSetup.Name
        mIpAddress = DriveSetup.IpAddress
        mBusAddressFront = DriveSetup.BusAddress
        mLongName = DriveSetup.LongName
        mDisplayInformation = DriveSetup.DisplayInformation
        mParentDevice = DriveSetup.ParentDevice
        '
        mBusTimeForStatusUpdate = -1                ' remove any update time display
        mPositioningOrder = DriveSetup.PositioningOrder
        mEmergencyOrder = DriveSetup.EmergencyOrder
        ' The configuration lines are cloned, so later changes to the declaration's array do not
        ' reach mStaticConfigData. If there are none, an empty array is used.
        If DriveSetup.ConfigData IsNot Nothing Then mStaticConfigData = DriveSetup.ConfigData.Clone Else mStaticConfigData = New String() {}

        ' Actions setup with drive (these values can be modified by GUI or intern)
        '
        For AxisIndex As Integer = 0 To DriveSetup.Axes.Length - 1
            Dim AxisObj As New IxrarixDriveAxis
            If DriveSetup.Axes(AxisIndex).Index = AxisIndex Then
                AxisObj.mName = DriveSetup.Axes(AxisIndex).Name
                AxisObj.mLongName = DriveSetup.Axes(AxisIndex).LongName
                If DriveSetup.Axes(AxisIndex).ParkPosition <> 0 Then
                    Log(3, "XML-Parkposition is ignored, taken from device." & vbCrLf)
                End If
                AxisObj.mIsReadOnlyAxis = False
                mDriveAxis.Add(AxisObj)
            Else
                Throw New Exception("XML-File DriveAxis Index mismatch.")
            End If
        Next
        ' FindConfigValue receives the declaration's own ConfigData, not the clone; when there is
        ' no ConfigData it receives Nothing.
        FindConfigValue(DriveSetup.ConfigData, "BUSADDRESSFRONT", mBusAddressFront)
        FindConfigValue(DriveSetup.ConfigData, "BUSADDRESSREAR", mBusAddressRear)
        'Initialization of BusAddress for cases that address cannot be read
        If mBusAddressFront Is Nothing Then mBusAddressFront = "----"
        If mBusAddressRear Is Nothing Then mBusAddressRear = "----"

        mSerial = ""
        ' Combined display value, for example "0A, 0B", or "----, ----" when neither address was
        ' found.
        mBusAddress = mBusAddressFront & ", " & mBusAddressRear
        MustUsePolynomScaling = False

        mHasCommunicationError = False
        ' Bus initialization runs on a task, so Initialize returns at once. The continuation runs
        ' only if the task faults and logs only the inner exception's message. Attaching it after
        ' Start still works when the task has already finished.
        Dim InitializationThread As Threading.Tasks.Task = New Threading.Tasks.Task(AddressOf InitializeBusHardwareAsync)
        InitializationThread.Start()
        InitializationThread.ContinueWith(Sub(ft) Log(3, ft.Exception.InnerException.Message & vbCrLf), Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted)
    End Sub

    Private Sub InitializeBusHardwareAsync()

        Dim ans As String = ""
        Dim ErrAns As String = ""

        ' Names the thread only when it has no name yet, because a thread's name can be set only
        ' once.
        If System.Threading.Thread.CurrentThread.Name Is Nothing Then System.Threading.Thread.CurrentThread.Name = "InitAsync-Thread"


        '09-10-21
        mComInterface.RemoteCmd("#" & mBusAddressFront & "IDFY" & vbLf, ans, ErrAns)
        ' A bus error on either identify command stops initialization at once. DriveNotInitialized
        ' stays set, and mHasCommunicationError stays True for ClearErrors to retest.
        If ErrAns <> "" Then
            Log(3, (ErrAns & vbCrLf))
            mHasCommunicationError = True
            Exit Sub
        End If
        ''09-10-21 Firmware 1.0.000.1542
        mFirmware = ans.Substring(11, 4)                     '09-10-21

        'Second BusAddress
        mComInterface.RemoteCmd("#" & mBusAddressRear & "IDFY" & vbLf, ans, ErrAns)
        If ErrAns <> "" Then
            Log(3, (ErrAns & vbCrLf))
            mHasCommunicationError = True
            Exit Sub
        End If

        ' Both axes get the same unit. Initialize has just set the flag to False, so "mm" is used
        ' here.
        If MustUsePolynomScaling = True Then
            mDriveAxis(0).mUnit = "0.1°"
            mDriveAxis(1).mUnit = "0.1°"
        Else
            mDriveAxis(0).mUnit = "mm"
            mDriveAxis(1).mUnit = "mm"
        End If
        ' The configurations are read before the park check because that check compares the park
        ' position with MinPos and MaxPos from these reads. Failures here no longer exit, but they
        ' set mHasCommunicationError, which keeps DriveNotInitialized set below.
        DeviceReadConfigFront()
        DeviceReadConfigRear()
        DeviceGetStatusFront(False)
        DeviceGetStatusRear(False)

        ' Example: MinPos 0, MaxPos 500 and ParkPosition 600 set InvalidParkPosition and log a
        ' warning, but initialization still completes.
        If mDriveAxis(Index_X).mParkPosition < mDriveAxis(Index_X).mMinPos OrElse mDriveAxis(Index_X).mParkPosition > mDriveAxis(Index_X).mMaxPos Then
            SetDeviceError(eErrorBits.InvalidParkPosition)
            Log(2, "Park-Position is outside MinPos-MaxPos range." & vbCrLf)
        End If
        If mDriveAxis(Index_Y).mParkPosition < mDriveAxis(Index_Y).mMinPos OrElse mDriveAxis(Index_Y).mParkPosition > mDriveAxis(Index_Y).mMaxPos Then
            SetDeviceError(eErrorBits.InvalidParkPosition)
            Log(2, "Park-Position is outside MinPos-MaxPos range." & vbCrLf)
        End If
        '
        MustUpdateGuiAfterInitialize = True
        ' The flag is set before Invalidate, so a repaint already sees it.
        Me.Invalidate()
        '
        If Not mHasCommunicationError Then ClearDeviceError(eErrorBits.DriveNotInitialized)
    End Sub

    ''' <summary>
    ''' Retests the bus only if a communication error is recorded. The rear unit is asked only when
    ''' the front answers, and the flag clears only when both do. All error bits, including
    ''' DriveNotInitialized, are then zeroed before both units' status is cleared, and that clear
    ''' can set the flag again.
    ''' </summary>
    Public Overrides Sub ClearErrors()  '  Try to fix all possible internal errors (EnableDevice, ClearStatus etc)
        Dim ans As String = ""
        Dim ErrAns As String = ""
        If mHasCommunicationError = True Then
            'Retest Communication if Error is set
            mComInterface.RemoteCmd("#" & mBusAddressFront & "IDFY" & vbLf, ans, ErrAns)
            If ErrAns = "" Then
                mComInterface.RemoteCmd("#" & mBusAddressRear & "IDFY" & vbLf, ans, ErrAns)
                If ErrAns = "" Then
                    mHasCommunicationError = False
                End If
            End If
        End If
        '
        '10-06-08 clear status during status update, to capture all statusses between two status updates
        mErrorBits = 0
        DeviceClearStatusFront()        '10-04-29 NewFirmware
        DeviceClearStatusRear()         '10-04-29 NewFirmware
    End Sub

    ''' <summary>
    ''' Left empty, so base-point updates send nothing to the units.
    ''' </summary>
    Protected Overrides Sub UpdateAxisBasePoints(ByVal Mode As ePosMode)    '  Hook to update the hardware
    End Sub

#End Region

#Region "Background Workers"


    ''' <summary>
    ''' Returns False without queuing when CanUpdate is False. Otherwise it stores the action and
    ''' starts the worker if it is idle; if the worker is busy, its loop or RunWorkerCompleted picks
    ''' the action up. Example: StartMove followed by GetStatus during a pass leaves only GetStatus
    ''' for the next pass.
    ''' </summary>
    Public Overrides Function UpdateDrive(ByVal Action As eDriveAction) As Boolean

        '----- Update the values from the GUI (from operator) to the hardware --------------------
        If CanUpdate = True Then
            SyncLock ActionLock
                RequestedAction = Action
            End SyncLock
            If UpdateAsyncWorker.IsBusy = False Then
                UpdateAsyncWorker.RunWorkerAsync()
            End If

            Return True
        End If
        Return False

    End Function

    Private Sub UpdateAsyncWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles UpdateAsyncWorker.DoWork

        ' Loops until the previous pass left no new action, so requests that arrive while the bus
        ' is busy are served without restarting the worker.
        Do Until RequestedAction = eDriveAction.Idle
            SyncLock ActionLock
                TmpAction = RequestedAction
                RequestedAction = eDriveAction.Idle
            End SyncLock

            '  Send commands directly when possible (Workerthread exists until entire sequence of values is written)
            stpw.Reset()            '10-03-27
            stpw.Start()            '10-03-27
            SupervisorTimer.Interval = 1000     '10-03-25
            SupervisorTimer.Start()             '10-03-25
            UpdateDriveBusAsync(TmpAction)
        Loop
    End Sub

    ''' <summary>
    ''' Handles an action stored after the loop ended but while IsBusy was still True, which
    ''' UpdateDrive therefore did not start.
    ''' </summary>
    Private Sub UpdateAsyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateAsyncWorker.RunWorkerCompleted
        If RequestedAction <> eDriveAction.Idle Then UpdateAsyncWorker.RunWorkerAsync()
    End Sub

    Private Sub UpdateDriveBusAsync(ByVal Action As eDriveAction)

        ' Pending set positions go out before any status or run command, so a run in the same pass
        ' aims at the new target. Each flag is cleared only after its send returns. The requested
        ' position must fit in a Short, or CShort throws.
        If mDriveAxis(Index_X).SetPositionChangeFlag = True Then
            DeviceSetPositionFront(CShort(mDriveAxis(Index_X).mSetPositionRequested))
            mDriveAxis(Index_X).SetPositionChangeFlag = False
        End If
        '
        If mDriveAxis(Index_Y).SetPositionChangeFlag = True Then
            DeviceSetPositionRear(CShort(mDriveAxis(Index_Y).mSetPositionRequested))
            mDriveAxis(Index_Y).SetPositionChangeFlag = False
        End If
        '
        Select Case Action
            Case eDriveAction.GetStatus
                DeviceGetStatusFront(False)
                DeviceGetStatusRear(False)
            Case eDriveAction.ContinueMove
                DeviceGetStatusFront(True)
                DeviceGetStatusRear(True)
                With mDriveAxis(Index_X)
                    If .IsMoving = False AndAlso .DestinationReached = False Then
                        DeviceMotorRunFront()
                    End If
                End With
                With mDriveAxis(Index_Y)
                    If .IsMoving = False AndAlso .DestinationReached = False Then
                        DeviceMotorRunRear()
                    End If
                End With
            Case eDriveAction.StopMoving
                DeviceMotorStop()
                DeviceGetStatusFront(False)
                DeviceGetStatusRear(False)
            Case eDriveAction.StartMove
                DeviceGetStatusFront(True)
                DeviceGetStatusRear(True)
                With mDriveAxis(Index_X)
                    If .IsMoving = False AndAlso .DestinationReached = False Then
                        DeviceMotorRunFront()
                    End If
                End With
                With mDriveAxis(Index_Y)
                    If .IsMoving = False AndAlso .DestinationReached = False Then
                        DeviceMotorRunRear()
                    End If
                End With
            Case Else
                DeviceMotorStop()
                DeviceGetStatusFront(False)
                DeviceGetStatusRear(False)
        End Select

        ' The timing covers the whole pass, set positions included; a 230 ms pass gives
        ' mBusTimeForStatusUpdate 230. The event is raised on the worker thread.
        SupervisorTimer.Stop()          '10-03-25
        stpw.Stop()                     '10-03-27 Timestamp after last status update
        mBusTimeForStatusUpdate = CInt(stpw.ElapsedMilliseconds)  '10-03-27 To verify in GUI if timebase is sufficient
        RaiseEventDriveStatusUpdated(Me)
    End Sub

#End Region

#Region "Device Dependent Code"
    ''' <summary>
    ''' Clears the front unit's status. An answer other than "OK" is logged and passed to
    ''' RaiseAnswerErrorFlags, and a bus error sets mHasCommunicationError.
    ''' </summary>
    Private Sub DeviceClearStatusFront()

        '----- Clear the status and error bits of the device as this driver has read them --------
        Dim ans As String = ""
        Dim ErrAns As String = ""
        mComInterface.RemoteCmd("#" & mBusAddressFront & "CLRS" & vbLf, ans, ErrAns)
        If ErrAns = "" Then
            If ans <> "OK" Then
                Log(3, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(3, ErrAns & vbCrLf)
            mHasCommunicationError = True
        End If
        '
    End Sub
    ''' <summary>
    ''' Same as DeviceClearStatusFront, sent to the rear address.
    ''' </summary>
    Private Sub DeviceClearStatusRear()

        '----- Clear the status and error bits of the device as this driver has read them --------
        Dim ans As String = ""
        Dim ErrAns As String = ""
        mComInterface.RemoteCmd("#" & mBusAddressRear & "CLRS" & vbLf, ans, ErrAns)
        If ErrAns = "" Then
            If ans <> "OK" Then
                Log(3, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(3, ErrAns & vbCrLf)
            mHasCommunicationError = True
        End If
        '
    End Sub
    ''' <summary>
    ''' Parses the front configuration answer into axis 0: MinPos from characters 26-29, MaxPos from
    ''' 30-33 and ParkPosition from 34-37, each as signed 16-bit hex, and the tolerance byte from
    ''' 38-39. Example: "FF9C" at 26 gives MinPos -100.
    ''' </summary>
    Private Sub DeviceReadConfigFront()

        Dim ans As String = ""
        Dim ErrAns As String = ""
        mComInterface.RemoteCmd("#" & mBusAddressFront & "RDCF" & vbLf, ans, ErrAns)
        If ErrAns <> "" Then
            Log(3, (ErrAns & vbCrLf))
            mHasCommunicationError = True
            Exit Sub
        End If
        'Configuration Bytes
        mFeatureBitsFront = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)       '09-10-20 FeatureBits
        Dim s1 As Short = Short.Parse(ans.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-20 
        mDriveAxis(Index_X).mMinPos = CShort(s1)
        '
        s1 = Short.Parse(ans.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24
        mDriveAxis(Index_X).mMaxPos = CShort(s1)
        '
        s1 = Short.Parse(ans.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24
        mDriveAxis(Index_X).mParkPosition = CShort(s1)
        '
        Dim bPosTol As Byte = Byte.Parse(ans.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(Index_X).mTolerance = bPosTol
        '
        If MustUsePolynomScaling = True Then
            mDriveAxis(Index_X).mMinPos = CInt(TiltAngle.Val(mDriveAxis(Index_X).mMinPos))
            mDriveAxis(Index_X).mMaxPos = CInt(TiltAngle.Val(mDriveAxis(Index_X).mMaxPos))
            mDriveAxis(Index_X).mParkPosition = CInt(TiltAngle.Val(mDriveAxis(Index_X).mParkPosition))
        End If
        ' Stored only after every parse succeeded. A malformed answer throws before this line,
        ' back to the caller: the initialization task or a button handler.
        LastRdcfAnswerFront = ans                        '09-10-21
        MustUpdateGuiAfterReadConfig = True
        Invalidate()
    End Sub
    Private Sub DeviceReadConfigRear()

        Dim ans As String = ""
        Dim ErrAns As String = ""
        mComInterface.RemoteCmd("#" & mBusAddressRear & "RDCF" & vbLf, ans, ErrAns)
        If ErrAns <> "" Then
            Log(3, (ErrAns & vbCrLf))
            mHasCommunicationError = True
            Exit Sub
        End If
        'Configuration Bytes
        mFeatureBitsRear = Byte.Parse(ans.Substring(2, 2), Globalization.NumberStyles.AllowHexSpecifier)

        ' Same layout as the front answer, stored into mDriveAxis(1).
        Dim w1 As Short = Short.Parse(ans.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24 neu
        mDriveAxis(1).mMinPos = CShort(w1)
        '
        w1 = Short.Parse(ans.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24 neu
        mDriveAxis(1).mMaxPos = CShort(w1)
        '
        w1 = Short.Parse(ans.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24 neu
        mDriveAxis(1).mParkPosition = CShort(w1)
        '
        Dim bPosTol As Byte = Byte.Parse(ans.Substring(38, 2), Globalization.NumberStyles.AllowHexSpecifier)
        mDriveAxis(1).mTolerance = bPosTol

        If MustUsePolynomScaling = True Then
            mDriveAxis(Index_Y).mMinPos = CInt(TiltAngle.Val(mDriveAxis(Index_Y).mMinPos))
            mDriveAxis(Index_Y).mMaxPos = CInt(TiltAngle.Val(mDriveAxis(Index_Y).mMaxPos))
            mDriveAxis(Index_Y).mParkPosition = CInt(TiltAngle.Val(mDriveAxis(Index_Y).mParkPosition))
        End If
        LastRdcfAnswerRear = ans                         '09-10-21
        MustUpdateGuiAfterReadConfig = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Fills the front setup boxes with raw device values. Characters 18-21 and 22-25 come straight
    ''' from the answer. Min, max and park come from the answer in scaling mode, and otherwise from
    ''' the axis, which then holds unscaled counts. Button6 can therefore write the boxes back
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateGuiReadConfigFront(ByVal ans As String)
        '
        TextBox13.Text = mFeatureBitsFront.ToString         '09-10-24 10-06-08
        '
        Dim s2 As Short = Short.Parse(ans.Substring(18, 4), Globalization.NumberStyles.AllowHexSpecifier)       '09-10-24
        TextBox6.Text = s2.ToString
        s2 = Short.Parse(ans.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24
        TextBox8.Text = s2.ToString
        If MustUsePolynomScaling = True Then
            s2 = Short.Parse(ans.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox9.Text = CStr(CInt(s2))                  ' Textbox in deg -> display deg
            '
            s2 = Short.Parse(ans.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox10.Text = CStr(CInt(s2))                 ' Textbox in deg -> display deg
            '
            s2 = Short.Parse(ans.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox11.Text = CStr(CInt(s2))                 ' Textbox in deg -> display deg
        Else
            TextBox9.Text = mDriveAxis(0).mMinPos.ToString      '09-10-24
            TextBox10.Text = mDriveAxis(0).mMaxPos.ToString
            TextBox11.Text = mDriveAxis(0).mParkPosition.ToString
        End If
        '
        TextBox12.Text = mDriveAxis(0).mTolerance.ToString    '09-10-24
    End Sub
    ''' <summary>
    ''' Rear counterpart of UpdateGuiReadConfigFront; it fills the boxes that Button19 writes.
    ''' </summary>
    Private Sub UpdateGuiReadConfigRear(ByVal ans As String)
        TextBox1.Text = mFeatureBitsRear.ToString
        '
        Dim s2 As Short = Short.Parse(ans.Substring(18, 4), Globalization.NumberStyles.AllowHexSpecifier)       '09-10-24
        TextBox15.Text = s2.ToString
        s2 = Short.Parse(ans.Substring(22, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24
        TextBox7.Text = s2.ToString
        If MustUsePolynomScaling = True Then
            s2 = Short.Parse(ans.Substring(26, 4), Globalization.NumberStyles.AllowHexSpecifier)
            TextBox5.Text = CStr(CInt(s2))                  ' Textbox in deg -> display deg
            '
            s2 = Short.Parse(ans.Substring(30, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24
            TextBox4.Text = CStr(CInt(s2))                  ' Textbox in deg -> display deg
            '
            s2 = Short.Parse(ans.Substring(34, 4), Globalization.NumberStyles.AllowHexSpecifier)      '09-10-24
            TextBox3.Text = CStr(CInt(s2))                  ' Textbox in deg -> display deg
        Else
            TextBox5.Text = mDriveAxis(1).mMinPos.ToString      '09-10-24
            TextBox4.Text = mDriveAxis(1).mMaxPos.ToString
            TextBox3.Text = mDriveAxis(1).mParkPosition.ToString
        End If
        TextBox2.Text = mDriveAxis(1).mTolerance.ToString    '09-10-24
    End Sub

    ''' <summary>
    ''' The stopwatches and deadman counters are reset before any command, so they read as stopped
    ''' even if the bus fails. A front failure does not prevent the rear unit from receiving MSTP.
    ''' </summary>
    Private Sub DeviceMotorStop()

        '----- Stops the motor without state and ratio limitations ------------------------------
        Dim ans As String = ""
        Dim ErrAns As String = ""
        mDriveAxis(Index_X).OperatingStopwatch.Stop()              '09-10-10
        mDriveAxis(Index_Y).OperatingStopwatch.Stop()              '09-10-10
        DeadmanCounterFront = 0         '09-10-26
        DeadmanCounterRear = 0          '09-10-26

        ' Each unit's answer is checked.
        For Each BusAddress As String In {mBusAddressFront, mBusAddressRear}
            mComInterface.RemoteCmd("#" & BusAddress & "MSTP" & vbLf, ans, ErrAns)
            If ErrAns = "" Then
                If ans <> "OK" Then
                    Log(3, ans & vbCrLf)
                    RaiseAnswerErrorFlags(ans)
                End If
            Else
                Log(3, ErrAns & vbCrLf)
                mHasCommunicationError = True
            End If
        Next

    End Sub
    'DeviceMotorRun
    Private Sub DeviceMotorRunFront()

        '
        Dim ans As String = ""
        Dim ErrAns As String = ""
        ' The operating stopwatch starts before the command, so it runs even if the unit refuses;
        ' only DeviceMotorStop stops it.
        mDriveAxis(Index_X).OperatingStopwatch.Start()              '09-10-10
        ' DeadmanCounterFront becomes 1 only when the run command answers "OK"; any other answer
        ' is logged and raised as error flags.
        mComInterface.RemoteCmd("#" & mBusAddressFront & "MRUN0A" & vbLf, ans, ErrAns)
        If ErrAns = "" Then
            If ans <> "OK" Then
                Log(3, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            Else           '  Deadmancounteraddition
                DeadmanCounterFront = 1                             '09-10-26
            End If
        Else
            Log(3, ErrAns & vbCrLf)
            mHasCommunicationError = True
        End If

    End Sub
    Private Sub DeviceMotorRunRear()

        Dim ans As String = ""
        Dim ErrAns As String = ""
        ' Rear counterpart of DeviceMotorRunFront; it times axis 1 and sets DeadmanCounterRear.
        mDriveAxis(Index_Y).OperatingStopwatch.Start()              '09-10-10
        mComInterface.RemoteCmd("#" & mBusAddressRear & "MRUN0A" & vbLf, ans, ErrAns)
        If ErrAns = "" Then
            If ans <> "OK" Then
                Log(3, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            Else           '  Deadmancounteraddition
                DeadmanCounterRear = 1                             '09-10-26
            End If
        Else
            Log(3, ErrAns & vbCrLf)
            mHasCommunicationError = True
        End If


    End Sub

    ''' <summary>
    ''' p arrives in display units. In scaling mode InvVal1 turns it back into device counts, which
    ''' must fit in a Short.
    ''' </summary>
    Private Sub DeviceSetPositionFront(ByVal p As Short)

        Dim ans As String = ""
        Dim ErrAns As String = ""
        '
        If MustUsePolynomScaling = True Then
            p = CShort(TiltAngle.InvVal1(p))
        End If
        '
        mComInterface.RemoteCmd("#" & mBusAddressFront & "SPOS" & p.ToString("X04") & vbLf, ans, ErrAns)
        If ErrAns = "" Then
            If ans <> "OK" Then
                Log(3, ans & vbCrLf)
                RaiseAnswerErrorFlags(ans)
            End If
        Else
            Log(3, ErrAns & vbCrLf)
            mHasCommunicationError = True
        End If

    End Sub

#End Region

End Class
