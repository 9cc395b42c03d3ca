' Reconciles the default domain's SSPR database users against Active Directory and acts on those
' that are missing, disabled or newer in AD. The Reconcile button builds a paged query and starts
' a BackgroundWorker. bw1_DoWork looks up each user through AddADInfo, picks one of three group
' boxes by AD state, and HandleUinf applies the action tagged on that group's checked radio
' button: it deletes questions, deletes or disables the user, and sends e-mail. Counters live in a
' backgroundWorkerResult shared by the worker and its completion handler, while grid rows and log
' text reach the UI thread through Invoke. When the run ends, a summary is logged, and results
' must be saved or explicitly discarded before the form can close.
Imports System.DirectoryServices.AccountManagement
Imports System.Linq

Public Class f2DBReconcile

#Region "Vars"
    ''' <summary>
    ''' Argument order differs from display order: {0}=total, {1}=deleted, {2}=disabled, {3}=shown,
    ''' {4}=questions deleted, {5}=errors, {6}=ignored, {7}=OK, {8}=last user name. Each count is
    ''' left-aligned in 10 characters with a thousands separator, so 12345 shows as "12,345"
    ''' followed by four spaces.
    ''' </summary>
    Private Const stsMsgFmt As String = "Users: Done={0,-10:#,0} Del={1,-10:#,0} Dis={2,-10:#,0} Ign={6,-10:#,0} OK={7,-10:#,0} Sho={3,-10:#,0} |  QDel={4,-10:#,0} |  Err={5,-10:#,0} |  Last={8}"

    ''' <summary>
    ''' The action a radio button stands for, stored in its Tag at load and read back by the worker,
    ''' btnReconcile_Click and SettingsText.
    ''' </summary>
    Public Enum rbVals
        Disab
        DelQ
        DelU
        Ignore
        Show
    End Enum

    ''' <summary>
    ''' Flag values combine, so Both is 1 Or 2 = 3.
    ''' </summary>
    <Flags>
    Public Enum whereVals
        None = 0
        FromVal = 1
        ToVal = 2
        Both = FromVal Or ToVal
    End Enum

    ''' <summary>
    ''' Holds the worker's running counters and outcome. It is assigned to e.Result before any work
    ''' begins, so RunWorkerCompleted receives it even when the worker exits early on cancel or
    ''' exception.
    ''' </summary>
    Private Class backgroundWorkerResult
        ''' <summary>
        ''' Set to 1 only by the outermost Catch in bw1_DoWork, which also fills ex. The completion
        ''' handler then reports the exception ahead of any other outcome.
        ''' </summary>
        Public status As Integer
        Public tucnt As Integer
        Public udelCnt As Integer
        Public ushoCnt As Integer
        Public uOKCnt As Integer
        Public udisCnt As Integer
        Public uignCnt As Integer
        Public ecnt As Integer
        Public delqCnt As Integer
        Public warnStr As String
        Public ex As Exception
        Public cancelled As Boolean
    End Class

    ''' <summary>
    ''' Everything the worker needs, passed through RunWorkerAsync: the user query, the page size
    ''' and the entity context the query was built on.
    ''' </summary>
    Private Class bw1Args
        Public qry As IQueryable(Of uInfo)
        Public takeCnt As Integer
        Public DB1Ents As Database1Entities
    End Class

    ''' <summary>
    ''' Rows are added only through UpdateDgvResults, on the UI thread, and the list is cleared at
    ''' the start of each run.
    ''' </summary>
    Protected Friend Property blvResults As New BindingListView(Of uInfo) 'listview datasource

#End Region

    Protected Friend Property EMDelQBody As String
    Protected Friend Property EMDelQSubj As String
    Protected Friend Property EMDisBody As String 'email notification of disabled user
    Protected Friend Property EMDisSubj As String
    Protected Friend Property EMRemBody As String
    Protected Friend Property EMRemSubj As String

    Protected Friend f3REM As f3ReconcileEmails

    ''' <summary>
    ''' Each of the three group boxes (AD deleted, AD disabled, AD newer) gets the same five radio
    ''' tags, so the checked button in a group maps directly to an rbVals action.
    ''' </summary>
    Private Sub f2DBReconcile_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        bsResults.DataSource = blvResults
        rbWinDelDelUser.Tag = rbVals.DelU
        rbWinDelDelUserQs.Tag = rbVals.DelQ
        rbWinDelDisUser.Tag = rbVals.Disab
        rbWinDelNA.Tag = rbVals.Ignore
        rbWinDelShow.Tag = rbVals.Show
        rbWinDisDelUser.Tag = rbVals.DelU
        rbWinDisDelUserQs.Tag = rbVals.DelQ
        rbWinDisDisUser.Tag = rbVals.Disab
        rbWinDisNA.Tag = rbVals.Ignore
        rbWinDisShow.Tag = rbVals.Show
        rbWinNewDelUser.Tag = rbVals.DelU
        rbWinNewDelUserQs.Tag = rbVals.DelQ
        rbWinNewDisUser.Tag = rbVals.Disab
        rbWinNewNA.Tag = rbVals.Ignore
        rbWinNewShow.Tag = rbVals.Show

        initStsMsg()

    End Sub

    ''' <summary>
    ''' Formats every count as 0 and the last name as empty, so the status strip has its full layout
    ''' before the first progress report.
    ''' </summary>
    Private Sub initStsMsg()
        ' initializes status message before background worker gets into action
        Dim stsMsg As String = String.Format(stsMsgFmt, 0, 0, 0, 0, 0, 0, 0, 0, "")
        tsslResult.Text = stsMsg
    End Sub

    ''' <summary>
    ''' With All Users checked, the From/To range panel is disabled. btnReconcile_Click then ignores
    ''' the range text.
    ''' </summary>
    Private Sub ckbAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckbAll.CheckedChanged
        pnlSelect.Enabled = Not ckbAll.Checked
    End Sub

    ''' <summary>
    ''' Target of UpdateBsDelegate. The worker reaches it through Invoke so that the bound list is
    ''' changed only on the UI thread.
    ''' </summary>
    Public Sub UpdateDgvResults(ui As uInfo)
        blvResults.Add(ui)
    End Sub

