''' <summary>
''' Starts the example host. Arguments: [facility file without ".xml"] [data folder holding
''' config\, teds\, log\ and monitoring\]. Both default to the sample in the facility folder
''' beside the program.
''' </summary>
Module Program

    Public Sub Main(Args As String())
        Dim DataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "facility")
        Dim FacilityFile As String = Path.Combine(DataDir, "Facility")
        If Args.Length > 0 Then FacilityFile = Path.GetFullPath(Args(0))
        If FacilityFile.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then FacilityFile = FacilityFile.Substring(0, FacilityFile.Length - 4)
        DataDir = If(Args.Length > 1, Path.GetFullPath(Args(1)), Path.GetDirectoryName(FacilityFile))

        Dim Setup As New RenmeRix.RenmeRixSetup
        Setup.FacilityPathName = FacilityFile
        Setup.ConfigPath = Path.Combine(DataDir, "config") & Path.DirectorySeparatorChar
        Setup.TedsPath = Path.Combine(DataDir, "teds") & Path.DirectorySeparatorChar
        Setup.LogPath = Path.Combine(DataDir, "log") & Path.DirectorySeparatorChar
        Setup.MonitoringPath = Path.Combine(DataDir, "monitoring") & Path.DirectorySeparatorChar
        Setup.PositionsPath = DataDir & Path.DirectorySeparatorChar

        Application.EnableVisualStyles()
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        Application.Run(New MainForm(Setup))
    End Sub

End Module
