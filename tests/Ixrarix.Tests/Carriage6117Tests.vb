''' <summary>
''' The 6117 carriage CARR1 (bus 05) with its 6116 cable tensioner (bus 06 on the same connection).
''' </summary>
Public Class Carriage6117Tests

    Private Shared ReadOnly Ip As String = TestHost.Address("127.0.0.11")

    ''' <summary>
    ''' Clicks the button; a modal dialog it opens (message or input box) is answered with Answer.
    ''' </summary>
    Private Shared Sub ClickAnswering(b As Button, Optional Answer As String = "")
        ' A WinForms timer ticks on the UI thread and keeps firing while PerformClick blocks
        ' inside the dialog's modal message loop, so the answer has to come from the tick rather
        ' than after the click.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Each modal form open at a tick gets every TextBox directly on it
                               ' set to Answer and is closed with OK. Stopping the timer at the
                               ' first one keeps later ticks from answering again.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                   t.Stop()
                                   For Each tb As TextBox In f.Controls.OfType(Of TextBox)
                                       tb.Text = Answer
                                   Next
                                   f.DialogResult = DialogResult.OK
                               Next
                           End Sub
        t.Start()
        b.PerformClick()
        ' Disposing after the click returns stops a timer that never found a modal form, so it
        ' cannot answer some later dialog.
        t.Dispose()
    End Sub

    <Fact>
    Public Sub CarriageWithTensionerInitializesAndIsKept()
        Using h As New TestHost("CARR1")
            Dim c As Ixrarix6117 = CType(h.Device("CARR1"), Ixrarix6117)
            Assert.Equal(0UI, c.DeviceErrorBits)
            Assert.False(c.HasCommunicationError)
            ' After start-up the carriage has no error bits, its axis limit reads 1000, and the
            ' tensioner status reads &H100.
            Assert.Equal(1000, c.DriveAxis(0).MaxPos)
            Assert.Equal(&H100UI, c.Ixrarix61161.StatusBits)
            Assert.True(h.Update(c, eDriveAction.GetStatus))
        End Using
        ' A tensioner that does not answer makes the carriage a communication error: it is dropped.
        Using h As New TestHost(False, "CARR1")
            h.Devices.SetSilent(Ip, "06", True)
            h.Start()
            ' A controller dropped for a communication error is absent from the host's devices, so
            ' the lookup gives Nothing.
            Assert.Null(h.Device("CARR1"))
            Assert.Contains("TMOEH Timeout for #06IDFY", h.LogText())
            ' Its init task still runs; the stand-in must outlive it.
            Dim c As RenmeRixler = h.Rix.DriveControllersPreliminary(0)
            Assert.True(TestHost.WaitFor(Function() (c.DeviceErrorBits And eDevErr.NotInitialized) = 0))
        End Using
    End Sub

    <Fact>
    Public Sub HostMovesTheCarriageWithTheTensionerFollowingAndATensionerErrorStopsIt()
        Using h As New TestHost("CARR1")
            Dim c As Ixrarix6117 = CType(h.Device("CARR1"), Ixrarix6117)
            ' A stop before the delayed MRUN (two cycles after the tensioner is switched on) cancels the run.
            Dim Start As Integer = h.Devices.GetPosition(Ip, "05", 0)
            c.DriveAxis(0).SetPosition = 400
            Assert.True(h.Update(c, eDriveAction.StartMove))
            Assert.True(h.Update(c, eDriveAction.StopMoving))
            ' Three status cycles cover the two-cycle delay, so a run that had not been cancelled
            ' would have been sent by now.
            For i = 1 To 3
                Assert.True(h.Update(c, eDriveAction.GetStatus))
            Next
            Threading.Thread.Sleep(300)
            Assert.Equal(Start, h.Devices.GetPosition(Ip, "05", 0))
            ' At each target the tensioner is in position mode with set point |target| \ 4 (400
            ' gives 100, -300 gives 75), and a stop plus one status cycle return it to idle.
            For Each Target As Integer In {400, -300}
                Assert.True(h.MoveTo(c, 0, Target))
                Assert.Equal(Target, h.Devices.GetPosition(Ip, "05", 0))
                Assert.Equal(Ixrarix6116.eTensionControlMode.Position, c.Ixrarix61161.TensionControlMode)
                Assert.Equal(CUShort(Math.Abs(Target) \ 4), c.Ixrarix61161.PositionSetPoint)
                Assert.True(h.Update(c, eDriveAction.StopMoving))
                Assert.True(h.Update(c, eDriveAction.GetStatus))
                Assert.Equal(Ixrarix6116.eTensionControlMode.Idle, c.Ixrarix61161.TensionControlMode)
            Next
            ' 5000 lies beyond MaxPos 1000, so the setter throws here. The operator panel at the
            ' end clamps instead.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() c.DriveAxis(0).SetPosition = 5000)

            c.DriveAxis(0).SetPosition = 900
            Assert.True(h.Update(c, eDriveAction.StartMove))
            ' ContinueMove is repeated until the axis reports moving, so the tensioner error below
            ' hits a running move.
            Assert.True(TestHost.WaitFor(Function() h.Update(c, eDriveAction.ContinueMove) AndAlso c.DriveAxis(0).IsMoving))
            h.Devices.SetTensionerError(Ip, "06", &H41)
            Assert.True(h.Update(c, eDriveAction.ContinueMove))
            ' The tensioner's error bits &H41 are carried into the carriage's error bits together
            ' with the TensionDeviceError flag.
            Assert.Equal(eDevErr.TensionDeviceError Or &H41UI, c.DeviceErrorBits)
            Dim Stopped As Integer = h.Devices.GetPosition(Ip, "05", 0)
            Threading.Thread.Sleep(300)
            Assert.Equal(Stopped, h.Devices.GetPosition(Ip, "05", 0))
            ' With the tensioner error still set, a plain status update reports failure.
            Assert.False(c.UpdateDrive(eDriveAction.GetStatus))
        End Using
    End Sub

    <Fact>
    Public Sub ALimitSwitchStopIsHeldFiveSecondsAfterTheSwitchOpens()
        Using h As New TestHost(False, "CARR1")
            ' Feature bit &H80: the limit switch (status bit &H4) counts.
            h.Devices.SetDriveConfigByte(Ip, "05", 1, &H80)
            ' Starting only now means the initialization reads the feature byte set above.
            h.Start()
            Dim c As RenmeRixler = h.Device("CARR1")
            ' Axis 0 reports status bit &H4 toggled for one status cycle, which reads as the limit
            ' switch tripping; 0 puts the status back as computed.
            h.Devices.SetDriveFlags(Ip, "05", 0, &H4)
            Assert.True(h.Update(c, eDriveAction.GetStatus))
            h.Devices.SetDriveFlags(Ip, "05", 0, 0)
            Assert.True(h.Update(c, eDriveAction.GetStatus))
            ' The stop is still held after the switch has opened. The 8000 ms wait gives the
            ' five-second hold room to expire.
            Assert.True(c.DriveAxis(0).StopLimit)
            Assert.Contains("Limit switch activated", h.LogText())
            Assert.True(TestHost.WaitFor(Function() h.Update(c, eDriveAction.GetStatus) AndAlso Not c.DriveAxis(0).StopLimit, 8000))
        End Using
    End Sub

    <Fact>
    Public Sub SetupAndOperatorPanelsDriveCarriageAndTensioner()
        Using h As New TestHost("CARR1")
            Dim c As Ixrarix6117 = CType(h.Device("CARR1"), Ixrarix6117)
            Dim t As Ixrarix6116 = c.Ixrarix61161
            ' The backup taken here, before the TEDS edit, is what From TBK shows later (0 and 5).
            IxrarixDriveServices.MakeBackupForAllDevices(h.Rix.DriveControllers)
            c.DriveAxis(0).SetPosition = 900
            Assert.True(h.Update(c, eDriveAction.StartMove))
            Assert.True(TestHost.WaitFor(Function() h.Update(c, eDriveAction.ContinueMove) AndAlso c.DriveAxis(0).IsMoving))
            h.MainForm.Controls.Add(c)
            h.MainForm.Show()
            c.Appearance = eAppearance.SetupPanel
            Try
                ' STOP, ESC limit run and Read (GMDV).
                c.Button7.PerformClick()
                Dim Pos As Integer = h.Devices.GetPosition(Ip, "05", 0)
                Threading.Thread.Sleep(300)
                Assert.Equal(Pos, h.Devices.GetPosition(Ip, "05", 0))
                ' Button8 asks for a target in a dialog; answering MAX sends the carriage toward
                ' its maximum, so the position grows.
                ClickAnswering(c.Button8, "MAX")
                Assert.True(h.Devices.GetPosition(Ip, "05", 0) > Pos)
                c.Button1.PerformClick()
                ' Read shows the position as four hex digits of its 16-bit value; for example, 900
                ' gives 0384.
                Assert.Equal(CShort(h.Devices.GetPosition(Ip, "05", 0)).ToString("X04"), c.Label8.Text)

                ' TEDS: write and flash, read back, then From TBK shows the backup.
                Assert.True(TestHost.WaitFor(Function() c.TextBox10.Text = "1000"))
                c.TextBox11.Text = "10"
                ' Button6 writes and flashes the park position 10 after a confirmation dialog.
                ' Then 77 is typed so that the read-back below must overwrite it with the stored
                ' 10.
                ClickAnswering(c.Button6)
                c.TextBox11.Text = "77"
                c.Button5.PerformClick()
                Assert.True(TestHost.WaitFor(Function() c.TextBox11.Text = "10"))
                Assert.Equal(10, c.DriveAxis(0).ParkPosition)
                ' From TBK fills the fields from the backup, not from the drive, hence 0 and 5
                ' instead of 10.
                c.Button2.PerformClick()
                Assert.Equal("0", c.TextBox11.Text)
                Assert.Equal("5", c.TextBox12.Text)

                ' Tension mode buttons; Clear Status clears carriage and tensioner.
                c.TabControl1.SelectedTab = c.TabPage2
                t.TextBox1.Text = "120"
                t.Button3.PerformClick()
                Assert.Equal(Ixrarix6116.eTensionControlMode.Force, t.TensionControlMode)
                Assert.Equal(CShort(120), t.ForceSetPoint)
                t.Button1.PerformClick()
                Assert.Equal(Ixrarix6116.eTensionControlMode.Idle, t.TensionControlMode)
                h.Devices.SetTensionerError(Ip, "06", &H8)
                ' The error reaches t.ErrorBits only through the shown panel's own polling, so the
                ' test waits for it.
                Assert.True(TestHost.WaitFor(Function() t.ErrorBits = &H8UI))
                c.TabControl1.SelectedTab = c.TabPage1
                c.Button4.PerformClick()
                ' Clear Status on the carriage tab also clears the tensioner's error bits.
                Assert.Equal(0UI, t.ErrorBits)

                ' Operator panel: a target beyond MaxPos is set to MaxPos; an idle tensioner is no error.
                c.Appearance = eAppearance.OperatorPanel
                c.TextBox14.Text = "5000"
                ' The 5000 typed into the operator panel is clamped to MaxPos 1000 rather than
                ' rejected as by the setter.
                c.Button17.PerformClick()
                Assert.True(TestHost.WaitFor(Function() c.DriveAxis(0).SetPosition = 1000))
                ' The tensioner was left idle above, and the status tooltip reports that without
                ' counting it as an error.
                Assert.True(TestHost.WaitFor(Function() c.ToolStripStatusLabel2.ToolTipText = "Tensioner is idle"))
            Finally
                ' A shown panel polls on its own timer, also after the test.
                c.Appearance = eAppearance.Hidden
            End Try
        End Using
    End Sub

End Class
