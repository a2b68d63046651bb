' Defines the data types of a facility description and a small integer 3D geometry type.
' IxrarixTestFacility is the root object that XmlSerializer maps to and from an .xml file: its
' public fields, drive declarations and static collision body strings are what the file holds.
' ReadFromFile and WriteToFile both append the extension themselves. IxrarixPoint is an integer 3D
' vector with in-place Add, + and scalar * operators, a parser for the "(x,y,z)" text used in the
' declarations, and a sign check for axis unit vectors.
Imports System.IO
Imports System.Xml.Serialization

'Virtuelle Testanlagenbeschreibung der Kamera für fixe Messstrassen:
<Serializable>
Public Class IxrarixControlDevice
    Public Name As String 'Device name
End Class

<Serializable>
Public Class xxxIxrarixCollisionBodyDeclaration
    Public CollisionSize As String

End Class

<Serializable>
Public Class IxrarixTestFacility
    ''' <summary>
    ''' This is the initial value of a new object. ReadFromFile replaces it with the file's element
    ''' when one is present.
    ''' </summary>
    Public XmlRevision As String = "YI24"

    Public TestFacilityName As String
    Public ProgramDataPath As String
    Public KeepLogfiles As Integer
    Public MinLogLevel As Integer
    Public Comment As String
    Public DriveView As String


    <XmlArray("DriveControllers")>
    Public DriveControllerDeclaration() As IxrarixDriveDeclaration

    <XmlArray("StaticCollisionBodies")>
    Public StaticCollisionBodies As String()


    ''' <summary>
    ''' The ".xml" extension is appended to Filename. Any failure yields Nothing, with its reason
    ''' in errs, so callers must check the result.
    ''' </summary>
    Public Shared Function ReadFromFile(Filename As String, Optional ByRef errs As String = "") As IxrarixTestFacility
        Try
            Using DriveFile As New StreamReader(Filename & ".xml")
            Dim Deserializer As New XmlSerializer(GetType(IxrarixTestFacility))
            Dim Result As IxrarixTestFacility = DirectCast(Deserializer.Deserialize(DriveFile), IxrarixTestFacility)
            DriveFile.Close()
            Return Result
            End Using
        Catch ex As Exception
            ' XmlSerializer usually reports the actual XML problem in the inner exception, so its
            ' message is added on a separate line.
            Dim InnerMessage As String = ""
            If ex.InnerException IsNot Nothing Then
                InnerMessage = vbCrLf & ex.InnerException.Message
            End If
            errs = "Datei " & Filename & " konnte nicht gelesen werden." & vbCrLf & ex.Message & InnerMessage
            Return Nothing
        End Try
    End Function

    Public Sub WriteToFile(Filename As String)
        Dim i As Integer = Filename.LastIndexOf("\"c)
        Dim Name As String = Filename.Substring(i + 1)

        ' Creates or overwrites the file. Passing the same Filename to ReadFromFile reads it back.
        Using DriveFile As New StreamWriter(Filename & ".xml")
        Dim Serializer As New XmlSerializer(GetType(IxrarixTestFacility))
        Serializer.Serialize(DriveFile, Me)
        DriveFile.Close()
        End Using

    End Sub
End Class

Public Class IxrarixCollisionQuery
    Public QuestionedVolumes() As IxrarixNamedVolume
    Public Result As eCollisionQueryResult
End Class

Public Structure IxrarixPoint
    Public X As Integer
    Public Y As Integer
    Public Z As Integer

    ''' <summary>
    ''' Changes the point in place. Because IxrarixPoint is a structure, calling it on a copy, such
    ''' as a property value, leaves the original unchanged.
    ''' </summary>
    Public Sub Add(p As IxrarixPoint)
        X += p.X
        Y += p.Y
        Z += p.Z
    End Sub

    Public Sub Add(dX As Integer, dY As Integer, dZ As Integer)
        X += dX
        Y += dY
        Z += dZ
    End Sub

    Public Sub New(X0 As Integer, Y0 As Integer, Z0 As Integer)
        X = X0
        Y = Y0
        Z = Z0
    End Sub

    Public Shared Operator +(p1 As IxrarixPoint, p2 As IxrarixPoint) As IxrarixPoint
        Return New IxrarixPoint With {.X = p1.X + p2.X, .Y = p1.Y + p2.Y, .Z = p1.Z + p2.Z}
    End Operator

    ''' <summary>
    ''' Only the scalar-first form is defined. For example, 3 * (1,-2,0) gives (3,-6,0).
    ''' </summary>
    Public Shared Operator *(Skalar As Integer, p1 As IxrarixPoint) As IxrarixPoint
        Return New IxrarixPoint With {.X = p1.X * Skalar, .Y = p1.Y * Skalar, .Z = p1.Z * Skalar}
    End Operator

    ''' <summary>
    ''' Nothing gives (0,0,0). Any other text must be bracketed and hold exactly three integers. For
    ''' example, "(10, -5,3)" splits into three parts and gives X=10, Y=-5, Z=3, because
    ''' Integer.Parse accepts the space.
    ''' </summary>
    Public Shared Function Parse(s As String) As IxrarixPoint
        Dim Result As New IxrarixPoint
        If s IsNot Nothing Then
            If Not (s.StartsWith("(") AndAlso s.EndsWith(")")) Then
                Throw New FormatException("Brackets () missing: " & s)
            End If
            s = s.Trim("("c, ")"c)
            Dim Parts As String() = s.Split(","c)
            If Parts.Length <> 3 Then
                Throw New FormatException("Missing arguments at " & s)
            End If
            Result.X = Integer.Parse(Parts(0))
            Result.Y = Integer.Parse(Parts(1))
            Result.Z = Integer.Parse(Parts(2))
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Accepts only vectors with exactly two zero components and judges the sign of the third:
    ''' (0,-1,0) gives False, (0,0,1) gives True, and (0,5,0) also gives True. The zero vector, or
    ''' any vector with more than one nonzero component, throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function IsPositiveDirection(UnitVector As IxrarixPoint) As Boolean
        Dim ZeroCount As Integer = 0
        If UnitVector.X = 0 Then ZeroCount += 1
        If UnitVector.Y = 0 Then ZeroCount += 1
        If UnitVector.Z = 0 Then ZeroCount += 1
        If ZeroCount = 2 Then
            If UnitVector.X + UnitVector.Y + UnitVector.Z > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Throw New ArgumentOutOfRangeException("Unit vector expected: ", UnitVector.ToString)
        End If
    End Function
End Structure
