' Stand-in for the test-facility hardware: console entry point.
' Usage: DeviceStandIn.exe [-v] [facility.xml] [configFolder]
Module Program
    Sub Main(args As String())
        StandIn.Verbose = args.Contains("-v")
        Dim rest = args.Where(Function(a) a <> "-v").ToArray()
        Dim fac = If(rest.Length > 0, rest(0), Path.Combine("example", "facility", "Facility.xml"))
        Dim cfg = If(rest.Length > 1, rest(1), Path.Combine(Path.GetDirectoryName(Path.GetFullPath(fac)), "config"))
        Dim s = StandIn.Start(fac, cfg)
        For Each e In s.Endpoints
            Console.WriteLine(e)
        Next
        Console.WriteLine("ready; commands: in <ip> <hex> | pulse <ip> <hex> | fault <ip> <unit> <code> | silent <ip> <bus> on|off | tension <ip> <bus> <hexbits> | flags <ip> <bus> <axis> <hexbits> | quit")
        Do
            Dim l = Console.ReadLine()
            If l Is Nothing OrElse l.Trim() = "quit" Then Exit Do
            Dim p = l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If p.Length = 0 Then Continue Do
            Try
                Select Case p(0)
                    Case "in" : s.SetWebIoInputs(p(1), Convert.ToUInt16(p(2), 16))
                    Case "pulse" : s.PulseWebIoInputs(p(1), Convert.ToUInt16(p(2), 16))
                    Case "fault" : s.SetInverterFault(p(1), Byte.Parse(p(2)), UShort.Parse(p(3)))
                    Case "silent" : s.SetSilent(p(1), If(p.Length > 3, p(2), ""), p.Last() = "on")
                    Case "tension" : s.SetTensionerError(p(1), p(2), Convert.ToUInt16(p(3), 16))
                    Case "flags" : s.SetDriveFlags(p(1), p(2), Integer.Parse(p(3)), Convert.ToInt32(p(4), 16))
                    Case Else : Console.WriteLine("unknown command")
                End Select
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
            End Try
        Loop
        s.Stop()
    End Sub
End Module
