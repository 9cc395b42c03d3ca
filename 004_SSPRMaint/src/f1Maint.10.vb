' Maintains one selected user's records in the form's Database1Entities context (DB1Ents):
' clearing an active setup lockout through a stored procedure, deleting the user's security
' questions or the whole user, and opening a database-backup dialog. The user-action handlers
' first require a loaded user (_uid above zero, with _ur holding its data). Deletions reload the
' user's questions, delete them one by one through Gbl.QDelete while lowering each matching canned
' question's UsedCount, and then call SaveChanges. Optional alert emails use a subject from a
' textbox and a body that LoadEmailBodyFile reads from a file when the matching checkbox is
' ticked, so the body must be loaded before the delete button is pressed. The nested value classes
' implement Ival so lists of them can be handled uniformly.
Imports System.DirectoryServices.AccountManagement
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity
Imports mSettings
Imports mLog4
Imports System.Windows.Forms.TabControl
Imports ucAMCfg
Imports SSPRMaint.Gbl

Partial Public Class f1Maint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plain value holder; the five-argument constructor leaves img at its default False, while the
    ''' six-argument one sets it from iflg.
    ''' </summary>
    Private Structure cfdData
        Public Name As String
        Public ID As Integer
        Public Md5ID As Integer
        Public Fname As String
        Public GbName As String
        Public img As Boolean
        Public Sub New(ByVal n As String,
                       ByVal i As Integer,
                       ByVal im As Integer,
                       ByVal fn As String,
                       ByVal gn As String)
            Name = n
            ID = i
            Md5ID = im
            Fname = fn
            GbName = gn
        End Sub
        Public Sub New(ByVal n As String,
                       ByVal i As Integer,
                       ByVal im As Integer,
                       ByVal fn As String,
                       ByVal gn As String,
                       ByVal iflg As Boolean)
            Name = n
            ID = i
            Md5ID = im
            Fname = fn
            GbName = gn
            img = iflg
        End Sub
    End Structure

    ''' <summary>
    ''' These value classes share Ival, so lists of them can be looked up by Iid, filtered by
    ''' Idisabled and ordered by IdisplayOrder.
    ''' </summary>
    Protected Friend Class cqval : Implements Ival
        Public val As String
        ''' <summary>
        ''' Nullable, so an entry can carry no timestamp at all.
        ''' </summary>
        Public deltim As DateTime?
        Property Iid As Integer Implements Ival.Iid
        Public Property Idisabled As Boolean Implements Ival.Idisabled
        Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
    End Class
    Private Class cfgval : Implements Ival
        Public val As String
        Public rqd As Boolean
        Public dflt As String
        Property Iid As Integer Implements Ival.Iid
        Public Property Idisabled As Boolean Implements Ival.Idisabled
        Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
    End Class
    Private Class DAval : Implements Ival
        Public AliasName As String
        Public DID As Integer
        Property Iid As Integer Implements Ival.Iid
        Public Property Idisabled As Boolean Implements Ival.Idisabled
        Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
    End Class
    Public Class domval : Implements Ival
        Public ContextType As Integer
        Public Server As String
        Public Port As Integer
        Public ContainerDN As String
        Public ContextOptions As Integer
        Public Username As String
        Public Password As String
        Property Iid As Integer Implements Ival.Iid
        Public Property dnam As String
        Public Property Idisabled As Boolean Implements Ival.Idisabled
        Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
    End Class

    ''' <summary>
    ''' Pairs an option string with the ConfigIDs.ConfigID it maps to; both fields are set only
    ''' through the constructor.
    ''' </summary>
    Private Structure cmdOption
        Public CmdOption As String
        Public CfgID As ConfigIDs.ConfigID
        Public Sub New(ByVal opt As String, ByVal id As ConfigIDs.ConfigID)
            CmdOption = opt
            CfgID = id
        End Sub
    End Structure

    Private Sub btnClrLockoutSetup_Click(sender As Object, e As EventArgs) Handles btnClrLOSetup.Click

        ' A _uid of zero or below means no user is loaded, so there is nothing to act on.
        If _uid <= 0 Then
            MessageBox.Show("Please first select a user",
                            "User selection required")
            Exit Sub
        End If

        ' The invalClr background on tbLOSetup is what marks an active setup lockout on screen;
        ' any other colour means the stored procedure is not called at all.
        If tbLOSetup.BackColor <> invalClr Then
            MessageBox.Show("It appears any Setup-Lockout has already expired" & vbCrLf & vbCrLf &
                            "If currently-displayed data is inaccurate, please re-select the user",
                            "No action appears to be needed")
            Exit Sub
        End If

        Dim sub_name As String = TraceHelper.GetMemberName("btnClrLockoutSetup_Click")
        Dim msg As String = String.Empty
        Dim ObjResult As ObjectResult(Of udpClearUserLockoutSetup_Result)
        Dim SvRslt As udpClearUserLockoutSetup_Result
        Dim cursav As System.Windows.Forms.Cursor

        ' The cursor is saved here and restored in the Finally block, so the wait cursor goes away
        ' even when the database call throws.
        cursav = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        Try
            Try
                ' The cutoff is now minus LkoutSetupSessWindow minutes; for example, a window of
                ' 30 at 10:00 gives 09:30, which is passed with the user ID and this machine's
                ' name.
                Dim datCutoff As DateTime = DateTime.Now.AddMinutes(-AppConfig.LkoutSetupSessWindow)
                ObjResult = DB1Ents.udpClearUserLockoutSetup(_uid, datCutoff, My.Computer.Name)
                ' Single throws if the procedure returns no row or more than one; the inner Catch
                ' turns that into the error message shown below.
                SvRslt = ObjResult.Single
                ' Any of the three statuses being nonzero counts as failure; Exit Try then skips
                ' the success message and leaves the textbox colour unchanged.
                If SvRslt.RetStsValue <> 0 OrElse SvRslt.RetStsValue2 <> 0 OrElse SvRslt.RetStsValue3 <> 0 Then
                    msg = String.Format("{3}: Unexpected return status 1={0} 2={1} 3={2}",
                                        SvRslt.RetStsValue.ToString,
                                        SvRslt.RetStsValue2.ToString,
                                        SvRslt.RetStsValue3.ToString,
                                        sub_name)
                    Exit Try
                End If
                MessageBox.Show(String.Format("Successfully cleared {1} Setup lockout entries.{0}{0}" &
                                              "The user may still need to close their browser to clear any cached browser-session data.",
                                              vbCrLf,
                                              SvRslt.RetRowCnt.ToString),
                                "Setup-Lockout cleared")
                ' Recolouring to valClr means a second click hits the already-expired branch
                ' instead of calling the procedure again.
                tbLOSetup.BackColor = valClr
                tbLOSetup.Text = DateTime.Now.ToString
            Catch ex As Exception
                msg = sub_name & " exception: " & vbCrLf & vbCrLf & ex.ToString
            End Try
        Finally
            Cursor.Current = cursav
            Cursor.Show()
        End Try
        ' msg is filled by either the status check or the exception path; it is logged and shown
        ' only after the cursor has been restored.
        If String.IsNullOrEmpty(msg) = False Then
            Log4.Error(msg)
            MessageBox.Show(msg,
                            sub_name & " error encountered")
        End If

    End Sub

    Private Sub tc1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tc1.SelectedIndexChanged
        ' Switching to the Activity tab puts the caret in the username box, ready for a lookup.
        If tc1.SelectedIndex = tcPageNames.Activity Then tbUsername.Focus()
    End Sub

    Private Sub btnDelUserSQs_Click(sender As Object, e As EventArgs) Handles btnDelUserSQs.Click
        If _uid <= 0 Then
            MessageBox.Show("Please first select a user",
                            "User selection required")
            Exit Sub
        End If
        Dim iNumSQs As Integer
        ' TryParse leaves zero on empty or non-numeric text, so a blank count makes the handler
        ' exit without a message.
        Int32.TryParse(tbSQCnt.Text, iNumSQs)
        If iNumSQs <= 0 Then Exit Sub

        ' The subject is checked before anything is deleted, so questions are not removed only for
        ' the email to be refused afterwards.
        If CkbEMDelQs.Checked AndAlso String.IsNullOrWhiteSpace(tbEMDelQsSubj.Text) Then
            MessageBox.Show("You've chosen to send a Questions-Deleted alert email but have not supplied a subject for the email",
                            "Email subject required")
            Exit Sub
        End If

        Dim iDeleted As Integer = 0
        Dim sts As String = String.Empty

        If _ur IsNot Nothing Then
            ' Reloads the questions from the database into _ur.UQs, so the loop works on current
            ' rows rather than on what the form last displayed.
            Gbl.GetUQsFromDB(DB1Ents, _ur)
            For Each uq In _ur.UQs
                ' QDelete returns blank on success and a message otherwise; a failed question is
                ' logged and shown, and the loop moves on to the next one.
                sts = Gbl.QDelete(uq.QID, _uid, uq.CQQID, DB1Ents, My.Computer.Name)
                If String.IsNullOrWhiteSpace(sts) = False Then
                    Log4.Error(sts)
                    MessageBox.Show(sts)
                Else 'If String.IsNullOrWhiteSpace(sts) = False Then
                    iDeleted += 1
                    ' Counts down from the displayed count so the textbox shows what remains; for
                    ' example, 3 shown with 2 deleted leaves 1.
                    iNumSQs -= 1
                    Dim cq As CannedQuestion
                    Try
                        ' Single throws when zero or several canned questions match; the
                        ' ApplicationException then leaves the handler, so SaveChanges and the
                        ' email below are not reached.
                        cq = AppConfig.CQuestsFull.Single(Function(ty) ty.Iid = uq.CQQID)
                        cq.UsedCount -= 1
                    Catch ex As Exception
                        Throw New ApplicationException("No matching CQ found for CQID=" & uq.CQQID.ToString)
                    End Try
                End If 'If String.IsNullOrWhiteSpace(sts) = False Else
            Next

            MessageBox.Show(String.Format("For UID={0} - SQs deleted from SSPR DB={1}",
                                          _uid,
                                          iDeleted.ToString))
            tbSQCnt.Text = iNumSQs.ToString
            ' Writes the changes tracked by DB1Ents, including the lowered UsedCount values, once
            ' every question has been processed.
            DB1Ents.SaveChanges()

            If CkbEMDelQs.Checked Then
                'send email
                Dim sTo As String = Email.EmailStringsConcat(_ur.EmailMain, _ur.EmailAddl)
                ' The display name is built as Domain\Name from the loaded user record.
                Dim sFrName As String = _ur.Domain & "\" & _ur.Name
                sts = Gbl.EMNotify(sTo,
                                   tbEMDelQsSubj.Text,
                                   EMDelQBody,
                                   sFrName)
                If String.IsNullOrWhiteSpace(sts) = False Then
                    Log4.Error(sts)
                    MessageBox.Show(sts,
                                    "Error sending quetions-deleted-alert email")
                End If
            End If 'If CkbEMDelQs.Checked Then
        End If 'If _ur IsNot Nothing Then

    End Sub

    Private Sub btnDelUser_Click(sender As Object, e As EventArgs) Handles btnDelUser.Click
        If _uid <= 0 Then
            MessageBox.Show("Please first select a user",
                            "User selection required")
            Exit Sub
        End If

        If ckbEMRemove.Checked AndAlso String.IsNullOrWhiteSpace(tbEMRemoveSubj.Text) Then
            MessageBox.Show("You've chosen to send a User-Removed alert email but have not supplied a subject for the email",
                            "Email subject required")
            Exit Sub
        End If

        Dim iDeleted As Integer = 0
        Dim sts As String = String.Empty

        If _ur IsNot Nothing Then
            Gbl.GetUQsFromDB(DB1Ents, _ur)
            ' Questions are deleted first, in the same way as in btnDelUserSQs_Click, before the
            ' user row itself is removed.
            For Each uq In _ur.UQs
                sts = Gbl.QDelete(uq.QID, _uid, uq.CQQID, DB1Ents, My.Computer.Name)
                If String.IsNullOrWhiteSpace(sts) = False Then
                    Log4.Error(sts)
                    MessageBox.Show(sts)
                Else
                    iDeleted += 1
                    Dim cq As CannedQuestion
                    Try
                        cq = AppConfig.CQuestsFull.Single(Function(ty) ty.Iid = uq.CQQID)
                        cq.UsedCount -= 1
                    Catch ex As Exception
                        Throw New ApplicationException("No matching CQ found for CQID=" & uq.CQQID.ToString)
                    End Try
                End If
            Next

            Dim ur As New udpUserDelete_Result
            ' UserDelete fills ur with its result; a non-blank status returns early, skipping
            ' SaveChanges, the email and the form reset.
            sts = Gbl.UserDelete(_uid, DB1Ents, ur)
            If String.IsNullOrEmpty(sts) = False Then
                Log4.Error(sts)
                MessageBox.Show(sts)
                Exit Sub
            End If

            ' RetRowAfftd2 from the delete result is what gets reported as the count of activity
            ' records.
            MessageBox.Show(String.Format("UID={2} deleted from SSPR DB including SQs={0} and activity records={1}",
                                          iDeleted.ToString,
                                          ur.RetRowAfftd2.ToString,
                                          _uid.ToString))
            DB1Ents.SaveChanges()

            If ckbEMRemove.Checked Then
                'send email
                Dim sTo As String = Email.EmailStringsConcat(_ur.EmailMain, _ur.EmailAddl)
                Dim sFrName As String = _ur.Domain & "\" & _ur.Name
                sts = Gbl.EMNotify(sTo,
                                   tbEMRemoveSubj.Text,
                                   EMRemBody,
                                   sFrName)
                If String.IsNullOrWhiteSpace(sts) = False Then
                    Log4.Error(sts)
                    MessageBox.Show(sts,
                                    "Error sending remove-alert email")
                End If
            End If 'If ckbEMRemove.Checked Then

            ' Clears the displayed user fields and sends focus back to the username box for the
            ' next lookup.
            UserDataReset()
            Me.ActiveControl = tbUsername
        End If 'If _ur IsNot Nothing

    End Sub

    Private Sub UserDataReset()
        ckbUserDisabled.Checked = False
        tbEmailMain.Text = String.Empty
        tbEmailAddl.Text = String.Empty
        tbUserID.Text = String.Empty
        tbModified.Text = String.Empty
        tbCreated.Text = String.Empty
        tbLOReset.Text = String.Empty
        ' The lockout and Windows status colours go back to the neutral control colour; this
        ' matters because btnClrLockoutSetup_Click decides what to do from tbLOSetup.BackColor.
        tbLOReset.BackColor = Drawing.SystemColors.Control
        tbLOSetup.Text = String.Empty
        tbLOSetup.BackColor = Drawing.SystemColors.Control
        tbSQCnt.Text = String.Empty
        tbWinExists.Text = String.Empty
        tbWinExists.BackColor = Drawing.SystemColors.Control
        tbWinDisabled.Text = String.Empty
        tbWinDisabled.BackColor = Drawing.SystemColors.Control
        tbWinCreated.Text = String.Empty
        tbWinEmail.Text = String.Empty
        tbUACount.Text = String.Empty
    End Sub

    Private Sub tbUsername_Enter(sender As Object, e As EventArgs) Handles tbUsername.Enter
        Dim tvr As TextBox = sender
        ' Selecting all existing text on entry lets typing replace the previous username outright.
        If String.IsNullOrEmpty(tvr.Text) = False Then
            tvr.SelectionStart = 0
            tvr.SelectionLength = tvr.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' Stored in an email checkbox's Tag, binding that checkbox to its file dialog, subject box and
    ''' filename box; EMbodyTxt keeps the last body accepted.
    ''' </summary>
    Public Class ckbTag
        Public ofd As OpenFileDialog
        Public tbSubj As TextBox
        Public tbBodyFnam As TextBox
        Public EMbodyTxt As String
        Public Sub New(aofd As OpenFileDialog, atbsubj As TextBox, atbbodyFnam As TextBox)
            ofd = aofd
            tbSubj = atbsubj
            tbBodyFnam = atbbodyFnam
        End Sub
    End Class

    Private Sub ckbUsers_CheckedChanged(sender As Object, e As EventArgs) Handles CkbEMDelQs.CheckedChanged, ckbEMRemove.CheckedChanged
        ' While f1Shown is False, setting Checked during form setup does not pop up a file dialog.
        If f1Shown = False Then Exit Sub
        Dim ckbr As CheckBox = sender
        LoadEmailBodyFile(ckbr)
    End Sub

    Private Sub LoadEmailBodyFile(ckb As CheckBox)
        ' The checkbox's Tag must hold a ckbTag built for that checkbox.
        Dim tag As ckbTag = ckb.Tag
        Dim ofd As OpenFileDialog = tag.ofd
        Dim tbr As TextBox = tag.tbSubj
        Dim tbrFiles As TextBox = tag.tbBodyFnam
        Dim txt As String = String.Empty
        ' Unticking only disables the boxes; txt stays empty, so the code falls through to the
        ' reset branch below.
        If ckb.Checked = False Then
            tbrFiles.Enabled = False
            tbr.Enabled = False
        Else
            ' Cancelling the dialog leaves txt empty, which unticks the checkbox further down.
            If ofd.ShowDialog = DialogResult.OK Then
                Dim fs As FileStream = Nothing
                Dim tr As StreamReader = Nothing
                Try
                    ' The share flags let other programs keep the file open for writing or
                    ' deleting while it is read.
                    fs = New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read, FileShare.Read Or FileShare.Write Or FileShare.Delete)
                    tr = New StreamReader(fs, System.Text.Encoding.UTF8)
                    txt = tr.ReadToEnd
                    ' A whitespace-only file is reported here and then fails the test below, so
                    ' the checkbox is unticked.
                    If String.IsNullOrWhiteSpace(txt) Then
                        MessageBox.Show(String.Format("The file {1} contains no text.{0}{0}Please provide a file containing the email body text.",
                                                 vbCrLf,
                                                 ofd.FileName),
                                   "Empty file not accepted")
                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("Exception reading {1}{0}{2}",
                                                  vbCrLf,
                                                  ofd.FileName,
                                                  ex.ToString))
                Finally
                    If tr IsNot Nothing Then tr.Dispose()
                    If fs IsNot Nothing Then fs.Dispose()
                End Try
            End If
        End If

        ' Only non-blank text from a ticked checkbox is accepted: it is shown for confirmation,
        ' the file name is displayed and the subject box is enabled.
        If ckb.Checked AndAlso String.IsNullOrWhiteSpace(txt) = False Then
            MessageBox.Show(txt,
                            "Email body")
            tbrFiles.Text = ofd.FileName
            tbr.Enabled = True
            tag.EMbodyTxt = txt
            ' The body is copied into the form field that the matching delete handler passes to
            ' EMNotify.
            If ckb Is CkbEMDelQs Then
                EMDelQBody = tag.EMbodyTxt
            Else
                EMRemBody = tag.EMbodyTxt
            End If
        Else
            ' Setting Checked to False raises CheckedChanged again; with the box now unticked,
            ' that nested call only disables the two textboxes.
            ckb.Checked = False
            tbr.Enabled = False
            tbrFiles.Enabled = False
        End If
    End Sub

    Private Sub tsmiEMSubjDefault_Click(sender As Object, e As EventArgs) Handles tsmiEMSubjDefault.Click
        Dim ts As ToolStripMenuItem = sender
        ' The menu's owner strip reports which textbox was right-clicked, and that textbox's Tag
        ' holds its default subject.
        Dim cms As ContextMenuStrip = ts.Owner
        Dim srcTbox As TextBox = cms.SourceControl
        Dim defSubj As String = srcTbox.Tag

        Dim dlg As DialogResult
        ' The default button is No, so pressing Enter does not overwrite the subject by accident.
        dlg = MessageBox.Show("Are you sure you want to reset this textbox to the default value?" & vbCrLf & vbCrLf &
                              "The default value is:" & vbCrLf & vbCrLf &
                              defSubj,
                              "Reset textbox to default?",
                              MessageBoxButtons.YesNo,
                              MessageBoxIcon.Question,
                              MessageBoxDefaultButton.Button2)
        If dlg = DialogResult.Yes Then
            srcTbox.Text = defSubj
        End If
    End Sub

    Private Sub tsmiBackupDB_Click(sender As Object, e As EventArgs) Handles tsmiBackupDB.Click
        Dim f As f2BackupDB = New f2BackupDB
        Dim sts As String = String.Empty
        f.DBvers = 37
        f.DbInitCat = Gbl.dbInitCat
        Try
            ' A separate local context shadows the form's DB1Ents, so the backup dialog works on
            ' its own connection, which is disposed when this Using block ends.
            Using DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
                Try
                    Dim conn = DB1Ents.Database.Connection
                    ' The connection is opened here so the dialog receives one that is ready; the
                    ' command it gets is set for plain text SQL.
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If
                    Using DBcmd = conn.CreateCommand
                        DBcmd.CommandType = CommandType.Text
                        f.conn = conn
                        f.DBcmd = DBcmd
                        ' The dialog is modal, so the connection and command it holds stay valid
                        ' only until it closes, when the Using blocks dispose them.
                        f.ShowDialog()
                    End Using
                Catch ex As Exception
                    sts = String.Format("Exception 2 doing DB backup for {1} DB:{0}{2}",
                                        vbCrLf,
                                        f.DbInitCat,
                                        ex.ToString)
                    Log4.Error(sts)
                    MessageBox.Show(sts,
                                    "Exception 2 doing backup",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Stop)
                End Try
            End Using
        Catch ex As Exception
            ' This outer handler catches failures from creating the context; the inner one catches
            ' failures after that point, and the numbers 1 and 2 in the messages tell them apart.
            sts = String.Format("Exception 1 doing DB backup for {1} DB:{0}{2}",
                                vbCrLf,
                                f.DbInitCat,
                                ex.ToString)
            Log4.Error(sts)
            MessageBox.Show(sts,
                            "Exception 1 doing backup",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Stop)
        End Try
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        f.Dispose()


    End Sub

End Class
