Imports System.Net
Imports System.Net.Sockets
Imports SSPRMaint

Public Class CannedQsTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture
    Private ReadOnly _mailDir As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("SSPR_MAILDIR"), "/tmp/sspr-mail"), "new")

    Public Sub New(fx As MaintFixture)
        _fx = fx
    End Sub

    ''' <summary>
    ''' With users' answers stored after the start, "Update Used-Counts" gives each question the
    ''' count of its own ID (rows sorted otherwise, the highest ID past the row count). A question
    ''' added at a typed position and display orders typed into the grid (down past the last place,
    ''' and up) re-sort the rows and are saved.
    ''' Removing the used question is then stopped while a mail hangs: it leaves the question
    ''' enabled. Run again, it deletes the question's answers, mails each user (setup-required or
    ''' question-deleted by the answers the user has left) and disables the question.
    ''' </summary>
    <Fact>
    Public Sub UsedCountsAndRemovingAUsedQuestion()
        Dim tag As String = _fx.Instance & ".test"
        Using New Dialogs()
            _fx.Close(_fx.Start("-AI", _fx.Instance, "-ApplyDefaults", "True", "-AlertEMhost", "127.0.0.1", "-AlertEMport", "25",
                                "-AlertEMfrom", "sspr@" & tag, "-ShowUI", "False"))
        End Using
        Dim cq(3) As CannedQuestion, users(2) As DB.UserRec
        Using db = _fx.Entities()
            Dim dom As New Domain With {.DomainName = "CORP", .IdisplayOrder = 1}
            db.Domains.Add(dom)
            For i = 0 To 3
                cq(i) = New CannedQuestion With {.Question = "Question " & i, .IdisplayOrder = {3, 1, 2, 4}(i)}
                db.CannedQuestions.Add(cq(i))
            Next
            db.SaveChanges()
            For i = 0 To 2
                users(i) = Gbl.UserRecGetOrAddNoEmailNoActivity("CORP", "u" & i)
                db.Users.Find(users(i).UserID).Email = $"u{i}@{tag}"
            Next
            db.SaveChanges()
        End Using

        Dim f As f1Maint = _fx.StartWindow()
        Dim mails As String() = {}
        Try
            ' The answers: three to cq(0), then u2's others, MinAnswers in all.
            Dim qid As Integer
            For Each a In {(0, 0), (1, 0), (2, 0), (2, 2)}.Concat(Enumerable.Repeat((2, 3), AppConfig.MinAnswers - 1))
                Assert.Equal(String.Empty, Gbl.QInsert(users(a.Item1), cq(a.Item2).Iid, cq(a.Item2).Question, {1, 2}, "hint", "WS1", qid))
            Next
            Using New Dialogs() ' OK to leave required settings blank
                f.tc1.SelectedIndex = 3 ' Canned Qs
            End Using
            Dim grid As Func(Of Integer, CannedQuestion) = Function(i) f.bsCQs.List.Cast(Of CannedQuestion).Single(Function(q) q.Iid = cq(i).Iid)

            Using New Dialogs(Function(x) Click(CType(x, f2UpdateCQUC).tsbStop, "Start", "Stopped", DialogResult.OK))
                f.btnUpdaeUC.PerformClick()
            End Using
            Assert.Equal({3, 0, 1, AppConfig.MinAnswers - 1}, Enumerable.Range(0, 4).Select(Function(i) grid(i).UsedCount))
            ' Stopped as soon as it starts, the check reports the stop.
            Dim log As String = Nothing
            Using New Dialogs(Function(x)
                                  Dim u = TryCast(x, f2UpdateCQUC)
                                  If u Is Nothing Then Return DialogResult.OK
                                  If u.tsbStop.Text = "Start" Then u.BeginInvoke(New Action(Sub()
                                                                                               u.tsbStop.PerformClick()
                                                                                               u.tsbStop.PerformClick()
                                                                                           End Sub))
                                  If u.tsbStop.Text <> "Stopped" Then Return DialogResult.None
                                  log = u.rtbResults.Text
                                  Return DialogResult.OK
                              End Function)
                f.btnUpdaeUC.PerformClick()
            End Using
            Assert.Contains("Check canceled after", log)

            ' A question added at position 2 typed into the dialog, then the first row typed past
            ' the last position and the fourth to the first: the grid re-sorts each time, the
            ' other rows shift, and saving keeps the order.
            Using d As New Dialogs()
                f.btnCQsAdd.PerformClick()
                f.f2AddQ.tbNewQuestion.Text = "Question 4"
                f.f2AddQ.BindingNavigatorPositionItem.Text = "2"
                f.f2AddQ.btnAddNew.PerformClick()
                f.f2AddQ.Close()
                MaintFixture.TypeIntoCell(f.dgvCQs.Rows(0).Cells(2), "9")
                MaintFixture.TypeIntoCell(f.dgvCQs.Rows(3).Cells(2), "1")
                f.btnCQsSaveChanges.PerformClick()
                Assert.Empty(d.Captions)
            End Using
            Dim order As String() = {"Question 3", "Question 4", "Question 2", "Question 0", "Question 1"}
            Assert.Equal(order, f.dgvCQs.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, CannedQuestion).Question))
            Using db = _fx.Entities()
                Assert.Equal(order, db.CannedQuestions.OrderBy(Function(q) q.IdisplayOrder).Select(Function(q) q.Question))
                Assert.Equal({1, 2, 3, 4, 5}, db.CannedQuestions.Select(Function(q) q.IdisplayOrder).OrderBy(Function(o) o))
            End Using

            ' A removal stopped while its first mail waits on a server that never answers.
            Dim smtpPort As Integer = AppConfig.EmailSmtpPort
            Dim hang As New TcpListener(IPAddress.Loopback, 0)
            hang.Start()
            AppConfig.EmailSmtpPort = CType(hang.LocalEndpoint, IPEndPoint).Port
            Using d As New Dialogs(Function(x) Remove(x, hang))
                f.tsmiCQDel.Tag = grid(0)
                f.tsmiCQDel.PerformClick()
                Assert.Contains("Aborted", d.Captions)
            End Using
            Assert.Contains("Remove canceled after", _results)
            AppConfig.EmailSmtpPort = smtpPort
            hang.Stop()
            Assert.False(grid(0).Idisabled)

            Using d As New Dialogs(Function(x) Remove(x, Nothing))
                f.tsmiCQDel.Tag = grid(0)
                f.tsmiCQDel.PerformClick()
                Assert.DoesNotContain("Aborted", d.Captions)
            End Using
            Using db = _fx.Entities()
                Dim q0 As CannedQuestion = db.CannedQuestions.Find(cq(0).Iid)
                Assert.Equal({"True", "0"}, {CStr(q0.Idisabled), CStr(q0.UsedCount)})
                Assert.Equal({0, 0, AppConfig.MinAnswers}, users.Select(Function(u) db.SecurityQuestions.Count(Function(s) s.UserID = u.UserID)))
            End Using
            mails = IO.Directory.GetFiles(_mailDir).Where(Function(m) IO.File.ReadAllText(m).Contains(tag)).ToArray()
            Dim heads = mails.Select(Function(m) IO.File.ReadAllLines(m)).Select(Function(l) (l.Single(Function(h) h.StartsWith("To: ")), l.Single(Function(h) h.StartsWith("Subject: ")))).OrderBy(Function(h) h.Item1)
            Assert.Equal({($"To: u1@{tag}", "Subject: Self-Service Password Reset Setup Required"),
                          ($"To: u2@{tag}", "Subject: Self-Service Password Reset Question Deleted")}, heads)
        Finally
            For Each m In mails : IO.File.Delete(m) : Next
            _fx.Close(f)
        End Try
    End Sub

    ''' <summary>Clicks a dialog's tool button while it reads <paramref name="startText"/>, and
    ''' closes the dialog with <paramref name="result"/> once it reads <paramref name="endText"/>.</summary>
    Private Shared Function Click(tsb As ToolStripButton, startText As String, endText As String, result As DialogResult) As DialogResult
        If tsb.Text = startText Then tsb.Owner.BeginInvoke(New Action(AddressOf tsb.PerformClick))
        Return If(tsb.Text = endText, result, DialogResult.None)
    End Function

    ' The results window's text when its run ended.
    Private Shared _results As String

    ''' <summary>
    ''' As a user removes a question in f2DelQ with both e-mail texts: confirms, and in the
    ''' results window either stops at once and closes the window after the stop (when the mail
    ''' server <paramref name="hang"/> holds the first mail, let go after the stop) or waits for
    ''' Exit; the other message boxes are answered OK.
    ''' </summary>
    Private Shared Function Remove(x As Form, hang As TcpListener) As DialogResult
        If TypeOf x Is f2DelQ Then
            Dim f2 = CType(x, f2DelQ)
            If f2._EMBodyQDel Is Nothing Then
                f2._EMBodySetupNeeded = "Please set up your security questions again."
                f2._EMBodyQDel = "One of your security questions was removed."
                f2.BeginInvoke(New Action(AddressOf f2.btnDelQ.PerformClick))
            End If
            Return DialogResult.None
        ElseIf TypeOf x Is f3RemQResults Then
            Dim f3 = CType(x, f3RemQResults)
            ' Shown writes this line and starts the worker.
            If Not f3.rtbResults.Text.Contains("Checking every entry") Then Return DialogResult.None
            If hang IsNot Nothing AndAlso f3.tsbStop.Text = "Stop" Then f3.tsbStop.PerformClick() : hang.Stop()
            If f3.bgwCQs.IsBusy Then Return DialogResult.None
            _results = f3.rtbResults.Text
            ' Finished: Exit when it offers it, else the window's close box.
            Return If(f3.tsbStop.Text = "Exit", Click(f3.tsbStop, "Exit", "", DialogResult.None), DialogResult.Cancel)
        End If
        Return If(x.Text.EndsWith("Are you sure?"), DialogResult.Yes, DialogResult.OK)
    End Function

End Class
