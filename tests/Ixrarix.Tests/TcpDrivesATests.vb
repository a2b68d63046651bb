''' <summary>
''' The single drives on one TCP line, TILT1 (6103), ROT1 (6106) and CAM1 (6107), as the host joins
''' them through RenmeRix against the stand-in: start, host moves, status bits, the operator, status
''' and setup panels.
''' </summary>
Public Class TcpDrivesATests

    ''' <summary>
    ''' The three devices on the shared line; passed to TestHost to declare them.
    ''' </summary>
    Private Shared ReadOnly Names As String() = {"TILT1", "ROT1", "CAM1"}

    ''' <summary>
    ''' All three devices share this one TCP address and are told apart by their BusAddress.
    ''' </summary>
    Private Shared ReadOnly Property Ip As String
        Get
            Return TestHost.Address("127.0.0.10")
        End Get
    End Property

    ''' <summary>
    ''' Searches nested controls as well; with no match the empty array makes the index throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Shared Function Ctl(c As RenmeRixler, Name As String) As Control
        Return CType(c, Control).Controls.Find(Name, True)(0)
    End Function

    ''' <summary>
    ''' PerformClick only raises Click on a button that can be selected, so the panel must be shown
    ''' first (ShowPanel).
    ''' </summary>
    Private Shared Sub Press(c As RenmeRixler, Name As String)
        CType(Ctl(c, Name), Button).PerformClick()
    End Sub

    Private Shared Function DevicePos(h As TestHost, c As RenmeRixler) As Integer
        Return h.Devices.GetPosition(Ip, c.BusAddress, 0)
    End Function

    ''' <summary>
    ''' Answers the next modal dialog (InputBox, MsgBox): Text into its text box, then its accept button.
    ''' </summary>
    Private Shared Sub AnswerNextDialog(Optional Text As String = "")
        ' A Windows Forms timer ticks on the UI thread's message loop, so it can fire while the
        ' modal dialog's loop runs; it must be armed before the click that opens the dialog.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal)
                               ' No modal form yet: try again on the next tick.
                               If f Is Nothing Then Exit Sub
                               ' Disposed before clicking, so it cannot answer a later dialog as
                               ' well.
                               t.Dispose()
                               For Each tb As TextBox In f.Controls.OfType(Of TextBox)
                                   tb.Text = Text
                               Next
                               f.AcceptButton.PerformClick()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Shows the device's control alone on the host's form in the given appearance, as the host
    ''' shows a panel, and lets it paint.
    ''' </summary>
    Private Shared Sub ShowPanel(h As TestHost, c As RenmeRixler, a As eAppearance)
        ' Clearing first leaves only this device's control on the form.
        h.MainForm.Controls.Clear()
        h.MainForm.Controls.Add(CType(c, Control))
        h.MainForm.Show()
        c.Appearance = a
        ' The condition never holds, so WaitFor runs its whole 300 ms.
        TestHost.WaitFor(Function() False, 300)
    End Sub

    <Fact>
    Public Sub InitializeReadsIdentityConfigAndStatusAndKeepsOnlyAnsweringDevices()
        Using h As New TestHost(False, Names)
            ' Bus address "05" is CAM1, which is then missing from the host's devices.
            h.Devices.SetSilent(Ip, "05", True)
            h.Start()
            Assert.Null(h.Device("CAM1"))
            For Each n As String In {"TILT1", "ROT1"}
                Dim c As RenmeRixler = h.Device(n)
                Assert.Equal(0UI, c.DeviceErrorBits)
                Assert.Equal("BC05", c.Firmware)
                Assert.True(c.DriveEnable)
                ' The tolerance of 5 is used by the later move checks as ±Tolerance.
                Assert.Equal(5, c.DriveAxis(0).Tolerance)
            Next
            ' The 6103 keeps 50 counts off the device limits (-1000..1000).
            Assert.Equal(-950, h.Device("TILT1").DriveAxis(0).MinPos)
            Assert.Equal(950, h.Device("TILT1").DriveAxis(0).MaxPos)
            ' The 6106 keeps its device limit with no margin, unlike the 6103.
            Assert.Equal(-1000, h.Device("ROT1").DriveAxis(0).MinPos)
            Assert.Equal("0.1°", h.Device("ROT1").DriveAxis(0).Unit)
        End Using
    End Sub

    <Fact>
    Public Sub HostMovesEachAxisToTwoTargetsWithTheDeadmanCounterAndStops()
        Using h As New TestHost(Names)
            For Each n As String In Names
                Dim c As RenmeRixler = h.Device(n)
                Dim a As IxrarixDriveAxis = c.DriveAxis(0)
                a.SetPosition = 400
                Assert.True(h.Update(c, eDriveAction.StartMove), n)
                ' The dead-man counter counts each StartMove and ContinueMove (1, then 2) and
                ' StopMoving resets it to 0.
                Assert.Equal(1, h.Devices.GetDeadmanCounter(Ip, c.BusAddress))
                Assert.True(h.Update(c, eDriveAction.ContinueMove), n)
                Assert.Equal(2, h.Devices.GetDeadmanCounter(Ip, c.BusAddress))
                Assert.True(a.IsMoving, n)
                Assert.True(h.Update(c, eDriveAction.StopMoving), n)
                Assert.Equal(0, h.Devices.GetDeadmanCounter(Ip, c.BusAddress))
                Dim Stopped As Integer = DevicePos(h, c)
                ' Waiting 200 ms with an unchanged position proves the device itself stopped, not
                ' just the axis flag.
                Threading.Thread.Sleep(200)
                Assert.Equal(Stopped, DevicePos(h, c))
                Assert.False(a.IsMoving, n)

                For Each Target As Integer In {60, -40}
                    Assert.True(h.MoveTo(c, 0, Target), n & " " & Target.ToString)
                    Assert.InRange(DevicePos(h, c), Target - a.Tolerance, Target + a.Tolerance)
                    Assert.InRange(a.CurrentPosition, Target - a.Tolerance, Target + a.Tolerance)
                Next
                ' A target outside the limits is refused before anything is sent.
                Assert.Throws(Of ArgumentOutOfRangeException)(Sub() a.SetPosition = a.MaxPos + 1)
                ' The axis was left at -40, and this StartMove must not set it moving, so the
                ' refused value never reached the device.
                Assert.True(h.Update(c, eDriveAction.StartMove), n)
                Assert.False(a.IsMoving, n)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TiltPolynomScalingConvertsLimitsAndTargetsAndTheSetupPanelKeepsTheLimits()
        Using h As New TestHost(False, "TILT1")
            ' The facility file is edited before Start so that the ConfigData line is read during
            ' Initialize.
            Dim f As String = Path.Combine(h.Dir, "Facility.xml")
            File.WriteAllText(f, File.ReadAllText(f).Replace("<Model>IXRARIX6103</Model>", "<Model>IXRARIX6103</Model><ConfigData><string>POLYNOMSCALING=(0.0,2.0,0.0001)</string></ConfigData>"))
            h.Start()
            Dim c As RenmeRixler = h.Device("TILT1")
            ' The test builds the same polynomial as the config string, so the expected values
            ' follow from Val and InvVal1 and not from fixed numbers.
            Dim p As New IxrarixPolynom2ndOrder(0.0, 2.0, 0.0001)
            Assert.Equal(CInt(p.Val(-950)), c.DriveAxis(0).MinPos)
            Assert.Equal(CInt(p.Val(950)), c.DriveAxis(0).MaxPos)
            Assert.Equal("0.1°", c.DriveAxis(0).Unit)
            Assert.True(h.MoveTo(c, 0, 500))
            ' The device holds the inverse-scaled count (±1), while the axis reports 500 in axis
            ' units (±5).
            Assert.InRange(DevicePos(h, c), CInt(p.InvVal1(500)) - 1, CInt(p.InvVal1(500)) + 1)
            Assert.InRange(c.DriveAxis(0).CurrentPosition, 500 - 5, 500 + 5)

            ' Read and write in the setup panel leave the device limits as they were.
            ShowPanel(h, c, eAppearance.SetupPanel)
            ' The pause after Button5 lets the panel finish before the write dialog is armed.
            Press(c, "Button5")
            TestHost.WaitFor(Function() False, 300)
            ' Armed before Button6, because the dialog it opens blocks inside the click.
            AnswerNextDialog()
            Press(c, "Button6")
            c.ReadTedsBackupString()
            Assert.Equal(CInt(p.Val(-950)), c.DriveAxis(0).MinPos)
            Assert.Equal(CInt(p.Val(950)), c.DriveAxis(0).MaxPos)
        End Using
    End Sub

    <Fact>
    Public Sub LimitJamDriveEnableAndOvertimeBitsReachTheAxisAndErrors()
        Using h As New TestHost(False, Names)
            ' Feature bits: 6103 jam counts; 6106 switch 1 is an end stop and jam counts; 6107 switch 1 stops.
            h.Devices.SetDriveConfigByte(Ip, "01", 1, &H10)
            ' Bus addresses 01, 04 and 05 are TILT1, ROT1 and CAM1, in the order the comment above
            ' names the models.
            h.Devices.SetDriveConfigByte(Ip, "04", 1, &H90)
            h.Devices.SetDriveConfigByte(Ip, "05", 1, &H80)
            h.Start()
            For Each n As String In Names
                Dim c As RenmeRixler = h.Device(n)
                Dim a As IxrarixDriveAxis = c.DriveAxis(0)
                ' 6103 hard limit, 6106/6107 switch 1; jam; then drive enable dropped.
                h.Devices.SetDriveFlags(Ip, c.BusAddress, 0, If(n = "TILT1", &H120, &H104))
                Assert.True(h.Update(c, eDriveAction.GetStatus), n)
                Assert.True(a.StopLimit, n)
                Assert.True(a.StopJam, n)
                Assert.True(c.DriveEnable, n)
                ' &H10 alone must clear the jam stop and drop drive enable.
                h.Devices.SetDriveFlags(Ip, c.BusAddress, 0, &H10)
                Assert.True(h.Update(c, eDriveAction.GetStatus), n)
                Assert.False(a.StopJam, n)
                Assert.False(c.DriveEnable, n)
                ' Overtime becomes a device error that stops host polling until ClearErrors.
                h.Devices.SetDriveFlags(Ip, c.BusAddress, 0, &H200)
                Assert.True(h.Update(c, eDriveAction.GetStatus), n)
                Assert.True(c.DeviceErrorBits <> 0, n)
                ' Calling UpdateDrive directly returns False while error bits are set, which is
                ' how host polling stops.
                Assert.False(c.UpdateDrive(eDriveAction.GetStatus), n)
                h.Devices.SetDriveFlags(Ip, c.BusAddress, 0, 0)
                c.ClearErrors()
                Assert.True(h.Update(c, eDriveAction.GetStatus), n)
                Assert.Equal(0UI, c.DeviceErrorBits)
            Next
            ' The 6107 holds a switch stop for 5 s after the switch opens, then lets go.
            Dim Cam As RenmeRixler = h.Device("CAM1")
            ' CAM1's flags are 0 since the loop's last step, yet its switch stop from the first
            ' step is still held.
            Assert.True(Cam.DriveAxis(0).StopLimit)
            ' 8000 ms leaves room beyond the 5 s hold; each try polls the device again.
            Assert.True(TestHost.WaitFor(Function() h.Update(Cam, eDriveAction.GetStatus) AndAlso Not Cam.DriveAxis(0).StopLimit, 8000))
        End Using
    End Sub

    <Fact>
    Public Sub OperatorPanelSetsTargetsStopsAMovingAxisAndTheStatusPanelIsPolled()
        Using h As New TestHost(Names)
            For Each n As String In Names
                Dim c As RenmeRixler = h.Device(n)
                Dim a As IxrarixDriveAxis = c.DriveAxis(0)
                ' CAM1 is not started here; its panel has a dead-man button instead (see the
                ' StatusPanel check).
                If n <> "CAM1" Then
                    ' 6103, 6106: a tick without the Move button held stops a moving axis.
                    a.SetPosition = -600
                    Assert.True(h.Update(c, eDriveAction.StartMove), n)
                    Assert.True(h.Update(c, eDriveAction.ContinueMove) AndAlso a.IsMoving, n)
                End If
                ShowPanel(h, c, eAppearance.OperatorPanel)
                ' Showing the operator panel alone must stop the moving axis within 3 s.
                Assert.True(TestHost.WaitFor(Function() Not a.IsMoving, 3000), n)
                Dim Stopped As Integer = DevicePos(h, c)
                ' The axis moved towards -600 but stopped short of it.
                If n <> "CAM1" Then Assert.InRange(Stopped, -599, -1)

                ' Starting from "0", Button15 then Button13 must leave "180" in the entry field,
                ' and Button17 makes it the target.
                Ctl(c, "TextBox14").Text = "0"
                Press(c, "Button15")
                Press(c, "Button13")
                Assert.Equal("180", Ctl(c, "TextBox14").Text)
                Press(c, "Button17")
                ' Polled with WaitFor because the target need not be set by the time the click
                ' returns.
                Assert.True(TestHost.WaitFor(Function() a.SetPosition = 180, 3000), n)
                ' An entry beyond the limits is set to the limit.
                Press(c, "Button14")
                Press(c, "Button14")
                Press(c, "Button17")
                Assert.True(TestHost.WaitFor(Function() a.SetPosition = a.MaxPos, 3000), n)
                ' Setting targets from the panel must not move the device.
                Assert.Equal(Stopped, DevicePos(h, c))

                c.Appearance = eAppearance.StatusPanel
                Assert.Equal(eAppearance.StatusPanel, c.Appearance)
                ' In the status panel the move button is disabled (CAM1's is
                ' IxrarixDeadmanButton1).
                Assert.False(Ctl(c, If(n = "CAM1", "IxrarixDeadmanButton1", "Button10")).Enabled)
                Assert.True(h.Update(c, eDriveAction.GetStatus), n)
                ' Hidden again before the next device's panel is shown.
                c.Appearance = eAppearance.Hidden
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SetupPanelReadsWritesRestoresFromTbkRunsToALimitAndStops()
        Using h As New TestHost(Names)
            For Each n As String In Names
                Dim c As RenmeRixler = h.Device(n)
                ShowPanel(h, c, eAppearance.SetupPanel)
                Press(c, "Button1")
                ' Label7 shows the position as four hex digits of its 16-bit value, e.g.
                ' CShort(-40).ToString("X04") gives "FFD8".
                Assert.Equal(CShort(DevicePos(h, c)).ToString("X04"), Ctl(c, "Label7").Text)

                ' From TBK without a backup leaves the fields.
                Press(c, "Button5")
                ' No backup has been made yet on this host, so TextBox9 must still show MinPos.
                TestHost.WaitFor(Function() False, 300)
                Assert.Equal(c.DriveAxis(0).MinPos.ToString, Ctl(c, "TextBox9").Text)
                Press(c, "Button2")

                ' Write the tolerance and (6106, 6107) a reversed direction, back up, edit, restore.
                Ctl(c, "TextBox12").Text = "7"
                ' Only the 6106 and 6107 get the direction field written.
                If n <> "TILT1" Then Ctl(c, "TextBox7").Text = "255"
                AnswerNextDialog()
                Press(c, "Button6")
                c.ReadTedsBackupString()
                Assert.Equal(7, c.DriveAxis(0).Tolerance)
                ' The backup is made after the write, so it holds tolerance 7.
                IxrarixDriveServices.MakeBackupForAllDevices(New List(Of RenmeRixler) From {c})
                Ctl(c, "TextBox12").Text = "9"
                Ctl(c, "TextBox9").Text = ""
                ' Tolerance 9 and the emptied minimum field are replaced from the backup with 7
                ' and MinPos.
                Press(c, "Button2")
                Assert.Equal("7", Ctl(c, "TextBox12").Text)
                Assert.Equal(c.DriveAxis(0).MinPos.ToString, Ctl(c, "TextBox9").Text)

                ' ESC limit run towards MIN, then STOP.
                Dim Before As Integer = DevicePos(h, c)
                ' "MIN" answers the dialog that Button8 opens; it is armed first because that
                ' dialog blocks inside the click.
                AnswerNextDialog("MIN")
                Press(c, "Button8")
                ' Read right after the click returns; a smaller value shows the run went towards
                ' MIN.
                Dim After As Integer = DevicePos(h, c)
                Assert.True(After < Before, n & " " & Before.ToString & " -> " & After.ToString)
                Press(c, "Button7")
                ' An unchanged position after 200 ms shows the STOP button halted the device.
                Threading.Thread.Sleep(200)
                Assert.Equal(After, DevicePos(h, c))
                ' Hidden again before the next device's panel is shown.
                c.Appearance = eAppearance.Hidden
            Next
        End Using
    End Sub

End Class
