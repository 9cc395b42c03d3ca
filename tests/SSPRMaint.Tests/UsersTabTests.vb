Imports System.IO
Imports SSPRMaint

''' <summary>
''' The Users tab of the running program on the fixture's catalog: a directory (users file of the AD
''' stand-in) with two domains of the catalog on it, the second disabled; a user with two answers
''' and both lockouts, added as the website adds them (Gbl). One start seeds the alert-mail server,
''' the next works the tab, the last finds the alert options it saved and removes the user.
''' </summary>
Public Class UsersTabTests
    Implements IClassFixture(Of MaintFixture)

    ''' <summary>
    ''' Shared fixture; its Instance value goes into the directory server name, the alert address
    ''' and the body file names below.
    ''' </summary>
    Private ReadOnly _fx As MaintFixture

    Public Sub New(fx As MaintFixture)
        _fx = fx
    End Sub

    ' Cancels the licence request a catalog without a licence opens; opens the file a file dialog
    ' was given (its Open button); answers Yes to a reset to default, OK to the rest.
    Private Shared Function Answer(f As Form) As DialogResult
        If TypeOf f Is f2NewLic Then Return DialogResult.Cancel
        ' A file dialog gets its Open button clicked before the result is returned, so the
        ' FileName preset on it is taken. Descendants is used because the button can sit inside
        ' nested containers.
        If f.Text = "Open" Then Dialogs.Descendants(f).OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
        ' The reset prompt gets Yes so that tsmiEMSubjDefault really restores the default subject;
        ' every other dialog gets OK.
        Return If(f.Text = "Reset textbox to default?", DialogResult.Yes, DialogResult.OK)
    End Function

    ' The mail to this address with this subject that the SMTP server saved (Nothing when none
    ' arrives within ten seconds).
    Private Shared Function Mail(address As String, subject As String) As MimeKit.MimeMessage
        ' The subject is matched by prefix, so the default removal subject, which ends in a space,
        ' is still found by a search text without that space.
        Return MaintFixture.SavedMail(address, Function(x) x.Subject.StartsWith(subject), 100)
    End Function

    Private Shared Sub Click(c As Control)
        ' Raises Click through the protected OnClick, as a mouse click does. For a CheckBox with
        ' AutoCheck this also flips Checked, so two calls leave it unchecked.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub SelectUser(f As f1Maint, domain As String, name As String)
        ' FindStringExact gives -1 for an unknown domain, and setting -1 clears the selection
        ' instead of throwing.
        f.cbDomain.SelectedIndex = f.cbDomain.FindStringExact(domain)
        f.tbUsername.Text = name
        ' The button runs with whatever name is set, so an empty name reaches the program's own
        ' check and its "Username required" message.
        f.btnSelect.PerformClick()
    End Sub

    <Fact>
    Public Sub UsersTabChangesTheUserInTheCatalogAndMailsTheAlerts()
        Dim server As String = "ad-" & _fx.Instance
        Dim usersFile As String = Path.Combine(Environment.GetEnvironmentVariable("SSPR_AD_DIR"), server & ".users")
        ' Tab-separated fields: name, password, two flags, mail and creation time. The asserts
        ' below read the third field as enabled: 1 shows Disabled False and 0 shows True. The
        ' sixth field returns in tbWinCreated.
        File.WriteAllLines(usersFile, {"dora" & vbTab & "Dora-Pw1" & vbTab & "1" & vbTab & "0" & vbTab & "dora@ad.example" & vbTab & "2019-05-04 10:20:30",
                                       "erin" & vbTab & "Erin-Pw1" & vbTab & "0" & vbTab & "0" & vbTab & "erin@ad.example" & vbTab & "2018-01-02 03:04:05"})
        ' The catalog address differs from the directory mail, so the asserts and Mail lookups
        ' prove that alerts go to the catalog address.
        Dim mailTo As String = $"dora.{_fx.Instance}@corp.example"
        Dim delQBody As String = Path.Combine(Path.GetTempPath(), _fx.Instance & "-delq.txt"), remBody As String = Path.Combine(Path.GetTempPath(), _fx.Instance & "-rem.txt")
        File.WriteAllText(delQBody, "The security questions of {0} were deleted.")
        File.WriteAllText(remBody, "{0} was removed.")
        Dim settings As Global.SSPRMaint.My.MySettings = Global.SSPRMaint.My.MySettings.Default
        ' Starts from defaults so saved alert options from an earlier run can't leak in; the outer
        ' Finally resets again.
        settings.Reset()
        Try
            Dim cqid As Integer
            _fx.AddDomains(New Domain With {.DomainName = "CORP", .IdisplayOrder = 1, .ContextType = 1, .Server = server},
                           New Domain With {.DomainName = "OLD", .IdisplayOrder = 2, .ContextType = 1, .Server = server, .Idisabled = True})
            Using db = _fx.Entities()
                Dim cq As New CannedQuestion With {.Question = "First pet?", .IdisplayOrder = 1}
                db.CannedQuestions.Add(cq)
                db.SaveChanges()
                ' Read after SaveChanges, once Entity Framework has filled in the generated key.
                cqid = cq.Iid
            End Using
            Using New Dialogs()
                ' A start that only stores the alert-mail sender, host and port; any dialog it
                ' raises is answered OK by the default answer.
                _fx.Close(_fx.Start("-AI", _fx.Instance, "-AlertEMfrom", "sspr@localhost", "-AlertEMhost", "127.0.0.1", "-AlertEMport", "25", "-ShowUI", "False"))
            End Using

            Dim ur As DB.UserRec = Gbl.UserRecGetOrAddNoEmailNoActivity("CORP", "dora")
            Gbl.UserRecGetOrAddNoEmailNoActivity("OLD", "erin")
            Dim qid As Integer
            ' An empty string means success. Two answers make tbSQCnt 2 and UsedCount 2, which the
            ' later delete brings back to 0.
            Assert.Equal(String.Empty, Gbl.QInsert(ur, cqid, "First pet?", {1, 2}, "cat", "WS1", qid))
            Assert.Equal(String.Empty, Gbl.QInsert(ur, cqid, "First pet?", {3, 4}, "dog", "WS1", qid))
            Using db = _fx.Entities()
                Dim u As User = db.Users.Single(Function(x) x.Iid = ur.UserID)
                u.Email = mailTo
                ' Both lockouts are set an hour ahead so they are active; the clear buttons must
                ' move them into the past.
                u.LockoutTimeReset = Date.Now.AddHours(1)
                u.LockoutTimeSetup = Date.Now.AddHours(1)
                db.SaveChanges()
            End Using

            Dim f As f1Maint
            Using d As New Dialogs(AddressOf Answer)
                f = _fx.Start("-AI", _fx.Instance)
                Try
                    f.tc1.SelectedIndex = 6
                    ' Drops the start-up licence captions, so only dialogs from work on the tab
                    ' are compared.
                    d.Captions.Clear()
                    SelectUser(f, "CORP", "")
                    SelectUser(f, "CORP", "nobody")
                    ' A user of the disabled domain is found in its directory too.
                    SelectUser(f, "OLD", "erin")
                    Assert.Equal({"True", "True", "erin@ad.example"}, {f.tbWinExists.Text, f.tbWinDisabled.Text, f.tbWinEmail.Text})
                    ' An enabled account is coloured valid, as its existence is.
                    Assert.Equal(f.tbWinExists.BackColor, f.tbWinDisabled.BackColor)
                    SelectUser(f, "CORP", "dora")
                    ' The lookup in the disabled domain and the valid selection add no caption;
                    ' only the two failed selections do, in this order.
                    Assert.Equal({"Username required", "Unable to retrieve user record"}, d.Captions)
                    Assert.Equal({ur.UserID.ToString, "True", "False", "dora@ad.example", mailTo, "2"},
                                 {f.tbUserID.Text, f.tbWinExists.Text, f.tbWinDisabled.Text, f.tbWinEmail.Text, f.tbEmailMain.Text, f.tbSQCnt.Text})
                    Assert.Equal(New Date(2019, 5, 4, 10, 20, 30).ToString, f.tbWinCreated.Text)

                    ' Both alert options are on, so disabling and re-enabling each send a mail.
                    f.ckbEMDisabled.Checked = True
                    f.ckbEMEnabled.Checked = True
                    Click(f.ckbUserDisabled)
                    Using db = _fx.Entities()
                        Assert.True(db.Users.Single(Function(x) x.Iid = ur.UserID).Idisabled)
                    End Using
                    Assert.Contains("Self-service password reset has been disabled for CORP\dora.", Mail(mailTo, "Self-service password reset disabled for CORP\dora").TextBody)
                    Click(f.ckbUserDisabled)
                    Using db = _fx.Entities()
                        Assert.False(db.Users.Single(Function(x) x.Iid = ur.UserID).Idisabled)
                    End Using
                    Assert.NotNull(Mail(mailTo, "Self-service password reset enabled for CORP\dora"))
                    Assert.False(f.ckbUserDisabled.Checked)

                    ' Each clear shows its own "cleared" message.
                    f.btnClrLOReset.PerformClick()
                    f.btnClrLOSetup.PerformClick()
                    Using db = _fx.Entities()
                        Dim u As User = db.Users.Single(Function(x) x.Iid = ur.UserID)
                        Assert.True(u.LockoutTimeReset < Date.Now AndAlso u.LockoutTimeSetup < Date.Now)
                    End Using

                    f.btnDisplay.PerformClick()
                    ' btnDisplay creates f.f2Activity, which the Finally closes.
                    Assert.Equal(8, f.f2Activity.dgvActivity.RowCount)

                    ' The alert options: a body file each for the two e-mails, and a subject.
                    f.ofdEMDelQs.FileName = delQBody
                    f.CkbEMDelQs.Checked = True
                    f.tbEMDelQsSubj.Text = "Answers of {0} deleted"
                    f.ofdEMRemove.FileName = remBody
                    f.ckbEMRemove.Checked = True
                    f.tbEMRemoveSubj.Text = "Removed: {0}"
                    ' The two restart messages come from the two toggles of the disabled checkbox.
                    Assert.Equal({"Username required", "Unable to retrieve user record", "Browser session restart may be needed", "Browser session restart may be needed",
                                  "Reset-Lockout cleared", "Setup-Lockout cleared", "Open", "Email body", "Open", "Email body"}, d.Captions)
                Finally
                    ' Null-conditional, because the activity form exists only once Display has
                    ' run.
                    f.f2Activity?.Close()
                    _fx.Close(f)
                End Try
            End Using
            ' Reload drops the in-memory values and rereads what the closed form saved.
            settings.Reload()
            Assert.Equal({"True", delQBody, "Answers of {0} deleted", remBody},
                         {CStr(settings.EMDelQ), settings.EMDelQFName, settings.EMDelQSubj, settings.EMRemFName})

            Using d As New Dialogs(AddressOf Answer)
                f = _fx.Start("-AI", _fx.Instance)
                Try
                    ' Restored before Shown, without asking for the body files again.
                    Assert.Equal({"Invalid License", "New License"}, d.Captions)
                    Assert.Equal({"True", delQBody, "Answers of {0} deleted", "True", "Removed: {0}"},
                                 {CStr(f.CkbEMDelQs.Checked), f.tbEMDelQFN.Text, f.tbEMDelQsSubj.Text, CStr(f.ckbEMRemove.Checked), f.tbEMRemoveSubj.Text})
                    f.tc1.SelectedIndex = 6
                    ' The subject box's context menu, opened from the keyboard (WM_CONTEXTMENU): the box's
                    ' own menu, not Mono's menu of a TextBox.
                    Assert.Null(f.tbEMRemoveSubj.ContextMenu)
                    ' WndProc is called directly so the message is handled at once, without a
                    ' message loop.
                    GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                        .Invoke(f.tbEMRemoveSubj, {Message.Create(f.tbEMRemoveSubj.Handle, &H7B, f.tbEMRemoveSubj.Handle, New IntPtr(-1))})
                    ' Answer says Yes to the reset prompt, so the default replaces the custom
                    ' subject, trailing space included.
                    f.tsmiEMSubjDefault.PerformClick()
                    Assert.Equal("User {0} removed from Self-Service Password Reset ", f.tbEMRemoveSubj.Text)
                    SelectUser(f, "CORP", "dora")
                    ' Deleting the answers also gives back the canned question's uses: two
                    ' answers, so UsedCount drops from 2 to 0.
                    f.btnDelUserSQs.PerformClick()
                    Using db = _fx.Entities()
                        Assert.False(db.SecurityQuestions.Any(Function(q) q.UserID = ur.UserID))
                        Assert.Equal(0, db.CannedQuestions.Single(Function(q) q.Iid = cqid).UsedCount)
                    End Using
                    Assert.Equal("The security questions of CORP\dora were deleted.", Mail(mailTo, "Answers of CORP\dora deleted").TextBody)
                    ' The mail for this step uses the default subject restored above, with the
                    ' body file saved earlier.
                    f.btnDelUser.PerformClick()
                    Using db = _fx.Entities()
                        Assert.False(db.Users.Any(Function(x) x.Iid = ur.UserID))
                    End Using
                    Assert.Equal("CORP\dora was removed.", Mail(mailTo, "User CORP\dora removed from Self-Service Password Reset").TextBody)
                    ' Checking the substrings "rror" and "xception" matches both capitalised and
                    ' lower-case forms.
                    Assert.Empty(d.Captions.Where(Function(c) c.Contains("rror") OrElse c.Contains("xception")))
                Finally
                    _fx.Close(f)
                End Try
            End Using
        Finally
            ' Runs even if an assert fails, so settings and temp files never carry over to the
            ' next run.
            settings.Reset()
            File.Delete(usersFile)
            File.Delete(delQBody)
            File.Delete(remBody)
        End Try
    End Sub

End Class