#Region "DB Reconcile"
    ''' <summary>
    ''' Runs on the worker thread. It walks the query page by page, looks up each user in AD,
    ''' decides the action, and reports counts through UpdateBwStatus. Principal objects are created
    ''' once per run and disposed in nested Finally blocks, innermost first. Only an exception
    ''' reaching the outermost Catch sets status to 1; the inner Catches log and show the error and
    ''' then let the method end normally.
    ''' </summary>
    Private Sub bw1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwResults.DoWork
        Dim bw As System.ComponentModel.BackgroundWorker = DirectCast(sender, System.ComponentModel.BackgroundWorker)
        Dim ui As uInfo
        Dim qcnt As Integer
        Dim uiDelegate As UpdateBsDelegate = AddressOf UpdateDgvResults
        Dim result2 As New backgroundWorkerResult
        Dim abortStr As String = String.Empty
        Dim i As Integer

        ' Assigned up front so every exit path, including the cancellation Exit Sub, hands the
        ' same result object to RunWorkerCompleted.
        e.Result = result2

        Try
            Dim paramObj As bw1Args = DirectCast(e.Argument, bw1Args)
            Dim take As Integer = paramObj.takeCnt
            Dim qry As IQueryable(Of uInfo) = paramObj.qry
            Dim pc As PrincipalContext = Nothing
            Dim up As UserPrincipal = Nothing
            Dim ps As PrincipalSearcher = Nothing
            Dim page As Integer = 1
            Dim pgCnt As Integer

            Try
                pc = GetPC(AppConfig.DefaultDomainID)
                Try
                    up = New UserPrincipal(pc)
                    Try
                        ' This one searcher, with up as its filter, is reused for every user.
                        ' AddADInfo changes only the filter's SamAccountName before each FindOne.
                        ps = New PrincipalSearcher(up)
                        Do
                            Dim uialst As List(Of uInfo)

                            ' Each page is ordered by UserName. The loop stops after the first
                            ' page that holds fewer rows than the page size. For example, with
                            ' take=100 and 250 users it reads 100, 100 and 50 rows, while with
                            ' exactly 200 users a third, empty page ends it.
                            uialst = qry.Paged(page, take, Function(fui) fui.UserName, True).ToList()
                            pgCnt = uialst.Count 'Save the count from this page
                            For Each ui In uialst

                                ' If user cancels the operation using the CancelAsync method.
                                If bw.CancellationPending Then
                                    result2.cancelled = True
                                    Exit Sub
                                End If

                                AddADInfo(ui, ps)

                                'a bit of reorg to account for displaying/acting on deleted users whether they are also disabled or not

                                ui.WinNewer = Date.Compare(ui.WinCreated, ui.SSPRCreated) > 0

                                ' Precedence matters: a user missing from AD goes to the deleted
                                ' group even if other flags are set, and a disabled account goes
                                ' to the disabled group before the newer test is made. A user
                                ' matching none of the three is counted as OK.
                                Dim gb As GroupBox = Nothing
                                If Not ui.WinExists Then
                                    gb = gbWinDel
                                ElseIf ui.WinDisabled Then
                                    gb = gbWinDis
                                ElseIf ui.WinNewer Then
                                    gb = gbWinNew
                                End If

                                If gb IsNot Nothing Then
                                    Dim rb As RadioButton = gb.Controls.OfType(Of RadioButton).FirstOrDefault(Function(r) r.Checked)
                                    ' HandleUinf returns False only for Ignore, so every other
                                    ' action adds the row to the grid.
                                    If HandleUinf(ui, CType(rb.Tag, rbVals), bw, result2, paramObj.DB1Ents, My.Computer.Name) Then
                                        Invoke(uiDelegate, ui)
                                    End If
                                Else
                                    result2.uOKCnt += 1
                                    If ckbShowOK.Checked Then
                                        ui.Disposition = "OK"
                                        ' The user record itself is not used here. The call is
                                        ' made for the question count it returns through qcnt,
                                        ' which is shown in the OK row.
                                        Dim ur As DB.UserRec = UserRecGetByIDqcnt(ui.UID, DB1Ents, qcnt)
                                        ui.SQCount = qcnt
                                        Invoke(uiDelegate, ui)
                                    End If
                                End If

                                result2.tucnt += 1

                                ' Built after every user, but UpdateBwStatus drops it if the UI
                                ' has not yet shown the previous message.
                                Dim stsMsg As String = String.Format(stsMsgFmt, result2.tucnt, result2.udelCnt, result2.udisCnt, result2.ushoCnt, result2.delqCnt, result2.ecnt, result2.uignCnt, result2.uOKCnt, ui.UserName)
                                UpdateBwStatus(stsMsg)
                            Next

                            ' A full page means more rows may follow, so the loop asks for the
                            ' next page.
                            If pgCnt <> take Then Exit Do
                            page += 1
                        Loop

                    Catch Exp As Exception
                        abortStr = String.Concat("PrincipalSearcher Exception: ", Exp.ToString())
                        Log4.Fatal(abortStr)
                        Invoke(updtTxtBoxDlgt, abortStr)
                    Finally
                        If ps IsNot Nothing Then ps.Dispose() : ps = Nothing
                    End Try

                Catch Exp As Exception
                    abortStr = String.Concat("UserPrincipal Exception: ", Exp.ToString())
                    Log4.Fatal(abortStr)
                    Invoke(updtTxtBoxDlgt, abortStr)
                Finally
                    If up IsNot Nothing Then up.Dispose() : up = Nothing
                End Try

            Catch Exp As Exception
                abortStr = String.Concat("PrincipalContext Exception: ", Exp.ToString())
                Log4.Fatal(abortStr)
                Invoke(updtTxtBoxDlgt, abortStr)
            Finally
                If pc IsNot Nothing Then pc.Dispose() : pc = Nothing
            End Try

        Catch Exp As Exception

            ' Reached only by exceptions raised outside the three inner Try blocks, for example a
            ' failed cast of e.Argument.
            abortStr = String.Concat("DoWork Exception: ", Exp.ToString())
            Log4.Fatal(abortStr)
            Invoke(updtTxtBoxDlgt, abortStr)
            result2.status = 1
            result2.ex = Exp
            result2.ecnt = i

        End Try
    End Sub

    ''' <summary>
    ''' Performs the action chosen for one user, updates bwr's counters and sets ui.Disposition for
    ''' the grid. Every case except Ignore returns True. Errors from the data helpers come back as
    ''' non-empty strings; they are logged, shown through updtTxtBoxDlgt and counted in ecnt rather
    ''' than thrown. The one exception is the canned-question lookup, whose exception ends the whole
    ''' run.
    ''' </summary>
    Private Function HandleUinf(ui As uInfo, rbv As rbVals,
                                bw As System.ComponentModel.BackgroundWorker,
                                ByRef bwr As backgroundWorkerResult,
                                DB1Ents As Database1Entities,
                                ipAddr As String) As Boolean
        'takes action against uinfo based on rbv
        'returns true only if uinf should be added to results grid, else ifalse
        Dim qcnt As Integer
        Dim retBool As Boolean = True
        Dim i As Integer
        Dim retStr As String
        Dim ur As DB.UserRec
        Dim cq As CannedQuestion
        With bwr
            Select Case rbv
                Case rbVals.DelQ, rbVals.DelU
                    'delete user's QAs ( and possibly account)
                    ur = UserRecGetByIDqcnt(ui.UID, DB1Ents, qcnt)
                    ui.SQCount = qcnt
                    i = 0
                    retStr = String.Empty
                    If ur IsNot Nothing Then
                        'need to go thru and delete individual uq recs
                        'can update cannedquestion usedcount as applicable


                        If ckbCQCntChecked Then
                            'Not using SP approach for individual CannedQuestion count updates.
                            GetUQsFromDB(DB1Ents, ur)
                            ' Deletes one question at a time. On each success it decrements the
                            ' matching entry in AppConfig.CQuestsFull, so cached canned-question
                            ' usage counts stay in step. A failed delete leaves that count
                            ' unchanged.
                            For Each uq As UQ In ur.UQs
                                retStr = QDelete(uq.QID, ui.UID, uq.CQQID, DB1Ents, ipAddr) 'get uq only based on qid 
                                If Not String.IsNullOrWhiteSpace(retStr) Then
                                    'err occured
                                    Log4.Error(retStr)
                                    Invoke(updtTxtBoxDlgt, retStr)
                                    .ecnt += 1
                                Else
                                    .delqCnt += 1
                                    ui.SQCount -= 1
                                    i += 1
                                    Try
                                        ' Single throws when no entry, or more than one entry, has
                                        ' that id. The rethrown ApplicationException leaves
                                        ' HandleUinf and ends the run through the worker's
                                        ' PrincipalSearcher Catch.
                                        cq = AppConfig.CQuestsFull.Single(Function(tv) tv.Iid = uq.CQQID)
                                        cq.UsedCount -= 1
                                    Catch ex As Exception
                                        Throw New ApplicationException("No matching CQ found for CQID=" & uq.CQQID.ToString())
                                    End Try
                                End If
                            Next
                        Else 'using SP approach
                            Dim rcnt As New udpSQsDelete_Result
                            retStr = UserSQsDelete(ur.UserID, DB1Ents, rcnt, My.Computer.Name)
                            If Not String.IsNullOrEmpty(retStr) Then
                                Log4.Error(retStr)
                                Invoke(updtTxtBoxDlgt, retStr)
                                .ecnt += 1
                            Else
                                ' With no value, -1 can never equal a count of 0 or more, so the
                                ' mismatch below is always reported.
                                Dim rowsDel As Integer = -1 ' use a default value such that it would be caught as an error if .RetRowAffected1 had no value.
                                If rcnt.RetRowAfftd1.HasValue Then rowsDel = rcnt.RetRowAfftd1.Value
                                ' Example: qcnt=3 and rowsDel=2 logs a mismatch and adds 1 to
                                ' ecnt, but the 2 deleted rows are still counted, so delqCnt rises
                                ' by 2 and SQCount drops from 3 to 1.
                                If rowsDel <> qcnt Then
                                    retStr = String.Format("For uid={0} Expected SQcnt={1} but RowsAffected={2}", ui.UID, qcnt, rowsDel)
                                    Log4.Error(retStr)
                                    Invoke(updtTxtBoxDlgt, retStr)
                                    .ecnt += 1
                                End If
                                If rowsDel > 0 Then
                                    .delqCnt += rowsDel
                                    ui.SQCount -= rowsDel
                                    i += 1
                                End If
                            End If
                        End If
                        '--
                        If rbv = rbVals.DelU Then
                            Dim rc As New udpUserDelete_Result
                            retStr = UserDelete(ur.UserID, DB1Ents, rc)
                            If Not String.IsNullOrEmpty(retStr) Then
                                Log4.Error(retStr)
                                Invoke(updtTxtBoxDlgt, retStr)
                                .ecnt += 1
                                ui.Disposition = "Error occurred - disposition uncertain"
                            Else
                                .udelCnt += 1
                                ui.Disposition = "User deleted from SSPR DB"

                                If f3REM.EMRem Then
                                    ' Notification goes to the main and additional addresses
                                    ' combined. A mail failure is logged and shown but is not
                                    ' counted in ecnt and does not change the disposition.
                                    Dim t As String = Email.EmailStringsConcat(ur.EmailMain, ur.EmailAddl)
                                    Dim u As String = ur.Domain & "\" & ur.Name
                                    Dim retMsg = EMNotify(t, f3REM.EMRemSubj, f3REM.EMRemBody, u)
                                    If Not String.IsNullOrWhiteSpace(retMsg) Then
                                        Log4.Error(retMsg)
                                        Invoke(updtTxtBoxDlgt, retMsg)
                                    End If
                                End If
                            End If
                        Else
                            ' On the per-question path i is the number of questions deleted. On
                            ' the stored-procedure path it is 0 or 1.
                            ui.Disposition = i.ToString & " " & "user's SQs deleted from SSPR DB"
                            If f3REM.EMDelQ Then
                                Dim t As String = Email.EmailStringsConcat(ur.EmailMain, ur.EmailAddl)
                                Dim u As String = ur.Domain & "\" & ur.Name
                                Dim retMsg = EMNotify(t, f3REM.EMDelQSubj, f3REM.EMDelQBody, u)
                                If Not String.IsNullOrWhiteSpace(retMsg) Then
                                    Log4.Error(retMsg)
                                    Invoke(updtTxtBoxDlgt, retMsg)
                                End If
                            End If
                        End If

                    Else
                        .ecnt += 1
                        ui.Disposition = "User record not found in DB"
                    End If
                    ' Runs for both DelQ and DelU, including when no user record was found, and
                    ' persists entity changes made during this user's handling.
                    DB1Ents.SaveChanges()


                Case rbVals.Disab
                    ur = UserRecGetByIDqcnt(ui.UID, DB1Ents, qcnt)
                    ui.SQCount = qcnt
                    If IsNothing(ur) Then
                        .ecnt += 1
                        ui.Disposition = "User record not found in DB"
                    Else
                        Dim rc As New udpUserDisable_Result
                        ' Disabling uses the same error-string convention as deletion.
                        ' ui.SSPRDisabled is updated in memory only when the call reports no
                        ' error.
                        retStr = UserDisable(ur.UserID, DB1Ents, rc, My.Computer.Name)
                        If Not String.IsNullOrEmpty(retStr) Then
                            Log4.Error(retStr)
                            Invoke(updtTxtBoxDlgt, retStr)
                            .ecnt += 1
                            ui.Disposition = "Error occurred - disposition uncertain"

                        Else
                            .udisCnt += 1
                            ui.SSPRDisabled = True
                            ui.Disposition = "User disabled in SSPR"
                            If f3REM.EMDis Then
                                Dim t As String = Email.EmailStringsConcat(ur.EmailMain, ur.EmailAddl)
                                Dim u As String = ur.Domain & "\" & ur.Name
                                Dim retMsg = EMNotify(t, f3REM.EMDisSubj, f3REM.EMDisBody, u)
                                If Not String.IsNullOrWhiteSpace(retMsg) Then
                                    Log4.Error(retMsg)
                                    Invoke(updtTxtBoxDlgt, retMsg)
                                End If
                            End If
                        End If
                        ' Saves only when a record existed, unlike the delete case, which saves in
                        ' either branch.
                        DB1Ents.SaveChanges()
                    End If

                Case rbVals.Ignore
                    'do nothing
                    .uignCnt += 1
                    retBool = False


                Case rbVals.Show
                    ' Show makes no change to the database. It only confirms the record exists and
                    ' records its question count for display.
                    ur = UserRecGetByIDqcnt(ui.UID, DB1Ents, qcnt)
                    If IsNothing(ur) Then
                        .ecnt += 1
                        ui.Disposition = "User record not found in DB"
                    Else
                        ui.SQCount = qcnt
                        ' leave user-record action to the user
                        ui.Disposition = "Shown"
                        .ushoCnt += 1
                    End If

                Case Else
                    'this should not happen
                    .ecnt += 1
                    ui.Disposition = "[Unexpected value=" & rbv.ToString & "]"
            End Select
        End With

        Return retBool
    End Function 'HandleUinf

    ''' <summary>
    ''' progSB acts as a one-message mailbox between threads. A message is posted only when the box
    ''' is empty, and ProgressChanged empties it after display, so intermediate counts are skipped
    ''' whenever the UI falls behind.
    ''' </summary>
    Private Sub UpdateBwStatus(stsMsg As String)
        ' updates bw.Progress() if appropriate, ReportProgress() only if it isn't otherwise about to do that
        ' apply in selected circumstances as needed (currently only on a called from one place)
        If progSB.Length = 0 Then
            progSB.Append(stsMsg)
            bwResults.ReportProgress(0)
        End If
    End Sub

    ''' <summary>
    ''' Fills the AD fields of ui from a single FindOne on the shared searcher. When no user
    ''' principal is found, WinExists, WinDisabled and WinCreated are not set here and keep the
    ''' values ui already had.
    ''' </summary>
    Private Sub AddADInfo(ui As uInfo, ps As PrincipalSearcher)
        ' using supplied instance of uInfo and ps, adds AD user info to ui
        Dim p As Principal = Nothing 'reusable result obj
        Dim up As UserPrincipal = Nothing 'derivative of p
        ' The searcher holds a reference to this filter object, so setting its name is enough to
        ' retarget the next FindOne.
        ps.QueryFilter.SamAccountName = ui.UserName

        Try

            up = Nothing
            p = ps.FindOne()
            up = TryCast(p, UserPrincipal)

            If up IsNot Nothing Then
                ui.WinExists = True

                Dim dirEntry As System.DirectoryServices.DirectoryEntry = Nothing
                Dim tstr As String = String.Empty
                ' Stays Date.MinValue when the entry or attribute is missing. DateTime.TryParse
                ' also sets it to MinValue when the text does not parse.
                Dim rv As DateTime = Date.MinValue
                dirEntry = TryCast(up.GetUnderlyingObject(), System.DirectoryServices.DirectoryEntry)

                If dirEntry IsNot Nothing Then
                    If dirEntry.Properties.Contains("whenCreated") Then
                        tstr = dirEntry.Properties("whenCreated").Value.ToString()
                        DateTime.TryParse(tstr, rv)
                    End If
                End If
                ui.WinCreated = rv

                ui.WinEmail = up.EmailAddress
                ui.WinDisabled = True 'set default value that user does not exist (is disabled)
                ' A null Enabled counts as disabled, which routes the user to the disabled group.
                Dim enabled As Boolean? = up.Enabled
                If enabled.HasValue Then 'if nothing, our default is that user is not enabled (i.e. disabled)
                    ui.WinDisabled = Not enabled.Value
                End If
            Else
                Dim s As String = "TryCast=Nothing for user=" & ui.UserName
                Log4.Info(s)
            End If
        Catch ex As Exception
            ' A lookup failure is logged and shown, and the run continues. The user is then
            ' treated as existing, enabled and not newer, so no group action is applied.
            ui.WinExists = True
            ui.WinDisabled = False
            ui.WinCreated = Date.MinValue
            Dim s As String = "AddADInfo Exception for user=" & ui.UserName & ": " & ex.ToString()
            Log4.Fatal(s)
            Invoke(updtTxtBoxDlgt, s)

        Finally
            ' dispose of resources if allocated
            If p IsNot Nothing Then p.Dispose() : p = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Clearing the buffer after copying it lets the worker post its next
    ''' status line.
    ''' </summary>
    Private Sub bwResults_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwResults.ProgressChanged

        If progSB.Length > 0 Then
            tsslResult.Text = progSB.ToString()
            progSB.Length = 0  ' clear the string buffer
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns, including after cancellation. It stops the
    ''' marquee, picks a final message, disposes the run's entity context, logs a summary and
    ''' re-enables the buttons.
    ''' </summary>
    Private Sub bwResults_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwResults.RunWorkerCompleted

        tspb1.MarqueeAnimationSpeed = 0
        tspb1.Style = ProgressBarStyle.Blocks
        tspb1.Value = tspb1.Maximum

        Dim result2 As backgroundWorkerResult = DirectCast(e.Result, backgroundWorkerResult)
        Dim doneMsg As String = "Final status: Unknown"

        Try
            ' Precedence: a recorded exception first, then cancellation, then any error raised by
            ' the worker, and otherwise normal completion.
            If result2.status <> 0 Then
                doneMsg = "Exception encountered:" & vbCrLf & result2.ex.Message
            Else
                ' Check to see if an error occurred in the background process.
                If result2.cancelled Then

                    doneMsg = "Reconcile canceled"

                ElseIf e.Error IsNot Nothing Then

                    doneMsg = "Error encountered: " + e.Error.Message

                Else
                    ' Everything completed normally.
                    doneMsg = "Reconcile complete"
                End If
            End If 'status = 0 i.e. no Exception encountered

        Catch ex As Exception
            doneMsg = "Exception completing DB Reconcile: " & vbCrLf & ex.ToString
            Log4.Fatal(doneMsg)
            MessageBox.Show(doneMsg, "Exception occurred", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            ' Ends the context created by btnReconcile_Click, so each run starts with a fresh one.
            If DB1Ents IsNot Nothing Then DB1Ents.Dispose()

        End Try

        ' The last status-strip text is appended, so the log keeps the final counts of the run.
        UpdateTbMsgs("At " & Date.Now.ToString() & vbCrLf & SettingsText() & vbCrLf & doneMsg & vbCrLf & vbCrLf & tsslResult.Text)
        bsResults.ResetBindings(False)

        ' Warns only when something was actually deleted or disabled. Shown, ignored and OK users
        ' trigger no warning.
        If result2.udelCnt > 0 OrElse result2.udisCnt > 0 OrElse result2.delqCnt > 0 Then
            MessageBox.Show("Changes have been made and users has been informed via email as appropriate" & _
                            " but due to caching, the changes will not take effect on the website until any currently-active" & _
                            " browser sessions have been restarted.", "Active browser-sessions restarts may be needed")
        End If
        btnCancel.Enabled = False
        btnSave.Enabled = True
        btnReconcile.Enabled = True

    End Sub

    ''' <summary>
    ''' Describes the run's options for the log. Format slots: {0}=newline, {1}=deleted-group
    ''' choice, {2}=newer-group choice, {3}=disabled-group choice, {4}=canned-question count option,
    ''' {5}=show-OK option, {6} and {7}=From and To text. The All Users format never uses {6} or
    ''' {7}.
    ''' </summary>
    Private Function SettingsText() As String

        Const rOpAll As String = "Settings: All Users{0}Windows Deleted: {1}{0}Windows Newer: {2}{0}" & _
            "Windows Disabled: {3}{0}Show OK Users: {5}{0}Update Canned-Question Counts: {4}{0}"
        Const rOpCond As String = "Settings: Users From: ""{6}"" To: ""{7}""{0}Windows Deleted: {1}{0}" & _
            "Windows Newer: {2}{0}Windows Disabled: {3}{0}Show OK Users: {5}{0}Update Canned-Question Counts: {4}{0}"

        Dim s As String = rOpCond

        If ckbAll.Checked Then s = rOpAll

        Dim t As String
        Dim r As RadioButton
        r = gbWinDel.Controls.OfType(Of RadioButton).FirstOrDefault(Function(i) i.Checked = True) : t = r.Text
        r = gbWinDis.Controls.OfType(Of RadioButton).FirstOrDefault(Function(i) i.Checked = True) : Dim t2 As String = r.Text
        r = gbWinNew.Controls.OfType(Of RadioButton).FirstOrDefault(Function(i) i.Checked = True) : Dim t3 As String = r.Text

        ' t3 comes from gbWinNew, so it fills the Windows Newer slot {2}, and t2 from gbWinDis
        ' fills slot {3}.
        Return String.Format(s, vbCrLf, t, t3, t2,
                             ckbCQCntChecked.ToString(), ckbShowOKChecked.ToString,
                             tbFrom.Text.Trim, tbTo.Text.Trim)

    End Function


    ''' <summary>
    ''' Builds a PrincipalContext from the active domain list entry with the given id. Single throws
    ''' unless exactly one entry matches. Any construction failure is logged and rethrown as an
    ''' ApplicationException naming the context type, domain and unmasked options.
    ''' </summary>
    Protected Friend Shared Function GetPC(domId As Integer) As PrincipalContext
        Dim name As String = TraceHelper.GetMemberName()
        Dim pc1 As PrincipalContext = Nothing
        Dim d As Domain = AppConfig.DomListActive.Single(Function(tv) tv.Iid = domId)
        ' COMask keeps the six defined ContextOptions flags (1 through 32) and drops any other bits.
        ' For example, 67 becomes 3.
        Dim co1 As ContextOptions = CType(d.ContextOptions And Gbl.ssprContextOptions.COMask, ContextOptions)

        Log4.Debug("At GetUP dm=" & d.DomainName &
                   " co=" & co1.ToString)
        Try
            Select Case d.ContextType
                Case ContextType.ApplicationDirectory
                    ' Application directory contexts address the server as "server:port".
                    Dim s As String = d.Server & ":" & d.Port.ToString
                    pc1 = New PrincipalContext(ContextType.ApplicationDirectory, s, d.ContainerDN, co1, d.Username, d.Password)
                    Log4.Debug("At Gbl GetUP have PC for AD")

                Case ContextType.Domain
                    pc1 = New PrincipalContext(ContextType.Domain, d.Server, d.ContainerDN, co1, d.Username, d.Password)
                    Log4.Debug("At Gbl GetUP have PC for Domain")

                Case ContextType.Machine
                    ' A machine context uses none of the domain's server, container or credential
                    ' settings.
                    pc1 = New PrincipalContext(ContextType.Machine)
                    Log4.Debug("At Gbl GetUP have PC for Machine")

                Case Else
                    Throw New ApplicationException(String.Format("{0}: Invalid Context Type {1} for DomainID {2}",
                                                                 name, d.ContextType, domId))

            End Select
        Catch exc As Exception
            Dim ct2 As ContextType = CType(d.ContextType, ContextType)
            Dim co2 As ContextOptions = CType(d.ContextOptions, ContextOptions)
            Dim s = String.Format("Exception getting {0} PrincipalContext for domain={1} options={2}{3}{4}",
                                  ct2.ToString, d.DomainName, co2.ToString(), vbCrLf, exc.ToString)
            Log4.Fatal(s)
            Throw New ApplicationException(s)

        End Try

        Return pc1
    End Function


