Imports System.IO
Imports SSPRMaint
Imports ExitCode = SSPRMaint.f1Maint.ExitCode

''' <summary>Tools > Backup DB and Tools > Test DB Connection of the running program.</summary>
Public Class DBToolsTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture

    Public Sub New(fx As MaintFixture)
        _fx = fx
    End Sub

    ''' <summary>
    ''' Backup DB runs the given BACKUP DATABASE to the file the user chose, which then holds a dump
    ''' of the catalog; Test DB Connection finds the current value good and a server that does not
    ''' answer bad, offers no update, and closing keeps the value and the window.
    ''' </summary>
    <Fact>
    Public Sub ToolsBackUpTheCatalogAndTestTheConnection()
        Dim bak As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".bak")
        Dim value As New DbServerValue(_fx.DbServer)
        Dim f As f1Maint = Nothing
        Dim code As ExitCode
        Try
            Using d As New Dialogs(Function(x) If(TypeOf x Is f2NewLic, DialogResult.Cancel,
                                               If(TypeOf x Is f2BackupDB OrElse TypeOf x Is f2LocateDB OrElse TypeOf x Is f3DBPleaseWait, DialogResult.None, DialogResult.OK)))
                f = _fx.Start("-AI", _fx.Instance)
                d.Captions.Clear()

                Dim results As String = Nothing
                OnShown(Of f2BackupDB)(Function(b) True,
                                       Sub(b)
                                           ' What choosing the location does (btnBackupLoc_Click) after the file dialog.
                                           b.sfdBackup.FileName = bak : b.tbBackupLoc.Text = bak : b.btnBackupDB.Enabled = True
                                           b.btnBackupDB.PerformClick()
                                           results = b.tbResults.Text
                                           b.Close()
                                       End Sub)
                f.tsmiBackupDB.PerformClick()
                Assert.Contains($"BACKUP DATABASE [{_fx.Catalog}] TO  DISK = N'{bak}' WITH  COPY_ONLY", results)
                Assert.EndsWith($"{_fx.Catalog} Backup Successful" & vbCrLf, results)
                Assert.Contains("CREATE TABLE `configs`", File.ReadAllText(bak))

                Dim statuses As String() = Nothing
                ' Its Load checks the current value first.
                OnShown(Of f2LocateDB)(Function(l) Not l.tsslDBConnCur.Text.EndsWith("Undetermined"),
                                       Sub(l)
                                           l.tbRegNew.Text = "nosuchhost\SQLEXPRESS"
                                           l.btnRegTest.PerformClick()
                                           statuses = {l.tsslDBConnCur.Text, l.tsslRegNew.Text, CStr(l.btnRegUpdate.Enabled)}
                                           l.Close()
                                       End Sub)
                f.tsmiTestDBConnection.PerformClick()
                Assert.Equal({$"Current DB-connection status: Connection to {_fx.DbServer} is OK",
                              "New reg status: nosuchhost is not a computer that responds to ping", "False"}, statuses)
                Assert.Equal({"Backup Successful", "Registry Value Unchanged"}, d.Captions)
                Assert.False(f.IsDisposed)
                Assert.Equal(_fx.DbServer, value.Read())
            End Using
        Finally
            If f IsNot Nothing Then code = _fx.Close(f)
            value.Dispose()
            File.Delete(bak)
        End Try
        Assert.Equal(ExitCode.UINormal, code)
    End Sub

    ''' <summary>
    ''' Runs act once on the dialog of type T that the next call opens, from the dialog's own loop,
    ''' when it is shown and ready; closes it when it is not ready within a minute.
    ''' </summary>
    Private Shared Sub OnShown(Of T As Form)(ready As Func(Of T, Boolean), act As Action(Of T))
        Dim tm As New Timer With {.Interval = 200}
        Dim giveUp As Date = Date.Now.AddMinutes(1)
        AddHandler tm.Tick, Sub()
                                Dim frm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If frm Is Nothing Then Return
                                If Not ready(frm) Then
                                    If Date.Now < giveUp Then Return
                                    tm.Dispose()
                                    frm.Close()
                                    Return
                                End If
                                tm.Dispose()
                                act(frm)
                            End Sub
        tm.Start()
    End Sub

End Class
