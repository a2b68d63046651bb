''' <summary>
''' RenmeRix services the devices and the host use: collision check, OEM distance limit, mounted
''' devices, operating durations, TEDS backups, the diag dialog and the facility file.
''' </summary>
Public Class ServicesTests

    ''' <summary>
    ''' One host update of bridge BRn after fresh positions from its 6113 unit CRANEnPOS.
    ''' </summary>
    Private Shared Sub CraneTick(h As TestHost, Bridge As RenmeRixler, Action As eDriveAction)
        Assert.True(h.Update(h.Device("CRANE" & Bridge.Name.Substring(2) & "POS"), eDriveAction.GetStatus))
        Assert.True(h.Update(Bridge, Action))
    End Sub

    ''' <summary>
    ''' The update after StopMoving ends the sequence, and with it the bridge's dead-man timer.
    ''' </summary>
    Private Shared Sub StopBridge(h As TestHost, Bridge As RenmeRixler)
        CraneTick(h, Bridge, eDriveAction.StopMoving)
        CraneTick(h, Bridge, eDriveAction.GetStatus)
    End Sub

    Private Shared Sub MoveBridge(h As TestHost, Bridge As RenmeRixler, Target As Integer, Ticks As Integer)
        Bridge.DriveAxis(0).SetPosition = Target
        CraneTick(h, Bridge, eDriveAction.StartMove)
        For i = 1 To Ticks
            CraneTick(h, Bridge, eDriveAction.ContinueMove)
        Next
    End Sub

    ''' <summary>
    ''' Initializes a second RenmeRix on the host's files, as a restart of the host does.
    ''' </summary>
    Private Shared Function Restart(h As TestHost, Check As Action(Of RenmeRix)) As Exception
        Dim Rix As New RenmeRix With {.MinimumVersion = 3}
        Try
            Rix.Initialize(h.Setup)
            Check(Rix)
            Return Nothing
        Catch ex As Exception
            Return ex
        Finally
            Rix.Dispose()
            For Each c As RenmeRixler In Rix.DriveControllersPreliminary
                CType(c, Control).Dispose()
            Next
        End Try
    End Function

    <Fact>
    Public Sub CollisionCheckStopsAtStaticBodyWaitsForMovingOneAndLogsEachHit()
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "CRANE3POS", "BR1", "BR2", "BR3")
            Dim Hits As New List(Of String)
            h.Rix.CollisionLogFeeder = Sub(d As tCollisionLogData)
                                           SyncLock Hits
                                               Hits.Add(d.QuestionedVolumeName & " " & d.EnvironmentVolumeName & " " & d.Result.ToString)
                                           End SyncLock
                                       End Sub
            Dim br1 = h.Device("BR1"), br2 = h.Device("BR2"), br3 = h.Device("BR3")
            For Each b In {br1, br2, br3}
                CraneTick(h, b, eDriveAction.GetStatus)
            Next

            ' BR3 (at 10000, body -500..500) runs for X 0 and stops in front of the wall at X -100..0.
            MoveBridge(h, br3, 0, 25)
            Assert.InRange(br3.DriveAxis(0).CurrentPosition, 500, 1200)
            Assert.True(br3.DriveAxis(0).StopCollision)
            Assert.Contains("BR3:0Bridge3 FACILITYWall CollisionStop", Hits)

            ' BR1 (at 30000) and BR2 (at 20000) set out towards each other, each for less than the
            ' OEM limit of 5000: both wait for the other's moving body short of their targets.
            br1.DriveAxis(0).SetPosition = 25500
            br2.DriveAxis(0).SetPosition = 24500
            CraneTick(h, br1, eDriveAction.StartMove)
            CraneTick(h, br2, eDriveAction.StartMove)
            For i = 1 To 20
                CraneTick(h, br1, eDriveAction.ContinueMove)
                CraneTick(h, br2, eDriveAction.ContinueMove)
            Next
            Assert.True(br1.DriveAxis(0).CurrentPosition - br2.DriveAxis(0).CurrentPosition > 1000)
            Assert.True(br1.DriveAxis(0).CollisionWait AndAlso br2.DriveAxis(0).CollisionWait)
            Assert.Contains("BR2:0Bridge2 BR1:0Bridge1 CollisionWait", Hits)
            Assert.Contains("BR1:0Bridge1 BR2:0Bridge2 CollisionWait", Hits)
            Assert.DoesNotContain(Hits, Function(x) Not x.StartsWith("BR3") AndAlso Not x.EndsWith("CollisionWait"))
            StopBridge(h, br1)
            StopBridge(h, br2)
        End Using
    End Sub

    <Fact>
    Public Sub OemLimitHoldsABridgeWhileItsUpperNeighbourIsUnderway()
        ' BR3, named in the bridges' collision environment, is not declared: its checks are skipped.
        Using h As New TestHost("CRANE1POS", "CRANE2POS", "BR1", "BR2")
            Dim Hits As Integer = 0
            h.Rix.CollisionLogFeeder = Sub(d As tCollisionLogData) Threading.Interlocked.Increment(Hits)
            Dim br1 = h.Device("BR1"), br2 = h.Device("BR2")
            CraneTick(h, br1, eDriveAction.GetStatus)
            CraneTick(h, br2, eDriveAction.GetStatus)

            ' BR1 comes down from 30000 to 24000, then gets a new target: it is on its way again.
            MoveBridge(h, br1, 24000, 30)
            Assert.InRange(br1.DriveAxis(0).CurrentPosition, 23950, 24050)
            br1.DriveAxis(0).SetPosition = 40000
            CraneTick(h, br1, eDriveAction.GetStatus)

            ' BR2 (at 20000, within 5000 of BR1) sets out for 30000, more than the limit of 5000:
            ' it waits, though no body touches.
            MoveBridge(h, br2, 30000, 4)
            Assert.Equal(20000, br2.DriveAxis(0).CurrentPosition)
            Assert.True(br2.DriveAxis(0).CollisionWait)
            Assert.Equal(0, br2.DeviceErrorBits)
            Assert.Equal(0, Hits)

            ' BR1 at rest lets BR2 pass on.
            br1.DriveAxis(0).SetPosition = br1.DriveAxis(0).CurrentPosition
            CraneTick(h, br1, eDriveAction.GetStatus)
            For i = 1 To 6
                CraneTick(h, br2, eDriveAction.ContinueMove)
            Next
            Assert.True(br2.DriveAxis(0).CurrentPosition > 20500)
            StopBridge(h, br2)
        End Using
    End Sub

    <Fact>
    Public Sub MountedDeviceBodiesFollowTheCarrierAxis()
        Using h As New TestHost("TILT1", "CARR1")
            Dim Carr = h.Device("CARR1"), Tilt = h.Device("TILT1")
            Assert.Same(Tilt, Carr.DriveAxis(0).MountedDevices.Single)
            Assert.True(h.MoveTo(Carr, 0, 300))

            ' The carriage (-200..200) and the tilt head on it (-100..100), both moved by 300 in X.
            Dim Bodies As List(Of IxrarixNamedVolume) = Carr.CollectCollisionBodies(New List(Of IxrarixNamedVolume))
            Assert.Equal({"CARR1:0 Carriage 100", "TILT1 TiltHead 200"}, Bodies.Select(Function(b) b.Owner & " " & b.Name & " " & b.Min.X.ToString))
            Assert.Equal(New IxrarixPoint(300, 0, 0), Tilt.BasePoints(0))
        End Using
    End Sub

    <Fact>
    Public Sub OperatingDurationsLoadCountWhileMovingAndComeBackAfterARestart()
        Using h As New TestHost(False, "ROT1", "SAIL1")
            Dim Dat As String = h.Setup.MonitoringPath & "OperatingDuration.dat"
            ' More than 596 hours (2147483 s).
            File.WriteAllText(Dat, "IXRARIX6106:04.0 $3000000" & vbLf)
            h.Start()
            Assert.Equal(File.ReadAllText(Dat), File.ReadAllText(h.Setup.MonitoringPath & "OperatingDuration.bak"))

            ' Three seconds of travel at 100 units per second are counted.
            Dim Rot = h.Device("ROT1")
            Assert.True(h.MoveTo(Rot, 0, 300))
            Assert.InRange(Rot.DriveAxis(0).OperatingDuration, 3000002, 3000005)
            Dim Counted As Integer = Rot.DriveAxis(0).OperatingDuration

            ' Dispose saves; the 6105D serial holds a space and its counters load again.
            h.Rix.Dispose()
            Dim Sail As String = "IXRARIX6105D:" & h.Device("SAIL1").Serial
            Dim Text As String = File.ReadAllText(Dat)
            Assert.Contains("IXRARIX6106:04.0 $" & Counted.ToString, Text)
            File.WriteAllText(Dat, Text.Replace(Sail & ".1 $0", Sail & ".1 $4500"))
            Assert.Null(Restart(h, Sub(Rix)
                                       Assert.Equal(4500, Rix.FindDriveControllerByName("SAIL1").DriveAxis(1).OperatingDuration)
                                       Assert.Equal(Counted, Rix.FindDriveControllerByName("ROT1").DriveAxis(0).OperatingDuration)
                                   End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub OperatingDurationFileErrorsStopInitializeAndLeaveTheFileAsItWas()
        Using h As New TestHost(False, "ROT1")
            Dim Dat As String = h.Setup.MonitoringPath & "OperatingDuration.dat"
            For Each Bad As String In {"IXRARIX6106:04.0 $12" & vbLf & "IXRARIX6106:05.0 4500" & vbLf,
                                      "IXRARIX6106:04.0 $12" & vbLf & "IXRARIX6106:04.0 $13" & vbLf}
                File.WriteAllText(Dat, Bad)
                Assert.IsType(Of InvalidDataException)(Restart(h, Sub(Rix)
                                                                  End Sub))
                Assert.Equal(Bad, File.ReadAllText(Dat))
            Next
            Directory.Delete(h.Setup.MonitoringPath, True)
            Assert.IsType(Of DirectoryNotFoundException)(Restart(h, Sub(Rix)
                                                                    End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub TedsBackupWritesOneFilePerDeviceThatGetTbkStringReadsBack()
        Using h As New TestHost("ROT1", "CAM1")
            ' The backup folder does not exist yet; the backup creates it.
            Assert.False(Directory.Exists(h.Setup.TedsPath))
            IxrarixDriveServices.MakeBackupForAllDevices(h.Rix.DriveControllers)
            Assert.Equal({"IXRARIX610604.tbk", "IXRARIX610705.tbk"}, Directory.GetFiles(h.Setup.TedsPath).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
            For Each c As RenmeRixler In h.Rix.DriveControllers
                Assert.NotEqual("", c.ReadTedsBackupString())
                Assert.Equal(c.Model & c.Serial & ":" & c.ReadTedsBackupString(), IxrarixDriveServices.GetTbkString(c))
            Next
            File.Delete(Path.Combine(h.Setup.TedsPath, "IXRARIX610604.tbk"))
            Assert.Equal("", IxrarixDriveServices.GetTbkString(h.Device("ROT1")))
        End Using
    End Sub

    <Fact>
    Public Sub DiagDialogShowsTheSetupPanelModalAndGivesTheControllerBack()
        Using h As New TestHost("CRANE1POS")
            Dim c As RenmeRixler = h.Device("CRANE1POS")
            Dim Seen As String = Nothing
            Dim Closer As New Timer With {.Interval = 50}
            AddHandler Closer.Tick, Sub()
                                        Dim d As DebugDialog = Application.OpenForms.OfType(Of DebugDialog).FirstOrDefault
                                        If d Is Nothing Then Exit Sub
                                        Closer.Stop()
                                        Seen = String.Join("|", d.Text, d.Modal, d.TopMost, d.ClientSize = CType(c, Control).Size, c.Appearance)
                                        d.Close()
                                    End Sub
            Closer.Start()
            h.Rix.ShowDiagDialog(c)
            Closer.Dispose()
            Assert.Equal("DiagDialog - IXRARIX6113 01 FW:" & c.Firmware & " Crane 1 positions|True|True|True|SetupPanel", Seen)
            ' Back to Hidden, the host polls it again.
            Assert.Equal(eAppearance.Hidden, c.Appearance)
            Assert.True(h.Update(c, eDriveAction.GetStatus))
        End Using
    End Sub

    <Fact>
    Public Sub UnreadableFacilityFileIsLoggedWithoutAMessageBox()
        Using h As New TestHost(False, "ROT1")
            File.WriteAllText(h.Setup.FacilityPathName & ".xml", "<IxrarixTestFacility><DriveControllers>")
            h.Start()
            Assert.Contains("Facility konnte nicht gelesen werden.", h.LogText())
            Assert.Empty(h.Rix.DriveControllers)
        End Using
    End Sub

End Class
