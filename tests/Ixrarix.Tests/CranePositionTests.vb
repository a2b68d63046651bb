''' <summary>
''' The crane position units CRANE1POS..CRANE3POS (Ixrarix6113) feed the crane process data.
''' </summary>
Public Class CranePositionTests

    ''' <summary>
    ''' Loopback address of the simulated position units. It is used both to read back the expected
    ''' positions and to silence unit 01.
    ''' </summary>
    Private Shared ReadOnly Ip As String = TestHost.Address("127.0.0.12")

    <Fact>
    Public Sub PolledPositionsReachTheCraneBuffersFreshAndValid()
        ' Each unit is polled once. Its six values must then appear in the crane buffer with the
        ' same number, equal to the positions the simulated device "0n" at this address reports.
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS")
            For n = 1 To 3
                Assert.True(h.Update(h.Device("CRANE" & n.ToString & "POS"), eDriveAction.GetStatus))
            Next
            Dim Buffers As IxrarixProcessData() = {h.Rix.ProcessDataCrane1, h.Rix.ProcessDataCrane2, h.Rix.ProcessDataCrane3}
            For n = 1 To 3
                Dim pd As IxrarixProcessData = Buffers(n - 1)
                Assert.Equal(6, pd.ActualValue.Length)
                Assert.True(pd.IsValid)
                ' Fresh means the buffer was stamped less than 2 seconds before the check.
                Assert.True(Now.Subtract(pd.TimeStamp).TotalMilliseconds < 2000)
                For a = 0 To 5
                    Assert.Equal(h.Devices.GetPosition(Ip, "0" & n.ToString, a), pd.ActualValue(a))
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AnUnreachableUnitMakesItsDataInvalidAndTheCraneStops()
        Using h As New TestHost("CRANE1POS", "CRANE1", "BR1")
            Dim Pos As RenmeRixler = h.Device("CRANE1POS")
            Dim Cranes As RenmeRixler() = {h.Device("CRANE1"), h.Device("BR1")}
            Dim UpdateCranes = Sub()
                                   For Each Crane As RenmeRixler In Cranes
                                       Assert.True(h.Update(Crane, eDriveAction.GetStatus), Crane.Name)
                                   Next
                               End Sub
            Assert.True(h.Update(Pos, eDriveAction.GetStatus))
            UpdateCranes()
            ' After one poll and one crane update, the crane's axis 0 position equals the position
            ' unit's axis 0.
            Assert.Equal(Pos.DriveAxis(0).CurrentPosition, Cranes(0).DriveAxis(0).CurrentPosition)

            ' Single failed reads between good ones do not add up to a stop.
            For i = 1 To 4
                ' Four rounds of one failed read followed by one good read. ClearErrors after each
                ' recovery lets the unit read normally again. Every crane update must still
                ' succeed, so failures separated by good reads never reach the stopping count.
                h.Devices.SetSilent(Ip, "01", True)
                Assert.True(h.Update(Pos, eDriveAction.GetStatus))
                UpdateCranes()
                h.Devices.SetSilent(Ip, "01", False)
                Pos.ClearErrors()
                Assert.True(h.Update(Pos, eDriveAction.GetStatus))
                UpdateCranes()
            Next

            ' Now the silence persists: the poll itself still returns True, but the unit reports a
            ' communication error and the crane 1 buffer turns invalid.
            h.Devices.SetSilent(Ip, "01", True)
            Assert.True(h.Update(Pos, eDriveAction.GetStatus))
            Assert.True(Pos.HasCommunicationError)
            Assert.False(h.Rix.ProcessDataCrane1.IsValid)
            ' A crane counts failed process data reads and stops with CommError after three.
            For Each Crane As RenmeRixler In Cranes
                ' Each crane is updated up to five times, and the loop exits at the first Update
                ' that returns False. After that, bit &H20 must be set in the error bits and
                ' CanUpdate must be false.
                For i = 1 To 5
                    If Not h.Update(Crane, eDriveAction.GetStatus) Then Exit For
                Next
                Assert.NotEqual(0UI, Crane.DeviceErrorBits And &H20UI)
                Assert.False(Crane.CanUpdate)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AShownPanelKeepsFeedingTheCraneBuffer()
        Using h As New TestHost("CRANE1POS")
            Dim Pos As RenmeRixler = h.Device("CRANE1POS")
            ' Before is taken ahead of showing the panel. A buffer timestamp later than it proves
            ' the panel's own polling wrote the data, without any host Update call.
            Dim Before As Date = Now
            Pos.Appearance = eAppearance.SetupPanel
            Try
                Assert.True(TestHost.WaitFor(Function() h.Rix.ProcessDataCrane1.TimeStamp > Before, 3000))
            Finally
                ' Finally hides the panel again before the host is disposed.
                Pos.Appearance = eAppearance.Hidden
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AConnectionTheDeviceClosesEndsAsACommunicationError()
        Using h As New TestHost("CRANE1POS")
            Dim Pos As RenmeRixler = h.Device("CRANE1POS")
            ' Stopping the simulated devices closes the connection. The next update still returns
            ' True, and the loss shows only as HasCommunicationError.
            h.Devices.Stop()
            Assert.True(h.Update(Pos, eDriveAction.GetStatus))
            Assert.True(Pos.HasCommunicationError)
        End Using
    End Sub

End Class
