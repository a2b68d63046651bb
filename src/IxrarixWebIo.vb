' Talks to a network I/O device over UDP with plain-text requests. Open pings the address with one
' retry, creates a UdpClient bound to that host and port, and accepts the device only if a read
' request is answered with "input;". ReadPorts and WritePorts build password-bearing requests,
' pass them to SendRequest, then parse or check the reply. SendRequest holds a mutex while it
' flushes stale datagrams, sends, and polls for one reply. Open must succeed first, since the
' other methods use UdpClient and RemoteEndPoint.
Imports System.Net
Imports System.Net.Sockets

Public Class IxrarixWebIo
    Private UdpClient As UdpClient
    Private RemoteEndPoint As IPEndPoint

    Private IsUdpPacketAvail As Boolean

    ''' <summary>
    ''' Number of polling passes in SendRequest, each sleeping at least 1 ms, so the default of 300
    ''' gives a reply window of at least about 300 ms.
    ''' </summary>
    Public TimeoutBaseValue As Integer

    Private mPassword As String = ""

    Private stpw As New Stopwatch

    Private ExclusiveBusAccess As New Threading.Mutex

    Public Sub New(Password As String)
        mPassword = Password
        TimeoutBaseValue = 300
    End Sub

    Public Sub Open(RemoteIP As Net.IPAddress, RemotePort As Integer, ByRef errs As String)
        Dim Response As String = ""

        ' A second Open without Close is refused, so a working client is not replaced.
        If UdpClient IsNot Nothing Then
            errs = "ISOPN UDP client is already open"
            Exit Sub
        End If


        If Not My.Computer.Network.Ping(RemoteIP.ToString(), 1000) Then
            If Not My.Computer.Network.Ping(RemoteIP.ToString(), 1000) Then
                errs = "WEBIO No ping response from IP " & RemoteIP.ToString() & vbNewLine
                Exit Sub
            End If
        End If

        'With IPAddress: 255.255.255.255 broadcast address can be used when RemoteIP unknown
        UdpClient = New UdpClient(RemoteIP.ToString(), RemotePort)
        RemoteEndPoint = New IPEndPoint(RemoteIP, RemotePort)

        UdpClient.DontFragment = True

        SendRequest("GET /allout?PW=" & mPassword & "&", Response, errs)

        ' On a timeout Response is "", so this check fails too, and the client is closed and set
        ' to Nothing so Open can be tried again.
        If Not Response.StartsWith("input;") Then
            errs = "OPNFL Open failed, answer not valid."
            UdpClient.Close()
            UdpClient = Nothing
            Exit Sub
        End If
        errs = ""
    End Sub

    Public Sub Close()
        If UdpClient IsNot Nothing Then
            UdpClient.Close()
            UdpClient = Nothing
        End If
        Return
    End Sub

    Public Sub ReadPorts(ByRef Inputs As UInt16, ByRef Outputs As UInt16, ByRef errs As String)
        Dim Response As String = ""


        SendRequest("GET /allout?PW=" & mPassword & "&", Response, errs)

        If Not Response.StartsWith("input;") Then
            errs = "RDIOF read in/out bits failed, answer invalid."
            Exit Sub
        End If

        ' The reply carries four hex digits at characters 6 to 9 for inputs and 18 to 21 for
        ' outputs, e.g. "input;00A3…" gives Inputs = &HA3; a shorter reply makes Substring throw.
        If Not UInt16.TryParse(Response.Substring(6, 4), Globalization.NumberStyles.AllowHexSpecifier, Nothing, Inputs) Then
            errs = "RDINF read IN ports answer invalid."
            Exit Sub
        End If

        If Not UInt16.TryParse(Response.Substring(18, 4), Globalization.NumberStyles.AllowHexSpecifier, Nothing, Outputs) Then
            errs = "RDOTF read OUT ports answer invalid."
            Exit Sub
        End If


    End Sub
    Public Sub WritePorts(Outputs As UInt16, ByRef errs As String)
        Dim Response As String = ""
        ' Pads to four uppercase hex digits, e.g. 10 becomes "000A", matching the echo compared
        ' below.
        Dim outs As String = Outputs.ToString("X04")

        SendRequest("GET /outputaccess?PW=" & mPassword & "&State=" & outs & "&", Response, errs)

        ' The device must echo the state just written, or the write counts as failed.
        If Not Response.StartsWith("output;" & outs) Then
            errs = "WRIOF write OUT bits failed, invalid answer. Check WebIO config ""Reset allowed?"""
            Exit Sub
        End If

    End Sub
    Public Sub SendRequest(Request As String, ByRef Response As String, ByRef errs As String)
        Dim ReadUdpBuffer As Byte()
        Dim TxData As Byte()
        Dim TimeoutLoop As Integer
        Dim TimeoutLoopMax As Integer
        Dim BytesSent As Integer

        ' Waits up to 1000 ms; on failure errs is set and a TimeoutException is thrown.
        If ExclusiveBusAccess.WaitOne(1000) Then
            TxData = System.Text.Encoding.ASCII.GetBytes(Request)

            Try
            'Clear receive buffer in case there are pending bytes
            While UdpClient.Available > 0
                ReadUdpBuffer = UdpClient.Receive(RemoteEndPoint)
            End While

            TimeoutLoop = 0
            TimeoutLoopMax = TimeoutBaseValue

            BytesSent = UdpClient.Send(TxData, TxData.Length)

            While True
                If UdpClient.Available > 0 Then
                    ' Only the first datagram is read; Receive also overwrites RemoteEndPoint with
                    ' the sender's address.
                    ReadUdpBuffer = UdpClient.Receive(RemoteEndPoint)
                    Response = System.Text.Encoding.ASCII.GetString(ReadUdpBuffer)

                    errs = ""
                    ExclusiveBusAccess.ReleaseMutex()
                    Exit While
                Else
                    If TimeoutLoop < TimeoutLoopMax Then
                        Threading.Thread.Sleep(1)
                        TimeoutLoop += 1
                    Else
                        Response = ""
                        errs = "TMOEH Timeout ethernet communication."
                        ExclusiveBusAccess.ReleaseMutex()
                        Exit While
                    End If
                End If
            End While
            Catch
                ExclusiveBusAccess.ReleaseMutex()
                Throw
            End Try
        Else
            Response = ""
            errs = "BUSNA: No bus access for IP " & RemoteEndPoint.Address.ToString() & "."
            Throw New TimeoutException("BUSNA: No bus access for IP " & RemoteEndPoint.Address.ToString() & ".")
        End If
    End Sub

End Class