#End Region

    ''' <summary>
    ''' btnReconcile_Click has no Handles clause, so it is attached here and fires once per click.
    ''' </summary>
    Sub New(ByVal f1 As f1Maint)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _f1 = f1

        AddHandler btnReconcile.Click, AddressOf btnReconcile_Click
    End Sub

#Region "Vars"
    Private uinfs As New BindingListView(Of uInfo)
    ''' <summary>
    ''' Created per run in btnReconcile_Click, handed to the worker in bw1Args, and disposed in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private DB1Ents As Database1Entities = Nothing
    Private progSB As New System.Text.StringBuilder(200)
    ''' <summary>
    ''' Starts True so closing before any run does not prompt. Each run sets it False until results
    ''' are saved or discarded.
    ''' </summary>
    Private _savedResults As Boolean = True
    Private _reconcileClicked As Boolean

#End Region

#Region "Delegates"
    Public Delegate Sub UpdateBsDelegate(ui As uInfo)
    Public Delegate Sub UpdateTextBoxDelegate(myString As String)

    ''' <summary>
    ''' Used with Invoke from the worker so tbMsgs is changed only on the UI thread, which the
    ''' worker waits for.
    ''' </summary>
    Private updtTxtBoxDlgt As UpdateTextBoxDelegate = AddressOf UpdateTbMsgs
#End Region

    ''' <summary>
    ''' Mirrors ckbCQCnt. True selects per-question deletion with canned-question count updates, and
    ''' False selects the single stored-procedure delete.
    ''' </summary>
    Private ckbCQCntChecked As Boolean
    Private ckbShowOKChecked As Boolean
    Private _f1 As f1Maint

#Region "SaveResults"
    ''' <summary>
    ''' Row and column of one selected grid cell, kept so the user's selection can be restored after
    ''' saving.
    ''' </summary>
    Private Structure cellPos
        Dim rowIdx As Integer
        Dim colIdx As Integer
    End Structure

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        saveResults()

    End Sub

    ''' <summary>
    ''' Writes the message log followed by the grid's clipboard text to the chosen file. It returns
    ''' False when the dialog is cancelled or the write fails, and FormClosing relies on that value.
    ''' </summary>
    Private Function saveResults() As Boolean
        'save results and messages to here

        ' hide save button while saving
        btnSave.Enabled = False

        If sfdResults.ShowDialog() <> DialogResult.OK Then
            btnSave.Enabled = True : Return False
        End If

        Dim ckbSelectedCheck As Boolean ' hold if "All Cells Are Selected" is enabled
        Dim DGVSelectedCells As List(Of cellPos) ' to save selection

        With dgvResults ' store it as dgv object
#Region "Save Cell Selections"
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            ' When every cell is already selected, the selection is not recorded, and the
            ' SelectAll below needs no undo.
            ckbSelectedCheck = .AreAllCellsSelected(True)

            Dim tempDGVSelectedCells As DataGridViewSelectedCellCollection = Nothing
            DGVSelectedCells = New List(Of cellPos)()
            If Not ckbSelectedCheck Then
                tempDGVSelectedCells = .SelectedCells
                'SELECTION IN DATAGRIDVIEW BEFORE "Select All" is used
                Dim DGVSelectionLength As Integer = .GetCellCount(DataGridViewElementStates.Selected)

                For cntr1 As Integer = 0 To DGVSelectionLength - 1
                    Dim celpos As New cellPos
                    celpos.colIdx = .SelectedCells.Item(cntr1).ColumnIndex
                    celpos.rowIdx = .SelectedCells.Item(cntr1).RowIndex
                    DGVSelectedCells.Add(celpos)
                Next cntr1
            End If
#End Region


            Dim retVal = True
            Try


#Region "Write File"
                'write anything necessary to disk from here
                'copy to clipboard, select all, copy and then write to file, then restore selection.
                'clipboard preserves selection and presence (not contents) of column headings

                .SelectAll()
                Dim dow As DataObject = .GetClipboardContent()
                ' An empty grid yields Nothing. Results still count as saved, so the close prompt
                ' will not repeat.
                If dow Is Nothing Then
                    MessageBox.Show("No results to save", "Results Empty")
                Else
                    Dim s As String = tbMsgs.Text & vbCrLf & vbCrLf & dow.GetText()
                    IO.File.WriteAllText(sfdResults.FileName, s)
                    tbResultFile.Text = sfdResults.FileName
                    ToolTip1.SetToolTip(tbResultFile, tbResultFile.Text)

                End If
                _savedResults = True
#End Region

            Catch ex As Exception
                Dim msg = "Exception saving results: " & ex.ToString()
                Log4.Fatal(msg)
                Invoke(updtTxtBoxDlgt, msg)
                MessageBox.Show(msg, "Exception occurred", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                retVal = False
            Finally
                ' Runs even when the write fails, so the user's earlier selection comes back
                ' either way.
                If Not ckbSelectedCheck Then

#Region "Replace Selection"
                    'restore selection state

                    'The column headers are unaffected by the selection state in all of these.

                    .ClearSelection()
                    For Each e As cellPos In DGVSelectedCells
                        .Item(e.colIdx, e.rowIdx).Selected = True
                    Next

#End Region

                End If 'earlier selection NOT all cells selected

            End Try

            btnSave.Enabled = True
            Return retVal
        End With 'DGC results
    End Function
#End Region

    ''' <summary>
    ''' Separates entries with a line break, but adds none before the first.
    ''' </summary>
    Sub UpdateTbMsgs(myString As String)
        If tbMsgs.TextLength > 0 Then tbMsgs.AppendText(vbCrLf)
        tbMsgs.AppendText(myString)
    End Sub

    Private Sub f2DBReconcile_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Repeats until results are saved or discarded. Cancel keeps the form open. Yes retries
        ' while saveResults returns False, for example when its file dialog is dismissed. No
        ' discards the results.
        Do Until _savedResults
            Dim dr As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show("Results have not yet been saved - Save them before closing?", "Save Results?", MessageBoxButtons.YesNoCancel)
            If dr = System.Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf dr = System.Windows.Forms.DialogResult.Yes Then
                _savedResults = saveResults()

            Else
                _savedResults = True
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Asks for the user e-mails of the chosen actions (f3REM), then pages the default domain's
    ''' SSPR users (all, or From-To by name) through the worker with a fresh context.
    ''' </summary>
    Private Sub btnReconcile_Click(sender As System.Object, e As System.EventArgs)
        ' One action per group box, taken from the Tag of its checked radio button. First throws
        ' if a group has no checked button.
        Dim acts = {gbWinDel, gbWinDis, gbWinNew}.Select(Function(g) CType(g.Controls.OfType(Of RadioButton).First(Function(r) r.Checked).Tag, rbVals)).ToList()
        ' The e-mail dialog is told which notification kinds apply: questions deleted, user
        ' disabled, user removed.
        f3REM = New f3ReconcileEmails With {.Delval = acts.Contains(rbVals.DelQ), .Disval = acts.Contains(rbVals.Disab), .Remval = acts.Contains(rbVals.DelU)}
        If f3REM.ShowDialog(Me) <> DialogResult.OK Then Return
        _reconcileClicked = True
        _savedResults = False
        blvResults.Clear()
        initStsMsg()
        DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
        Dim domId As Integer = AppConfig.DefaultDomainID
        Dim users As IQueryable(Of User) = DB1Ents.Users.Where(Function(u) u.DomainID = domId)
        Dim fromName As String = tbFrom.Text.Trim, toName As String = tbTo.Text.Trim
        ' Bounds are inclusive and compared by name order. For example, From "b" and To "d" keeps
        ' "carl" but drops "dave", because a longer name with prefix "d" sorts after "d". An empty
        ' bound is not applied.
        If Not ckbAll.Checked AndAlso fromName.Length > 0 Then users = users.Where(Function(u) String.Compare(u.UserName, fromName) >= 0)
        If Not ckbAll.Checked AndAlso toName.Length > 0 Then users = users.Where(Function(u) String.Compare(u.UserName, toName) <= 0)
        ' The query stays deferred. The worker runs it one page at a time through Paged.
        Dim qry As IQueryable(Of uInfo) = users.Select(Function(u) New uInfo With {.UID = u.Iid, .UserName = u.UserName, .DomainID = u.DomainID,
            .EmailMain = u.Email, .EmailAddl = u.EmailAddl, .SSPRCreated = u.CreateTime, .SSPRDisabled = u.Idisabled})
        btnReconcile.Enabled = False
        btnSave.Enabled = False
        btnCancel.Enabled = True
        tspb1.Style = ProgressBarStyle.Marquee
        tspb1.MarqueeAnimationSpeed = 100
        ' The page size comes from NumericUpDown1 and sets how many users each query fetches.
        bwResults.RunWorkerAsync(New bw1Args With {.qry = qry, .takeCnt = CInt(NumericUpDown1.Value), .DB1Ents = DB1Ents})
    End Sub

    ''' <summary>
    ''' Only requests cancellation. The worker sees it before the next user, and the button is
    ''' re-enabled in RunWorkerCompleted's caller cycle at the next run.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        btnCancel.Enabled = False
        bwResults.CancelAsync()
    End Sub

    ''' <summary>
    ''' Kept in a field so the worker thread reads a plain value instead of the control.
    ''' </summary>
    Private Sub ckbCQCnt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckbCQCnt.CheckedChanged
        ckbCQCntChecked = ckbCQCnt.Checked
    End Sub

    ''' <summary>
    ''' Used by SettingsText for the summary log.
    ''' </summary>
    Private Sub ckbShowOK_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckbShowOK.CheckedChanged
        ckbShowOKChecked = ckbShowOK.Checked
    End Sub
End Class
