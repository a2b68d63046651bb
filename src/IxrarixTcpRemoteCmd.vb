Imports System.Net.Sockets

''' <summary>
''' Sends ASCII text commands over one TCP connection and reads line replies ending in LF. A mutex
''' keeps one command and its reply on the line at a time.
''' </summary>
Public Class IxrarixTcpRemoteCmd
    Implements IxrarixCmdInterface

    Private TcpClient As TcpClient
    Private TcpStream As NetworkStream

    Private mIsOpen As Boolean

    Private mInterfaceParams As String

    'mIsBusInUse is set by SendCmd and kept true by RemoteCmd while waiting for a response
    Private mIsBusInUse As Boolean = False

    Private ExclusiveBusAccess As New Threading.Mutex

    Private mMutexTimeoutMilliseconds As Integer = 1000

    Public ReadOnly Property IsOpen As Boolean Implements IxrarixCmdInterface.IsOpen
        Get
            Return mIsOpen
        End Get
    End Property
    'IsBusInUse is true from sending a command until the response is received or the read times out
    Public Property IsBusInUse As Boolean Implements IxrarixCmdInterface.IsBusInUse
        Get
            Return mIsBusInUse
        End Get

        Set(value As Boolean)
            mIsBusInUse = value
        End Set
    End Property

    Public Property InterfaceParams As String Implements IxrarixCmdInterface.InterfaceParams
        Get
            Return mInterfaceParams
        End Get
        Set(value As String)
            mInterfaceParams = value
        End Set
    End Property
    ''' <summary>
    ''' After a timeout, the mutex can not be unlocked. This value sets the wait time for Mutex.WaitOne
    ''' in milliseconds.
    ''' </summary>
    Public Property MutexTimeoutMilliseconds As Integer Implements IxrarixCmdInterface.MutexTimeoutMilliseconds
        Get
            Return mMutexTimeoutMilliseconds
        End Get
        Set(value As Integer)
            mMutexTimeoutMilliseconds = value
        End Set
    End Property

    Public Sub Open(ByRef errs As String) Implements IxrarixCmdInterface.Open
        Dim IpV4 As String
        Dim Port As Integer

        ' InterfaceParams must be "ip:port". A missing colon or a non-numeric port throws here
        ' instead of setting errs.
        Dim Ps As String() = mInterfaceParams.Split(":"c)
        IpV4 = Ps(0)
        Port = Integer.Parse(Ps(1))

        ' Ping is tried twice at 2000 ms each, so an absent device takes about 4 s to report
        ' TCPO1.
        If Not My.Computer.Network.Ping(IpV4, 2000) Then
            If Not My.Computer.Network.Ping(IpV4, 2000) Then
                errs = "TCPO1 No ping response from IP " & IpV4 & vbNewLine
                mIsOpen = False
                Exit Sub
            End If
        End If
        TcpClient = New TcpClient
        ' Wait returns False after 2000 ms without cancelling the connect, and throws when the
        ' connection is refused. The stream is taken only when the connect finished in time.
        Try
            If TcpClient.ConnectAsync(IpV4, Port).Wait(2000) Then
                TcpStream = TcpClient.GetStream()
            End If
        Catch ex As AggregateException
        End Try

        If Not TcpClient.Connected Then
            errs = "TCPO2 TCP not connected to " & IpV4 & ". Port already open?"
            mIsOpen = False
            Exit Sub
        End If

        mIsOpen = True
        mIsBusInUse = False
    End Sub

    Public Sub Close()
        If TcpStream IsNot Nothing Then
            TcpStream.Close()
        End If
        If TcpClient IsNot Nothing Then
            TcpClient.Close()
        End If
    End Sub

    Public Sub SendCmd(Cmd As String, ByRef errs As String)
        Dim ArrayByte As Byte()
        Try
            ArrayByte = Text.Encoding.ASCII.GetBytes(Cmd)
            'mIsBusInUse is set by SendCmd and reset in RemoteCmd when the answer is read from the device
            mIsBusInUse = True
            TcpStream.Write(ArrayByte, 0, ArrayByte.Length)
            errs = ""
        Catch ex As Exception
            errs = "EXTCP Exception: " & ex.Message
            mIsBusInUse = False
        End Try
    End Sub
    ''' <summary>
    ''' Sends a command and reads the response up to LF. The mutex ensures that reading is exclusive.
    ''' </summary>
    ''' <param name="Cmd"></param>
    Public Sub RemoteCmd(Cmd As String, ByRef Response As String, ByRef errs As String) Implements IxrarixCmdInterface.RemoteCmd
        ' VB array bounds are inclusive, so this buffer holds 257 bytes.
        Dim ReadBuffer(256) As Byte
        Dim ReadCnt As Integer

        ' Every path inside this branch releases the mutex exactly once. A Mutex must be released
        ' by the same thread that acquired it.
        If ExclusiveBusAccess.WaitOne(mMutexTimeoutMilliseconds) Then
            'Check if remaining answer from previous call is still there
            'If there are unread bytes then this is from an unread remote reply from a timed out command and not from this instance
            'Do not send new command until bytes are flushed. This may take quite long for stuck transactions
            While TcpStream.DataAvailable
                TcpStream.ReadByte()
            End While

            SendCmd(Cmd, errs)
            If errs <> "" Then
                ExclusiveBusAccess.ReleaseMutex()
                Exit Sub
            End If
            ' The 300 ms applies to each Read call, so a reply that keeps trickling in can take
            ' longer in total. A Read timeout throws and is reported as TMOEH.
            TcpStream.ReadTimeout = 300
            ReadCnt = 0
            Try
                Do
                    ' Appending at ReadCnt joins reply fragments split across TCP segments. A read
                    ' of nothing (the device closed, or a line longer than the buffer) ends as a
                    ' timeout does.
                    Dim Count As Integer = TcpStream.Read(ReadBuffer, ReadCnt, ReadBuffer.Length - ReadCnt)
                    If Count = 0 Then Throw New IO.IOException("No reply data for " & Cmd)
                    ReadCnt += Count
                    Response = Text.Encoding.ASCII.GetString(ReadBuffer, 0, ReadCnt)
                Loop While Not Response.Contains(vbLf)     'While (no "\n" in answer and timeout)
                'Set LF to (chr(10)) on device before first use
                Response = Response.TrimEnd(vbLf(0))
                errs = ""
                mIsBusInUse = False
                ExclusiveBusAccess.ReleaseMutex()
            Catch ex As Exception
                ' The late reply stays in the stream and is discarded by the flush loop on the
                ' next call.
                Response = ""
                errs = "TMOEH Timeout for " & Cmd
                mIsBusInUse = False
                ExclusiveBusAccess.ReleaseMutex()
                Exit Sub
            End Try
        Else
            ' errs is set and the exception is still thrown.
            Response = ""
            errs = "BUSNA: No bus access for IP " & InterfaceParams & ", CMD " & Cmd & "."
            Throw New TimeoutException("BUSNA: No bus access for IP " & InterfaceParams & ", CMD " & Cmd & ".")
        End If
    End Sub

End Class
