''' <summary>
''' Holds a crane configuration (name, comments, model, serial number and six axis limit sets) and
''' converts it to and from XML with XmlSerializer. The two shared readers deserialize from a string
''' or a file. On any exception they put a German message into errs and return Nothing, so callers
''' must check for Nothing. WriteToFile serializes the current instance to the named file. Public
''' fields are serialized by their names, so renaming one changes its XML element name.
''' </summary>
Public Class IxrarixCrane6223Config
    Public ConfigurationName As String
    Public Comments As String
    ''' <summary>
    ''' When the XML contains a Model value, deserialization replaces this default.
    ''' </summary>
    Public Model As String = "6223"
    Public Serial As String

    Public X1 As IxrarixCraneAxisLimits
    Public Y1 As IxrarixCraneAxisLimits
    Public Y2 As IxrarixCraneAxisLimits
    Public Y3 As IxrarixCraneAxisLimits
    Public Y4 As IxrarixCraneAxisLimits
    Public Y5 As IxrarixCraneAxisLimits

  ''' <summary>
  ''' XmlSerializer requires this parameterless constructor. The axis limit fields stay Nothing
  ''' until they are set or read from XML.
  ''' </summary>
  Public Sub New()
    ConfigurationName = "Default"
    Comments = ""
  End Sub

  ''' <summary>
  ''' Read configuration from XML String
  ''' </summary>
  Public Shared Function ReadFromXmlString(ByVal XmlString As String, ByRef errs As String) As IxrarixCrane6223Config
    Try
      Dim reader As New System.IO.StringReader(XmlString)
      Dim xml As New System.Xml.Serialization.XmlSerializer(GetType(IxrarixCrane6223Config))
      Dim rv As IxrarixCrane6223Config

      rv = xml.Deserialize(reader)
      reader.Close()
      Return rv

    Catch ex As Exception
      ' errs is assigned only on failure, so after a successful read it keeps whatever value the
      ' caller passed in.
      errs = "XML-String konnte nicht gelesen werden." & vbNewLine & ex.Message
      Return Nothing
    End Try
  End Function

  Public Shared Function ReadFromFile(ByVal Filename As String, ByRef errs As String) As IxrarixCrane6223Config
    Try
      Using reader As New System.IO.StreamReader(Filename)
      Dim xml As New System.Xml.Serialization.XmlSerializer(GetType(IxrarixCrane6223Config))
      Dim rv As IxrarixCrane6223Config

      rv = xml.Deserialize(reader)
      reader.Close()
      Return rv
      End Using

    Catch ex As Exception
      errs = "Datei " & Filename & " konnte nicht gelesen werden." & vbNewLine & ex.Message
      Return Nothing
    End Try
  End Function

  Public Sub WriteToFile(ByVal Filename As String)
    Dim p As Integer
    Dim f As String
    Dim writer As System.IO.StreamWriter
    Dim xml As System.Xml.Serialization.XmlSerializer

    p = Filename.LastIndexOf("\"c)
    f = Filename.Substring(p + 1)

    ' This creates the file or overwrites an existing one. Unlike the readers, this method does
    ' not catch exceptions, so they reach the caller.
    writer = New System.IO.StreamWriter(Filename)
    Using writer
    xml = New System.Xml.Serialization.XmlSerializer(GetType(IxrarixCrane6223Config))
    xml.Serialize(writer, Me)
    writer.Close()
    End Using
  End Sub

End Class
