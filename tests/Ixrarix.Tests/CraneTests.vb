Imports System.Xml

''' <summary>
''' The crane controllers 6221, 6222, 6223 and 6223SIM through RenmeRix as the host joins them,
''' against the stand-in's WebIO modules and crane plant (positions through CRANE1POS..CRANE3POS).
''' </summary>
Public Class CraneTests

    ''' <summary>
    ''' One host cycle: the crane position units are polled, then the crane is updated.
    ''' </summary>
    Private Shared Function Cycle(h As TestHost, c As RenmeRixler, Action As eDriveAction) As Boolean
        ' WaitFor with a condition that never holds simply waits 10 ms, so the simulated motion
        ' advances between cycles.
        TestHost.WaitFor(Function() False, 10)
        ' Every IXRARIX6113 unit is polled first so the crane reads fresh process data. The poll
        ' results are ignored; only the crane's own update result is returned.
        For Each p As RenmeRixler In h.Rix.DriveControllers
            If p.Model = "IXRARIX6113" Then h.Update(p, eDriveAction.GetStatus)
        Next
        Return h.Update(c, Action)
    End Function

    Private Shared Function Busy(c As RenmeRixler) As Boolean
        Return (c.DeviceStatusBits And eStatusBits.Busy) <> 0
    End Function

    ''' <summary>
    ''' Sets the targets (axis, target, axis, target ...), starts and continues until the crane is
    ''' idle with its axes at rest (a 6221 has no Busy bit: until its axes are at their targets);
    ''' Watch runs after each update. The number of updates, or -1.
    ''' </summary>
    Private Shared Function Move(h As TestHost, c As RenmeRixler, Watch As Action, ParamArray AxisTargets As Integer()) As Integer
        ' A status cycle loads the crane's state before the targets are set. AxisTargets is read
        ' in pairs, so it must have an even length.
        If Not Cycle(h, c, eDriveAction.GetStatus) Then Return -1
        For i As Integer = 0 To AxisTargets.Length - 1 Step 2
            c.DriveAxis(AxisTargets(i)).SetPosition = AxisTargets(i + 1)
        Next
        If Not Cycle(h, c, eDriveAction.StartMove) Then Return -1
        ' At most 80 continue cycles run, and -1 is returned if the crane is not at rest by then.
        ' The first two cycles are never taken as the end, so a crane that has not yet raised Busy
        ' after StartMove does not count as idle.
        For n As Integer = 1 To 80
            If Not Cycle(h, c, eDriveAction.ContinueMove) Then Return -1
            If Watch IsNot Nothing Then Watch()
            ' Every axis must be standing still. A 6221 additionally needs DestinationReached on
            ' each axis; other models only need the Busy bit clear.
            If n > 2 AndAlso Not Busy(c) AndAlso c.DriveAxis.All(Function(a) Not a.IsMoving AndAlso (a.DestinationReached OrElse c.Model <> "IXRARIX6221")) Then Return n
        Next
        Return -1
    End Function

    Private Shared Sub Click(Button As Control)
        ' OnClick is protected, so it is invoked through reflection. This raises the button's
        ' Click handlers even though the button is not on a shown form.
        Button.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Button, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub CranesInitializeFromTheirConfigsAndAnUnreadableConfigDropsOnlyThatCrane()
        ' False delays Start so the facility file can be edited before the host reads it.
        Using h As New TestHost(False, "CRANE1POS", "CRANE2POS", "CRANE3POS", "CRANE1", "CRANES", "BR1", "BR2", "BR3", "BRSIM")
            ' A second 6221 whose crane config file is missing.
            Dim f As String = Path.Combine(h.Dir, "Facility.xml")
            Dim Doc As New XmlDocument
            Doc.Load(f)
            ' CRANE1's declaration is cloned deep, renamed CRANE1B, and its second ConfigData
            ' string is pointed at a crane config file that does not exist. Start then sees ten
            ' declarations.
            Dim Crane1 As XmlNode = Doc.SelectSingleNode("//IxrarixDriveDeclaration[Name='CRANE1']")
            Dim Crane1B As XmlNode = Crane1.CloneNode(True)
            Crane1B.SelectSingleNode("Name").InnerText = "CRANE1B"
            Crane1B.SelectSingleNode("ConfigData/string[2]").InnerText = "CRANECFG=missing.xml"
            Crane1.ParentNode.AppendChild(Crane1B)
            Doc.Save(f)
            h.Start()

            Dim Log As String = h.LogText()
            ' Only the clone fails: ten declared, nine initialized, and the six other cranes keep
            ' zero error bits.
            Assert.Contains("DriveController initialize failed, Name: CRANE1B - Datei ", Log)
            Assert.Contains("Total DriveControllers declared: 10, Initialized: 9", Log)
            For Each Name As String In {"CRANE1", "CRANES", "BR1", "BR2", "BR3", "BRSIM"}
                Assert.Equal(0UI, h.Device(Name).DeviceErrorBits)
            Next
            ' Lines are split on line feeds; exactly nine must report a Web-IO as successfully
            ' opened.
            Assert.Equal(9, Log.Split(CChar(vbLf)).Count(Function(l) l.Contains("Web-IO") AndAlso l.Contains("successfully opened")))
            Assert.Equal("4711", h.Device("BR1").Serial)
            Assert.Equal(20000, h.Device("CRANES").DriveAxis(0).MinPos)
        End Using
    End Sub

    <Fact>
    Public Sub PeriodicUpdateBringsPositionsAndInputBitsToTheAxesAndTheirPanels()
        Using h As New TestHost("CRANE1POS", "BR1")
            Dim Br As Ixrarix6223 = CType(h.Device("BR1"), Ixrarix6223)
            Dim K1 As String = TestHost.Address("127.0.0.33"), K2 As String = TestHost.Address("127.0.0.34")
            Assert.True(Cycle(h, Br, eDriveAction.GetStatus))
            ' BR1's X axis takes axis 0 of position unit 01 at 127.0.0.12.
            Assert.Equal(h.Devices.GetPosition(TestHost.Address("127.0.0.12"), "01", 0), Br.DriveAxis(0).CurrentPosition)
            Assert.True(Br.DriveEnable)
            Assert.False(Br.IsEmergencyStop)

            ' Emergency input twice (escape) and the NotHalt status gone (stop); Zustimm key off.
            h.Devices.SetWebIoInputs(K2, &H40)
            h.Devices.SetWebIoInputs(K1, &H100)
            ' The first cycle after changing the inputs is not checked. The second must succeed
            ' and show escape and stop set with drive enable dropped.
            Cycle(h, Br, eDriveAction.GetStatus)
            Assert.True(Cycle(h, Br, eDriveAction.GetStatus))
            Assert.True(Br.IsEmergencyEscape)
            Assert.True(Br.IsEmergencyStop)
            Assert.False(Br.DriveEnable)

            ' The operator panel's "Periodic update" fills the axis panels.
            h.MainForm.Controls.Add(Br)
            h.MainForm.Show()
            Br.Appearance = eAppearance.OperatorPanel
            Br.CheckBox10.Checked = True
            Assert.True(TestHost.WaitFor(Function()
                                             h.Update(h.Device("CRANE1POS"), eDriveAction.GetStatus)
                                             Return Br.IxrarixCraneAxis1.Label2.Text = "30000 mm"
                                         End Function, 5000))
            ' The axis panels also show the axis letter and the text box value, here "X" and
            ' "5000".
            Assert.Equal("X", Br.IxrarixCraneAxis1.GroupBox2.Text)
            Assert.Equal("5000", Br.IxrarixCraneAxis2.TextBox1.Text)
            ' Unchecking ends the periodic update before the host is disposed.
            Br.CheckBox10.Checked = False
        End Using
    End Sub

    <Fact>
    Public Sub Bridge6223MovesTwoAxesInTurnAndComesToRestWithinTolerance()
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS", "BR1", "BR2", "BR3")
            Dim Br As RenmeRixler = h.Device("BR1")
            ' The move must finish within 40 cycles. Tolerances are ±50 on X and ±20 on Y, and
            ' both axes must report DestinationReached.
            Assert.InRange(Move(h, Br, Nothing, 0, 28000, 1, 5150), 1, 40)
            Assert.InRange(Br.DriveAxis(0).CurrentPosition, 27950, 28050)
            Assert.InRange(Br.DriveAxis(1).CurrentPosition, 5130, 5170)
            Assert.True(Br.DriveAxis(0).DestinationReached AndAlso Br.DriveAxis(1).DestinationReached)

            ' A target inside the braking distance cannot be driven: the sequence ends all the same.
            Assert.InRange(Move(h, Br, Nothing, 0, 28150), 1, 10)

            ' Harmless mistakes: a target outside the limits, a start while busy.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Br.DriveAxis(1).SetPosition = 10001)
            ' A second StartMove while the first move runs still returns True but leaves
            ' WrongStartCondition as the only error bit. The following ContinueMove then fails.
            Br.DriveAxis(0).SetPosition = 27000
            Assert.True(Cycle(h, Br, eDriveAction.StartMove))
            Assert.True(Cycle(h, Br, eDriveAction.StartMove))
            Assert.Equal(CUInt(RenmeRixlerBase.eErrorBits.WrongStartCondition), Br.DeviceErrorBits)
            Assert.False(Cycle(h, Br, eDriveAction.ContinueMove))
        End Using
    End Sub

    <Fact>
    Public Sub Cranes6222MoveInTurnWithCrane1WaitingForCrane2AndAStopLeavesNoCraneSelected()
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS", "CRANES")
            Dim c As RenmeRixler = h.Device("CRANES")
            ' Crane 1's target lies within its distance limit above crane 2 until crane 2 has moved.
            Dim Crane1Waited As Boolean = False
            ' Watch ORs in every cycle, so Crane1Waited stays true once axis 0 has been seen in
            ' CollisionWait while axis 3 moves.
            Assert.InRange(Move(h, c, Sub() Crane1Waited = Crane1Waited Or (c.DriveAxis(0).CollisionWait AndAlso c.DriveAxis(3).IsMoving), 0, 24000, 3, 18500), 1, 80)
            Assert.True(Crane1Waited)
            Assert.InRange(c.DriveAxis(0).CurrentPosition, 23950, 24050)
            Assert.InRange(c.DriveAxis(3).CurrentPosition, 18450, 18550)

            ' A stop right as the next move selects trolley Y21 leaves no crane selected.
            c.DriveAxis(4).SetPosition = 5200
            Assert.True(Cycle(h, c, eDriveAction.StartMove))
            Assert.True(Cycle(h, c, eDriveAction.ContinueMove))
            Assert.True(Cycle(h, c, eDriveAction.StopMoving))
            Assert.True(Cycle(h, c, eDriveAction.ContinueMove))
            Assert.False(Busy(c))
            Assert.Equal(0US, h.Devices.GetWebIoOutputs(TestHost.Address("127.0.0.31")))
        End Using
    End Sub

    <Fact>
    Public Sub Crane6221MovesItsAxesInTurnAndComesBackForATargetChangedOnTheWay()
        Using h As New TestHost("CRANE1POS", "CRANE1")
            Dim c As RenmeRixler = h.Device("CRANE1")
            Dim Changed As Boolean = False
            ' The target of axis 0 is changed once, the first time axis 2 is seen moving. Move
            ' must still end with axis 0 within ±50 of the new 29500 and with no error bits.
            Dim NewTarget = Sub()
                                If Not Changed AndAlso c.DriveAxis(2).IsMoving Then c.DriveAxis(0).SetPosition = 29500 : Changed = True
                            End Sub
            Assert.InRange(Move(h, c, NewTarget, 0, 29700, 2, 5150), 1, 40)
            Assert.True(Changed)
            Assert.InRange(c.DriveAxis(0).CurrentPosition, 29450, 29550)
            Assert.InRange(c.DriveAxis(2).CurrentPosition, 5130, 5170)
            Assert.Equal(0UI, c.DeviceErrorBits)
        End Using
    End Sub

    <Fact>
    Public Sub BridgeStopsOnAnAxisStopButtonAndWhenTheHostStopsUpdating()
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS", "BR1", "BR2", "BR3")
            Dim Br As Ixrarix6223 = CType(h.Device("BR1"), Ixrarix6223)
            Dim K1 As String = TestHost.Address("127.0.0.33")
            ' Sets the X target, starts the move, then continues up to 10 cycles until axis 0
            ' reports moving. Returns False if it never does.
            Dim StartX = Function(Target As Integer) As Boolean
                             Br.DriveAxis(0).SetPosition = Target
                             Cycle(h, Br, eDriveAction.StartMove)
                             For n As Integer = 1 To 10
                                 Cycle(h, Br, eDriveAction.ContinueMove)
                                 If Br.DriveAxis(0).IsMoving Then Return True
                             Next
                             Return False
                         End Function
            Cycle(h, Br, eDriveAction.GetStatus)
            Assert.True(StartX(25000))
            ' The click alone must clear every output of the WebIO at K1, end Busy and halt axis
            ' 0's operating stopwatch.
            Click(Br.IxrarixCraneAxis3.Button2)
            Assert.Equal(0US, h.Devices.GetWebIoOutputs(K1))
            Assert.False(Busy(Br))
            Assert.False(Br.DriveAxis(0).OperatingStopwatch.IsRunning)

            ' No update for longer than the dead man time (3 s).
            Assert.True(StartX(26000))
            ' After StartX no more cycles run. Within 5 s the error bits must equal Timeout, and
            ' the equality check means Timeout must be the only bit set.
            Assert.True(TestHost.WaitFor(Function() Br.DeviceErrorBits = CUInt(RenmeRixlerBase.eErrorBits.Timeout), 5000))
            ' The timer thread sets the error bit first and writes the stop bits after it.
            Assert.True(TestHost.WaitFor(Function() h.Devices.GetWebIoOutputs(K1) = 0, 2000))
            ' Once the outputs are cleared, Busy is off and the log carries the dead man message.
            Assert.False(Busy(Br))
            Assert.Contains("Stopped by dead man timer.", h.LogText())
        End Using
    End Sub

    <Fact>
    Public Sub BridgesStopOnACollisionAndWaitForANeighbourOnItsWay()
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS", "BR1", "BR2", "BR3")
            Dim Br1 As RenmeRixler = h.Device("BR1"), Br2 As RenmeRixler = h.Device("BR2"), Br3 As RenmeRixler = h.Device("BR3")
            ' BR1 towards BR2 (at rest at 20000, same track) is stopped by the collision check.
            Cycle(h, Br2, eDriveAction.GetStatus)
            ' BR2 gets two status cycles and BR1 one before BR1 is sent to 21000. The continue
            ' loop ends at the first failed cycle.
            Cycle(h, Br2, eDriveAction.GetStatus)
            Cycle(h, Br1, eDriveAction.GetStatus)
            Br1.DriveAxis(0).SetPosition = 21000
            Cycle(h, Br1, eDriveAction.StartMove)
            For n As Integer = 1 To 40
                If Not Cycle(h, Br1, eDriveAction.ContinueMove) Then Exit For
            Next
            ' CollisionCondition is the only error bit, axis 0 reports StopCollision, and BR1
            ' halts between 21050 and 21600. ClearErrors then frees BR1 again.
            Assert.Equal(CUInt(RenmeRixlerBase.eErrorBits.CollisionCondition), Br1.DeviceErrorBits)
            Assert.True(Br1.DriveAxis(0).StopCollision)
            Assert.InRange(Br1.DriveAxis(0).CurrentPosition, 21050, 21600)
            Br1.ClearErrors()

            ' BR3 (own track) may pass BR2 only once BR2 has reached its target (OEM distance rule).
            Assert.InRange(Move(h, Br2, Nothing, 0, 14000), 1, 40)
            ' BR2 is parked at 14000. Then BR2 to 12000 and BR3 to 16000 are started together and
            ' continued alternately. Br3Waited latches any cycle in which BR3 waited while BR2 had
            ' not yet reached its target.
            Cycle(h, Br3, eDriveAction.GetStatus)
            Br2.DriveAxis(0).SetPosition = 12000
            Br3.DriveAxis(0).SetPosition = 16000
            Cycle(h, Br2, eDriveAction.StartMove)
            Cycle(h, Br3, eDriveAction.StartMove)
            Dim Br3Waited As Boolean = False
            For n As Integer = 1 To 60
                Cycle(h, Br2, eDriveAction.ContinueMove)
                Cycle(h, Br3, eDriveAction.ContinueMove)
                Br3Waited = Br3Waited Or (Br3.DriveAxis(0).CollisionWait AndAlso Not Br2.DriveAxis(0).DestinationReached)
                ' The loop ends once both bridges are idle after the first two cycles, or after 60
                ' cycles.
                If n > 2 AndAlso Not Busy(Br2) AndAlso Not Busy(Br3) Then Exit For
            Next
            Assert.True(Br3Waited)
            Assert.InRange(Br2.DriveAxis(0).CurrentPosition, 11950, 12050)
            Assert.InRange(Br3.DriveAxis(0).CurrentPosition, 15950, 16050)
        End Using
    End Sub

    <Fact>
    Public Sub SimulatedBridgeMovesWithoutAnyDevice()
        Using h As New TestHost("BRSIM")
            Dim Sim As RenmeRixler = h.Device("BRSIM")
            ' The simulated bridge reaches its targets exactly, with no tolerance and no error
            ' bits.
            Assert.InRange(Move(h, Sim, Nothing, 0, 3000, 1, 150), 1, 40)
            Assert.Equal(3000, Sim.DriveAxis(0).CurrentPosition)
            Assert.Equal(150, Sim.DriveAxis(1).CurrentPosition)
            Assert.Equal(0UI, Sim.DeviceErrorBits)
        End Using
    End Sub

    <Fact>
    Public Sub BridgeRemoteKeysOnItsWebIoInputsReachTheRemoteControlExecuter()
        Using h As New TestHost(False, "CRANE1POS", "BR1")
            Dim Calls As New List(Of String)
            ' The executer may be called from another thread, so the list is locked. Each call is
            ' recorded as "Action Name Direction".
            h.Rix.RemoteControlExecuter = Sub(Name As String, Direction As RenmeRix.eRemoteDirection, Action As RenmeRix.eRemoteAction)
                                              SyncLock Calls
                                                  Calls.Add(Action.ToString & " " & Name & " " & Direction.ToString)
                                              End SyncLock
                                          End Sub
            ' The executer is assigned before Start so that the first key cycle already reaches
            ' it.
            h.Start()
            Dim Br As RenmeRixler = h.Device("BR1"), K1 As String = TestHost.Address("127.0.0.33")
            ' Radio on, automatic release off, front hoist selected: the left sail's hoist-up key,
            ' held for two updates, then released.
            h.Devices.SetWebIoInputs(K1, &H489)
            Cycle(h, Br, eDriveAction.GetStatus)
            Cycle(h, Br, eDriveAction.GetStatus)
            h.Devices.SetWebIoInputs(K1, &H401)
            Cycle(h, Br, eDriveAction.GetStatus)
            ' A key without the radio is ignored.
            h.Devices.SetWebIoInputs(K1, &H89)
            Cycle(h, Br, eDriveAction.GetStatus)
            ' The two held cycles give a start and a continue, the release gives a stop, and the
            ' input without the radio adds no call. The list must match in order.
            Assert.Equal({"DriveStart WINCH2-0 MAXPOS", "DriveContinue WINCH2-0 MAXPOS", "DriveStop WINCH2-0 MAXPOS"}, Calls)
        End Using
    End Sub

End Class
