' Stand-in for the hardware on the TCP line protocol: the 61xx drive controllers (6103, 6103D units,
' 6106, 6107, 6108, 6109, 6112, 6114, 6117), the 6116 cable tensioner and the 6113 crane position unit.
Friend MustInherit Class LineDevice
    Public Ip, Bus, Kind As String
    Protected Owner As StandIn
    Protected Firmware As String

    Protected Sub New(owner As StandIn, kind As String, ip As String, bus As String)
        Me.Owner = owner : Me.Kind = kind : Me.Ip = ip : Me.Bus = bus
        Firmware = owner.Setting("Drive", kind, "Firmware")
    End Sub

    Public MustOverride Function Handle(cmd As String, par As String) As String
    Public MustOverride Function Position(axis As Integer) As Integer

    ' Stable 4-hex-digit serial from the IP and the bus address.
    Protected Function Serial() As String
        Dim b = 0
        Integer.TryParse(Bus, Globalization.NumberStyles.HexNumber, Nothing, b)
        Return ((CInt(Ip.Split("."c).Last()) * 256 + b) And &HFFFF).ToString("X4")
    End Function

    Protected Shared Function H4(v As Double) As String
        Return (CInt(Math.Round(v)) And &HFFFF).ToString("X4")
    End Function

    Protected Shared Function Hex(s As String) As Integer
        Return Convert.ToInt32(s, 16)
    End Function
End Class

