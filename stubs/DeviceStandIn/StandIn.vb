' Stand-in for the test-facility hardware: reads the facility XML, builds one stand-in device per
' declared drive, position unit, inverter and WebIO module, and serves them on loopback.
Public Class StandIn
    Friend Shared Verbose As Boolean
    Friend Shared ReadOnly Clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
    Friend ReadOnly Lk As New Object
    Friend Settings As XmlElement
    Friend ReadOnly Line As New Dictionary(Of String, LineDevice)      ' "ip|bus"
    Friend ReadOnly Units As New Dictionary(Of String, Inverter)       ' "ip|unit id"
    Friend ReadOnly Modules As New Dictionary(Of String, WebIoModule)  ' ip
    Friend ReadOnly Cranes As New List(Of CraneController)
    Friend ReadOnly Plant As New Dictionary(Of Integer, Integer)       ' crane n * 100 + axis -> mm
    Friend ReadOnly Silent As New HashSet(Of String)
    Private ReadOnly Closers As New List(Of Action)
    Private ReadOnly Served As New List(Of String)

    Public Shared Function Start(facilityXmlFile As String, configPath As String) As StandIn
        Dim s As New StandIn()
        s.Load(facilityXmlFile, configPath)
        Try
            s.Listen()
        Catch
            s.Stop()
            Throw
        End Try
        Return s
    End Function

    Public Sub [Stop]()
        Dim all As Action()
        SyncLock Closers
            all = Closers.ToArray()
            Closers.Clear()
        End SyncLock
        For Each c In all
            Try : c() : Catch : End Try
        Next
    End Sub

    Friend ReadOnly Property Endpoints As String()
        Get
            Return Served.ToArray()
        End Get
    End Property

    '---------------------------------------------------------------- test hooks
    Public Sub SetWebIoInputs(ip As String, inputs As UShort)
        SyncLock Lk : Modules(ip).Inputs = inputs : End SyncLock
    End Sub

    Public Function GetWebIoOutputs(ip As String) As UShort
        SyncLock Lk : Return Modules(ip).Outputs : End SyncLock
    End Function

    Friend Sub PulseWebIoInputs(ip As String, bits As UShort)
        SyncLock Lk : Modules(ip).Pulse = Modules(ip).Pulse Or bits : End SyncLock
    End Sub

    Public Sub SetInverterFault(ip As String, unitId As Byte, code As UShort)
        SyncLock Lk : Units(ip & "|" & unitId).SetFault(code) : End SyncLock
    End Sub

    ' busAddress: TCP bus address, Modbus unit id (decimal), or "" for the WebIO module at ip.
    Public Sub SetSilent(ip As String, busAddress As String, silent As Boolean)
        SyncLock Lk
            If silent Then Me.Silent.Add(ip & "|" & busAddress) Else Me.Silent.Remove(ip & "|" & busAddress)
        End SyncLock
    End Sub

    Public Sub SetTensionerError(ip As String, busAddress As String, errorBits As UShort)
        SyncLock Lk : DirectCast(Line(ip & "|" & busAddress), Tensioner).Err = errorBits : End SyncLock
    End Sub

    ' Output bits the library last handed to a 6113 crane position unit.
    Public Function GetCraneOutputs(ip As String, busAddress As String) As Integer
        SyncLock Lk : Return DirectCast(Line(ip & "|" & busAddress), PosUnit).Outputs : End SyncLock
    End Function

    ' Status bits a TCP line drive's axis reports toggled (see Drive.Flags); 0 = as computed.
    Public Sub SetDriveFlags(ip As String, busAddress As String, axis As Integer, bits As Integer)
        SyncLock Lk : DirectCast(Line(ip & "|" & busAddress), Drive).Flags(axis) = bits : End SyncLock
    End Sub

    ' Byte i of a drive's config record, e.g. 1 = feature bits, 10 = user direction (6106/6107).
    Public Sub SetDriveConfigByte(ip As String, busAddress As String, i As Integer, value As Byte)
        SyncLock Lk : DirectCast(Line(ip & "|" & busAddress), Drive).SetConfigByte(i, value) : End SyncLock
    End Sub

    ' The dead-man counter of the drive's last GSTS.
    Public Function GetDeadmanCounter(ip As String, busAddress As String) As Integer
        SyncLock Lk : Return DirectCast(Line(ip & "|" & busAddress), Drive).Deadman : End SyncLock
    End Function

    ' Drive position (device units), 6113 axis position (mm) or, with the unit id as bus address, winch position (mm).
    Public Function GetPosition(ip As String, busAddress As String, axis As Integer) As Integer
        SyncLock Lk
            Dim k = ip & "|" & busAddress
            If Units.ContainsKey(k) Then Return Units(k).PositionMm()
            Return Line(k).Position(axis)
        End SyncLock
    End Function

    '---------------------------------------------------------------- facility
    Friend Shared Function Txt(e As XmlNode, name As String) As String
        Dim n = e.SelectSingleNode(name)
        Return If(n Is Nothing, "", n.InnerText.Trim())
    End Function

    Friend Shared Function Cfg(data As List(Of String), key As String) As String
        For Each s In data
            Dim p = s.Split("="c)
            If p.Length = 2 AndAlso p(0) = key Then Return p(1)
        Next
        Return Nothing
    End Function

    Friend Function Setting(kind As String, model As String, attr As String) As String
        For Each m In {model, "*"}
            Dim e = TryCast(Settings.SelectSingleNode(kind & "[@Model='" & m & "']"), XmlElement)
            If e IsNot Nothing AndAlso e.HasAttribute(attr) Then Return e.GetAttribute(attr)
        Next
        Return Nothing
    End Function

    Private Sub Load(facilityXmlFile As String, configPath As String)
        Dim sd As New XmlDocument()
        ' Beside the assembly; CodeBase is the original folder when a test runner shadow-copies it.
        Dim asm = GetType(StandIn).Assembly
        sd.Load((From d In {Path.GetDirectoryName(New Uri(asm.CodeBase).LocalPath), Path.GetDirectoryName(asm.Location), AppDomain.CurrentDomain.BaseDirectory}
                 Select f = Path.Combine(d, "StandIn.xml") Where File.Exists(f)).DefaultIfEmpty("StandIn.xml").First())
        Settings = sd.DocumentElement
        Dim doc As New XmlDocument()
        doc.Load(facilityXmlFile)
        For Each d As XmlElement In doc.SelectNodes("/IxrarixTestFacility/DriveControllers/IxrarixDriveDeclaration")
            Dim ip = Txt(d, "IpAddress"), bus = Txt(d, "BusAddress"), name = Txt(d, "Name")
            Dim model = Txt(d, "Model").Replace("IXRARIX", "")
            Dim axes = d.SelectNodes("Axes/AxisDeclaration")
            Dim data = (From n As XmlNode In d.SelectNodes("ConfigData/string") Select n.InnerText).ToList()
            Select Case model
                Case "6103", "6106", "6107", "6108", "6109", "6112", "6114", "6117"
                    AddLine(New Drive(Me, model, ip, bus, axes.Count))
                    Dim tb = Cfg(data, "CableTensioner")
                    If model = "6117" AndAlso tb IsNot Nothing Then AddLine(New Tensioner(Me, ip, tb))
                Case "6103D"
                    For Each k In {"BUSADDRESSFRONT", "BUSADDRESSREAR"}
                        If Cfg(data, k) IsNot Nothing Then AddLine(New Drive(Me, "6103", ip, Cfg(data, k), 1))
                    Next
                Case "6113"
                    Dim n = 0
                    If name.Length = 9 AndAlso name.StartsWith("CRANE") AndAlso name.EndsWith("POS") Then Integer.TryParse(name.Substring(5, 1), n)
                    AddLine(New PosUnit(Me, ip, bus, axes.Count, n))
                Case "6105S", "6105D"
                    For u = 0 To If(model = "6105D", 1, 0)
                        Dim id = Byte.Parse(Cfg(data, "MODBUSADR" & u))
                        Dim park = If(u < axes.Count, Val(Txt(axes(u), "ParkPosition")), 0)
                        Units(ip & "|" & id) = New Inverter(Me, ip, id, Path.Combine(configPath, Cfg(data, "FUPARAMS" & u)), CInt(park)) With {.Ports = Setting("Inverter", model, "Ports")}
                    Next
                Case "6221", "6222", "6223"
                    For Each role In {"WEBIO1IP", "WEBIO2IP"}
                        If Cfg(data, role) IsNot Nothing Then AddModule(Cfg(data, role), model, role)
                    Next
                    Cranes.Add(New CraneController(Me, model, name, data, Path.Combine(configPath, Cfg(data, "CRANECFG"))))
                Case "6226"
                    If data.Count > 0 AndAlso data(0).Contains("=") Then AddModule(data(0).Substring(data(0).IndexOf("="c) + 1), model, "0")
            End Select
        Next
    End Sub

    Private Sub AddLine(dev As LineDevice)
        Line(dev.Ip & "|" & dev.Bus) = dev
    End Sub

    Private Sub AddModule(ip As String, model As String, role As String)
        Modules(ip) = New WebIoModule With {.Ip = ip, .Inputs = Convert.ToUInt16(If(Setting("WebIo[@Role='" & role & "']", model, "Inputs"), "0"), 16)}
    End Sub

    '---------------------------------------------------------------- listeners
    Private Sub Listen()
        Dim lineIps = Line.Values.Select(Function(x) x.Ip).Distinct().ToList()
        For Each ip In lineIps
            Serve(ip, 8000, AddressOf LineSession, "line protocol: " & String.Join(" ", Line.Values.Where(Function(x) x.Ip = ip).Select(Function(x) x.Bus & "=" & x.Kind)))
        Next
        For Each ip In Units.Values.Select(Function(x) x.Ip).Distinct()
            Dim ids = "Modbus units " & String.Join(" ", Units.Values.Where(Function(x) x.Ip = ip).Select(Function(x) x.Unit.ToString()))
            If Not lineIps.Contains(ip) AndAlso Units.Values.First(Function(x) x.Ip = ip).Ports.Contains("8000") Then Serve(ip, 8000, AddressOf ModbusSession, ids)
            Serve(ip, 8008, AddressOf ModbusSession, ids)
        Next
        For Each m In Modules.Values
            ServeUdp(m)
        Next
    End Sub

    Private Sub AddCloser(a As Action)
        SyncLock Closers : Closers.Add(a) : End SyncLock
    End Sub

    Private Sub Serve(ip As String, port As Integer, session As Action(Of TcpClient, String), what As String)
        Dim l As New TcpListener(IPAddress.Parse(ip), port)
        l.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        l.Start()
        AddCloser(Sub() l.Stop())
        Served.Add("tcp " & ip & ":" & port & "  " & what)
        Dim t As New Thread(
            Sub()
                Try
                    Do
                        Dim c = l.AcceptTcpClient()
                        c.NoDelay = True
                        AddCloser(Sub() c.Close())
                        Dim w As New Thread(Sub()
                                                Try
                                                    session(c, ip)
                                                Catch
                                                End Try
                                                c.Close()
                                            End Sub) With {.IsBackground = True}
                        w.Start()
                    Loop
                Catch
                End Try
            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub LineSession(c As TcpClient, ip As String)
        Dim ns = c.GetStream(), buf(1023) As Byte, acc = ""
        Do
            Dim n = ns.Read(buf, 0, buf.Length)
            If n <= 0 Then Exit Do
            acc &= Text.Encoding.ASCII.GetString(buf, 0, n)
            Dim k = acc.IndexOf(vbLf)
            While k >= 0
                Dim req = acc.Substring(0, k).TrimEnd(ChrW(13))
                acc = acc.Substring(k + 1)
                Dim rep = LineRequest(ip, req)
                Log("tcp " & ip & " " & req & " -> " & If(rep, "(no reply)"))
                If rep IsNot Nothing Then
                    Dim b = Text.Encoding.ASCII.GetBytes(rep & vbLf)
                    ns.Write(b, 0, b.Length)
                End If
                k = acc.IndexOf(vbLf)
            End While
        Loop
    End Sub

    ' "#<bus><CMD>[params]": the bus address ends where a known address of this IP is followed by four letters.
    Private Function LineRequest(ip As String, req As String) As String
        If Not req.StartsWith("#") Then Return Nothing
        SyncLock Lk
            For i = 1 To req.Length - 4
                Dim bus = req.Substring(1, i - 1), dev As LineDevice = Nothing
                Dim cmd = req.Substring(i, 4)
                If Line.TryGetValue(ip & "|" & bus, dev) AndAlso cmd.All(Function(ch) ch >= "A"c AndAlso ch <= "Z"c) Then
                    If Silent.Contains(ip & "|" & bus) Then Return Nothing
                    Try
                        Return dev.Handle(cmd, req.Substring(i + 4))
                    Catch
                        Return "ERR:PARM"
                    End Try
                End If
            Next
        End SyncLock
        Return Nothing
    End Function

    Private Sub ModbusSession(c As TcpClient, ip As String)
        Dim ns = c.GetStream()
        Do
            Dim hdr = ReadN(ns, 7)
            If hdr Is Nothing Then Exit Do
            Dim pdu = ReadN(ns, hdr(4) * 256 + hdr(5) - 1)
            If pdu Is Nothing Then Exit Do
            Dim rep As Byte()
            SyncLock Lk
                Dim u As Inverter = Nothing
                If Silent.Contains(ip & "|" & hdr(6)) Then Continue Do
                If Units.TryGetValue(ip & "|" & hdr(6), u) Then rep = u.Handle(pdu) Else rep = {CByte(pdu(0) Or &H80), 11}
            End SyncLock
            Log("modbus " & ip & " unit " & hdr(6) & " " & BitConverter.ToString(pdu) & " -> " & BitConverter.ToString(rep))
            Dim o(6 + rep.Length) As Byte
            Array.Copy(hdr, o, 4)
            o(4) = CByte((rep.Length + 1) >> 8) : o(5) = CByte((rep.Length + 1) And 255) : o(6) = hdr(6)
            Array.Copy(rep, 0, o, 7, rep.Length)
            ns.Write(o, 0, o.Length)
        Loop
    End Sub

    Private Shared Function ReadN(ns As NetworkStream, n As Integer) As Byte()
        Dim b(n - 1) As Byte, got = 0
        While got < n
            Dim r = ns.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    Private Sub ServeUdp(m As WebIoModule)
        Dim u As New UdpClient(New IPEndPoint(IPAddress.Parse(m.Ip), 13314)), closed = False
        AddCloser(Sub()
                      closed = True
                      u.Close()
                  End Sub)
        Served.Add("udp " & m.Ip & ":13314  WebIO")
        Dim t As New Thread(
            Sub()
                Do Until closed
                    Try
                        Dim from As IPEndPoint = Nothing
                        Dim req = Text.Encoding.ASCII.GetString(u.Receive(from))
                        Dim rep As String
                        SyncLock Lk
                            rep = If(Silent.Contains(m.Ip & "|"), Nothing, m.Handle(req, Me))
                        End SyncLock
                        Log("udp " & m.Ip & " " & req & " -> " & If(rep, "(no reply)"))
                        If rep IsNot Nothing Then
                            Dim b = Text.Encoding.ASCII.GetBytes(rep)
                            u.Send(b, b.Length, from)
                        End If
                    Catch
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Friend Shared Sub Log(s As String)
        If Verbose Then Console.WriteLine(s)
    End Sub
End Class
