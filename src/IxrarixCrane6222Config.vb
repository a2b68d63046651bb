' Holds one crane's settings (name, comments, model, serial and nine axis-limit sets) and
' round-trips them as XML with XmlSerializer. The shared readers rebuild an instance from a string
' or a file, and WriteToFile saves the current instance to a file.
Imports System.Xml.Serialization
Imports System.IO


Public Class IxrarixCrane6222Config


    Public ConfigurationName As String ' cranename V5 max 15 chars
    Public Comments As String ' free for comments
    Public Model As String = "6222"
    Public Serial As String

    Public X1 As IxrarixCraneAxisLimits
    Public Y11 As IxrarixCraneAxisLimits
    Public Y12 As IxrarixCraneAxisLimits
    Public X2 As IxrarixCraneAxisLimits
    Public Y21 As IxrarixCraneAxisLimits
    Public Y22 As IxrarixCraneAxisLimits
    Public X3 As IxrarixCraneAxisLimits
    Public Y31 As IxrarixCraneAxisLimits
    Public Y32 As IxrarixCraneAxisLimits


    ''' <summary>
    ''' XmlSerializer calls this parameterless constructor before filling fields, so "Default" and
    ''' "" remain only when the XML lacks those elements, and axis fields stay Nothing unless
    ''' supplied.
    ''' </summary>
    Public Sub New()
        ConfigurationName = "Default"
        Comments = ""
    End Sub




    ''' <summary>
    ''' errs is assigned only on failure, so a caller should test for a Nothing result rather than
    ''' rely on errs being cleared.
    ''' </summary>
    Public Shared Function ReadFromXmlString(ByVal XmlString As String, ByRef errs As String) As IxrarixCrane6222Config

        Try
            Dim reader As New IO.StringReader(XmlString)

            Dim serializer As New XmlSerializer(GetType(IxrarixCrane6222Config))
            Dim config As IxrarixCrane6222Config

            config = CType(serializer.Deserialize(reader), IxrarixCrane6222Config)
            reader.Close()
            Return config
        Catch x As Exception
            errs = "XML-String konnte nicht gelesen werden." & vbNewLine & x.Message
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Any failure, such as a missing file or malformed XML, returns Nothing and puts the path and
    ''' exception message into errs.
    ''' </summary>
    Public Shared Function ReadFromFile(ByVal Filename As String, ByRef errs As String) As IxrarixCrane6222Config

        Try
            Using inStream As New IO.StreamReader(Filename)

            Dim serializer As New XmlSerializer(GetType(IxrarixCrane6222Config))
            Dim craneConfig As IxrarixCrane6222Config

            craneConfig = CType(serializer.Deserialize(inStream), IxrarixCrane6222Config)
            inStream.Close()
            Return craneConfig
            End Using
        Catch x As Exception
            errs = "Datei " & Filename & " konnte nicht gelesen werden." & vbNewLine & x.Message
            Return Nothing
        End Try

    End Function

    Public Sub WriteToFile(ByVal Filename As String)

        Dim separatorIndex As Integer = Filename.LastIndexOf("\"c)
        Dim shortFilename As String = Filename.Substring(separatorIndex + 1)


        ' StreamWriter creates or overwrites the file; unlike the readers, exceptions here
        ' propagate to the caller.
        Using outStream As New IO.StreamWriter(Filename)

        Dim serializer As New XmlSerializer(GetType(IxrarixCrane6222Config))
        serializer.Serialize(outStream, Me)
        outStream.Close()
        End Using

    End Sub


End Class
