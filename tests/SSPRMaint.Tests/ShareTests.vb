Imports System.IO
Imports SSPRMaint

Public Class ShareTests

    ''' <summary>The DB share as the setup wizard makes it and the start-up finds it (WMI Win32_Share).</summary>
    <Fact>
    Public Sub CreateShareThenGetSharePathGivesTheFolder()
        Dim link As String = "/" & My.Computer.Name & "/" & Gbl.DBShareName
        Dim before As String = Gbl.GetSharePath("localhost", Gbl.DBShareName)
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Try
            If before <> "" Then File.Delete(link)
            Assert.Equal("", Gbl.CreateShare(folder, Gbl.DBShareName, "SSPR database"))
            Assert.Equal(folder, Gbl.GetSharePath("localhost", Gbl.DBShareName))
            Assert.Contains("Return Code: 22", Gbl.CreateShare(folder, Gbl.DBShareName, "SSPR database"))
            File.WriteAllText(Path.Combine(folder, "f.txt"), "x")
            Assert.True(File.Exists("\\localhost\" & Gbl.DBShareName & "\f.txt"))
        Finally
            File.Delete(link)
            If before <> "" Then Gbl.CreateShare(before, Gbl.DBShareName, "SSPR database")
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
