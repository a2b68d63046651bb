' Holds a crane configuration and converts it to and from XML with XmlSerializer. The two shared
' readers deserialize from a string or a file. On any exception they return Nothing and put the
' message in errs. WriteToFile serializes the instance to a file and lets any exception reach the
' caller. The public fields are what the serializer reads and writes.
Imports System.IO
Imports System.Xml.Serialization

Public Class IxrarixCrane6221Config
    Public ConfigurationName As String
    Public Comments As String
    Public Model As String
    Public Serial As String

    ''' <summary>
    ''' Stay Nothing unless they are set in code or present in the XML.
    ''' </summary>
    Public X As IxrarixCraneAxisLimits
    Public Y1 As IxrarixCraneAxisLimits
    Public Y2 As IxrarixCraneAxisLimits

    ''' <summary>
    ''' XmlSerializer calls this parameterless constructor before reading, so elements missing from
    ''' the XML keep these defaults.
    ''' </summary>
    Public Sub New()
        Model = "6221"
        ConfigurationName = "Default"
        Comments = ""
    End Sub


    ''' <summary>
    ''' On success errs is left unchanged, so callers should test the result for Nothing rather than
    ''' test errs.
    ''' </summary>
    Public Shared Function ReadFromXmlString(ByVal XmlString As String, ByRef errs As String) As IxrarixCrane6221Config

        'lesen der Konfiguration aus einem XML-String
        Try
            'laden des Dokuments
            Dim fs As New StringReader(XmlString)
            Dim mySerializer As New XmlSerializer(GetType(IxrarixCrane6221Config))
            Dim myObject As IxrarixCrane6221Config
            myObject = CType(mySerializer.Deserialize(fs), IxrarixCrane6221Config)
            fs.Close()

            Return myObject

        Catch ex As Exception
            errs = "XML-String konnte nicht gelesen werden." & ControlChars.NewLine & ex.Message
            Return Nothing
        End Try

    End Function

    Public Shared Function ReadFromFile(ByVal Filename As String, ByRef errs As String) As IxrarixCrane6221Config

        'lesen der Konfiguration aus einer XML-Datei
        Dim myObject As IxrarixCrane6221Config
        Try
            'laden des Dokuments
            Using fs As New StreamReader(Filename)
                Dim ser As New XmlSerializer(GetType(IxrarixCrane6221Config))
                myObject = CType(ser.Deserialize(fs), IxrarixCrane6221Config)
                fs.Close()
            End Using

            Return myObject
        Catch ex As Exception
            errs = "Datei " & Filename & " konnte nicht gelesen werden." & ControlChars.NewLine & ex.Message
            Return Nothing
        End Try
    End Function

    Public Sub WriteToFile(ByVal Filename As String)

        Dim FoPa As Integer = Filename.LastIndexOf("\"c)
        Dim LpName As String = Filename.Substring(FoPa + 1)

        ' Overwrites any existing file, and an unwritable path throws to the caller.
        Using fs As New StreamWriter(Filename)
            Dim ser As New XmlSerializer(GetType(IxrarixCrane6221Config))
            ser.Serialize(fs, Me)
            fs.Close()
        End Using

    End Sub

End Class
