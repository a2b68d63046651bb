Imports System.Reflection

''' <summary>
''' The two-unit drive 6103D (sample TILT2: front unit on bus 02 = axis 0, rear unit on bus 03 =
''' axis 1) through RenmeRix against the stand-in.
''' </summary>
Public Class Tilt6103DTests

    ''' <summary>
    ''' All tests here reduce the facility to TILT2, so this name lookup and cast give the one
    ''' two-unit controller under test.
    ''' </summary>
    Private Shared Function Tilt(h As TestHost) As Ixrarix6103D
        Return CType(h.Device("TILT2"), Ixrarix6103D)
    End Function

    ''' <summary>
    ''' Shows the device's panel in the host form and pumps until the panel's poll has run.
    ''' </summary>
    Private Shared Sub Show(h As TestHost, c As Ixrarix6103D, Appearance As eAppearance)
        ' The form is sized to the panel and shown before Appearance changes, so the panel
        ' switches while it already has a visible window.
        h.MainForm.Controls.Add(c)
        h.MainForm.ClientSize = c.Size
        h.MainForm.Show()
        c.Appearance = Appearance
        ' A condition that never holds makes WaitFor a plain 1500 ms message pump; its False
        ' result is ignored.
        TestHost.WaitFor(Function() False, 1500)
    End Sub

    ''' <summary>
    ''' Answers the next box a setup button opens: Text into an input box, then OK.
    ''' </summary>
    Private Shared Sub Reply(Text As String)
        ' The timer is started before the button is clicked, and the modal box's own message loop
        ' keeps it ticking. Ticks before any modal form exists do nothing. The first tick that
        ' finds one disposes the timer, so only one box is answered per call.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(x) x.Modal)
                               If f Is Nothing Then Exit Sub
                               t.Dispose()
                               For Each Box As TextBox In f.Controls.OfType(Of TextBox)
                                   Box.Text = Text
                               Next
                               ' A box without an accept button is closed instead of confirmed.
                               If f.AcceptButton Is Nothing Then f.Close() Else f.AcceptButton.PerformClick()
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub InitializeReadsBothUnitsAndClearsNotInitialized()
        Using h As New TestHost("TILT2")
            Dim c As Ixrarix6103D = Tilt(h)
            Assert.Equal(0UI, c.DeviceErrorBits)
            ' The bus address joins the front and rear unit addresses, and both axes carry the
            ' sample limits −1000..1000.
            Assert.Equal("02, 03", c.BusAddress)
            For Axis As Integer = 0 To 1
                Assert.Equal(-1000, c.DriveAxis(Axis).MinPos)
                Assert.Equal(1000, c.DriveAxis(Axis).MaxPos)
            Next
            Assert.True(c.DriveEnable)
        End Using
    End Sub

    <Fact>
    Public Sub MissingBusAddressGoesOutAsPlaceholder()
        ' Initialization is held back so that the facility file can be edited before RenmeRix
        ' reads it. Without the rear address, the IDFY goes out with a dash placeholder and times
        ' out, and no controller is listed.
        Using h As New TestHost(False, "TILT2")
            Dim f As String = h.Setup.FacilityPathName & ".xml"
            File.WriteAllText(f, File.ReadAllText(f).Replace("<string>BUSADDRESSREAR=03</string>", ""))
            h.Start()
            Assert.Empty(h.Rix.DriveControllers)
            Assert.Contains("TMOEH Timeout for #----IDFY", h.LogText())
        End Using
    End Sub

    <Fact>
    Public Sub HostMovesEachAxisAndBothWithDeadmanCounter()
        Using h As New TestHost("TILT2")
            Dim c As Ixrarix6103D = Tilt(h)
            Dim Ip As String = TestHost.Address("127.0.0.10")
            Assert.True(h.MoveTo(c, 0, 300))
            Assert.True(h.MoveTo(c, 1, -400))
            Assert.Equal(300, h.Devices.GetPosition(Ip, "02", 0))
            Assert.Equal(-400, h.Devices.GetPosition(Ip, "03", 0))

            ' The private counter is read by reflection. The assertions show 2 after one StartMove
            ' and one ContinueMove, and 0 again after StopMoving.
            Dim Counter As FieldInfo = GetType(Ixrarix6103D).GetField("DeadmanCounterRear", BindingFlags.NonPublic Or BindingFlags.Instance)
            c.DriveAxis(0).SetPosition = -200
            c.DriveAxis(1).SetPosition = 500
            Assert.True(h.Update(c, eDriveAction.StartMove))
            Assert.True(h.Update(c, eDriveAction.ContinueMove))
            Assert.Equal(CByte(2), Counter.GetValue(c))
            ' Each poll sends a ContinueMove, for up to 20 s. A refused update only makes that
            ' poll false, and polling goes on.
            Assert.True(TestHost.WaitFor(Function() h.Update(c, eDriveAction.ContinueMove) AndAlso c.DriveAxis(0).DestinationReached AndAlso c.DriveAxis(1).DestinationReached, 20000))
            Assert.Equal(-200, c.DriveAxis(0).CurrentPosition)
            Assert.Equal(500, c.DriveAxis(1).CurrentPosition)
            Assert.True(h.Update(c, eDriveAction.StopMoving))
            Assert.Equal(CByte(0), Counter.GetValue(c))

            ' The limit check runs in the property setter, so 1001 throws before any command is
            ' sent.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() c.DriveAxis(1).SetPosition = 1001)
        End Using
    End Sub

    <Fact>
    Public Sub StopReportsTheFrontUnitsMissingAnswer()
        Using h As New TestHost("TILT2")
            Dim c As Ixrarix6103D = Tilt(h)
            ' Only the front unit goes silent. The result of Update is not asserted; the log line
            ' and the communication flag carry the check.
            h.Devices.SetSilent(TestHost.Address("127.0.0.10"), "02", True)
            h.Update(c, eDriveAction.StopMoving)
            Assert.Contains("TMOEH Timeout for #02MSTP", h.LogText())
            Assert.True(c.HasCommunicationError)
        End Using
    End Sub

    ''' <summary>
    ''' Holds the left mouse button on a dead-man button (the button reads the real mouse) until the
    ''' condition holds, then releases it and waits for the next panel tick.
    ''' </summary>
    Private Shared Function Hold(b As Control, Condition As Func(Of Boolean)) As Boolean
        ' The pointer goes to the button's centre in screen coordinates, which needs the form
        ' shown on screen. The Finally releases the mouse even when the condition times out, then
        ' pumps 1200 ms so the panel sees the release.
        Dim p As Drawing.Point = b.PointToScreen(New Drawing.Point(b.Width \ 2, b.Height \ 2))
        Xdo("mousemove " & p.X & " " & p.Y & " mousedown 1")
        Try
            Return TestHost.WaitFor(Condition, 20000)
        Finally
            Xdo("mouseup 1")
            TestHost.WaitFor(Function() False, 1200)
        End Try
    End Function

    Private Shared Sub Xdo(Args As String)
        ' xdotool is run synchronously and drives the real X pointer and keyboard, so the process
        ' must exist on the path.
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    <Fact>
    Public Sub OperatorPanelSetsTargetsAndMovesWithTheDeadmanButtons()
        Using h As New TestHost("TILT2")
            Dim c As Ixrarix6103D = Tilt(h)
            Show(h, c, eAppearance.OperatorPanel)
            ' The front reaching 1000, its MAX, shows that the entered 1200 was taken as MAX.
            ' Starting the rear box at 0, the three step clicks leave 400.
            c.TextBox17.Text = "1200"
            c.Button31.PerformClick()
            c.TextBox16.Text = "0"
            c.Button23.PerformClick()
            c.Button22.PerformClick()
            c.Button25.PerformClick()
            Assert.Equal("400", c.TextBox16.Text)
            Assert.True(Hold(c.IxrarixDeadmanButton1, Function() c.DriveAxis(0).CurrentPosition = 1000 AndAlso c.DriveAxis(1).CurrentPosition = 400))
            Assert.True(Hold(c.IxrarixDeadmanButton7, Function() c.DriveAxis(1).CurrentPosition < 0))
            Dim Rear As Integer = h.Devices.GetPosition(TestHost.Address("127.0.0.10"), "03", 0)
            ' Both to MAX does not start while the front stands at its MAX.
            Assert.True(Hold(c.IxrarixDeadmanButton4, Function() h.LogText().Contains("Not started, reason: Limit reached.")))
            Assert.Equal(Rear, h.Devices.GetPosition(TestHost.Address("127.0.0.10"), "03", 0))
            c.Button26.PerformClick()
            Assert.Equal(0UI, c.DeviceErrorBits)
        End Using
    End Sub

    <Fact>
    Public Sub SetupPanelReadsWritesAndRestoresEachUnitsConfig()
        Using h As New TestHost("TILT2")
            Dim c As Ixrarix6103D = Tilt(h)
            Show(h, c, eAppearance.SetupPanel)
            c.Button18.PerformClick()
            ' The label is checked against the four-digit upper-case hex text of &H800.
            Assert.Equal((&H800).ToString("X04"), c.Label8.Text)
            c.Button9.PerformClick()

            c.TextBox4.Text = "900"
            ' Reply is armed before Button19, so the box that button opens is answered with empty
            ' text and OK. The read-back then shows the rear MaxPos at 900 and the front still at
            ' 1000.
            Reply("")
            c.Button19.PerformClick()
            c.Button20.PerformClick()
            Assert.Equal(900, c.DriveAxis(1).MaxPos)
            Assert.Equal(1000, c.DriveAxis(0).MaxPos)
            Assert.Equal(92, c.ReadTedsBackupString().Length)

            ' The backup is taken after the write, so restoring refills 900 and 1000. The boxes
            ' are cleared first, so the refill can only come from the restore.
            IxrarixDriveServices.MakeBackupForAllDevices(h.Rix.DriveControllers)
            c.TextBox4.Text = ""
            c.TextBox10.Text = ""
            c.Button11.PerformClick()
            c.Button10.PerformClick()
            Assert.Equal("900", c.TextBox4.Text)
            Assert.Equal("1000", c.TextBox10.Text)

            ' ESC limit run of the rear unit towards MAX, then STOP.
            Reply("MAX")
            ' Stopped right after the escape run starts, the rear lies above 0 and below its new
            ' MAX of 900. The 300 ms pump then proves it stands still.
            c.Button2.PerformClick()
            c.Button3.PerformClick()
            Dim Rear As Integer = h.Devices.GetPosition(TestHost.Address("127.0.0.10"), "03", 0)
            Assert.InRange(Rear, 1, 899)
            TestHost.WaitFor(Function() False, 300)
            Assert.Equal(Rear, h.Devices.GetPosition(TestHost.Address("127.0.0.10"), "03", 0))
            Assert.Equal(0UI, c.DeviceErrorBits)
        End Using
    End Sub

End Class
