Imports System.Net.Sockets

''' <summary>
''' Modbus TCP client for the winch inverters: read holding registers (function 3) and write a
''' single register (function 6). One instance is shared by several winches and threads, so each
''' transaction holds a mutex and its reply is matched by transaction id. Errors are reported in
''' errs and never thrown; on success errs is left as it was. After a socket error the next call
''' connects again.
''' </summary>
Public Class IxrarixModbus

    Private TcpClient As TcpClient
    Private TcpStream As NetworkStream
    Private ExclusiveBusAccess As New Threading.Mutex
    Private mInterfaceParams As String
    Private mMutexTimeoutMilliseconds As Integer = 1000
    Private TransactionId As UShort = 0

    Public Property InterfaceParams As String
        Get
            Return mInterfaceParams
        End Get
        Set(value As String)
            mInterfaceParams = value
        End Set
    End Property

    Public Property MutexTimeoutMilliseconds As Integer
        Get
            Return mMutexTimeoutMilliseconds
        End Get
        Set(value As Integer)
            mMutexTimeoutMilliseconds = value
        End Set
    End Property

    ''' <summary>
    ''' Connects to "ip:port" of InterfaceParams within 2000 ms.
    ''' </summary>
    Public Sub Open(ByRef errs As String)
        If ExclusiveBusAccess.WaitOne(mMutexTimeoutMilliseconds) Then
            Me.Connect(errs)
            ExclusiveBusAccess.ReleaseMutex()
        Else
            errs = "BUSNA: No bus access for IP " & mInterfaceParams & "."
        End If
    End Sub

    Private Sub Connect(ByRef errs As String)
        Try
            Dim Ps As String() = mInterfaceParams.Split(":"c)
            Me.Disconnect()
            Me.TcpClient = New TcpClient
            If Me.TcpClient.ConnectAsync(Ps(0), Integer.Parse(Ps(1))).Wait(2000) AndAlso Me.TcpClient.Connected Then
                Me.TcpStream = Me.TcpClient.GetStream()
                Me.TcpStream.ReadTimeout = 1000
            Else
                Me.Disconnect()
                errs = "MBTCP Modbus TCP not connected to " & mInterfaceParams & "."
            End If
        Catch ex As Exception
            Me.Disconnect()
            errs = "MBTCP Modbus TCP not connected to " & mInterfaceParams & ": " & ex.Message
        End Try
    End Sub

    Private Sub Disconnect()
        If Me.TcpClient IsNot Nothing Then Me.TcpClient.Close()
        Me.TcpClient = Nothing
        Me.TcpStream = Nothing
    End Sub

    ''' <summary>
    ''' Function 3: fills Values(0 .. Count - 1) from the registers Start .. Start + Count - 1.
    ''' </summary>
    Public Sub ReadHoldingRegisters(SlaveAdr As Byte, Start As UShort, Count As UShort, Values() As UShort, ByRef errs As String)
        Dim Reply As Byte() = Me.Transaction(SlaveAdr, New Byte() {3, CByte(Start >> 8), CByte(Start And &HFF), CByte(Count >> 8), CByte(Count And &HFF)}, errs)
        If Reply Is Nothing Then Exit Sub
        If Reply.Length < 2 + 2 * Count OrElse Reply(1) <> 2 * Count Then
            errs = "MBANS Invalid answer to read of register " & Start.ToString & "."
            Exit Sub
        End If
        For i = 0 To Count - 1
            Values(i) = CUShort(Reply(2 + 2 * i)) << 8 Or Reply(3 + 2 * i)
        Next
    End Sub

    ''' <summary>
    ''' Function 6: writes one register.
    ''' </summary>
    Public Sub WriteRegister(SlaveAdr As Byte, Register As UShort, Value As UShort, ByRef errs As String)
        Me.Transaction(SlaveAdr, New Byte() {6, CByte(Register >> 8), CByte(Register And &HFF), CByte(Value >> 8), CByte(Value And &HFF)}, errs)
    End Sub

    ''' <summary>
    ''' Sends one request PDU and returns the reply PDU, or Nothing with errs set. An exception
    ''' reply gives errs "SLVEX " and the exception code.
    ''' </summary>
    Private Function Transaction(SlaveAdr As Byte, Pdu As Byte(), ByRef errs As String) As Byte()
        If Not ExclusiveBusAccess.WaitOne(mMutexTimeoutMilliseconds) Then
            errs = "BUSNA: No bus access for IP " & mInterfaceParams & "."
            Return Nothing
        End If
        Try
            If Me.TcpStream Is Nothing Then
                Dim ConnectErrs As String = ""
                Me.Connect(ConnectErrs)
                If ConnectErrs <> "" Then
                    errs = ConnectErrs
                    Return Nothing
                End If
            End If
            ' Bytes of an earlier reply that came too late are dropped before the request.
            While Me.TcpStream.DataAvailable
                Me.TcpStream.ReadByte()
            End While
            Me.TransactionId = CUShort((CInt(Me.TransactionId) + 1) And &HFFFF)
            Dim Frame(6 + Pdu.Length) As Byte
            Frame(0) = CByte(Me.TransactionId >> 8)
            Frame(1) = CByte(Me.TransactionId And &HFF)
            Frame(4) = CByte((Pdu.Length + 1) >> 8)
            Frame(5) = CByte((Pdu.Length + 1) And &HFF)
            Frame(6) = SlaveAdr
            Pdu.CopyTo(Frame, 7)
            Me.TcpStream.Write(Frame, 0, Frame.Length)
            Do
                Dim Header As Byte() = Me.ReadExactly(7)
                Dim Reply As Byte() = Me.ReadExactly((CInt(Header(4)) << 8 Or Header(5)) - 1)
                If (CInt(Header(0)) << 8 Or Header(1)) <> Me.TransactionId Then Continue Do
                If Reply(0) = (Pdu(0) Or &H80) Then
                    errs = "SLVEX " & Reply(1).ToString & " at unit " & SlaveAdr.ToString & ", function " & Pdu(0).ToString
                    Return Nothing
                End If
                Return Reply
            Loop
        Catch ex As Exception
            errs = "MBTCP " & mInterfaceParams & ": " & ex.Message
            Me.Disconnect()
            Return Nothing
        Finally
            ExclusiveBusAccess.ReleaseMutex()
        End Try
    End Function

    Private Function ReadExactly(Count As Integer) As Byte()
        Dim Buffer(Count - 1) As Byte
        Dim Done As Integer = 0
        While Done < Count
            Dim n As Integer = Me.TcpStream.Read(Buffer, Done, Count - Done)
            If n = 0 Then Throw New IO.IOException("Connection closed by the inverter.")
            Done += n
        End While
        Return Buffer
    End Function

End Class
