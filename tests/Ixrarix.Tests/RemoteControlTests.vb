''' <summary>
''' The remote control box (Ixrarix6226 REMOTECONTROL) as RenmeRix interprets its inputs.
''' </summary>
Public Class RemoteControlTests

    ''' <summary>
    ''' The box's web IO address; every SetWebIoInputs and GetWebIoOutputs call in these tests uses
    ''' it.
    ''' </summary>
    Private Shared ReadOnly BoxIp As String = TestHost.Address("127.0.0.39")
    ''' <summary>
    ''' Address of the crane position units; GetCraneOutputs reads the word a unit passes on to its
    ''' device at this address.
    ''' </summary>
    Private Shared ReadOnly PosIp As String = TestHost.Address("127.0.0.12")

    ''' <summary>
    ''' Replaces the remote control executor so that each request the box raises is appended to
    ''' Requests as "action device direction" rather than executed; tests compare the whole list, so
    ''' order and count matter.
    ''' </summary>
    Private Class Recorder
        Friend ReadOnly Requests As New List(Of String)
        Private ReadOnly h As TestHost
        Private ReadOnly Box As RenmeRixler

        Friend Sub New(h As TestHost)
            Me.h = h
            Me.Box = h.Device("REMOTECONTROL")
            ' The lambda reads h.Rix.RemoteControlRequest when it is invoked, so it records
            ' whatever request is current at that moment.
            h.Rix.RemoteControlExecuterFaw = Sub()
                                                 With h.Rix.RemoteControlRequest
                                                     Me.Requests.Add(.DriveAction.ToString & " " & .DeviceName & " " & .MoveDirection.ToString)
                                                 End With
                                             End Sub
        End Sub

        ''' <summary>
        ''' One poll of the box with these inputs; the queued executor has run when it returns.
        ''' </summary>
        Friend Sub Poll(Inputs As UShort)
            h.Devices.SetWebIoInputs(BoxIp, Inputs)
            Assert.True(h.Update(Me.Box, eDriveAction.GetStatus))
        End Sub
    End Class

    <Fact>
    Public Sub BoxInitializesShowsItsInputsAndWritesLampAndHorn()
        Using h As New TestHost("REMOTECONTROL")
            Dim Box As RenmeRixler = h.Device("REMOTECONTROL")
            Box.DeviceOutputBits = &HC00UI
            ' The &H105 input word must come back unchanged in DeviceInputBits after one poll.
            h.Devices.SetWebIoInputs(BoxIp, &H105)
            Assert.True(h.Update(Box, eDriveAction.GetStatus))
            Assert.Equal(&H105UI, Box.DeviceInputBits)
            Assert.Equal(CUShort(&HC00), h.Devices.GetWebIoOutputs(BoxIp))
        End Using
    End Sub

    <Fact>
    Public Sub CraneSelectCyclesTheHoldMaskAndResetPulsesAllThree()
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS", "REMOTECONTROL")
            Dim r As New Recorder(h)
            Dim Cranes As RenmeRixler() = {h.Device("CRANE1POS"), h.Device("CRANE2POS"), h.Device("CRANE3POS")}
            ' Each press-and-release of ToggleDevice advances the selection: crane 1, crane 2,
            ' crane 3, then none (-1, no crane holds the mask), then crane 1 again.
            For Each Expected As Integer In {0, 1, 2, -1, 0}
                r.Poll(eRemoteInputBits.ToggleDevice)
                r.Poll(0)
                For n = 0 To 2
                    Assert.Equal(n = Expected, (Cranes(n).DeviceOutputBits And eRemoteOutputBits.HoldDeviceMask) <> 0)
                Next
            Next
            ' ResetFault sets the pulse on all three cranes, not only the selected one.
            r.Poll(eRemoteInputBits.ResetFault)
            Assert.True(Cranes.All(Function(c) (c.DeviceOutputBits And eRemoteOutputBits.ResetFaultPulse) <> 0))
            ' The crane position units hand the bits on to their devices.
            Assert.True(h.Update(Cranes(0), eDriveAction.GetStatus))
            Assert.Equal(3, h.Devices.GetCraneOutputs(PosIp, "01"))
            ' Releasing ResetFault clears the pulse on every crane, so it lasts only while the
            ' button is held.
            r.Poll(0)
            Assert.True(Cranes.All(Function(c) (c.DeviceOutputBits And eRemoteOutputBits.ResetFaultPulse) = 0))
        End Using
    End Sub

    <Fact>
    Public Sub ButtonsGiveStartContinueStopOnlyForOneButtonAndASelectedCrane()
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS", "REMOTECONTROL")
            Dim r As New Recorder(h)
            ' No crane selected: nothing is sent.
            r.Poll(eRemoteInputBits.TURN1_MAXPOS)
            r.Poll(0)
            Assert.Empty(r.Requests)

            r.Poll(eRemoteInputBits.ToggleDevice)
            ' With SelectRightSet held, the TURN1 button drives device TURN2: the first held poll
            ' gives DriveStart, a repeat gives DriveContinue and the release gives DriveStop.
            r.Poll(eRemoteInputBits.TURN1_MAXPOS Or eRemoteInputBits.SelectRightSet)
            r.Poll(eRemoteInputBits.TURN1_MAXPOS Or eRemoteInputBits.SelectRightSet)
            r.Poll(0)
            ' Y1_POS2 starts Y1 with direction MINPOS.
            r.Poll(eRemoteInputBits.Y1_POS2)
            ' Two buttons at once stop the running move and start nothing.
            r.Poll(eRemoteInputBits.Y1_POS2 Or eRemoteInputBits.WINCH1_MAXPOS)
            r.Poll(0)
            ' Five entries: the final Poll(0) after the two-button stop adds nothing.
            Assert.Equal({"DriveStart TURN2 MAXPOS", "DriveContinue TURN2 MAXPOS", "DriveStop TURN2 MAXPOS",
                          "DriveStart Y1 MINPOS", "DriveStop Y1 MINPOS"}, r.Requests)
        End Using
    End Sub

End Class
