Imports System.IO
Imports System.IO.Ports
Imports System.IO.File

''' <summary>
''' Implements the recording of drive data in a 100 ms time stamp.
''' </summary>
''' <remarks>The file format shall be independent from actual interface
''' so that analysis may be performed at independently or in future from
''' other tools.</remarks>
Public Class IxrarixDriveRecorder

    Private wri As System.IO.StreamWriter
    Private Running As Boolean = False

    ''' <summary>
    ''' Return thre running status of the recording
    ''' </summary>
    Public ReadOnly Property IsRunning() As Boolean
        Get
            Return Running
        End Get
    End Property

    Private StartTime As Date
    Private CountRecords As Integer = 0


    ''' <summary>
    ''' Setup recording drop and define the data file. File must be closed
    ''' upon clientr request. Recording stops after 1000 records.
    ''' </summary>
    ''' <param name="FilePathName">File Name</param>
    Public Sub New(ByVal FilePathName As String)
        StartTime = Now
        ' True appends to an existing file instead of overwriting it.
        wri = New System.IO.StreamWriter(FilePathName, True)
        Running = True
        CountRecords = 0
    End Sub

    ''' <summary>
    ''' Stop the recording and close the file
    ''' </summary>
    Public Sub StopRecording()
        Running = False
        ' After this call Running is False, so Record writes nothing more.
        wri.Close()
    End Sub

    ''' <summary>
    ''' Record a data string in newline as an event to the file with a time stamp
    ''' </summary>
    Public Sub Record(ByVal DataString As String)

        ' For a default time stamp show 10 = 100 msec
        Dim TicksPerSecond As Double = 10
        Dim DeltaTime As TimeSpan = Now.Subtract(StartTime)
        ' Stamps are in tenths of a second from the start, e.g. 2.34 s gives 23.
        Dim TimeStamp As Integer = CInt(TicksPerSecond * DeltaTime.TotalSeconds)

        ' The count is checked before writing, so 1000 lines are written. The next call closes
        ' the file, and its data is dropped.
        If CountRecords >= 1000 Then
            StopRecording()
        ElseIf Running Then
            Me.CountRecords += 1
            Me.wri.WriteLine(TimeStamp.ToString & ";" & DataString)
        End If
    End Sub

End Class

Public Class IxrarixDriveRepository

    Public Sub New()

    End Sub

End Class
