''' <summary>
''' RenmeRix services the devices and the host use: collision check, OEM distance limit, mounted
''' devices, operating durations, TEDS backups, the diag dialog and the facility file.
''' </summary>
Public Class ServicesTests

    ''' <summary>
    ''' One host update of a bridge after fresh positions from the 6113 units; the pause lets the
    ''' update worker complete before the next request.
    ''' </summary>
    Private Shared Sub CraneTick(h As TestHost, Bridge As RenmeRixler, Action As eDriveAction)
        For Each n In {"CRANE1POS", "CRANE2POS", "CRANE3POS"}
            If h.Device(n) IsNot Nothing Then Assert.True(h.Update(h.Device(n), eDriveAction.GetStatus))
        Next
        Assert.True(h.Update(Bridge, Action))
        TestHost.WaitFor(Function() False, 30)
    End Sub

    Private Shared Sub MoveBridge(h As TestHost, Bridge As RenmeRixler, Target As Integer, Ticks As Integer)
        Bridge.DriveAxis(0).SetPosition = Target
        CraneTick(h, Bridge, eDriveAction.StartMove)
        For i = 1 To Ticks
            CraneTick(h, Bridge, eDriveAction.ContinueMove)
        Next
    End Sub

    ''' <summary>
    ''' Moves axis 0 of a line drive with StartMove and ContinueMove until it has arrived.
    ''' </summary>
    Private Shared Function MoveDrive(h As TestHost, c As RenmeRixler, Target As Integer) As Boolean
        c.DriveAxis(0).SetPosition = Target
        Dim Action As eDriveAction = eDriveAction.StartMove
        For i = 1 To 100
            If Not h.Update(c, Action) Then Return False
            TestHost.WaitFor(Function() False, 30)
            Action = eDriveAction.ContinueMove
            If c.DriveAxis(0).DestinationReached AndAlso Not c.DriveAxis(0).IsMoving Then Return True
            Threading.Thread.Sleep(70)
        Next
        Return False
    End Function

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

            ' BR3 (at 15000, body -500..500) runs for X 0 and stops in front of the wall at X -100..0.
            MoveBridge(h, br3, 0, 30)
            Assert.InRange(br3.DriveAxis(0).CurrentPosition, 500, 1200)
            Assert.True(br3.DriveAxis(0).StopCollision)
            Assert.Contains("BR3:0Bridge3 FACILITYWall CollisionStop", Hits)

            ' BR1 (at 25000) has a target of its own, so its body is a moving one: BR2 (at 20000)
            ' sets out for 24500 and waits short of it.
            br1.DriveAxis(0).SetPosition = 40000
            CraneTick(h, br1, eDriveAction.GetStatus)
            MoveBridge(h, br2, 24500, 12)
            Assert.InRange(br2.DriveAxis(0).CurrentPosition, 21000, 23999)
            Assert.True(br2.DriveAxis(0).CollisionWait)
            Assert.Contains("BR2:0Bridge2 BR1:0Bridge1 CollisionWait", Hits)
            Assert.DoesNotContain(Hits, Function(x) x.StartsWith("BR2") AndAlso Not x.EndsWith("CollisionWait"))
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

            ' BR2 (at 20000) sets out for 35000, more than the limit of 5000, while BR1 (at 25000)
            ' is on its way: BR2 waits once it is within 5000 of BR1, before any body touches.
            br1.DriveAxis(0).SetPosition = 40000
            CraneTick(h, br1, eDriveAction.GetStatus)
            MoveBridge(h, br2, 35000, 8)
            Dim Held As Integer = br2.DriveAxis(0).CurrentPosition
            Assert.InRange(Held, 20001, 22000)
            Assert.True(br2.DriveAxis(0).CollisionWait)
            Assert.Equal(0, br2.DeviceErrorBits)
            Assert.Equal(0, Hits)

            ' BR1 at rest lets BR2 pass on.
            br1.DriveAxis(0).SetPosition = br1.DriveAxis(0).CurrentPosition
            CraneTick(h, br1, eDriveAction.GetStatus)
            For i = 1 To 6
                CraneTick(h, br2, eDriveAction.ContinueMove)
            Next
            Assert.True(br2.DriveAxis(0).CurrentPosition > Held + 500)
        End Using
    End Sub

    <Fact>
    Public Sub MountedDeviceBodiesFollowTheCarrierAxis()
        Using h As New TestHost("TILT1", "CARR1")
            Dim Carr = h.Device("CARR1"), Tilt = h.Device("TILT1")
            Assert.Same(Tilt, Carr.DriveAxis(0).MountedDevices.Single)
            Assert.True(MoveDrive(h, Carr, 300))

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
            Assert.True(MoveDrive(h, Rot, 300))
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
