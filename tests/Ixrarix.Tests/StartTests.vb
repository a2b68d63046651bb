Imports System.Xml

''' <summary>
''' The start as the example host runs it: RenmeRix.Initialize on the sample facility against the
''' device stand-in.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub SampleFacilityStartsEveryDeclaredDeviceAndTheHostPollsThem()
        Using h As New TestHost()
            Dim Declared As Integer = IxrarixTestFacility.ReadFromFile(h.Setup.FacilityPathName).DriveControllerDeclaration.Length
            Assert.Contains("Total DriveControllers declared: " & Declared.ToString & ", Initialized: " & Declared.ToString, h.LogText())
            For Each c As RenmeRixler In h.Rix.DriveControllers
                ' The 6109 works through its panel buttons alone (it reports a setup panel).
                If c.Model <> "IXRARIX6109" Then Assert.True(h.Update(c, eDriveAction.GetStatus), c.Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AnUnknownModelOrARefusedConnectionIsLoggedOnceAndTheRestStarts()
        Using h As New TestHost(False, "TILT1", "ROT1", "CRANE1POS")
            Dim FileName As String = h.Setup.FacilityPathName & ".xml"
            Dim Doc As New XmlDocument
            Doc.Load(FileName)
            Doc.SelectSingleNode("//IxrarixDriveDeclaration[Name='CRANE1POS']/Model").InnerText = "IXRARIX9999"
            ' An address that answers ping but where nothing listens on port 8000.
            Doc.SelectSingleNode("//IxrarixDriveDeclaration[Name='TILT1']/IpAddress").InnerText = TestHost.Net & ".250"
            Doc.Save(FileName)
            h.Start()
            Assert.Single(h.Log.Where(Function(l) l.Contains("Unknown drive controller model, check XML: IXRARIX9999")))
            Assert.Single(h.Log.Where(Function(l) l.Contains("TCPO2 TCP not connected to " & TestHost.Net & ".250")))
            Assert.Contains("Total DriveControllers declared: 3, Initialized: 1", h.LogText())
            Assert.NotNull(h.Device("ROT1"))
        End Using
    End Sub

End Class
