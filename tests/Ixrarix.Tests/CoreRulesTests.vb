''' <summary>
''' Rules the device jobs rest on: the facility file, points, collision volumes, the scaling
''' polynomial, the drive recorder and the inverter setting strings.
''' </summary>
Public Class CoreRulesTests

    ''' <summary>
    ''' Reads the sample facility and checks the IXRARIX6103D declaration. It must have two axes,
    ''' and the axis at array position 1 must carry Index 1. Its ConfigData must hold the
    ''' BUSADDRESSREAR entry. The facility must also declare at least one static collision body.
    ''' </summary>
    <Fact>
    Public Sub FacilityFileIsReadWithDeclarationsAxesAndStaticBodies()
        Dim f As IxrarixTestFacility = IxrarixTestFacility.ReadFromFile(Path.Combine(SampleFacilityDir(), "Facility"))
        Dim d6103D As IxrarixDriveDeclaration = f.DriveControllerDeclaration.First(Function(x) x.Model = "IXRARIX6103D")
        Assert.Equal(2, d6103D.Axes.Length)
        Assert.Equal(1, d6103D.Axes(1).Index)
        Assert.Contains("BUSADDRESSREAR=03", d6103D.ConfigData)
        Assert.True(f.StaticCollisionBodies.Length > 0)
    End Sub

    <Fact>
    Public Sub FacilityFileWrittenIsReadBack()
        ' Each run gets a fresh temporary directory, so the written copy never replaces the sample
        ' file. Finally deletes the directory recursively even when an assertion fails.
        Dim Dir As String = NewTempDir()
        Try
            Dim f As IxrarixTestFacility = IxrarixTestFacility.ReadFromFile(Path.Combine(SampleFacilityDir(), "Facility"))
            f.WriteToFile(Path.Combine(Dir, "Copy"))
            Dim g As IxrarixTestFacility = IxrarixTestFacility.ReadFromFile(Path.Combine(Dir, "Copy"))
            ' The round trip is checked only by the declaration names. Assert.Equal compares the
            ' two sequences element by element, so both the order and the count of declarations
            ' must survive writing and reading.
            Assert.Equal(f.DriveControllerDeclaration.Select(Function(x) x.Name), g.DriveControllerDeclaration.Select(Function(x) x.Name))
        Finally
            Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub PointParseTakesBracketedTriplesOnly()
        ' Parse accepts spaces after the commas and negative components, and Nothing yields the
        ' origin instead of an exception. A missing bracket, a missing closing bracket or only two
        ' components each raise FormatException.
        Dim p As IxrarixPoint = IxrarixPoint.Parse("(10, -5, 0)")
        Assert.Equal(New IxrarixPoint(10, -5, 0), p)
        Assert.Equal(New IxrarixPoint(0, 0, 0), IxrarixPoint.Parse(Nothing))
        Assert.Throws(Of FormatException)(Function() IxrarixPoint.Parse("1,2,3"))
        Assert.Throws(Of FormatException)(Function() IxrarixPoint.Parse("(1,2,3"))
        Assert.Throws(Of FormatException)(Function() IxrarixPoint.Parse("(1,2)"))
    End Sub

    <Fact>
    Public Sub VolumesIntersectPerModeIncludingTouchingFaces()
        ' Volumes are built from text of the form "Name; (min); (max)". A spans 0..100 on every
        ' axis. B starts at x=100, so it shares the face x=100 with A. C starts at x=130, leaving
        ' a gap of 30 in x.
        Dim a As New IxrarixNamedVolume("A; (0,0,0); (100,100,100)")
        Dim b As New IxrarixNamedVolume("B; (100,50,50); (200,150,150)")
        Dim c As New IxrarixNamedVolume("C; (130,0,0); (200,100,100)")
        Assert.Equal("A", a.Name)
        ' Touching faces count as an intersection: A's max x of 100 equals B's min x of 100.
        Assert.True(IxrarixNamedVolume.Intersect(a, b, eIntersectMode.BasicBodies))
        Assert.False(IxrarixNamedVolume.Intersect(a, c, eIntersectMode.BasicBodies))

        ' Elongation reaches C only in the elongated mode.
        a.Elongate(New IxrarixPoint(30, 0, 0))
        ' Elongating A by 30 in x closes the gap to C exactly (100 + 30 = 130, a touching face).
        ' The elongated mode therefore sees contact, while the basic mode still sees the gap.
        Assert.True(IxrarixNamedVolume.Intersect(a, c, eIntersectMode.ElongatedBodies))
        Assert.False(IxrarixNamedVolume.Intersect(a, c, eIntersectMode.BasicBodies))

        ' The target mode uses the target bounds alone.
        c.TargetMin = New IxrarixPoint(1000, 0, 0)
        c.TargetMax = New IxrarixPoint(1100, 100, 100)
        b.TargetMin = New IxrarixPoint(1050, 0, 0)
        b.TargetMax = New IxrarixPoint(1060, 10, 10)
        ' B's target box (x 1050..1060, y and z 0..10) lies inside C's target box (x 1000..1100, y
        ' and z 0..100), so they intersect. The test never sets A's target bounds, and A against C
        ' comes out false in target mode even though their elongated bodies touch.
        Assert.True(IxrarixNamedVolume.Intersect(b, c, eIntersectMode.TargetBodies))
        Assert.False(IxrarixNamedVolume.Intersect(a, c, eIntersectMode.TargetBodies))
    End Sub

    <Fact>
    Public Sub VolumeParseRejectsMissingFields()
        ' A name and a single point with no max field make the constructor throw FormatException.
        Assert.Throws(Of FormatException)(Function() New IxrarixNamedVolume("A; (0,0,0)"))
    End Sub

    <Fact>
    Public Sub PolynomInvertsItsValue()
        ' With arguments 5, 2 and 0.5, Val(4) = 5 + 2·4 + 0.5·16 = 21. The arguments are therefore
        ' the constant, linear and square coefficients. InvVal1 returns the root 4 of 0.5x² + 2x −
        ' 16 = 0, and InvVal2 returns the other root −8 (sum −4 = −2/0.5, product −32 = −16/0.5).
        Dim p As New IxrarixPolynom2ndOrder(5.0, 2.0, 0.5)
        Dim y As Double = p.Val(4.0)
        Assert.Equal(21.0, y, 9)
        Assert.Equal(4.0, p.InvVal1(y), 9)
        Assert.Equal(-8.0, p.InvVal2(y), 9)
        ' A linear scaling (no square term) inverts to the single root.
        Dim l As New IxrarixPolynom2ndOrder(0.0, 0.1, 0.0)
        Assert.Equal(500.0, l.InvVal1(50.0), 9)
    End Sub

    <Fact>
    Public Sub RecorderWritesStampedLinesAndStopsAfterItsLimit()
        Dim Dir As String = NewTempDir()
        Try
            Dim FileName As String = Path.Combine(Dir, "rec.txt")
            ' 1005 records are written, but the file holds 1000 lines and IsRunning is false
            ' afterwards. The recorder therefore stops at its limit and drops the rest. The regex
            ' checks that each line is a number, a semicolon and then the recorded text.
            Dim r As New IxrarixDriveRecorder(FileName)
            For i = 1 To 1005
                r.Record("line" & i.ToString)
            Next
            Assert.False(r.IsRunning)
            Dim Lines As String() = File.ReadAllLines(FileName)
            Assert.Equal(1000, Lines.Length)
            Assert.Matches("^\d+;line1$", Lines(0))
        Finally
            Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub MalformedInverterSettingStringsAreReportedNotThrown()
        ' An empty string, a truncated string and a string with an unclosed brace are each
        ' decoded. Every one must be reported through errs with a "DECIS" prefix rather than
        ' thrown. Setting is passed uninitialised by reference.
        For Each s As String In {"", "[00A1]100%", "[00A1]100%M{00F"}
            Dim Setting As InverterSetting
            Dim errs As String = ""
            Call New IxrarixWinchConfig().DecodeSettingString(s, Setting, errs)
            Assert.StartsWith("DECIS", errs)
        Next
    End Sub

End Class
