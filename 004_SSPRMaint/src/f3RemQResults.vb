' Removes every user's stored answer to one canned question and shows the progress in a text box.
' Shown writes a header and starts bgwCQs. Its DoWork decrypts each Security Questions row, and
' DoSQ handles the rows that match: it looks up the user's email addresses and answer count, sends
' one of two emails and deletes the answer. Text reaches the box only through ReportProgress, and
' the counts reach RunWorkerCompleted through _bwr. RunWorkerCompleted then sets the result the
' form returns when it closes.
Imports System.ComponentModel
Imports System.Data.Entity
Imports log4net
Imports Microsoft.Win32

Public Class f3RemQResults

    Private _cq As CannedQuestion
    Private _cqText As String

    Protected k1() As Byte = New Byte(31) {}
    Protected k2() As Byte = New Byte(31) {}

    Private _f1 As f1Maint
    Private _f2 As f2DelQ

    ''' <summary>
    ''' Stays Abort unless RunWorkerCompleted sees a run finish with no failure and no stop.
    ''' </summary>
    Private dr As DialogResult = DialogResult.Abort
    ' The subjects are read from f2DelQ's boxes here, on the UI thread, for the worker.
    Private _subjSetup, _subjQDel As String

    ''' <summary>
    ''' f2 must already have its subject boxes filled, because they are read once here and never
    ''' again.
    ''' </summary>
    Public Sub New(cq As CannedQuestion, cqText As String, f2 As f2DelQ)

        ' This call is required by the designer.
        InitializeComponent()

        _cq = cq
        _cqText = cqText
        _f1 = f2._f1
        _f2 = f2
        _subjSetup = f2.tbSetupSubj.Text : _subjQDel = f2.tbAffectedSubj.Text
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub f3RemQResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Removing: " & _cqText
    End Sub

    Private Sub f3RemQResults_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        rtbResults.AppendText("For question: " & _cqText)
        WriteLine("Starting removal of all users' answers to this question...")
        ' UsedCount is only what the caller expected; the run's own count comes from dqcnt.
        WriteLine(String.Format("Expected number of users' answers to be deleted: {0}", _cq.UsedCount.ToString))

        WriteLine("Checking every entry in the Security Questions table...")
        ' Starting the worker from Shown lets the window and its header lines appear before any
        ' database work begins.
        bgwCQs.RunWorkerAsync()
    End Sub

    Private Sub WriteLine(s As String)
        rtbResults.AppendText(vbCrLf & s)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the text box can be touched here. Every ReportProgress call in
    ''' this class passes a string and percent 0.
    ''' </summary>
    Private Sub bgwCQs_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwCQs.ProgressChanged
        WriteLine(CType(e.UserState, String))
    End Sub

    ''' <summary>
    ''' status is 1 when the outer Try failed and 2 when the run stopped; otherwise it keeps its
    ''' default 0.
    ''' </summary>
    Private Class backgroundWorkerResult
        Public status As Integer
        Public tqcnt As Integer ' total users' answers to questions checked
        Public dqcnt As Integer ' number of users' answers to questions deleted
        Public ecnt As Integer ' number of errors and exceptions
        Public ex As Exception
    End Class
    ' The result of the current run. A stopped run's e.Result cannot be read in RunWorkerCompleted.
    Private _bwr As backgroundWorkerResult
    Private Sub bgwCQs_DoWork(ByVal sender As Object, ByVal e As  _
        System.ComponentModel.DoWorkEventArgs) Handles bgwCQs.DoWork
        Dim bw As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim bwr As backgroundWorkerResult = New backgroundWorkerResult
        ' Kept in a field so the completion handler can show the counts even for a stopped run.
        _bwr = bwr

        Try
            ' Fills Crypto.k1 and Crypto.k2, which DoSQ hands to DecryptRecord and the Finally
            ' block clears.
            Call GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)

            Using DB1Ents As New Database1Entities(DB1EConnectionString)
                With DB1Ents.SecurityQuestions
                    ' Rows are read without change tracking, and all of them before the loop: the
                    ' connection carries one command at a time, and QDelete and udpUsersEmailsQs use
                    ' it too. Answers are removed through QDelete, not by changing these entities.
                    For Each sq In .AsNoTracking.ToList
                        ' Cancellation is checked only between rows, so a row already started
                        ' finishes its email and deletion first.
                        If bw.CancellationPending() Then
                            e.Cancel = True
                            bwr.status = 2
                            Exit For
                        Else
                            ' Every row counts as checked, including rows with no BData and rows
                            ' for other questions.
                            bwr.tqcnt += 1
                            bw.ReportProgress(0, String.Format("Checking SQ ID={0}", sq.Iid.ToString))
                            Try
                                If sq.BData IsNot Nothing Then
                                    Call DoSQ(sq, bwr, DB1Ents, bw)
                                End If
                            Catch ex As Exception
                                ' DoSQ catches and reports its own exceptions, so those failures
                                ' do not add to this counter.
                                bwr.ecnt += 1
                                bw.ReportProgress(0, String.Format("Exception: " & ex.ToString))
                            End Try
                        End If
                    Next
                End With
            End Using

        Catch ex As Exception
            ' A failure here, such as loading the keys, opening the context or reading the rows,
            ' ends the whole run.
            bwr.status = 1
            bwr.ex = ex
        Finally
            ' The Finally block runs on success, failure and stop alike, so the key bytes are
            ' zeroed after every run.
            If Crypto.k1 IsNot Nothing Then
                For i = 0 To Crypto.k1.Length - 1
                    Crypto.k1(i) = 0
                Next
            End If
            If Crypto.k2 IsNot Nothing Then
                For i = 0 To Crypto.k2.Length - 1
                    Crypto.k2(i) = 0
                Next
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The decrypted record starts with the question ID as a 4-byte integer in machine byte order.
    ''' For example, on a little-endian machine the bytes 05 00 00 00 give 5. Only rows whose value
    ''' equals _cq.Iid are emailed and deleted.
    ''' </summary>
    Private Sub DoSQ(sq As SecurityQuestion, bwr As backgroundWorkerResult, DB1Ents As Database1Entities, bw As BackgroundWorker)
        Dim bData() As Byte = Nothing

        Try
            Call DecryptRecord(sq.Iid, sq.BData, Crypto.k1, Crypto.k2, bData)

            ' If DecryptRecord leaves bData as Nothing, ToInt32 throws and the catch at the end of
            ' this method reports it.
            Dim cqid As Integer = BitConverter.ToInt32(bData, 0)
            If _cq.Iid = cqid Then
                bw.ReportProgress(0, "Deleting SQ " & sq.Iid.ToString & "...")
                Dim userid As Integer = sq.UserID
                Dim addr1 As String = String.Empty
                Dim addr2 As String = String.Empty
                ' cnt stays 0 when the lookup fails, returns no row with status 0, or returns a
                ' null count. The user then falls into the not-enough-answers branch.
                Dim cnt As Integer = 0
                Try
                    Log4.Debug("Doing DB udpUsersEmailsQs")
                    ' Only the first result row with RetStsValue 0 is used; any rows after it are
                    ' ignored.
                    With DB1Ents.udpUsersEmailsQs(userid)
                        For Each sp In .AsEnumerable
                            If sp.RetStsValue = 0 Then
                                addr1 = sp.RetEmailMain
                                addr2 = sp.RetEmailAddl
                                If sp.RetQCnt IsNot Nothing Then
                                    cnt = CType(sp.RetQCnt, Integer)
                                End If
                                Exit For
                            End If
                        Next
                    End With
                Catch ex As Exception
                    ' A failed lookup is logged and reported but does not stop the deletion. The
                    ' user just gets no email, because the addresses stay empty.
                    Dim IDEx As ApplicationException = New ApplicationException(
                        String.Format("Exception getting UserID={1} for SQ ID={2}{0}{3}",
                        vbCrLf, userid.ToString, sq.Iid.ToString, ex.ToString))
                    Log4.Error(IDEx.ToString, ex)
                    bw.ReportProgress(0, IDEx.ToString)
                End Try
                Dim AllAddrs As List(Of String) = New List(Of String)
                Call f1Maint.addEmailString(AllAddrs, addr1)
                Call f1Maint.addEmailString(AllAddrs, addr2)
                Dim AllAddrsConcat As String = f1Maint.EmailsConcat(AllAddrs)

                Dim stsMessage As String = "<No email address found>" ' until we get an email address

                ' With MinAnswers 3, a cnt of 4 takes this branch and sends email 2, while a cnt
                ' of 3 sends email 1.
                If cnt > AppConfig.MinAnswers Then
                    bw.ReportProgress(0, "User still has enough answers defined")
                    ' An email goes out only when there is both an address and a body; otherwise
                    ' it is skipped without a message.
                    If Not String.IsNullOrWhiteSpace(AllAddrsConcat) Then
                        If Not String.IsNullOrWhiteSpace(_f2._EMBodyQDel) Then
                            bw.ReportProgress(0, "Sending email 2 to " & AllAddrsConcat)
                            ' A failed or refused send is only reported, and the answer below is
                            ' still deleted.
                            Try
                                Dim strReply As String = SendMail(AllAddrsConcat,
                                    _subjQDel,
                                    _f2._EMBodyQDel,
                                    AppConfig.EmailUserAlertCc,
                                    AppConfig.EmailUserAlertBcc,
                                    AppConfig.EmailSmtpFrom,
                                    AppConfig.EmailSmtpHost,
                                    AppConfig.EmailSmtpPort,
                                    AppConfig.EmailSmtpUserName,
                                    AppConfig.EmailSmtpPassword)
                                If String.IsNullOrWhiteSpace(strReply) Then
                                    bw.ReportProgress(0, "Email 2 sent")
                                    stsMessage = f1Maint.STS_EMAIL_SENT
                                Else
                                    bw.ReportProgress(0, "Error sending Email 2: " & strReply)
                                    stsMessage = strReply
                                End If
                            Catch ex As Exception
                                bw.ReportProgress(0, "Exception sending email: " & vbCrLf & ex.ToString)
                            End Try
                        End If
                    End If
                Else
                    bw.ReportProgress(0, "User no longer has enough answers defined")
                    If Not String.IsNullOrWhiteSpace(AllAddrsConcat) Then
                        If Not String.IsNullOrWhiteSpace(_f2._EMBodySetupNeeded) Then
                            bw.ReportProgress(0, "Sending email 1 to " & AllAddrsConcat)
                            Try
                                Dim strReply As String = SendMail(AllAddrsConcat,
                                    _subjSetup,
                                    _f2._EMBodySetupNeeded,
                                    AppConfig.EmailUserAlertCc,
                                    AppConfig.EmailUserAlertBcc,
                                    AppConfig.EmailSmtpFrom,
                                    AppConfig.EmailSmtpHost,
                                    AppConfig.EmailSmtpPort,
                                    AppConfig.EmailSmtpUserName,
                                    AppConfig.EmailSmtpPassword)
                                If String.IsNullOrWhiteSpace(strReply) Then
                                    bw.ReportProgress(0, "Email 1 sent")
                                    stsMessage = f1Maint.STS_EMAIL_SENT
                                Else
                                    bw.ReportProgress(0, "Error sending Email 1: " & strReply)
                                    stsMessage = strReply
                                End If
                            Catch ex As Exception
                                bw.ReportProgress(0, "Exception sending email: " & vbCrLf & ex.ToString)
                            End Try
                        End If
                    End If
                End If
                ' QDelete returns an empty string on success and a message otherwise; the machine
                ' name is passed to it along with the IDs.
                Dim qdstr As String = QDelete(sq.Iid, userid, cqid, DB1Ents, My.Computer.Name)
                If Not String.IsNullOrWhiteSpace(qdstr) Then
                    bw.ReportProgress(0, qdstr)
                Else
                    bwr.dqcnt += 1
                    ' Lowers the count held by f2's question so it matches what was actually
                    ' removed.
                    _f2._cq.UsedCount -= 1
                    bw.ReportProgress(0, "Answers deleted so far: " & bwr.dqcnt.ToString)
                    ' Commits the context only after QDelete has reported success.
                    DB1Ents.SaveChanges()
                End If
            End If
        Catch ex As Exception
            ' This catch covers the whole method, not just decryption, so any failure here gets
            ' this message and is not added to ecnt.
            Dim qdex As ApplicationException = New ApplicationException("Exception decrypting SQ ID=" & sq.Iid.ToString & " from database: ", ex)
            Log4.Error(qdex.ToString, ex)
            bw.ReportProgress(0, qdex.ToString)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwCQs.RunWorkerCompleted
        ' _bwr holds the counts of the run, whether it completed, failed or was stopped.

        Dim bwr As backgroundWorkerResult = _bwr
        Dim msg As String = "Final status: Unknown"
        ' The order of checks matters. A caught exception wins over a stop, a stop wins over an
        ' error the worker did not catch, and only the remaining case counts as success.
        If bwr.ex IsNot Nothing Then
            msg = bwr.ex.ToString
        ElseIf e.Cancelled Then
            msg = String.Format("Remove canceled after...{0}Total users' answers checked: {1}{0}Total users' answers deleted: {2}{0}Total errors: {3}",
                vbCrLf, bwr.tqcnt, bwr.dqcnt, bwr.ecnt)
        ElseIf e.Error IsNot Nothing Then
            msg = "Error: " & e.Error.Message
        Else
            msg = String.Empty
        End If
        If Not String.IsNullOrWhiteSpace(msg) Then
            WriteLine(msg)
            ' On every non-success path the button is left as it is, so after a stop it stays
            ' disabled and reads Stopping.
            dr = DialogResult.Abort
        Else
            msg = String.Format("Remove completed with...{0}Total users' answers checked: {1}{0}Total users' answers deleted: {2}{0}Total errors: {3}",
                vbCrLf, bwr.tqcnt, bwr.dqcnt, bwr.ecnt)
            WriteLine(msg)
            dr = DialogResult.OK
            ' The button becomes Exit only here, after a successful run.
            tsbStop.Text = "Exit"
            tsbStop.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' However the window is closed (Exit, or its close box after a stop or failure), the caller
    ''' gets the outcome: OK only after a completed run.
    ''' </summary>
    Private Sub f3RemQResults_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.DialogResult = dr
    End Sub

    Private Sub tsbStop_Click(sender As Object, e As EventArgs) Handles tsbStop.Click
        Dim tsb As ToolStripButton = CType(sender, ToolStripButton)
        ' The button's text serves as its state. While it reads Stopping, it is disabled and a
        ' click does nothing.
        If tsb.Text = "Stop" Then
            tsb.Enabled = False
            tsb.Text = "Stopping"
            ' CancelAsync only sets CancellationPending; DoWork notices it before the next row.
            bgwCQs.CancelAsync()
        ElseIf tsb.Text = "Exit" Then
            Me.Close()
        End If
    End Sub
End Class
