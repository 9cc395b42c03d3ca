Imports ucAMCfg

' "Test Settings" of the domain settings control, run against a Domain context of the Active
' Directory stand-in (a users file in a folder of the test's own).
Public Class F3TestDomTests
    Implements IDisposable

    Private ReadOnly _ad As New AdDirectory()

    Public Sub Dispose() Implements IDisposable.Dispose
        _ad.Dispose()
    End Sub

    <Fact>
    Public Sub ReportsValidCredentialsAndAWrongPassword()
        Dim good As String = RunTest("dc1.corp", "alice", "Pw-1alice")
        Assert.Contains("SamAccountName user |alice| found", good)
        Assert.Contains("User credentials validated: Name=|CORP\alice| Email=|alice@corp.example|", good)
        Assert.Equal(Global.ucAMCfg.ucAMCfg.DomTest.TestDone, Global.ucAMCfg.ucAMCfg.TestFlags)

        Dim wrong As String = RunTest("dc1.corp", "alice", "Pw-1wrong")
        Assert.Contains("User credentials didn't validate", wrong)
        Assert.DoesNotContain("validated:", wrong)
    End Sub

    <Fact>
    Public Sub UnreachableServerSetsTestFail()
        Dim res As String = RunTest("dc9.corp", "alice", "Pw-1alice")
        Assert.Contains("PrincipalServerDownException", res)
        Assert.Equal(Global.ucAMCfg.ucAMCfg.DomTest.TestDone Or Global.ucAMCfg.ucAMCfg.DomTest.TestFail, Global.ucAMCfg.ucAMCfg.TestFlags)
    End Sub

    ' Fills the control as a user would, clicks "Test Settings" and gives the dialog's results text.
    Private Shared Function RunTest(server As String, user As String, password As String) As String
        Dim results As String = String.Empty
        Global.ucAMCfg.ucAMCfg.TestFlags = 0
        Using f As New Form(), uc As New Global.ucAMCfg.ucAMCfg(), t As New Timer() With {.Interval = 50}
            f.Controls.Add(uc)
            f.Show()
            uc.Dom = New Domain() With {.DomainName = "CORP", .ContextType = 1, .Server = server, .ContextOptions = 1}
            uc.Controls.Find("tbTestUserName", True)(0).Text = user
            uc.Controls.Find("tbTestPassword", True)(0).Text = password
            AddHandler t.Tick, Sub()
                                   Dim dlg As F3TestDom = Application.OpenForms.OfType(Of F3TestDom)().FirstOrDefault()
                                   If dlg IsNot Nothing AndAlso dlg.Controls.Find("tbResults", True)(0).Text.Length > 0 Then
                                       results = dlg.Controls.Find("tbResults", True)(0).Text
                                       dlg.Close()
                                   End If
                               End Sub
            t.Start()
            uc.btnTestSettings.PerformClick()
        End Using
        Return results
    End Function
End Class
