''' <summary>
''' The single drives LIFT1 (6109, two axes, panel buttons only), ROPE1 (6112) and SLIDE1 (6114) on
''' the TCP line protocol, through RenmeRix against the device stand-in: start, host moves, status
''' bits, operator panel and setup panel.
''' </summary>
Public Class TcpDrivesBTests

    Private Shared ReadOnly Ip As String = TestHost.Address("127.0.0.11")

    ''' <summary>
    ''' Clicks the button and answers the modal box it opens (message or input box) with the text
    ''' and its OK button.
    ''' </summary>
    Private Shared Sub ClickAndAnswer(b As Button, Optional Answer As String = "")
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                       For Each tb As TextBox In f.Controls.OfType(Of TextBox)
                                           tb.Text = Answer
                                       Next
                                       f.AcceptButton.PerformClick()
                                   Next
                               End Sub
            t.Start()
            b.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub StartKeepsLiftRopeAndSlideWithIdentityLimitsAndDuration()
        Using h As New TestHost(False, "LIFT1", "ROPE1", "SLIDE1")
            File.WriteAllText(Path.Combine(h.Dir, "monitoring", "OperatingDuration.dat"), "IXRARIX6114:0B04.0 $5000" & vbLf)
            h.Start()
            Dim l As RenmeRixler = h.Device("LIFT1"), r As RenmeRixler = h.Device("ROPE1"), s As RenmeRixler = h.Device("SLIDE1")
            Assert.Contains("Initialized: 3", h.LogText())
            Assert.Equal({0UI, 0UI, 0UI}, {l.DeviceErrorBits, r.DeviceErrorBits, s.DeviceErrorBits})
            ' 6109 and 6112 name themselves by bus address, 6114 by the serial in its IDFY answer.
            Assert.Equal({"02", "03", "0B04"}, {l.Serial, r.Serial, s.Serial})
            Assert.Equal({"BC05", "BC05", "BC05"}, {l.Firmware, r.Firmware, s.Firmware})
            Assert.Equal({20, 990, 10}, {l.DriveAxis(1).MinPos, l.DriveAxis(1).MaxPos, l.DriveAxis(1).Tolerance})
            Assert.Equal({-1000, 1000, 5}, {r.DriveAxis(0).MinPos, r.DriveAxis(0).MaxPos, r.DriveAxis(0).Tolerance})
            Assert.Equal({-1000, 1000, 5}, {s.DriveAxis(0).MinPos, s.DriveAxis(0).MaxPos, s.DriveAxis(0).Tolerance})
            ' The operating duration is found under the 6114's serial.
            Assert.Equal(5000, s.DriveAxis(0).OperatingDuration)
        End Using
    End Sub

    ''' <summary>
    ''' A line interface that holds every command until Release, then sends it on the real line.
    ''' </summary>
    Private Class HeldLine
        Implements IxrarixCmdInterface
        Friend ReadOnly Line As New IxrarixTcpRemoteCmd
        Friend ReadOnly Release As New Threading.ManualResetEvent(False)

        Public Property InterfaceParams As String Implements IxrarixCmdInterface.InterfaceParams
        Public Property IsBusInUse As Boolean Implements IxrarixCmdInterface.IsBusInUse
        Public Property MutexTimeoutMilliseconds As Integer Implements IxrarixCmdInterface.MutexTimeoutMilliseconds
        Public ReadOnly Property IsOpen As Boolean = True Implements IxrarixCmdInterface.IsOpen
        Public Sub Open(ByRef errs As String) Implements IxrarixCmdInterface.Open
        End Sub
        Public Sub RemoteCmd(Cmd As String, ByRef Response As String, ByRef errs As String) Implements IxrarixCmdInterface.RemoteCmd
            Me.Release.WaitOne()
            Me.Line.RemoteCmd(Cmd, Response, errs)
        End Sub
    End Class

    <Fact>
    Public Sub SlideStaysNotInitializedUntilItsStartupReadsAreDone()
        Using h As New TestHost(False, "SLIDE1")
            Dim Held As New HeldLine, Errs As String = ""
            Held.Line.InterfaceParams = Ip & ":8000"
            Held.Line.Open(Errs)
            Dim s As New Ixrarix6114 With {.ComInterface = Held}
            s.Initialize(IxrarixTestFacility.ReadFromFile(h.Setup.FacilityPathName).DriveControllerDeclaration(0))
            ' RenmeRix waits while bit 512 is set; the serial is not known yet.
            Assert.Equal(512UI, s.DeviceErrorBits)
            Held.Release.Set()
            Assert.True(TestHost.WaitFor(Function() s.DeviceErrorBits = 0UI))
            Assert.Equal("0B04", s.Serial)
            s.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub HostMovesRopeAndSlideToTwoTargetsAndStopsThem()
        Using h As New TestHost("ROPE1", "SLIDE1")
            For Each d As RenmeRixler In {h.Device("ROPE1"), h.Device("SLIDE1")}
                Dim a As IxrarixDriveAxis = d.DriveAxis(0)
                For Each Target As Integer In {120, -60}
                    Assert.True(h.MoveTo(d, 0, Target), d.Name)
                    Assert.InRange(h.Devices.GetPosition(Ip, d.BusAddress, 0), Target - a.Tolerance, Target + a.Tolerance)
                Next
                ' A target outside the limits is refused before anything is sent.
                Assert.Throws(Of ArgumentOutOfRangeException)(Sub() a.SetPosition = a.MaxPos + 1)
                a.SetPosition = 500
                Assert.True(h.Update(d, eDriveAction.StartMove))
                Threading.Thread.Sleep(300)
                Assert.True(h.Update(d, eDriveAction.StopMoving))
                Dim Stopped As Integer = h.Devices.GetPosition(Ip, d.BusAddress, 0)
                Threading.Thread.Sleep(200)
                Assert.Equal(Stopped, h.Devices.GetPosition(Ip, d.BusAddress, 0))
                Assert.InRange(Stopped, -60 + a.Tolerance, 500 - a.Tolerance)
                Assert.False(a.IsMoving)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub JamDriveEnableAndErrorBitsReachTheAxes()
        Using h As New TestHost("LIFT1", "ROPE1", "SLIDE1")
            ' Per model: jam, drive enable and error-8192 bits of the status (6112: second byte).
            For Each m As Integer() In {New Integer() {3, &H100, &H10, &H200}, New Integer() {4, &H10, &H8, &H80}}
                Dim d As RenmeRixler = h.Device(If(m(0) = 3, "ROPE1", "SLIDE1"))
                h.Devices.SetDriveFlags(Ip, d.BusAddress, 0, m(1) Or m(2))
                Assert.True(h.Update(d, eDriveAction.GetStatus))
                Assert.True(d.DriveAxis(0).StopJam)
                Assert.False(d.DriveEnable, d.Name)
                h.Devices.SetDriveFlags(Ip, d.BusAddress, 0, m(3))
                Assert.True(h.Update(d, eDriveAction.GetStatus))
                Assert.Equal({False, True}, {d.DriveAxis(0).StopJam, d.DriveEnable})
                Assert.Equal(8192UI, d.DeviceErrorBits)
                Assert.False(d.UpdateDrive(eDriveAction.GetStatus))
                h.Devices.SetDriveFlags(Ip, d.BusAddress, 0, 0)
                d.ClearErrors()
                Assert.True(h.Update(d, eDriveAction.GetStatus))
            Next
            ' 6109: axis 1 without drive enable and over time, axis 2 jammed.
            Dim l As Ixrarix6109 = CType(h.Device("LIFT1"), Ixrarix6109)
            h.Devices.SetDriveFlags(Ip, "02", 0, &H10 Or &H80)
            h.Devices.SetDriveFlags(Ip, "02", 1, &H40)
            l.Button1.PerformClick()
            Assert.Equal({False, False, True}, {l.DriveEnable, l.DriveAxis(0).StopJam, l.DriveAxis(1).StopJam})
            Assert.Equal(8192UI, l.DeviceErrorBits)
        End Using
    End Sub

    <Fact>
    Public Sub LiftMovesBothAxesThroughItsPanelButtons()
        Using h As New TestHost("LIFT1")
            Dim l As Ixrarix6109 = CType(h.Device("LIFT1"), Ixrarix6109)
            l.TextBox1.Text = "300"
            l.TextBox2.Text = "700"
            l.Button2.PerformClick()
            l.Button3.PerformClick()
            l.Button5.PerformClick()
            Threading.Thread.Sleep(400)
            l.Button4.PerformClick()
            Threading.Thread.Sleep(400)
            l.Button6.PerformClick()
            l.Button1.PerformClick()
            ' Both axes stopped midway from 500: axis 1 after about 40, axis 2 after about 80.
            Assert.Equal({False, False}, {l.DriveAxis(0).IsMoving, l.DriveAxis(1).IsMoving})
            Assert.InRange(l.DriveAxis(0).CurrentPosition, 401, 489)
            Assert.InRange(l.DriveAxis(1).CurrentPosition, 511, 599)
            l.Button3.PerformClick()
            l.Button5.PerformClick()
            Assert.True(TestHost.WaitFor(Function()
                                             l.Button1.PerformClick()
                                             Return Not l.DriveAxis(0).IsMoving AndAlso Not l.DriveAxis(1).IsMoving
                                         End Function))
            Assert.Equal({True, True}, {l.DriveAxis(0).DestinationReached, l.DriveAxis(1).DestinationReached})
            Assert.Equal({300, 700}, {h.Devices.GetPosition(Ip, "02", 0), h.Devices.GetPosition(Ip, "02", 1)})
            ' A target beyond the lift's end: the drive answers ERR:PARM, Clear errors resets the bit.
            l.TextBox1.Text = "2000"
            l.Button2.PerformClick()
            Assert.Equal(2UI, l.DeviceErrorBits)
            Assert.Contains("LIFT1: ERR:PARM", h.LogText())
            l.Button7.PerformClick()
            Assert.Equal(0UI, l.DeviceErrorBits)
            ' A box without a number sends nothing.
            l.TextBox1.Text = "abc"
            l.Button2.PerformClick()
            Assert.Equal(0UI, l.DeviceErrorBits)
        End Using
    End Sub

    ''' <summary>
    ''' Operator panel of a running drive: the panel tick stops it (Move is not held), the step
    ''' buttons and Set give the next target (clamped to the limits), which the tick sends without
    ''' moving.
    ''' </summary>
    Private Shared Sub OperatorPanel(h As TestHost, d As RenmeRixler, Box As TextBox, Plus200 As Button, Minus20 As Button, SetButton As Button)
        d.DriveAxis(0).SetPosition = 500
        Assert.True(h.Update(d, eDriveAction.StartMove))
        h.MainForm.Controls.Add(CType(d, Control))
        d.Appearance = eAppearance.OperatorPanel
        Assert.True(TestHost.WaitFor(Function() Not d.DriveAxis(0).IsMoving))
        Dim Stopped As Integer = h.Devices.GetPosition(Ip, d.BusAddress, 0)
        Assert.InRange(Stopped, 1, 400)
        Box.Text = "100"
        Plus200.PerformClick()
        Minus20.PerformClick()
        SetButton.PerformClick()
        Assert.True(TestHost.WaitFor(Function() d.DriveAxis(0).SetPosition = 280))
        Assert.Equal(Stopped, h.Devices.GetPosition(Ip, d.BusAddress, 0))
        ' An entry past MAX is taken as MAX.
        Box.Text = "990"
        Plus200.PerformClick()
        SetButton.PerformClick()
        Assert.True(TestHost.WaitFor(Function() d.DriveAxis(0).SetPosition = d.DriveAxis(0).MaxPos))
        d.Appearance = eAppearance.Hidden
    End Sub

    <Fact>
    Public Sub OperatorPanelStopsWithoutMoveAndSetsTheSteppedTarget()
        Using h As New TestHost("ROPE1", "SLIDE1")
            h.MainForm.Show()
            Dim r As Ixrarix6112 = CType(h.Device("ROPE1"), Ixrarix6112), s As Ixrarix6114 = CType(h.Device("SLIDE1"), Ixrarix6114)
            OperatorPanel(h, r, r.TextBox14, r.Button15, r.Button13, r.Button17)
            OperatorPanel(h, s, s.TextBox16, s.Button16, s.Button14, s.Button18)
        End Using
    End Sub

    ''' <summary>
    ''' Setup panel: Write (WRCF, STCF) and Read (RDCF) of MaxPos and the switch-limit feature, From
    ''' TBK back to the backup's values, ESC limit towards MIN, STOP of a running drive.
    ''' </summary>
    Private Shared Sub SetupPanel(h As TestHost, d As RenmeRixler, MaxBox As TextBox, FeatureBox As TextBox, WriteButton As Button, ReadButton As Button, TbkButton As Button, EscButton As Button, StopButton As Button, SwitchBit As Integer)
        Dim a As IxrarixDriveAxis = d.DriveAxis(0)
        h.MainForm.Controls.Add(CType(d, Control))
        d.Appearance = eAppearance.SetupPanel
        Assert.True(TestHost.WaitFor(Function() MaxBox.Text = "1000"))
        MaxBox.Text = "900"
        FeatureBox.Text = "128"
        ClickAndAnswer(WriteButton)
        ReadButton.PerformClick()
        Assert.Equal(900, a.MaxPos)
        h.Devices.SetDriveFlags(Ip, d.BusAddress, 0, SwitchBit)
        Assert.True(TestHost.WaitFor(Function() a.StopLimit), d.Name)
        h.Devices.SetDriveFlags(Ip, d.BusAddress, 0, 0)
        TbkButton.PerformClick()
        Assert.Equal({"1000", "0"}, {MaxBox.Text, FeatureBox.Text})
        ClickAndAnswer(EscButton, "MIN")
        Assert.InRange(h.Devices.GetPosition(Ip, d.BusAddress, 0), -1000, -20)
        d.Appearance = eAppearance.Hidden
        a.SetPosition = 500
        Assert.True(h.Update(d, eDriveAction.StartMove))
        d.Appearance = eAppearance.SetupPanel
        StopButton.PerformClick()
        Dim Stopped As Integer = h.Devices.GetPosition(Ip, d.BusAddress, 0)
        Threading.Thread.Sleep(200)
        Assert.Equal(Stopped, h.Devices.GetPosition(Ip, d.BusAddress, 0))
        d.Appearance = eAppearance.Hidden
    End Sub

    <Fact>
    Public Sub SetupPanelWritesReadsRestoresFromTbkEscapesAndStops()
        Using h As New TestHost("ROPE1", "SLIDE1")
            IxrarixDriveServices.MakeBackupForAllDevices(h.Rix.DriveControllers)
            h.MainForm.Show()
            Dim r As Ixrarix6112 = CType(h.Device("ROPE1"), Ixrarix6112), s As Ixrarix6114 = CType(h.Device("SLIDE1"), Ixrarix6114)
            SetupPanel(h, r, r.TextBox10, r.TextBox13, r.Button6, r.Button5, r.Button1, r.Button8, r.Button7, &H4)
            SetupPanel(h, s, s.TextBox10, s.TextBox13, s.Button9, s.Button10, s.Button2, s.Button8, s.Button7, &H4)
        End Using
    End Sub

End Class
