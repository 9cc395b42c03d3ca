Imports SSPRMaint

Public Class LicenseTests

    <Fact>
    Public Sub TrialLicenseSavedAsPAKLoadsBackValidButExpired()
        Dim lic As License = License.CreateExpiredTrialLicense("Acme Ltd Zurich 8000 CH")
        Dim loaded As New License
        ' LoadLicenseFromPAK returns an empty string on success, and the round trip through the
        ' PAK lines must keep the checksum, licensee and installation ID unchanged.
        Assert.Equal(String.Empty, loaded.LoadLicenseFromPAK(lic.SaveLicenseAsPAK()))
        Assert.Equal(lic.Checksum, loaded.Checksum)
        Assert.Equal(lic.LicensedTo, loaded.LicensedTo)
        Assert.Equal(lic.GetInstallationID(), loaded.GetInstallationID())
        ' IsExpired gives a non-empty message here, so a PAK loads successfully even when its
        ' trial has ended.
        Assert.NotEqual(String.Empty, LicenseExtensionMethods.IsExpired(loaded))
    End Sub

    <Fact>
    Public Sub PAKWithAnAlteredFieldFailsTheChecksum()
        Dim lines As String() = License.CreateExpiredTrialLicense("Acme Ltd Zurich 8000 CH").SaveLicenseAsPAK()
        For i As Integer = 0 To lines.Length - 1
            ' The rewritten user count and termination lines no longer match the checksum, so
            ' loading fails with the checksum message.
            If lines(i).Contains("#Users:") Then lines(i) = lines(i).Replace("Unlimited", "500")
            If lines(i).Contains("#Termination:") Then lines(i) = "    #Termination:          None"
        Next
        Assert.Equal("Checksum is not valid", New License().LoadLicenseFromPAK(lines))
    End Sub

End Class
