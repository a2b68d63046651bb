Public Class IxrarixProcessData

    ''' <summary>
    ''' The value source of drive data may return an invalid reading, in case the drive
    ''' could not provide a meaningful response due to various reason. In this case,
    ''' the property "IsValid" returns a false value. The value presentation may filter
    ''' The data ouput depending on the application.
    ''' </summary>
    Public IsValid As Boolean

    ''' <summary>
    ''' Time of production of this set of values
    ''' </summary>
    Public TimeStamp As Date

    ''' <summary>
    ''' The name of the device (Controller) where this data run has been reported. 
    ''' </summary>
    Public SourceDeviceName As String

    ''' <summary>
    ''' The scalar value , if it is undefined, any int32 val may be retunred depending on
    ''' the transfer method implemented between driver and client.
    ''' </summary>
    Public ActualValue() As Integer


End Class

''' <summary>
''' The services of the package provide center interfaces for application uility functions
''' In addition to dedicated generic classes, declarations, enumerations, shall be here made available
''' </summary>
''' <remarks></remarks>
Public Class IxrarixDriveServices

    ''' <summary>
    ''' The path shall be initialize by the Application globals and set to the WCR drive configuration
    ''' defined for the application and project.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared TedsBackupPath As String = ""
    Public Shared ConfigPath As String = ""
    Public Shared LogPath As String = ""

    ''' <summary>
    ''' TBK Access for TSV file
    ''' </summary>
    Public Shared Function GetTbkString(ByVal DriveCtrl As RenmeRixler) As String
        ' The path is plain concatenation, so TedsBackupPath must end with a directory
        ' separator. For example, "backup\" with Model "M" and Serial "7" gives
        ' "backup\M7.tbk".
        Dim path As String = TedsBackupPath & DriveCtrl.Model & DriveCtrl.Serial & ".tbk"

        If System.IO.File.Exists(path) Then
            Dim sr As New System.IO.StreamReader(path)
            ' The text includes the "Model+Serial:" prefix written by MakeBackupForAllDevices.
            Dim t As String = sr.ReadToEnd()
            sr.Close()

            Return t
        End If
        ' A missing backup file yields an empty string rather than an error.
        Return ""
    End Function

    ''' <summary>
    ''' Write a tbk backup file for each device
    ''' </summary>
    Public Shared Sub MakeBackupForAllDevices(ByVal Controllers As Generic.List(Of RenmeRixler))
        ' TedsBackupPath must be set before this call; the directory is created on demand.
        If Not System.IO.Directory.Exists(TedsBackupPath) Then System.IO.Directory.CreateDirectory(TedsBackupPath)
        Dim ii As Integer

        For ii = 0 To Controllers.Count - 1
            Dim ctrl As RenmeRixler = Controllers(ii)
            Dim tb As String = ctrl.ReadTedsBackupString()
            ' False overwrites any earlier backup. The file name matches the one GetTbkString
            ' reads.
            Dim sr As New System.IO.StreamWriter(IxrarixDriveServices.TedsBackupPath & ctrl.Model & ctrl.Serial & ".tbk", False)
            sr.Write(ctrl.Model & ctrl.Serial & ":" & tb)
            sr.Close()
        Next
    End Sub


    Public Sub New()
    End Sub
End Class
