' Stand-in for the hardware: the WebIO modules (UDP 13314) of the crane controllers 6221/6222/6223 and
' of the 6226 remote-control box, and the crane plant that moves the cranes from their output bits.
Friend Class WebIoModule
    Public Ip As String, Inputs, Outputs, Pulse As UShort

    Public Function Handle(req As String, owner As StandIn) As String
        If req.StartsWith("GET /allout?") Then
            Dim i = Inputs Or Pulse
            Pulse = 0
            Return "input;" & i.ToString("X4") & ";output;" & Outputs.ToString("X4")
        End If
        Dim k = req.IndexOf("State=")
        If req.StartsWith("GET /outputaccess?") AndAlso k > 0 Then
            Dim v = req.Substring(k + 6).Split("&"c)(0)
            Outputs = Convert.ToUInt16(v, 16)
            For Each c In owner.Cranes
                c.OutputsWritten(Me)
            Next
            Return "output;" & Outputs.ToString("X4")
        End If
        Return Nothing
    End Function
End Class

' One crane controller (6221, 6222 or a 6223 bridge) and the plant axes its output bits move.
Friend Class CraneController
    Private Class Axis
        Public Key, Sel, Fwd, Rev, Fast, Stp, FastStp, Coast, Min, Max, LastDir As Integer
    End Class
    Private ReadOnly Owner As StandIn, Hi, Lo As WebIoModule, Axes As New List(Of Axis)

    Public Sub New(owner As StandIn, model As String, name As String, data As List(Of String), cfgFile As String)
        Me.Owner = owner
        Dim map = TryCast(owner.Settings.SelectSingleNode("Crane[@Model='" & model & "']"), XmlElement)
        If map Is Nothing Then Return
        Dim ip As String
        ip = StandIn.Cfg(data, map.GetAttribute("Hi")) : If ip IsNot Nothing Then owner.Modules.TryGetValue(ip, Hi)
        ip = StandIn.Cfg(data, map.GetAttribute("Lo")) : If ip IsNot Nothing Then owner.Modules.TryGetValue(ip, Lo)
        Dim cfg As New XmlDocument()
        cfg.Load(cfgFile)
        Dim braking = map.GetAttribute("Stop") = "BrakingDistance"
        For Each e As XmlElement In map.SelectNodes("Axis")
            Dim lim = cfg.DocumentElement.SelectSingleNode(e.GetAttribute("Cfg"))
            Dim g = Function(f As String) CInt(Val(StandIn.Txt(lim, f)))
            Dim crane = e.GetAttribute("Crane")
            If crane = "Name" Then crane = name.Substring(name.Length - 1)
            Dim a As New Axis With {.Key = CInt(Val(crane)) * 100 + CInt(Val(e.GetAttribute("Index"))),
                .Sel = Bits(e, "Sel"), .Fwd = Bits(e, "Fwd"), .Rev = Bits(e, "Rev"), .Fast = Bits(e, "Fast"),
                .Min = g("MinPos"), .Max = g("MaxPos")}
            Dim tol = g("Tolerance"), tps = g("TravelPerSecond")
            a.Stp = Math.Max(11, If(tps > 0, Math.Min(tps, 2 * tol), 2 * tol))
            a.FastStp = If(g("TravelPerSecondFast") > 0, g("TravelPerSecondFast"), a.Stp)
            a.Coast = If(braking, Math.Max(0, g("BrakingDistance") - tol), 0)
            Axes.Add(a)
            If Not owner.Plant.ContainsKey(a.Key) Then owner.Plant(a.Key) = (a.Min + a.Max) \ 2
        Next
    End Sub

    Private Shared Function Bits(e As XmlElement, attr As String) As Integer
        Return If(e.HasAttribute(attr), Convert.ToInt32(e.GetAttribute(attr), 16), 0)
    End Function

    ' Called for every output write of any module: a write of the module that carries the direction bits
    ' is one crane update, which moves each running axis one step or lets a just-stopped axis coast.
    Public Sub OutputsWritten(m As WebIoModule)
        Dim w = If(Hi Is Nothing, 0, CInt(Hi.Outputs) << 16) Or If(Lo Is Nothing, 0, CInt(Lo.Outputs))
        For Each a In Axes
            If Not (m Is If((a.Fwd Or a.Rev) > &HFFFF, Hi, Lo)) Then Continue For
            Dim dir = 0
            If (w And a.Sel) = a.Sel Then dir = If((w And a.Fwd) <> 0, 1, 0) - If((w And a.Rev) <> 0, 1, 0)
            Dim p = Owner.Plant(a.Key)
            If dir <> 0 Then
                p += dir * If(a.Fast <> 0 AndAlso (w And a.Fast) = a.Fast, a.FastStp, a.Stp)
            ElseIf a.LastDir <> 0 Then
                p += a.LastDir * a.Coast
            End If
            Owner.Plant(a.Key) = Math.Max(a.Min, Math.Min(a.Max, p))
            a.LastDir = dir
        Next
    End Sub
End Class