Friend Class Drive
    Inherits LineDevice
    Private ReadOnly N As Integer, Speed As Double, Wide As Boolean, EnaBit As Integer
    Private Rec As String
    Private ReadOnly Pos(1), Tgt(1), Rate(1) As Double, Moving(1) As Boolean, Jog(1) As Integer
    Private Last As Double
    ' The dead-man counter of the last GSTS.
    Public Deadman As Integer
    ' Status bits of axis a the drive's inputs toggle (a limit switch, jam or error bit set, the
    ' drive-enable bit cleared); bits 8-15 go to the second status byte of the one-axis layouts.
    Public Flags(1) As Integer

    Public Sub New(owner As StandIn, model As String, ip As String, bus As String, axes As Integer)
        MyBase.New(owner, model, ip, bus)
        N = If(model = "6109", 2, If(model = "6108", Math.Max(1, Math.Min(2, axes)), 1))
        Wide = {"6103", "6106", "6107", "6117"}.Contains(model)
        EnaBit = If(model = "6108" OrElse model = "6114", &H8, &H10)
        Speed = Val(owner.Setting("Drive", model, "Speed"))
        Dim len = If(Wide, 46, If(model = "6112", 32, If(model = "6114", 36, 26 * N)))
        Dim r = New String("0"c, len)
        r = Put(r, 0, (len \ 2 - 1).ToString("X2"))
        For a = 0 To N - 1
            For k = 0 To 2
                r = Put(r, Base(a) + 4 * k, H4(Val(owner.Setting("Drive", model, {"Min", "Max", "Park"}(k)))))
            Next
            r = Put(r, Base(a) + 12, CInt(Val(owner.Setting("Drive", model, "Tol"))).ToString("X2"))
        Next
        Rec = r
        For a = 0 To N - 1
            Pos(a) = Field(a, 2) : Tgt(a) = Pos(a) : Rate(a) = 1
        Next
        Last = StandIn.Clock.Elapsed.TotalSeconds
    End Sub

    Private Shared Function Put(r As String, at As Integer, v As String) As String
        Return r.Substring(0, at) & v & r.Substring(at + v.Length)
    End Function

    ' Config record layout: min, max, park (signed words) and tolerance (byte) of axis a.
    Private Function Base(a As Integer) As Integer
        Return If(Wide, 26, 12) + 26 * a
    End Function

    ' Byte i of the config record (as WRCF would write it).
    Public Sub SetConfigByte(i As Integer, v As Byte)
        Rec = Put(Rec, 2 * i, v.ToString("X2"))
    End Sub

    Private Function Field(a As Integer, k As Integer) As Integer
        Return Convert.ToInt16(Rec.Substring(Base(a) + 4 * k, 4), 16)
    End Function

    Private Function Tol(a As Integer) As Integer
        Return Hex(Rec.Substring(Base(a) + 12, 2))
    End Function

    Private Function Reached(a As Integer) As Boolean
        Return Not Moving(a) AndAlso Jog(a) = 0 AndAlso Math.Abs(Tgt(a) - Pos(a)) <= Tol(a)
    End Function

    Private Sub Advance()
        Dim now = StandIn.Clock.Elapsed.TotalSeconds, dt = now - Last
        Last = now
        For a = 0 To N - 1
            If Jog(a) <> 0 Then
                Pos(a) += Jog(a) * Speed / 64 * dt
            ElseIf Moving(a) Then
                Dim d = Tgt(a) - Pos(a), st = Speed * Rate(a) * dt
                If Math.Abs(d) <= st Then
                    Pos(a) = Tgt(a) : Moving(a) = False
                Else
                    Pos(a) += Math.Sign(d) * st
                End If
            End If
            Dim lo = Field(a, 0), hi = Field(a, 1)
            If Pos(a) < lo OrElse Pos(a) > hi Then
                Pos(a) = Math.Max(lo, Math.Min(hi, Pos(a))) : Moving(a) = False : Jog(a) = 0
            End If
        Next
    End Sub

    Private Function Status(a As Integer) As String
        If a >= N Then Return "0000000000"
        ' The 6109 has no reached bit; its &H02 is a switch input.
        Dim s = (If(Moving(a) OrElse Jog(a) <> 0, 1, 0) Or If(Reached(a) AndAlso Kind <> "6109", 2, 0) Or EnaBit) Xor (Flags(a) And &HFF)
        ' 6108: limit switch (&H04) while the axis stands at an end of its travel.
        If Kind = "6108" AndAlso (Pos(a) <= Field(a, 0) OrElse Pos(a) >= Field(a, 1)) Then s = s Or 4
        Return s.ToString("X2") & H4(Pos(a)) & H4(Tgt(a))
    End Function

    Private Function Mask(par As String) As Integer
        If (Kind = "6108" OrElse Kind = "6109") AndAlso par <> "" Then Return Hex(par)
        Return 3
    End Function

    Private Function Raw(a As Integer) As String
        Return H4(Pos(Math.Min(a, N - 1)) + &H800)
    End Function

    Public Overrides Function Position(axis As Integer) As Integer
        Advance()
        Return CInt(Math.Round(Pos(axis)))
    End Function

    Public Overrides Function Handle(cmd As String, par As String) As String
        Advance()
        Select Case cmd
            Case "IDFY"
                Return "IXR" & Kind & Serial() & Firmware & If(Kind = "6108", N.ToString("X2") & "00", If(Kind = "6114", "00", ""))
            Case "RDCF"
                Return Rec
            Case "WRCF"
                If par.Length <> Rec.Length OrElse Not par.All(AddressOf Uri.IsHexDigit) Then Return "ERR:PARM"
                Rec = par
                Return "OK"
            Case "STCF", "CLRS"
                Return "OK"
            Case "GSTS"
                Deadman = If(par = "", 0, Hex(par))
                Select Case Kind
                    Case "6108", "6109"
                        Return Status(0) & Status(1) & If(Kind = "6109", "19", "00")
                    Case "6114"
                        Return Status(0)
                    Case Else
                        Dim s = Status(0)
                        Return s.Substring(0, 2) & (Flags(0) >> 8).ToString("X2") & s.Substring(2) & If(Kind = "6112", H4(If(Moving(0), 150, 0)), "")
                End Select
            Case "SPOS"
                If par.Length < 4 * N Then Return "ERR:PARM"
                Dim t = Enumerable.Range(0, N).Select(Function(a) CInt(Convert.ToInt16(par.Substring(4 * a, 4), 16))).ToArray()
                If Enumerable.Range(0, N).Any(Function(a) t(a) < Field(a, 0) OrElse t(a) > Field(a, 1)) Then Return "ERR:PARM"
                For a = 0 To N - 1
                    Tgt(a) = t(a)
                Next
                Return "OK"
            Case "MRUN", "MSTP"
                Dim m = Mask(par)
                For a = 0 To N - 1
                    If (m And (1 << a)) = 0 Then Continue For
                    Jog(a) = 0
                    Moving(a) = cmd = "MRUN" AndAlso Tgt(a) <> Pos(a)
                    Rate(a) = If(Kind = "6106" AndAlso par <> "", Hex(par) / 10, 1)
                Next
                Return "OK"
            Case "DGMR"
                Dim p = par.TrimStart("!"c), a = 0
                ' 6108 form !!aadd: axis aa, dd a direction flag (FF toward Min, 00 toward Max), a run to the end.
                If p.Length = 4 Then a = Math.Min(N, Math.Max(1, Hex(p.Substring(0, 2)))) - 1 : p = If(p.Substring(2) = "00", "40", "C0")
                Jog(a) = Convert.ToSByte(p, 16) : Moving(a) = False
                ' Direct drive runs the motor: the user direction byte FF (6106, 6107, 6117) reverses it.
                If Kind <> "6103" AndAlso Wide AndAlso Rec.Substring(20, 2) = "FF" Then Jog(a) = -Jog(a)
                Return "OK"
            Case "GMDV"
                If Kind = "6107" OrElse Kind = "6117" Then Return "00" & Raw(0) & H4(Pos(0)) & H4(Pos(0))
                Return Raw(0) & H4(Pos(0))
            Case "DGRV"
                Return Raw(0)
            Case "DGVL"
                Return "0000" & Raw(0) & Raw(1)
        End Select
        Return "ERR:UKWN"
    End Function
End Class

' 6116 cable tensioner, on the bus address the 6117 names in ConfigData CableTensioner.
Friend Class Tensioner
    Inherits LineDevice
    Public Err As Integer
    Private Mode, PSet, FSet As Integer, Force, Pos As Double

    Public Sub New(owner As StandIn, ip As String, bus As String)
        MyBase.New(owner, "6116", ip, bus)
    End Sub

    Public Overrides Function Position(axis As Integer) As Integer
        Return CInt(Pos)
    End Function

    Private Shared Function Follow(v As Double, target As Integer) As Double
        Dim d = target - v
        Return If(Math.Abs(d) <= 1, target, v + Math.Sign(d) * Math.Max(1, Math.Floor(Math.Abs(d) / 2)))
    End Function

    Public Overrides Function Handle(cmd As String, par As String) As String
        Select Case cmd
            Case "IDFY"
                Return "IXR6116" & Serial() & Firmware
            Case "TCTL"
                If par.Length <> 10 Then Return "ERR:PARM"
                Dim m = Hex(par.Substring(0, 2)), p = Convert.ToUInt16(par.Substring(2, 4), 16), f = Convert.ToInt16(par.Substring(6, 4), 16)
                If m > 2 Then Return "ERR:PARM"
                Mode = m : PSet = p : FSet = f
                Return "OK"
            Case "GSTS"
                If Mode = 1 Then Pos = Follow(Pos, PSet)
                If Mode = 2 Then Force = Follow(Force, FSet)
                Dim st = If(Mode = 0, &H100, 0) Or If(Mode = 2 AndAlso Math.Abs(Force - FSet) <= 2, 1, 0) Or If(Mode = 1 AndAlso Math.Abs(Pos - PSet) <= 2, 2, 0)
                Return st.ToString("X4") & Err.ToString("X4") & H4(Force) & H4(Pos)
            Case "CLRS"
                Err = 0
                Return "OK"
        End Select
        Return "ERR:UKWN"
    End Function
End Class

' 6113 crane position unit: reports the crane plant's axis positions of crane n (Name CRANEnPOS), in mm.
Friend Class PosUnit
    Inherits LineDevice
    Private ReadOnly N, Crane As Integer
    Public Outputs As Integer

    Public Sub New(owner As StandIn, ip As String, bus As String, axes As Integer, crane As Integer)
        MyBase.New(owner, "6113", ip, bus)
        N = axes : Me.Crane = crane
    End Sub

    Public Overrides Function Position(axis As Integer) As Integer
        Dim v = 1000
        Owner.Plant.TryGetValue(Crane * 100 + axis, v)
        Return v
    End Function

    Public Overrides Function Handle(cmd As String, par As String) As String
        Select Case cmd
            Case "IDFY"
                Return "IXR6113" & Serial() & Firmware & N.ToString("X2")
            Case "GPOS"
                If par <> "" Then Outputs = Hex(par)
                Return String.Concat(Enumerable.Range(0, N).Select(Function(a) Position(a).ToString("X8")))
        End Select
        Return "ERR:UKWN"
    End Function
End Class
