Imports System.IO
Imports MimeKit
Imports SSPRMaint
Imports ExitCode = SSPRMaint.f1Maint.ExitCode

''' <summary>
''' The Tools menu's jobs on the fixture's catalog, seeded once as the command line seeds a new
''' installation: Import V2 Database (as -V2ImportFile runs it), Send Test Email, Test Log4net
''' Config, and Reconcile DB with AD against this class's users file of the AD stand-in.
''' </summary>
Public Class ToolsTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture
    Private ReadOnly _adServer As String
    Private ReadOnly _logTo As String
    Private Shared _seeded As MaintFixture

    Public Sub New(fx As MaintFixture)
        _fx = fx
        _adServer = "dc-" & fx.Instance
        _logTo = $"log-{fx.Instance}@localhost"
    End Sub

    ''' <summary>
    ''' Once per catalog: the domain TOOLS (ID 1, the default domain) on this class's directory
    ''' server, then a headless start with the defaults, the alert and log4net mail settings and
    ''' the central server (the required values).
    ''' </summary>
    Private Sub Seed()
        If _seeded Is _fx Then Return
        _fx.AddDomains(New Domain With {.DomainName = "TOOLS", .IdisplayOrder = 1, .ContextType = 1, .Server = _adServer})
        Using New Dialogs()
            _fx.Close(_fx.Start("-AI", _fx.Instance, "-ApplyDefaults", "True", "-AlertEMfrom", "sspr-tools@localhost", "-AlertEMhost", "127.0.0.1",
                                "-LogEMfrom", "sspr-log@localhost", "-LogEMhost", "127.0.0.1", "-LogEMuser", "loguser", "-LogEMpwd", "log-Pw1",
                                "-LogEMto", _logTo, "-CSaddr", "127.0.0.1", "-ShowUI", "False"))
        End Using
        _seeded = _fx
    End Sub

    ''' <summary>A minute after the start of a test its dialogs are closed: a broken job then
    ''' fails the test instead of leaving the dialog open.</summary>
    Private ReadOnly _giveUp As Date = Date.Now.AddMinutes(1)

    ''' <summary>The mail the SMTP server saved for this recipient (waits a little for it).</summary>
    Private Shared Function MailTo(rcpt As String, Optional containing As String = "") As MimeMessage
        Return MaintFixture.SavedMail(rcpt, Function(m) m.To.Mailboxes.Any(Function(a) a.Address = rcpt) AndAlso m.TextBody.Contains(containing), 50)
    End Function

    ''' <summary>
    ''' -V2ImportFile runs the import from Shown: the known domain's users and answers are stored,
    ''' a user with an address is alerted, a line in the wrong format and a line of an unknown
    ''' domain are logged as errors, the log is saved beside the file and the result mailed to the
    ''' log4net recipient and -V2ImportEmail; then the program closes.
    ''' </summary>
    <Fact>
    Public Sub V2ImportStoresUsersAndAnswers()
        Seed()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "v2-" & _fx.Instance)).FullName
        Dim v2 = Path.Combine(dir, "SEMPwdResetSvr.txt")
        File.WriteAllLines(v2, {"TOOLS\hank" & vbTab & "First pet?" & vbTab & "Buddy" & vbTab & "a dog",
                                "TOOLS\hank" & vbTab & "Favourite colour?" & vbTab & "purple",
                                "NOWHERE\zed" & vbTab & "First pet?" & vbTab & "Tom",
                                "TOOLS\x\y" & vbTab & "First pet?" & vbTab & "Max",
                                "TOOLS\ivy" & vbTab & "First pet?" & vbTab & "Felix"})
        Dim rcpt = $"v2-{_fx.Instance}@localhost"
        Try
            ' hank is in SSPR already, with an e-mail address: each answer the import adds for him
            ' is an alert to him.
            Dim hankMail = $"hank-{_fx.Instance}@localhost"
            _fx.Entities().Dispose()
            Dim hank = Gbl.UserRecGetOrAddNoEmailNoActivity("TOOLS", "hank")
            Using db = _fx.Entities()
                db.Users.Find(hank.UserID).Email = hankMail
                db.SaveChanges()
            End Using
            Dim f As f1Maint
            Using d As New Dialogs(Function(x) If(TypeOf x Is f2NewLic, DialogResult.Cancel, If(TypeOf x Is f2ImportV2DB, DialogResult.None, DialogResult.OK)))
                f = _fx.Start("-V2ImportFile", v2, "-AI", _fx.Instance, "-V2ImportEmail", rcpt)
                Assert.Equal({"Invalid License", "New License"}, d.Captions)
            End Using
            Assert.True(f.IsDisposed)
            Assert.Equal(ExitCode.UINormal, _fx.Close(f))

            Using db = _fx.Entities()
                Dim qs = From u In db.Users.ToList() Join q In db.SecurityQuestions.ToList() On q.UserID Equals u.Iid
                         Where u.DomainID = 1 Group By u.UserName Into Count() Select $"{UserName} {Count}"
                Assert.Equal({"hank 2", "ivy 1"}, qs.OrderBy(Function(s) s))
            End Using
            Dim done = "Import Complete: users=2 questions=3 same=0 replaced=0 errors=2 blank=0"
            Dim log = File.ReadAllText(Directory.GetFiles(dir, "SEMPwdResetSvr_Log_*.txt").Single())
            Assert.Contains("At line 3: Domain |NOWHERE| does not exist", log)
            Assert.Contains("Unexpected Domain\User syntax ignored in line 4", log)
            Assert.Contains(done, log)
            Dim m = MailTo(rcpt, done)
            Assert.Equal("SSPR V2Import Results", m?.Subject)
            Assert.Contains(_logTo, m.To.Mailboxes.Select(Function(a) a.Address))
            Assert.NotNull(MailTo(hankMail))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>
    ''' From the Tools menu: Import V2 Database's Sort button sorts a V2 file through its batch file;
    ''' Send Test Email refuses missing SMTP settings and a missing recipient, then sends with the
    ''' settings the Config tab shows (unsaved ones too); Test Log4net Config lists the three
    ''' appenders with the password hidden and logs a Warn message to the file, the event log and
    ''' the log4net recipient.
    ''' </summary>
    <Fact>
    Public Sub ToolsMenuSortsSendsTestMailAndLogs()
        Seed()
        Dim f As f1Maint
        Using New Dialogs(Function(x) If(TypeOf x Is f2NewLic, DialogResult.Cancel, DialogResult.OK))
            f = _fx.Start("-AI", _fx.Instance)
        End Using
        Dim v2 = Path.Combine(Path.GetTempPath(), $"v2-{_fx.Instance}%1.txt"), sorted = v2.Replace(".txt", "Sorted.txt")
        Try
            File.WriteAllLines(v2, {"TOOLS\bob" & vbTab & "q2" & vbTab & "a2", "tools\Amy" & vbTab & "q1" & vbTab & "a1", "TOOLS\bob" & vbTab & "q1" & vbTab & "a1"})
            Dim sortLog As String = Nothing
            Using d As New Dialogs(Function(x)
                                       Dim imp = TryCast(x, f2ImportV2DB)
                                       If imp Is Nothing Then Return If(x.Text = "Canned-Question Preparation Done?", DialogResult.Yes, DialogResult.OK)
                                       imp.tbV2Input.Text = v2 : imp.tbSortOutput.Text = sorted : imp.btnSort.Enabled = True
                                       imp.btnSort.PerformClick()
                                       sortLog = imp.TextBox1.Text
                                       Return DialogResult.Cancel
                                   End Function)
                f.tsmiImportV2Database.PerformClick()
            End Using
            Assert.EndsWith("Sort final status: Success", sortLog)
            Assert.Equal({"tools\Amy" & vbTab & "q1" & vbTab & "a1", "TOOLS\bob" & vbTab & "q1" & vbTab & "a1", "TOOLS\bob" & vbTab & "q2" & vbTab & "a2"}, File.ReadAllLines(sorted))

            Dim cfgs = DirectCast(f.bsConfig.List, IList(Of Config))
            Dim host = cfgs.First(Function(c) c.Iid = ConfigIDs.ConfigID.EmailSmtpHost)
            host.StrValue = ""
            Using d As New Dialogs()
                f.tsmiTestEmail.PerformClick()
                Assert.Equal({"Please correct the following"}, d.Captions)
            End Using
            host.StrValue = "127.0.0.1"
            Dim from = $"from-{_fx.Instance}@localhost", rcpt = $"test-{_fx.Instance}@localhost"
            cfgs.First(Function(c) c.Iid = ConfigIDs.ConfigID.EmailSmtpFrom).StrValue = from
            ' Send is clicked first with no recipient (a message), then with one.
            Dim clicks As Integer
            Dim d1 As Dialogs = Nothing
            d1 = New Dialogs(Function(x)
                                 Dim te = TryCast(x, f2TestEmail)
                                 If te Is Nothing Then Return DialogResult.OK
                                 If clicks = 1 AndAlso d1.Captions.Count = 1 Then te.EmlTo1TextBox.Text = rcpt
                                 If clicks < 2 AndAlso clicks = d1.Captions.Count Then clicks += 1 : te.BeginInvoke(Sub() te.btnSend.PerformClick())
                                 Return If(d1.Captions.Count = 3 OrElse Date.Now > _giveUp, DialogResult.Cancel, DialogResult.None)
                             End Function)
            Using d1
                f.tsmiTestEmail.PerformClick()
                Assert.Equal({"", "Sending test email", "", "Send a test email"}, d1.Captions)
            End Using
            Dim m = MailTo(rcpt)
            Assert.Equal(from, m?.From.Mailboxes.Single().Address)
            Assert.Equal("Test Jalremex SSPR security-alert email", m.Subject)

            Dim token = Guid.NewGuid().ToString("N")
            Dim listed As List(Of L4Setting) = Nothing
            Dim d2 As Dialogs = Nothing
            d2 = New Dialogs(Function(x)
                                 Dim t4 = TryCast(x, f2TestLog4Config)
                                 If t4 Is Nothing Then Return DialogResult.OK
                                 If listed Is Nothing Then
                                     listed = t4.L4Settings.ToList()
                                     t4.rbWarn.Checked = True
                                     t4.tbMsgTxt.Text = token
                                     t4.BeginInvoke(Sub() t4.btnTest.PerformClick())
                                 End If
                                 Return If(d2.Captions.Count = 2 OrElse Date.Now > _giveUp, DialogResult.Cancel, DialogResult.None)
                             End Function)
            Using d2
                f.tsmiTestLog4net.PerformClick()
                Assert.Equal({"Log4net Test", "", "Test Log4net"}, d2.Captions)
            End Using
            Dim setting = Function(title As String, name As String) listed.SkipWhile(Function(s) s.PropertyName <> title).First(Function(s) s.PropertyName = name).propertyValue
            Assert.Equal("(Password not shown)", setting(mLog4.titleSM, "System.String Password"))
            Assert.Equal(_logTo, setting(mLog4.titleSM, "System.String To"))
            Assert.Equal("JalremexAG", setting(mLog4.TitleEL, "System.String LogName"))
            Dim msg = "Log4net Warn test message from SSPRMaint: " & token
            Using s As New FileStream(setting(mLog4.titleRF, "System.String File"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite), r As New StreamReader(s)
                Assert.Contains("WARN  SSPRMaint.mLog4 - " & msg, r.ReadToEnd())
            End Using
            Using el As New EventLog("JalremexAG")
                Assert.Contains(el.Entries.Cast(Of EventLogEntry)().Reverse().Take(50), Function(e) e.EntryType = EventLogEntryType.Warning AndAlso e.Message.Contains(msg))
            End Using
            Assert.NotNull(MailTo(_logTo, msg))
        Finally
            _fx.Close(f)
            File.Delete(v2) : File.Delete(sorted)
        End Try
    End Sub

    ''' <summary>
    ''' A reconcile run with "Disable in SSPR" for users deleted in the directory disables the SSPR
    ''' user missing from the AD stand-in and leaves the one the directory has.
    ''' </summary>
    <Fact>
    Public Sub ReconcileDisablesUserDeletedFromDirectory()
        Seed()
        Dim adFile = Path.Combine(Environment.GetEnvironmentVariable("SSPR_AD_DIR"), _adServer & ".users")
        File.WriteAllText(adFile, String.Join(vbTab, "kim", "Kim-Pw1", "1", "0", "kim@localhost", "2020-01-01 00:00:00") & vbLf)
        Dim f As f1Maint = Nothing
        Try
            _fx.Entities().Dispose()
            Gbl.UserRecGetOrAddNoEmailNoActivity("TOOLS", "kim")
            Gbl.UserRecGetOrAddNoEmailNoActivity("TOOLS", "lou")
            Using New Dialogs(Function(x) If(TypeOf x Is f2NewLic, DialogResult.Cancel, DialogResult.OK))
                f = _fx.Start("-AI", _fx.Instance)
            End Using
            ' The form is closed with Close, as its close box does: its unsaved-results question is
            ' then answered as another dialog.
            Dim results As BindingListView(Of uInfo) = Nothing
            Dim closing As Boolean
            Dim d As Dialogs = Nothing
            d = New Dialogs(Function(x)
                                Dim r = TryCast(x, f2DBReconcile)
                                If r Is Nothing Then Return If(x.Text = "Save Results?", DialogResult.No, DialogResult.OK)
                                If results Is Nothing Then
                                    results = r.blvResults
                                    r.rbWinDelDisUser.Checked = True
                                    r.BeginInvoke(Sub() r.btnReconcile.PerformClick())
                                ElseIf (d.Captions.Count = 2 OrElse Date.Now > _giveUp) AndAlso Not closing Then
                                    closing = True
                                    r.BeginInvoke(Sub() r.Close())
                                End If
                                Return DialogResult.None
                            End Function)
            Using d
                f.tsmiReconcileDB.PerformClick()
                Assert.Equal({"f3ReconcileEmails", "Active browser-sessions restarts may be needed", "Save Results?"}, d.Captions)
            End Using
            Assert.Equal("User disabled in SSPR", results.Single(Function(u) u.UserName = "lou").Disposition)
            Assert.DoesNotContain(results, Function(u) u.UserName = "kim")
            Using db = _fx.Entities()
                Assert.Equal({"kim False", "lou True"}, db.Users.Where(Function(u) u.UserName = "kim" OrElse u.UserName = "lou").
                             AsEnumerable().Select(Function(u) $"{u.UserName} {u.Idisabled}").OrderBy(Function(s) s))
            End Using
        Finally
            If f IsNot Nothing Then _fx.Close(f)
            File.Delete(adFile)
        End Try
    End Sub
End Class
