<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Paths of the repository that the tests read.
''' </summary>
Friend Module TestSupport

    ''' <summary>
    ''' The sample facility folder (example/facility), found upwards from the test assembly.
    ''' </summary>
    Friend Function SampleFacilityDir() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing
            Dim p As String = Path.Combine(d.FullName, "example", "facility")
            If File.Exists(Path.Combine(p, "Facility.xml")) Then Return p
            d = d.Parent
        End While
        Throw New DirectoryNotFoundException("example/facility not found above " & AppDomain.CurrentDomain.BaseDirectory)
    End Function

    Friend Function NewTempDir() As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "ixrarix-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(p)
        Return p
    End Function

End Module
