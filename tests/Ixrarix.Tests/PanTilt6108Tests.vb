Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

''' <summary>
''' The pan/tilt head Ixrarix6108 (PAN1, one or two axes) as the host and its panels drive it.
''' </summary>
Public Class PanTilt6108Tests

    ''' <summary>
    ''' Loopback address of the simulated pan/tilt unit; device 01 at it is PAN1.
    ''' </summary>
    Private Shared ReadOnly Ip As String = TestHost.Address("127.0.0.11")

    ''' <summary>
    ''' Declares PAN1 with its first axis only (the stand-in, already started, keeps two).
    ''' </summary>
    Private Shared Function OneAxis(h As TestHost) As String
        ' The regex removes the AxisDeclaration with Index 1. The lazy .*? stops at the first
        ' closing tag, so only that axis is dropped. Because . does not match line feeds here, the
        ' declaration must sit on one line.
        Dim f As String = Path.Combine(h.Dir, "Facility.xml")
        File.WriteAllText(f, Regex.Replace(File.ReadAllText(f), "<AxisDeclaration><Index>1</Index>.*?</AxisDeclaration>", ""))
        Return f
    End Function

    <Fact>
    Public Sub InitializesWithTwoAndWithOneAxis()
        Using h As New TestHost("PAN1")
            Dim c As RenmeRixler = h.Device("PAN1")
            Assert.Equal(0UL, c.DeviceErrorBits)
            ' Axis 1 gets the limits −1000..1000 from the device.
            Assert.Equal({-1000, 1000}, {c.DriveAxis(1).MinPos, c.DriveAxis(1).MaxPos})
        End Using
        Using h As New TestHost(False, "PAN1")
            ' The host's simulated devices are stopped and new ones are started from the one-axis
            ' file, so the device itself has a single axis. Finally stops them.
            h.Devices.Stop()
            Dim Device1 = DeviceStandIn.StandIn.Start(OneAxis(h), h.Setup.ConfigPath)
            Try
                h.Start()
                Dim c As RenmeRixler = h.Device("PAN1")
                Assert.Equal(0UL, c.DeviceErrorBits)
                Assert.Equal(1, c.DriveAxis.Count)
                Assert.True(h.MoveTo(c, 0, -80))
            Finally
                Device1.Stop()
            End Try
        End Using
        ' Silent at start: left out and disabled; once it answers, Clear errors identifies it.
        Using h As New TestHost(False, "PAN1")
            ' With unit 01 silent at Start, PAN1 is missing from the device list and stays as the
            ' single preliminary controller. Once it answers, ClearErrors clears its errors,
            ' enables it and loads its axis limits.
            h.Devices.SetSilent(Ip, "01", True)
            h.Start()
            Assert.Null(h.Device("PAN1"))
            Dim c As RenmeRixler = h.Rix.DriveControllersPreliminary.Single()
            h.Devices.SetSilent(Ip, "01", False)
            c.ClearErrors()
            Assert.Equal(0UL, c.DeviceErrorBits)
            Assert.True(c.Enabled)
            Assert.Equal({-1000, 1000}, {c.DriveAxis(1).MinPos, c.DriveAxis(1).MaxPos})
        End Using
    End Sub

    <Fact>
    Public Sub AxisCountMismatchIsLoggedAndTheDeviceLeftOut()
        Using h As New TestHost(False, "PAN1")
            ' Only the host's file loses axis 1, while the running device keeps two. The mismatch
            ' keeps PAN1 out and logs both counts.
            OneAxis(h)
            h.Start()
            Assert.Null(h.Device("PAN1"))
            Assert.Contains("PAN1: Number of device axes is 2, but DriveSetup configures 1", h.LogText())
        End Using
    End Sub

    <Fact>
    Public Sub HostMovesEachAxisAndStopsBoth()
        Using h As New TestHost("PAN1")
            Dim c As RenmeRixler = h.Device("PAN1")
            Assert.True(h.MoveTo(c, 0, 150))
            Assert.True(h.MoveTo(c, 1, -120))
            ' The device's own positions confirm each host move.
            Assert.Equal({150, -120}, {h.Devices.GetPosition(Ip, "01", 0), h.Devices.GetPosition(Ip, "01", 1)})
            c.DriveAxis(0).SetPosition = 900
            c.DriveAxis(1).SetPosition = 900
            Assert.True(h.Update(c, eDriveAction.StartMove))
            ' StopMoving right after StartMove halts both axes. Positions sampled then and again
            ' 300 ms later must be equal.
            Assert.True(h.Update(c, eDriveAction.StopMoving))
            Assert.False(c.DriveAxis(0).IsMoving OrElse c.DriveAxis(1).IsMoving)
            Dim Stopped As Integer() = {h.Devices.GetPosition(Ip, "01", 0), h.Devices.GetPosition(Ip, "01", 1)}
            Threading.Thread.Sleep(300)
            Assert.Equal(Stopped, {h.Devices.GetPosition(Ip, "01", 0), h.Devices.GetPosition(Ip, "01", 1)})
        End Using
    End Sub

    <Fact>
    Public Sub LimitSwitchStopsItsAxisOnlyWithTheFeatureOn()
        Using h As New TestHost("PAN1")
            Dim c As RenmeRixler = h.Device("PAN1")
            ' Axis 1 gets −1000 before the MoveTo of axis 0 to 1000, with the limit-switch feature
            ' off. Neither axis may report StopLimit.
            c.DriveAxis(1).SetPosition = -1000
            Assert.True(h.MoveTo(c, 0, 1000))
            Assert.False(c.DriveAxis(0).StopLimit OrElse c.DriveAxis(1).StopLimit)
            ' The limit-switch feature (config bit &H80) set on the device, then read by the host.
            Dim Bus As IxrarixCmdInterface = CType(c.ComInterface, IxrarixCmdInterface), Rec As String = "", Ans As String = "", Err As String = ""
            ' RDCF reads the config string. The write keeps its first two characters and
            ' everything from the fifth onward, putting "80" in characters three and four.
            ' ReadTedsBackupString then reloads the config into the host.
            Bus.RemoteCmd("#01RDCF" & vbLf, Rec, Err)
            Bus.RemoteCmd("#01WRCF" & Rec.Substring(0, 2) & "80" & Rec.Substring(4) & vbLf, Ans, Err)
            c.ReadTedsBackupString()
            Assert.True(h.Update(c, eDriveAction.GetStatus))
            Assert.True(c.DriveAxis(0).StopLimit AndAlso c.DriveAxis(1).StopLimit)
            c.DriveAxis(1).SetPosition = 0
            ' With StopLimit set, the move of axis 1 back to 0 is refused with the log message,
            ' and the device stays at −1000.
            Assert.True(h.Update(c, eDriveAction.StartMove))
            Assert.Contains("Not started because error flag set.", h.LogText())
            Assert.Equal(-1000, h.Devices.GetPosition(Ip, "01", 1))
        End Using
    End Sub

    ''' <summary>
    ''' Sequential layout mirroring X11's XButtonEvent. Size 192 pads it to the full XEvent size
    ''' that XSendEvent copies.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Size:=192)>
    Private Structure XButtonEvent
        Public Type As Integer
        Public Serial As IntPtr
        Public SendEvent As Integer
        Public Display, Window, Root, Subwindow, Time As IntPtr
        Public X, Y, XRoot, YRoot As Integer
        Public State, Button As UInteger
        Public SameScreen As Integer
    End Structure

    ''' <summary>
    ''' Entry points from libX11.so.6. A zero name pointer opens the display named by the DISPLAY
    ''' environment variable.
    ''' </summary>
    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(Name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XSendEvent(d As IntPtr, w As IntPtr, Propagate As Boolean, Mask As IntPtr, ByRef e As XButtonEvent) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(d As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Holds the left mouse button on a dead-man button for a few panel ticks, as an operator
    ''' does: pointer on the button, press, wait, release.
    ''' </summary>
    Private Shared Sub Hold(b As Control, Ms As Integer)
        ' The pointer is moved to the button's centre first, so the event coordinates and the real
        ' pointer agree.
        Dim At As New Drawing.Point(b.Width \ 2, b.Height \ 2)
        Cursor.Position = b.PointToScreen(At)
        For Each Down As Boolean In {True, False}
            Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
            ' A display is opened per event. Type 4 is ButtonPress and 5 is ButtonRelease, masks 4
            ' and 8 are ButtonPressMask and ButtonReleaseMask, and State &H100 (Button1Mask) marks
            ' the button held at release.
            Dim e As New XButtonEvent With {.Type = If(Down, 4, 5), .Display = d, .Window = b.Handle, .X = At.X, .Y = At.Y,
                .XRoot = Cursor.Position.X, .YRoot = Cursor.Position.Y, .Button = 1, .SameScreen = 1, .State = If(Down, 0UI, &H100UI)}
            XSendEvent(d, b.Handle, True, New IntPtr(If(Down, 4, 8)), e)
            XCloseDisplay(d)
            ' The press is held for Ms, and 1.5 s is left after the release.
            TestHost.WaitFor(Function() False, If(Down, Ms, 1500))
        Next
    End Sub

    ''' <summary>
    ''' Types the answer into the next input box once it is open.
    ''' </summary>
    Private Shared Sub Answer(Text As String)
        ' The timer is started before the click that opens the modal input box, because that click
        ' blocks the caller. Every 100 ms it looks for an open form with an AcceptButton, disposes
        ' itself on the first hit, fills the first text box and accepts.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(x) x.AcceptButton IsNot Nothing)
                               If f Is Nothing Then Exit Sub
                               t.Dispose()
                               f.Controls.OfType(Of TextBox).First().Text = Text
                               f.AcceptButton.PerformClick()
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub OperatorPanelStepsSetsAndMovesEachAxisAndSetupPanelEscRunsUntilStop()
        Using h As New TestHost("PAN1")
            Dim c As Ixrarix6108 = CType(h.Device("PAN1"), Ixrarix6108)
            h.MainForm.Controls.Add(c)
            h.MainForm.ClientSize = c.Size
            h.MainForm.Show()
            c.Appearance = eAppearance.OperatorPanel
            ' The operator panel is ready once its label shows 0; the button clicks follow only
            ' then.
            Assert.True(TestHost.WaitFor(Function() c.Label131.Text = "0"))
            c.Button16.PerformClick()
            c.Button14.PerformClick()
            c.Button18.PerformClick()
            c.Button21.PerformClick()
            c.Button26.PerformClick()
            ' Holding each dead-man button for 4.5 s lets the axes reach 180 and −200, as set by
            ' the preceding clicks.
            Hold(c.IxrarixDeadmanButton1, 4500)
            Hold(c.IxrarixDeadmanButton2, 4500)
            Assert.Equal({180, -200}, {h.Devices.GetPosition(Ip, "01", 0), h.Devices.GetPosition(Ip, "01", 1)})
            ' A set position past MAX is taken as MAX.
            c.Button15.PerformClick()
            ' A requested position beyond MAX is stored as 1000.
            c.Button18.PerformClick()
            Assert.Equal(1000, c.DriveAxis(0).mSetPositionRequested)

            ' ESC limit run of axis 2 towards MAX while the host keeps the device disabled, then STOP.
            c.Enabled = False
            ' Answer is armed before Button1 opens the box. Button7 stops the run after 1 s, so
            ' the position must lie between −150 and 999, stay unchanged 300 ms later, and the
            ' device must remain disabled.
            c.Appearance = eAppearance.SetupPanel
            Answer("MAX")
            c.Button1.PerformClick()
            TestHost.WaitFor(Function() False, 1000)
            c.Button7.PerformClick()
            Dim Stopped As Integer = h.Devices.GetPosition(Ip, "01", 1)
            Assert.InRange(Stopped, -150, 999)
            TestHost.WaitFor(Function() False, 300)
            Assert.Equal(Stopped, h.Devices.GetPosition(Ip, "01", 1))
            Assert.False(c.Enabled)
        End Using
    End Sub

End Class
