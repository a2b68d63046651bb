Imports System.Xml

''' <summary>
''' Plays the host program for a test: copies the sample facility (reduced to the named
''' declarations) into a temporary folder, starts the device stand-in on it and initializes
''' RenmeRix as a host does. Loopback addresses 127.0.0.x are moved to the network named by the
''' environment variable IXRARIX_TEST_NET (for example 127.0.5), so parallel runs do not meet.
''' </summary>
Friend Class TestHost
    Implements IDisposable

    Friend ReadOnly Dir As String
    Friend ReadOnly Rix As New RenmeRix
    Friend ReadOnly Devices As DeviceStandIn.StandIn
    Friend ReadOnly MainForm As New Form
    Friend ReadOnly Log As New List(Of String)
    Friend ReadOnly Setup As RenmeRix.RenmeRixSetup
    Private ReadOnly Updates As New Dictionary(Of RenmeRixler, Integer)
    Private ReadOnly OldContext As Threading.SynchronizationContext

    Friend Shared ReadOnly Property Net As String
        Get
            Dim n As String = Environment.GetEnvironmentVariable("IXRARIX_TEST_NET")
            Return If(String.IsNullOrEmpty(n), "127.0.0", n)
        End Get
    End Property

    ''' <summary>
    ''' The sample facility address of the declaration, moved to the test network.
    ''' </summary>
    Friend Shared Function Address(SampleAddress As String) As String
        Return SampleAddress.Replace("127.0.0.", Net & ".")
    End Function

    Friend Sub New(ParamArray Names As String())
        Me.New(True, Names)
    End Sub

    Friend Sub New(Initialize As Boolean, ParamArray Names As String())
        Me.OldContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())

        Me.Dir = NewTempDir()
        Dim Sample As String = SampleFacilityDir()
        For Each Sub1 As String In {"config", "monitoring"}
            Directory.CreateDirectory(Path.Combine(Me.Dir, Sub1))
            For Each f As String In Directory.GetFiles(Path.Combine(Sample, Sub1))
                File.Copy(f, Path.Combine(Me.Dir, Sub1, Path.GetFileName(f)))
            Next
        Next
        Dim Doc As New XmlDocument
        Doc.Load(Path.Combine(Sample, "Facility.xml"))
        If Names.Length > 0 Then
            For Each d As XmlElement In Doc.SelectNodes("//IxrarixDriveDeclaration").Cast(Of XmlElement).ToList
                If Not Names.Contains(d.SelectSingleNode("Name").InnerText) Then d.ParentNode.RemoveChild(d)
            Next
        End If
        File.WriteAllText(Path.Combine(Me.Dir, "Facility.xml"), Address(Doc.OuterXml))

        Me.Setup.FacilityPathName = Path.Combine(Me.Dir, "Facility")
        Me.Setup.ConfigPath = Path.Combine(Me.Dir, "config") & Path.DirectorySeparatorChar
        Me.Setup.TedsPath = Path.Combine(Me.Dir, "teds") & Path.DirectorySeparatorChar
        Me.Setup.LogPath = Path.Combine(Me.Dir, "log") & Path.DirectorySeparatorChar
        Me.Setup.MonitoringPath = Path.Combine(Me.Dir, "monitoring") & Path.DirectorySeparatorChar
        Me.Setup.PositionsPath = Me.Dir & Path.DirectorySeparatorChar

        Me.Devices = DeviceStandIn.StandIn.Start(Path.Combine(Me.Dir, "Facility.xml"), Me.Setup.ConfigPath)
        Me.MainForm.CreateControl()
        Dim Handle As IntPtr = Me.MainForm.Handle
        Me.Rix.MinimumVersion = 3
        Me.Rix.MainFormReference = Me.MainForm
        Me.Rix.LogFeeder = Sub(Level As Integer, Source As String, Message As String)
                               SyncLock Me.Log
                                   Me.Log.Add(Level.ToString & " " & Source & ": " & Message)
                               End SyncLock
                           End Sub
        If Initialize Then Me.Start()
    End Sub

    ''' <summary>
    ''' RenmeRix.Initialize with the prepared setup.
    ''' </summary>
    Friend Sub Start()
        Me.Rix.Initialize(Me.Setup)
        For Each c As RenmeRixler In Me.Rix.DriveControllers
            Me.Updates(c) = 0
            AddHandler c.DriveStatusUpdated, Sub(Sender As RenmeRixler)
                                                 SyncLock Me.Updates
                                                     Me.Updates(Sender) += 1
                                                 End SyncLock
                                             End Sub
        Next
    End Sub

    Friend Function Device(Name As String) As RenmeRixler
        Return Me.Rix.FindDriveControllerByName(Name)
    End Function

    Friend Function LogText() As String
        SyncLock Me.Log
            Return String.Join(vbLf, Me.Log)
        End SyncLock
    End Function

    ''' <summary>
    ''' Pumps the message loop until the condition holds; False after the timeout.
    ''' </summary>
    Friend Shared Function WaitFor(Condition As Func(Of Boolean), Optional TimeoutMs As Integer = 10000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew
        While Not Condition()
            If sw.ElapsedMilliseconds > TimeoutMs Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return True
    End Function

    ''' <summary>
    ''' The host's UpdateDrive; waits for the device's status update. False when refused.
    ''' </summary>
    Friend Function Update(c As RenmeRixler, Action As eDriveAction) As Boolean
        Dim n As Integer
        SyncLock Me.Updates
            n = Me.Updates(c)
        End SyncLock
        If Not c.UpdateDrive(Action) Then Return False
        Dim Done As Boolean = WaitFor(Function()
                                          SyncLock Me.Updates
                                              Return Me.Updates(c) > n
                                          End SyncLock
                                      End Function)
        ' As between a host's timer ticks, the message loop runs once more, so the device's
        ' worker completes before the next update is asked for.
        WaitFor(Function() False, 30)
        Return Done
    End Function

    ''' <summary>
    ''' Sets the axis target and moves it with StartMove and ContinueMove until it is reached.
    ''' </summary>
    Friend Function MoveTo(c As RenmeRixler, Axis As Integer, Target As Integer, Optional TimeoutMs As Integer = 30000) As Boolean
        c.DriveAxis(Axis).SetPosition = Target
        If Not Me.Update(c, eDriveAction.StartMove) Then Return False
        Dim sw As Stopwatch = Stopwatch.StartNew
        While sw.ElapsedMilliseconds < TimeoutMs
            If Not Me.Update(c, eDriveAction.ContinueMove) Then Return False
            If c.DriveAxis(Axis).DestinationReached AndAlso Not c.DriveAxis(Axis).IsMoving Then Return True
            Threading.Thread.Sleep(100)
        End While
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Me.Rix.Dispose()
        Catch
        End Try
        For Each c As RenmeRixler In Me.Rix.DriveControllersPreliminary
            ' Hidden stops a shown panel's timer, which would go on polling the stopped stand-in.
            c.Appearance = eAppearance.Hidden
            CType(c, Control).Dispose()
        Next
        Me.MainForm.Dispose()
        Me.Devices.Stop()
        Threading.SynchronizationContext.SetSynchronizationContext(Me.OldContext)
        Try
            Directory.Delete(Me.Dir, True)
        Catch
        End Try
    End Sub

End Class
