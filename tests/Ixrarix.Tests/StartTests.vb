''' <summary>
''' The start as the example host runs it: RenmeRix.Initialize on the sample facility against the
''' device stand-in.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub SampleFacilityStartsEveryDeclaredDevice()
        Using h As New TestHost()
            Dim Declared As Integer = IxrarixTestFacility.ReadFromFile(h.Setup.FacilityPathName).DriveControllerDeclaration.Length
            Assert.Contains("Total DriveControllers declared: " & Declared.ToString & ", Initialized: " & Declared.ToString, h.LogText())
            For Each c As RenmeRixler In h.Rix.DriveControllers
                If c.Model <> "IXRARIX6223SIM" Then Assert.True(h.Update(c, eDriveAction.GetStatus), c.Name)
            Next
        End Using
    End Sub

End Class
