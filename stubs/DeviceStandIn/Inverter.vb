' Stand-in for the hardware: the frequency inverter of a 6105 winch on Modbus TCP (function 3 and 6),
' one per unit id, set up from the winch's FUPARAMS file.
Friend Class Inverter
    Public Ip As String, Unit As Byte, Ports As String
    Private ReadOnly Regs As New Dictionary(Of Integer, Integer)
    Private ReadOnly Offset, Scale, AinMin, AinMax, Overshoot As Integer, MmPerHz As Double
    Private Fault, Jog As Integer, Run, AtLimit As Boolean, Ain, Last As Double

    Public Sub New(owner As StandIn, ip As String, unit As Byte, file As String, park As Integer)
        Me.Ip = ip : Me.Unit = unit
        Dim doc As New XmlDocument()
        doc.Load(file)
        For Each n As XmlNode In doc.SelectNodes("/IxrarixWinchConfig/SettingsStrings/Setting")
            Dim s = n.InnerText
            Regs(Convert.ToInt32(s.Substring(1, 4), 16)) = CInt(Val(s.Substring(6).Split("%"c, ";"c)(0)))
        Next
        For Each r In {1, 6, &H2000, &H2001, &H200B, &H200D, 1288}
            If Not Regs.ContainsKey(r) Then Regs(r) = If(r = 1288, 1, 0)
        Next
        Regs(&H2001) = 2500 : Regs(&H200B) = 1 : Regs(&H200D) = 999
        Dim c = doc.SelectSingleNode("/IxrarixWinchConfig/CalibrationValues")
        Offset = CInt(Val(StandIn.Txt(c, "Offset"))) : Scale = CInt(Val(StandIn.Txt(c, "Scale")))
        AinMin = ToAin(CInt(Val(StandIn.Txt(c, "MinPos")))) + 1
        AinMax = ToAin(CInt(Val(StandIn.Txt(c, "MaxPos")))) - 1
        Overshoot = CInt(Math.Round(Val(owner.Setting("Inverter", "*", "UpOvershootMm")) * 100 / Scale))
        MmPerHz = Val(owner.Setting("Inverter", "*", "MmPerSecondPerHz"))
        Ain = ToAin(park)
        If Ain < AinMin OrElse Ain > AinMax Then Ain = (AinMin + AinMax) \ 2
        Last = StandIn.Clock.Elapsed.TotalSeconds
    End Sub

    ' Analog input in 10 mV for a position in mm: mm = 10 * AIN * Scale \ 1000 + Offset.
    Private Function ToAin(mm As Integer) As Integer
        Return CInt(Math.Ceiling((mm - Offset) * 100.0 / Scale))
    End Function

    Public Function PositionMm() As Integer
        Advance()
        Return CInt(Math.Round(Ain)) * 10 * Scale \ 1000 + Offset
    End Function

    Public Sub SetFault(code As UShort)
        Fault = code
        If code <> 0 Then Jog = 0 : Run = False
    End Sub

    Private ReadOnly Property Moving As Boolean
        Get
            Return Jog <> 0 OrElse Run
        End Get
    End Property

    Private Sub Advance()
        Dim now = StandIn.Clock.Elapsed.TotalSeconds, st = Regs(&H2001) / 100 * MmPerHz * 100 / Scale * (now - Last)
        Last = now
        If Run AndAlso Regs(1) <> 1 Then Run = False
        If Jog <> 0 Then
            Ain += If(Jog = 2, st, -st)
        ElseIf Run Then
            Dim up = Regs(&H200B) = 0, d = Regs(&H200D) + If(up, Overshoot, 0) - Ain
            If d = 0 OrElse (d > 0) <> up Then
                Run = False
            ElseIf Math.Abs(d) <= st Then
                Ain += d : Run = False
            Else
                Ain += Math.Sign(d) * st
            End If
        End If
        If Ain < AinMin OrElse Ain > AinMax Then
            Ain = Math.Max(AinMin, Math.Min(AinMax, Ain)) : Jog = 0 : Run = False
        End If
        AtLimit = Ain <= AinMin OrElse Ain >= AinMax
    End Sub

    Private Function Read(r As Integer) As Integer
        If r >= &H715 AndAlso r <= &H71A Then Return If(r = &H715, &H6105, If(r = &H716, CInt(Ip.Split("."c).Last()), If(r = &H717, Unit, 0)))
        If r = &H2102 Then Return Fault
        If r >= &H3000 AndAlso r <= &H300D Then
            Select Case r
                Case &H3000 : Return If(Moving, Regs(&H2001), 0)
                Case &H300A : Return If(AtLimit = (Regs(1288) <> 0), 1, 0) Or If(Run, 2, 0) Or 8   ' S1 per limit-switch polarity 1288: 1 NC, 0 NO
                Case &H300B : Return Regs(&H200B) And 1
                Case &H300D : Return CInt(Math.Round(Ain))
            End Select
            Return 0
        End If
        If Regs.ContainsKey(r) Then Return Regs(r)
        Return -1
    End Function

    Public Function Handle(pdu As Byte()) As Byte()
        Advance()
        Dim fc = pdu(0), a = pdu(1) * 256 + pdu(2), v = pdu(3) * 256 + pdu(4)
        If fc = 3 Then
            If v < 1 OrElse v > 125 Then Return {CByte(&H83), 3}
            Dim o(1 + 2 * v) As Byte
            o(0) = 3 : o(1) = CByte(2 * v)
            For i = 0 To v - 1
                Dim x = Read(a + i)
                If x < 0 Then Return {CByte(&H83), 2}
                o(2 + 2 * i) = CByte(x >> 8) : o(3 + 2 * i) = CByte(x And 255)
            Next
            Return o
        ElseIf fc = 6 Then
            If Not Regs.ContainsKey(a) Then Return {CByte(&H86), 2}
            Regs(a) = v
            If a = &H2000 Then
                If v = 7 Then Fault = 0
                If v = 5 Then Jog = 0 : Run = False
                If (v = 1 OrElse v = 2) AndAlso Fault = 0 Then Jog = v : Run = False
            ElseIf a = &H200B AndAlso Regs(1) = 1 AndAlso Fault = 0 Then
                Run = True : Jog = 0       ' terminal control: run toward the analog output value
            End If
            Return pdu.Take(5).ToArray()
        End If
        Return {CByte(fc Or &H80), 1}
    End Function
End Class
