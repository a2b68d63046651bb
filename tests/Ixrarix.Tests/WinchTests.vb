''' <summary>
''' The Modbus winch controls 6105S (WINCH1, unit 1, port 8000) and 6105D (SAIL1, units 2/3, served on
''' port 8008 only, front winch with polynomial calibration) against the stand-in's inverters.
''' </summary>
Public Class WinchTests

    ''' <summary>
    ''' The sample inverter addresses, moved to the test network like every other address.
    ''' </summary>
    Private Shared ReadOnly Winch1Ip As String = TestHost.Address("127.0.0.20")
    Private Shared ReadOnly Sail1Ip As String = TestHost.Address("127.0.0.21")

    <Fact>
    Public Sub WinchesInitializeWithCalibrationAndInverterVerify()
        Using h As New TestHost(False, "WINCH1", "SAIL1")
            ' Settings changed after the stand-in took its registers: WINCH1 (8000) reports the
            ' difference, SAIL1 (8008) writes its settings before it verifies them. WINCH1 sits on ORIGIN.
            For Each n As String In {"winch1.xml", "winch2.xml"}
                Dim c As String = Path.Combine(h.Dir, "config", n)
                File.WriteAllText(c, File.ReadAllText(c).Replace("[0001]2", "[0001]1"))
            Next
            Dim f As String = Path.Combine(h.Dir, "Facility.xml")
            File.WriteAllText(f, File.ReadAllText(f).Replace("<ParentDevice>NONE</ParentDevice>", "<ParentDevice>ORIGIN</ParentDevice>"))
            h.Start()
            Dim w As RenmeRixler = h.Device("WINCH1"), s As RenmeRixler = h.Device("SAIL1")
            Assert.Equal(0UI, w.DeviceErrorBits)
            Assert.Equal(0UI, s.DeviceErrorBits)
            ' The serial is "6105" followed by exactly 20 hex digits.
            Assert.Matches("^6105[0-9A-F]{20}$", w.Serial)
            Assert.Equal({300, 9000, 20}, {s.DriveAxis(1).MinPos, s.DriveAxis(1).MaxPos, s.DriveAxis(1).Tolerance})
            Dim Log As String = h.LogText()
            Assert.Contains("WINCH1:WINCH1-0: Inverter verify failed:" & vbNewLine & "[0001] 1 is in device 2 ;Command source Modbus", Log)
            Assert.Contains("SAIL1:WINCH2-0: Inverter verify OK.", Log)
            Assert.Contains("SAIL1:WINCH2-1: Inverter verify OK.", Log)
        End Using
    End Sub

    <Fact>
    Public Sub StatusPollingReportsPositionsEnableMotionAndLimit()
        Using h As New TestHost("WINCH1", "SAIL1")
            Dim w As RenmeRixler = h.Device("WINCH1"), s As RenmeRixler = h.Device("SAIL1")
            Assert.True(h.Update(s, eDriveAction.GetStatus))
            ' Park 1000 mm is 1800 mV: linear 1800 * 0.5 + 100, polynomial 0.5 * 1800 + 1E-6 * 1800² + 100.
            Assert.Equal(1003, s.DriveAxis(0).CurrentPosition)
            Assert.Equal(1000, s.DriveAxis(1).CurrentPosition)
            Assert.True(s.DriveEnable)
            ' After a StartMove and one ContinueMove toward 300 the winch moves without the limit.
            ' MoveTo to the same target then finishes the run, and only at the end is StopLimit
            ' set.
            w.DriveAxis(0).SetPosition = 300
            Assert.True(h.Update(w, eDriveAction.StartMove))
            Assert.True(h.Update(w, eDriveAction.ContinueMove))
            Assert.True(w.DriveAxis(0).IsMoving)
            Assert.False(w.DriveAxis(0).StopLimit)
            Assert.True(h.MoveTo(w, 0, 300))
            ' At the lower end the inverter's limit switch input S1 is on.
            Assert.True(w.DriveAxis(0).StopLimit)
            Assert.Equal(h.Devices.GetPosition(Winch1Ip, "1", 0), w.DriveAxis(0).CurrentPosition)
        End Using
    End Sub

    <Fact>
    Public Sub MoveToSetPositionArrivesStopsAndIsRefusedOnInverterFault()
        Using h As New TestHost("WINCH1", "SAIL1")
            Dim w As RenmeRixler = h.Device("WINCH1"), s As RenmeRixler = h.Device("SAIL1")
            ' Upward: the analog target lies 125 mm short, the drive runs on to the destination.
            Assert.True(h.MoveTo(s, 0, 1300))
            ' The range is the target ±20. The rear winch stays at its park 1000.
            Assert.InRange(s.DriveAxis(0).CurrentPosition, 1280, 1320)
            Assert.Equal(1000, s.DriveAxis(1).CurrentPosition)
            s.DriveAxis(1).SetPosition = 2000
            Assert.True(h.Update(s, eDriveAction.StartMove))
            ' The stop is sent once the rear has passed 1100. The range up to 1400 leaves room for
            ' travel before the stop takes hold.
            TestHost.WaitFor(Function() h.Devices.GetPosition(Sail1Ip, "3", 0) > 1100)
            Assert.True(h.Update(s, eDriveAction.StopMoving))
            Dim Stopped As Integer = h.Devices.GetPosition(Sail1Ip, "3", 0)
            Threading.Thread.Sleep(500)
            Assert.Equal(Stopped, h.Devices.GetPosition(Sail1Ip, "3", 0))
            Assert.InRange(Stopped, 1100, 1400)

            ' UpdateDrive is called directly because its result is not asserted. The check is that
            ' error bits appear, the fault is logged and the winch stays at park 1000.
            h.Devices.SetInverterFault(Winch1Ip, 1, 12)
            w.DriveAxis(0).SetPosition = 1500
            w.UpdateDrive(eDriveAction.StartMove)
            Assert.True(TestHost.WaitFor(Function() w.DeviceErrorBits <> 0))
            Assert.Contains("Inverter faulty, code 12", h.LogText())
            Threading.Thread.Sleep(300)
            Assert.Equal(1000, h.Devices.GetPosition(Winch1Ip, "1", 0))
        End Using
    End Sub

    <Fact>
    Public Sub ClearErrorsResetsInverterFaultAndShutDownHandsBackTerminalControl()
        Using h As New TestHost("WINCH1", "SAIL1")
            Dim w As RenmeRixler = h.Device("WINCH1"), s As RenmeRixler = h.Device("SAIL1")
            h.Devices.SetInverterFault(Sail1Ip, 3, 36)
            s.DriveAxis(1).SetPosition = 1300
            s.UpdateDrive(eDriveAction.StartMove)
            Assert.True(TestHost.WaitFor(Function() s.DeviceErrorBits <> 0))
            ' While error bits are set, UpdateDrive refuses even a GetStatus. After ClearErrors
            ' the bits are 0 and a full move on that winch succeeds.
            Assert.False(s.UpdateDrive(eDriveAction.GetStatus))
            s.ClearErrors()
            Assert.Equal(0UI, s.DeviceErrorBits)
            Assert.True(h.MoveTo(s, 1, 1300))

            ' SHUTDOWNMODE=TerminalControl (WINCH1 only): command source 1, frequency source 1.
            w.ShutDown()
            s.ShutDown()
            ' Registers 1 and 6 are read with a separate Modbus client. WINCH1 shows 1 and 1 after
            ' ShutDown, while SAIL1's unit 2 keeps 2 and 8.
            Assert.Equal({1US, 1US}, ReadRegisters(Winch1Ip & ":8000", 1, {1US, 6US}))
            Assert.Equal({2US, 8US}, ReadRegisters(Sail1Ip & ":8008", 2, {1US, 6US}))
        End Using
    End Sub

    <Fact>
    Public Sub ModbusClientKeepsErrsReportsSlaveExceptionsAndReconnects()
        Using h As New TestHost(False, "WINCH1")
            ' The Modbus client is used on its own, without initializing RenmeRix.
            Dim m As New IxrarixModbus With {.InterfaceParams = Winch1Ip & ":8000"}
            Dim errs As String = ""
            m.Open(errs)
            Assert.Equal("", errs)
            Dim v(13) As UShort
            ' A successful read leaves an earlier errs text untouched. The errs prefixes then tell
            ' a slave exception (SLVEX) apart from a silent unit (MBTCP).
            errs = "earlier"
            m.ReadHoldingRegisters(1, &H3000, 14, v, errs)
            Assert.Equal("earlier", errs)
            Assert.Equal(180US, v(13))
            errs = ""
            m.WriteRegister(1, 4711, 1, errs)
            Assert.StartsWith("SLVEX ", errs)
            errs = ""
            h.Devices.SetSilent(Winch1Ip, "1", True)
            m.ReadHoldingRegisters(1, &H3000, 14, v, errs)
            Assert.StartsWith("MBTCP ", errs)
            h.Devices.SetSilent(Winch1Ip, "1", False)
            errs = ""
            ' After the unit speaks again, the same client object reads without error.
            m.ReadHoldingRegisters(1, &H2102, 1, v, errs)
            Assert.Equal("", errs)
        End Using
    End Sub

    <Fact>
    Public Sub TiltBeyondSailDimensionStopsWithoutOverflow()
        Using h As New TestHost(False, "SAIL1")
            Dim c As String = Path.Combine(h.Dir, "config", "winch3.xml")
            ' SailDimensionA is cut from 2000 to 100 before start. The loop ends on the tilt-limit
            ' log line or on a refused update. The test then needs no error bits and a rear that
            ' stopped between 1104 and 1400.
            File.WriteAllText(c, File.ReadAllText(c).Replace("<SailDimensionA>2000<", "<SailDimensionA>100<"))
            h.Start()
            Dim s As RenmeRixler = h.Device("SAIL1")
            s.DriveAxis(1).SetPosition = 1500
            Assert.True(h.Update(s, eDriveAction.StartMove))
            Assert.True(TestHost.WaitFor(Function() h.LogText().Contains("Stopped, reason: Tilt limit reached.") OrElse Not h.Update(s, eDriveAction.ContinueMove)))
            Assert.Equal(0UI, s.DeviceErrorBits)
            Assert.InRange(h.Devices.GetPosition(Sail1Ip, "3", 0), 1104, 1400)
        End Using
    End Sub

    <Fact>
    Public Sub OperatorPanelsJogSetMoveToPositionStopAndShowTilt()
        Using h As New TestHost("WINCH1", "SAIL1")
            Dim w As Ixrarix6105S = CType(h.Device("WINCH1"), Ixrarix6105S), s As Ixrarix6105D = CType(h.Device("SAIL1"), Ixrarix6105D)
            ' A move the host started; the operator's STOP ends it.
            s.DriveAxis(1).SetPosition = 2000
            Assert.True(h.Update(s, eDriveAction.StartMove))
            ' Two separate forms at x 0 and 700 keep both panels on screen for the real pointer.
            ' The layout check requires every button of Panel2 to lie inside the panel.
            Using f As Form = Show(s, eAppearance.OperatorPanel, 0), g As Form = Show(w, eAppearance.OperatorPanel, 700)
                For Each p As Panel In {s.Panel2, w.Panel2}
                    Assert.All(p.Controls.OfType(Of Button), Sub(c) Assert.True(c.Right <= p.Width AndAlso c.Bottom <= p.Height, c.Name))
                Next
                Assert.True(TestHost.WaitFor(Function() s.DriveAxis(1).IsMoving))
                s.Button1.PerformClick()
                Threading.Thread.Sleep(200)
                Dim Stopped As Integer = h.Devices.GetPosition(Sail1Ip, "3", 0)
                TestHost.WaitFor(Function() False, 500)
                Assert.Equal(Stopped, h.Devices.GetPosition(Sail1Ip, "3", 0))

                Assert.True(Hold(w.IxrarixDeadmanButton2, Function() w.DriveAxis(0).CurrentPosition > 1200))
                ' The rear winch must also have moved at least 100 past its stop point, so this
                ' one button drives both winches.
                Assert.True(Hold(s.IxrarixDeadmanButton4, Function() s.DriveAxis(0).CurrentPosition > 1200))
                Assert.True(s.DriveAxis(1).CurrentPosition > Stopped + 100)
                s.TextBox14.Text = "1600"
                s.Button17.PerformClick()
                s.TextBox1.Text = "1200"
                s.Button19.PerformClick()
                Assert.True(Hold(s.IxrarixDeadmanButton1, Function() s.DriveAxis(0).DestinationReached AndAlso s.DriveAxis(1).DestinationReached AndAlso Not s.DriveAxis(0).IsMoving AndAlso Not s.DriveAxis(1).IsMoving))
                ' Worked example: a position difference of 400 gives acos(0.2) ≈ 1.369 rad ≈
                ' 78.46°, which CInt shows as "78°". Here 2000 is the sail dimension.
                Dim Angle As Integer = CInt(Math.Acos((s.DriveAxis(0).CurrentPosition - s.DriveAxis(1).CurrentPosition) / 2000) * 180 / Math.PI)
                Assert.True(TestHost.WaitFor(Function() s.Label9.Text = Angle.ToString & "°"), s.Label9.Text)
                ' Hidden is set before the forms are disposed, so the panel timers stop polling.
                s.Appearance = eAppearance.Hidden
                w.Appearance = eAppearance.Hidden
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SetupPanelReadsSetsAndRunsToPositionStopsEscapesLimitSwitchAndClearsErrors()
        Using h As New TestHost("WINCH1")
            Dim w As Ixrarix6105S = CType(h.Device("WINCH1"), Ixrarix6105S), x As IxrarixWinch = w.IxrarixWinch1
            Dim Failure As Exception = Nothing
            ' ShowDiagDialog blocks in a modal loop, so the script is queued with BeginInvoke
            ' before the call. It runs once the dialog pumps and waits until the dialog is
            ' visible. Any exception is kept in Failure. The Finally closes the dialog so that
            ' ShowDiagDialog returns. The exception is then rethrown with its stack kept.
            h.MainForm.BeginInvoke(New Action(
                Sub()
                    Try
                        Assert.True(TestHost.WaitFor(Function() Application.OpenForms.OfType(Of DebugDialog).Any(Function(d) d.Visible)))
                        ' An entry of 9500 is refused with a DSOOL log entry. The entry of 1200 is
                        ' taken, and the winch is run there until its frequency reads 0.
                        x.TextBox8.Text = "9500"
                        x.Button8.PerformClick()
                        Assert.Contains("DSOOL", h.LogText())
                        x.TextBox8.Text = "1200"
                        x.Button8.PerformClick()
                        Assert.True(Hold(x.IxrarixDeadmanButton3, Function() x.DestinationReached() AndAlso x.MotionState.ActualFrequency = 0))
                        x.Button2.PerformClick()
                        Assert.True(TestHost.WaitFor(Function() x.Label17.Text = h.Devices.GetPosition(Winch1Ip, "1", 0).ToString))

                        ' STOP while DOWN is still held; then down onto the limit switch and out again.
                        Press(x.IxrarixDeadmanButton2)
                        Assert.True(TestHost.WaitFor(Function() x.MotionState.ActualPosition < 1000))
                        x.Button6.PerformClick()
                        Dim Stopped As Integer = h.Devices.GetPosition(Winch1Ip, "1", 0)
                        TestHost.WaitFor(Function() False, 500)
                        Assert.Equal(Stopped, h.Devices.GetPosition(Winch1Ip, "1", 0))
                        Release()
                        Assert.True(Hold(x.IxrarixDeadmanButton2, Function() x.MotionState.S1))
                        ' Button7 blocks in its input boxes, so a background task types BOTTOM and
                        ' Return with the real keyboard. It then confirms the next box with a
                        ' second Return 1.5 s later.
                        Threading.Tasks.Task.Run(Sub()
                                                     Threading.Thread.Sleep(1500)
                                                     Xdo("type BOTTOM")
                                                     Xdo("key Return")
                                                     Threading.Thread.Sleep(1500)
                                                     Xdo("key Return")
                                                 End Sub)
                        x.Button7.PerformClick()
                        Assert.Contains("Success, LimSwitch is closed.", h.LogText())
                        x.Button2.PerformClick()
                        Assert.False(x.MotionState.S1)

                        ' Code 25 shows as "Electronic overload" after a refresh. Button4 clears
                        ' it, and the next refresh reads fault code 0.
                        h.Devices.SetInverterFault(Winch1Ip, 1, 25)
                        x.Button2.PerformClick()
                        Assert.Contains("Electronic overload", h.LogText())
                        x.Button4.PerformClick()
                        x.Button2.PerformClick()
                        Assert.Equal(0US, x.MotionState.InverterFaultCode)
                    Catch ex As Exception
                        Failure = ex
                    Finally
                        w.Appearance = eAppearance.Hidden
                        Application.OpenForms.OfType(Of DebugDialog).First().Close()
                    End Try
                End Sub))
            h.Rix.ShowDiagDialog(w)
            If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
        End Using
    End Sub

    ''' <summary>
    ''' Shows the device in a form at the top of the screen, as the host shows its panels.
    ''' </summary>
    Private Shared Function Show(c As RenmeRixler, Appearance As eAppearance, X As Integer) As Form
        ' The manual location pins the form at the top of the screen at the given x. The client
        ' size is taken after Appearance is set, so it matches the control as it stands after the
        ' switch.
        Dim f As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Drawing.Point(X, 0)}
        f.Controls.Add(CType(c, Control))
        c.Appearance = Appearance
        f.ClientSize = CType(c, Control).Size
        f.Show()
        TestHost.WaitFor(Function() False, 300)
        Return f
    End Function

    ''' <summary>
    ''' Holds the left mouse button on a dead-man button (it reads the real mouse state) until the
    ''' condition holds, then releases it and waits for the next one-second panel tick.
    ''' </summary>
    Private Shared Function Hold(b As Control, Condition As Func(Of Boolean)) As Boolean
        ' Release runs in the Finally, so the button is let go even on a timeout or an exception.
        Press(b)
        Try
            Return TestHost.WaitFor(Condition, 20000)
        Finally
            Release()
        End Try
    End Function

    Private Shared Sub Press(b As Control)
        ' The centre of the button is converted to screen coordinates, because xdotool moves the
        ' real pointer.
        Dim p As Drawing.Point = b.PointToScreen(New Drawing.Point(b.Width \ 2, b.Height \ 2))
        Xdo("mousemove " & p.X & " " & p.Y & " mousedown 1")
    End Sub

    Private Shared Sub Release()
        Xdo("mouseup 1")
        TestHost.WaitFor(Function() False, 1200)
    End Sub

    Private Shared Sub Xdo(Args As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' Each register is read alone into the one-element buffer v. Errs is shared across the reads,
    ''' so the first error fails its assertion. ToArray forces the reads in list order.
    ''' </summary>
    Private Shared Function ReadRegisters(InterfaceParams As String, Unit As Byte, Registers As UShort()) As UShort()
        Dim m As New IxrarixModbus With {.InterfaceParams = InterfaceParams}
        Dim errs As String = ""
        Dim v(0) As UShort
        Return Registers.Select(Function(r)
                                    m.ReadHoldingRegisters(Unit, r, 1, v, errs)
                                    Assert.Equal("", errs)
                                    Return v(0)
                                End Function).ToArray()
    End Function

End Class
