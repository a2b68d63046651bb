Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' XmlSerializer creates this class through its implicit parameterless constructor. The field
''' initializers therefore survive for any element missing from the XML, e.g. Model stays "6105".
''' </summary>
Public Class IxrarixWinchConfig
    Public ConfigurationName As String = "Default"
    Public Comments As String = ""
    Public Model As String = "6105"             ' Default is the single drive model
    Public FactorySerial As String

    ''' <summary>
    ''' InverterSettings takes its count from SettingsStrings.Length, not from this field.
    ''' </summary>
    Public SettingsCount As Integer
    ''' <summary>
    '''     Allocates the next FULL string for serailization next time
    ''' </summary>
    <XmlArrayItem("Setting")>
    Public SettingsStrings() As String
    ''' <summary>
    ''' Never Nothing after construction. It is replaced only when the XML contains a
    ''' CalibrationValues element.
    ''' </summary>
    Public CalibrationValues As New IxrarixCalibrationValues
    ''' <summary>
    '''     Read a configuation xml
    '''     For serialization, this shall be a single class without inheritance
    ''' </summary>
    Public Shared Function ReadFromXmlString(XmlString As String, ByRef errs As String) As IxrarixWinchConfig
        Dim XmlSerializer As XmlSerializer
        Dim sr As StringReader
        Try
            sr = New StringReader(XmlString)
            XmlSerializer = New XmlSerializer(GetType(IxrarixWinchConfig))
            ' The XML root element must match IxrarixWinchConfig, otherwise Deserialize throws and
            ' the Catch branch runs.
            Dim retVal As IxrarixWinchConfig = DirectCast(XmlSerializer.Deserialize(sr), IxrarixWinchConfig)
            sr.Close()
            Return retVal
        Catch ex As Exception
            ' errs is written only on failure, and any exception yields Nothing. Callers should
            ' clear errs beforehand.
            errs = "XML-String konnte nicht gelesen werden." & vbCrLf & ex.Message
            Return Nothing
        End Try
    End Function
    Public Shared Function ReadFromFile(Filename As String, ByRef errs As String) As IxrarixWinchConfig
        Dim sr As StreamReader = Nothing
        Dim XmlSerializer As XmlSerializer
        Try
            ' ".xml" is always appended, so pass the name without an extension. For example, "cfg"
            ' opens cfg.xml in the current directory.
            sr = New StreamReader(Filename & ".xml")
            XmlSerializer = New XmlSerializer(GetType(IxrarixWinchConfig))
            Dim retVal As IxrarixWinchConfig = DirectCast(XmlSerializer.Deserialize(sr), IxrarixWinchConfig)
            sr.Close()
            Return retVal
        Catch ex As Exception
            If sr IsNot Nothing Then sr.Close()
            errs = "Datei " & Filename & " konnte nicht gelesen werden." & vbCrLf & ex.Message
            Return Nothing
        End Try
    End Function
    ''' <summary>
    '''     Write the configuration to a file with the extension XML. So, the complete file name
    '''     is Filename & ".XML".
    '''     If Filename contains a fully qualified path ("H:\ixrarix...Xyz"), the file is written
    '''     in that directory.
    ''' </summary>
    ''' <param name="Filename"></param>
    Public Sub WriteToFile(Filename As String)
        Dim ix As Integer = Filename.LastIndexOf("\"c)
        Dim ConfigName As String = Filename.Substring(ix + 1)       ' when ix=-1, the result is the filename itself
        Dim sw As StreamWriter
        Dim XmlSerializer As XmlSerializer
        ' This creates the file or overwrites an existing one. Unlike the readers, write errors
        ' reach the caller as exceptions.
        sw = New StreamWriter(Filename & ".xml")
        Using sw
        XmlSerializer = New XmlSerializer(GetType(IxrarixWinchConfig))
        XmlSerializer.Serialize(sw, Me)
        sw.Close()
        End Using
    End Sub
    ''' <summary>
    ''' SettingsStrings must not be Nothing, and errs must be "" on entry. Any text already in errs
    ''' makes the first iteration return Nothing.
    ''' </summary>
    Friend Function InverterSettings(ByRef errs As String) As InverterSetting()
        ' For an empty SettingsStrings the upper bound is -1, which gives a zero-length array, so
        ' an empty result is returned.
        Dim slist(SettingsStrings.Length - 1) As InverterSetting
        For i As Integer = 0 To SettingsStrings.Length - 1
            ' slist(i) is passed ByRef, so the decoder fills the array element in place.
            DecodeSettingString(SettingsStrings(i), slist(i), errs)
            If errs <> "" Then
                Return Nothing
            End If
        Next
        Return slist
    End Function
    ''' <summary>
    '''     Decode a driver setting string.
    '''     Have the setting comment separated by semicolon if the related register address/value 
    ''' </summary>
    ''' <param name="s">Contains the setting as an ASCII string</param>
    ''' <param name="Setting"></param>
    ''' <param name="errs"></param>
    ''' <remarks>The setting string is defined as follows:
    '''     - Have the setting comment separated by semicolon if the related register address/value
    '''     pair shall appear in the DECIS List. If missing, OEM setting list.
    ''' </remarks>
    Friend Sub DecodeSettingString(s As String, ByRef Setting As InverterSetting, ByRef errs As String)
        ' Format is "[RRRR]Value%Option%...;Comment". For example, "[00A1]1200%M{00FF}%RO;Ramp"
        ' gives Register 161, Value 1200, Mask 255, write not allowed, and Comment "Ramp".
        Dim la() As String = s.Split(";"c)
        If la Is Nothing Then
            errs = "DECIS Decode inverter setting string failed, no string."
            ' Setting = Nothing resets the structure to its default value: Register 0, Mask 0 and
            ' both flags False.
            Setting = Nothing
            Return
        End If
        ' Split into part #0 with commen part #1
        If la.Length > 1 Then
            ' Only the text between the first and second ';' is kept. Anything after a second ';'
            ' is dropped.
            Setting.Comment = la(1)
        Else
            Setting.Comment = ""
        End If
        ' Part 0 holds "[Reg]Val". Any further parts hold options.
        la = la(0).Split("%"c)
        If la.Length = 0 Then
            errs = "DECIS Decode inverter setting string failed, no register/value pair."
            Setting = Nothing
            Return
        End If
        ' Read fixed delimiter [Reg]Val
        If la(0).Length < 6 OrElse la(0).Substring(0, 1) <> "[" OrElse la(0).Substring(5, 1) <> "]" Then
            errs = "DECIS Decode inverter setting string failed, missing or misplaced []."
            Setting = Nothing
            Return
        End If
        Dim u As UShort
        ' The register is exactly 4 hex digits in invariant culture, e.g. "00A1" gives 161.
        If UShort.TryParse(la(0).Substring(1, 4), Globalization.NumberStyles.AllowHexSpecifier, Globalization.NumberFormatInfo.InvariantInfo, u) Then
            Setting.Register = u
        Else
            errs = "DECIS Decode inverter setting string failed, parse error for register address."
            Setting = Nothing
            Return
        End If
        ' The check above puts the first ']' at index 5, so the value starts at index 6.
        Dim ix As Integer = la(0).IndexOf("]")
        ' The value is decimal, not hex, and must fit 0..65535. "70000" fails to parse.
        If UShort.TryParse(la(0).Substring(ix + 1), u) Then
            Setting.Value = u
        Else
            errs = "DECIS Decode inverter setting string failed, parse error for register value."
            Setting = Nothing
            Return
        End If
        ' finally process optional mask and optional permissions settings.

        Setting.Mask = 65535         ' default
        ' Without options the setting covers all 16 bits and is readable and writable.
        Setting.IsReadAllowed = True
        Setting.IsWriteAllowed = True

        ' read optional mask
        If la.Length > 1 Then
            ' Options may appear in any order. A later M option overrides an earlier one.
            For i As Integer = 1 To la.Length - 1
                If la(i).Length < 2 Then
                    errs = "DECIS Decode inverter setting string failed, missing or incomplete option."
                    Setting = Nothing
                    Exit For
                End If
                ' read mask definition
                If la(i).Substring(0, 1) = "M" Then
                    ' The mask must be written exactly as M{XXXX}, with 4 hex digits and '}' at
                    ' index 6.
                    If la(i).Length < 7 OrElse la(i).Substring(1, 1) <> "{" OrElse la(i).Substring(6, 1) <> "}" Then
                        errs = "DECIS Decode inverter setting string failed, missing {}."
                        Setting = Nothing
                        ' After an error the Sub still returns normally, so callers must test
                        ' errs.
                        Exit For
                    End If
                    ' Parse the 4 digit mask value
                    If UShort.TryParse(la(i).Substring(2, 4), Globalization.NumberStyles.AllowHexSpecifier, Globalization.NumberFormatInfo.InvariantInfo, u) Then
                        Setting.Mask = u
                    Else
                        errs = "DECIS Decode inverter setting string failed, parse error for mask value."
                        Setting = Nothing
                        Exit For
                    End If
                End If
                ' Read Optional Read Write (default)
                If la(i).Substring(0, 2) = "RW" Then

                End If
                ' Read Optional Read Only
                If la(i).Substring(0, 2) = "RO" Then
                    ' If both RO and WO are given, both permission flags end up False.
                    Setting.IsWriteAllowed = False
                End If
                ' Read Optional Write Only
                If la(i).Substring(0, 2) = "WO" Then
                    Setting.IsReadAllowed = False
                End If
            Next i
        End If
    End Sub
End Class
