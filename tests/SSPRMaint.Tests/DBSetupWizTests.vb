Imports System.IO
Imports System.Threading
Imports SSPRMaint
Imports ExitCode = SSPRMaint.f1Maint.ExitCode

''' <summary>
''' The DB setup wizard that a start opens when its connection check fails. It runs on its own
''' thread while the start waits for it, so a second thread drives it as a user would.
''' </summary>
Public Class DBSetupWizTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture

    Public Sub New(fx As MaintFixture)
        _fx = fx
    End Sub

    ''' <summary>
    ''' With no registry value, no catalog and no database file, the wizard refuses a server that
    ''' does not answer, a share folder that does not exist and a share that exists already, copies
    ''' nothing from a missing empty database; then copies the shipped one, connects (the stand-in
    ''' creates the catalog), saves the value on Done, and the start goes on with the new catalog.
    ''' </summary>
    <Fact>
    Public Sub WizardLeadsFromAnEmptyRegistryValueToAWorkingCatalog()
        Dim dbFile As String = $"\\localhost\{Gbl.DBShareName}\{_fx.Catalog}.mdf"
        _fx.DropCatalog()
        Dim shareFolder As String = Gbl.GetSharePath("localhost", Gbl.DBShareName)
        Dim value As New DbServerValue("")
        Dim f As f1Maint = Nothing
        Dim code As ExitCode
        Try
            DBSetupWiz.mreDBConnected.Reset()
            Dim wizard As Task(Of List(Of String)) = Task.Run(Function() DriveWizard(_fx.DbServer))
            Using d As New Dialogs(Function(x) If(TypeOf x Is f2NewLic, DialogResult.Cancel, DialogResult.OK))
                f = _fx.Start("-AI", _fx.Instance)
                Assert.Equal({"Folder for share does not exist", "Unable to create share", "", "New Registry Value Not Yet Saved", ""}, wizard.Result)
                Assert.Equal({"Invalid License", "New License", ""}, d.Captions)
            End Using
            Assert.Equal(_fx.DbServer, value.Read())
            Assert.Equal(shareFolder, Gbl.GetSharePath("localhost", Gbl.DBShareName))
            Assert.True(File.Exists(dbFile))
            Assert.False(f.IsDisposed)
            Assert.Equal(146, f.dgvConfig.RowCount)
            Assert.StartsWith($"DB connection: {_fx.DbServer}\{_fx.Catalog}  |", f.tsslDbServer.Text)
        Finally
            If f IsNot Nothing Then code = _fx.Close(f)
            DBSetupWiz.CloseSplashScreen()
            value.Dispose()
        End Try
        Assert.Equal(ExitCode.UINormal, code)
    End Sub

    ''' <summary>
    ''' Waits for the wizard, goes through its three steps on its thread (answering its message
    ''' boxes there: Yes to saving the value) and gives the captions of those message boxes. A
    ''' failed step closes the wizard, which lets the start end.
    ''' </summary>
    Private Shared Function DriveWizard(server As String) As List(Of String)
        Dim w As DBSetupWiz = Nothing
        Dim giveUp As Date = Date.Now.AddSeconds(60)
        Do Until w IsNot Nothing AndAlso w.IsHandleCreated
            If Date.Now > giveUp Then Throw New TimeoutException("The setup wizard did not open")
            Thread.Sleep(100)
            w = DBSetupWiz.GetSetupWiz()
        Loop
        Dim onWizard = Function(act As Func(Of String())) CType(w.Invoke(act), String())
        Dim doOnWizard = Sub(act As Action) w.Invoke(act)
        Dim d As Dialogs = Nothing
        Try
            ' Mono may run a call invoked on the new handle before the wizard's Load: wait for Load's text.
            Do While onWizard(Function() {w.tbRegVal.Text})(0).Length = 0 AndAlso Date.Now < giveUp
                Thread.Sleep(100)
            Loop
            doOnWizard(Sub()
                           d = New Dialogs(Function(x) If(TypeOf x Is f3DBPleaseWait, DialogResult.None,
                                                       If(x.Text = "New Registry Value Not Yet Saved", DialogResult.Yes, DialogResult.OK)))
                           AddHandler w.FormClosed, Sub() d.Dispose()
                       End Sub)
            ' Nothing in the registry: this computer's SQL Express is offered; no empty database
            ' beside the runner's exe, so there is nothing to copy.
            Assert.Equal({My.Computer.Name & "\SQLExpress", "", "False"},
                         onWizard(Function() {w.tbRegVal.Text, w.tbEmptyDBSource.Text, CStr(w.btnInitDB.Enabled)}))

            Assert.Equal({"Bad", "False"}, onWizard(Function() Validate(w, "nosuchhost\SQLEXPRESS")))
            Assert.Equal({"Good", "True", "Good", "Bad", "Undetermined"},
                         onWizard(Function() Validate(w, server).Concat({w.ShrStatus.ToString, w.FilStatus.ToString, w.ConStatus.ToString}).ToArray()))

            doOnWizard(Sub()
                           w.btnNext.PerformClick()
                           For Each folder As String In {"/no/such/folder", Path.GetTempPath()}
                               w.tbSharePath.Text = folder
                               w.btnShareUpdate.PerformClick()
                           Next
                           w.btnNext.PerformClick()
                           w.tbEmptyDBSource.Text = "/no/such/" & Gbl.EmptyDBFileName
                           w.btnInitDB.PerformClick()
                       End Sub)
            Assert.Equal({"Bad", "False"}, onWizard(Function() {w.FilStatus.ToString, CStr(w.btnNext.Enabled)}))

            Assert.Equal({"Good", "Good", "True"},
                         onWizard(Function()
                                      w.tbEmptyDBSource.Text = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", Gbl.EmptyDBFileName)
                                      w.btnInitDB.PerformClick()
                                      Return {w.FilStatus.ToString, w.ConStatus.ToString, CStr(w.btnNext.Enabled)}
                                  End Function))
            doOnWizard(Sub() w.btnNext.PerformClick())
        Catch
            If Not w.IsDisposed Then w.BeginInvoke(New Action(AddressOf w.Close))
            Throw
        End Try
        Return d.Captions
    End Function

    ''' <summary>Types the value and validates it: the registry status and whether Next is open.</summary>
    Private Shared Function Validate(w As DBSetupWiz, value As String) As String()
        w.tbRegVal.Text = value
        w.btnRegUpdate.PerformClick()
        Return {w.RegStatus.ToString, CStr(w.btnNext.Enabled)}
    End Function

End Class
