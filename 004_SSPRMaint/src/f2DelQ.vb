' Confirms and carries out the retirement of one canned question passed in through the form's Tag,
' optionally loading two email-body templates to notify affected users. Load turns the Tag into
' _cq and builds _cqText, which both checkbox handlers substitute into their loaded templates with
' String.Format. The deleted-notice checkbox is enabled only once a setup-required body has
' loaded, so the two bodies are chained. The delete button confirms, checks subject lines, runs
' f3RemQResults with this form when answers exist, then marks the question disabled and deleted.
Imports System.Data.Entity

Public Class f2DelQ
    ''' <summary>
    ''' Holds the formatted setup-required email body; it is empty whenever the setup checkbox is
    ''' unchecked or its file failed to load.
    ''' </summary>
    Protected Friend _EMBodySetupNeeded As String
    Protected Friend _EMBodyQDel As String
    ''' <summary>
    ''' Set only in Load from Tag, so Tag must hold a CannedQuestion before the form is shown.
    ''' </summary>
    Protected Friend _cq As CannedQuestion
    ''' <summary>
    ''' Starts as Nothing, so the concatenations in Load yield just the question text.
    ''' </summary>
    Protected Friend _cqText As String
    Protected Friend _f1 As f1Maint

    Public Sub New(f1 As f1Maint)
        MyBase.New()
        InitializeComponent()
        Me._f1 = f1
    End Sub

    Private Sub f2DelQ_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' DirectCast throws InvalidCastException if Tag holds another type; a Nothing Tag fails at
        ' the next line instead.
        _cq = DirectCast(Me.Tag, CannedQuestion)
        ' An Iid of 0 stands for the users' self-composed questions rather than a stored question,
        ' e.g. a title "Delete - Users' self-composed questions".
        If _cq.Iid = 0 Then
            _cqText = _cqText & "Users' self-composed questions"
        Else
            _cqText = _cqText & _cq.Question
        End If
        Me.Text = Me.Text & " - " & _cqText
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        ' exit without updating
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ckbSetupReqd_CheckedChanged(sender As Object, e As EventArgs) _
        Handles ckbSetupReqd.CheckedChanged
        Dim cb = DirectCast(sender, CheckBox)
        Dim ofd = ofdSetup
        ' Unchecking discards the loaded body and, through SetupUnchecked, also clears and
        ' disables the deleted-notice option.
        If Not cb.Checked Then
            SetupUnchecked()
            Exit Sub
        End If

        ' If the dialog is cancelled, the body is still empty from the earlier unchecking, so the
        ' check below unchecks the box again.
        If ofd.ShowDialog() = DialogResult.OK Then
            Dim fs As IO.FileStream = Nothing
            Dim sr As IO.StreamReader = Nothing
            Try
                ' Sharing ReadWrite and Delete lets a file that is still open in an editor be
                ' read.
                fs = New IO.FileStream(ofd.FileName, IO.FileMode.Open, IO.FileAccess.Read,
                        IO.FileShare.ReadWrite Or IO.FileShare.Delete)
                sr = New IO.StreamReader(fs, System.Text.Encoding.UTF8)
                _EMBodySetupNeeded = sr.ReadToEnd()
                If String.IsNullOrWhiteSpace(_EMBodySetupNeeded) Then
                    MessageBox.Show($"The file {ofd.FileName} contains no text.{vbCrLf}{vbCrLf}" &
                                     "Please provide a file containing the email body text.",
                                    "Empty file not accepted")
                    ' Exit Try skips the formatting, and Finally still disposes the streams; the
                    ' whitespace body then fails the test below and the box is unchecked.
                    Exit Try
                End If
                ' Each {0} becomes the question text, e.g. "Question '{0}' removed" gives
                ' "Question 'Pet name?' removed"; a stray single brace raises FormatException,
                ' which the Catch turns into an empty body.
                _EMBodySetupNeeded = String.Format(_EMBodySetupNeeded, _cqText)
            Catch ex As Exception
                _EMBodySetupNeeded = String.Empty
                MessageBox.Show($"Exception reading {ofd.FileName}{vbCrLf}{ex.ToString}")
            Finally
                If sr IsNot Nothing Then sr.Dispose()
                If fs IsNot Nothing Then fs.Dispose()
            End Try
        End If
        If cb.Checked AndAlso _
           Not String.IsNullOrWhiteSpace(_EMBodySetupNeeded) Then
            MessageBox.Show(_EMBodySetupNeeded, "Formatted email body")
            ' The deleted-notice email can be chosen only after a setup-required body exists.
            ckbQDeled.Enabled = True
            tbSetupReqdFile.Text = ofd.FileName
            Exit Sub
        Else
            SetupUnchecked()
        End If
    End Sub

    Private Sub SetupUnchecked()
        _EMBodySetupNeeded = String.Empty
        ' Setting Checked re-raises CheckedChanged, which calls SetupUnchecked once more; the
        ' second pass changes nothing further because the value is already False.
        ckbSetupReqd.Checked = False
        ckbQDeled.Enabled = False
        DelQUnchecked()
    End Sub

    Private Sub DelQUnchecked()
        _EMBodyQDel = String.Empty
        ckbQDeled.Checked = False
    End Sub

    Private Sub ckbQDeled_CheckedChanged(sender As Object, e As EventArgs) _
        Handles ckbQDeled.CheckedChanged
        Dim cb = DirectCast(sender, CheckBox)
        ' Mirrors the setup handler, but for the body sent to users whose answers are deleted.
        Dim ofd = ofdAffectedBody
        If Not cb.Checked Then
            DelQUnchecked()
            Exit Sub
        End If

        If ofd.ShowDialog() = DialogResult.OK Then
            Dim fs As IO.FileStream = Nothing
            Dim sr As IO.StreamReader = Nothing
            Try
                fs = New IO.FileStream(ofd.FileName, IO.FileMode.Open, IO.FileAccess.Read,
                        IO.FileShare.ReadWrite Or IO.FileShare.Delete)
                sr = New IO.StreamReader(fs, System.Text.Encoding.UTF8)
                _EMBodyQDel = sr.ReadToEnd()
                If String.IsNullOrWhiteSpace(_EMBodyQDel) Then
                    MessageBox.Show($"The file {ofd.FileName} contains no text.{vbCrLf}{vbCrLf}" &
                                     "Please provide a file containing the email body text.",
                                    "Empty file not accepted")
                    Exit Try
                End If
                _EMBodyQDel = String.Format(_EMBodyQDel, _cqText)
            Catch ex As Exception
                _EMBodyQDel = String.Empty
                MessageBox.Show($"Exception reading {ofd.FileName}{vbCrLf}{ex.ToString}")
            Finally
                If sr IsNot Nothing Then sr.Dispose()
                If fs IsNot Nothing Then fs.Dispose()
            End Try
        End If
        If cb.Checked AndAlso _
           Not String.IsNullOrWhiteSpace(_EMBodyQDel) Then
            MessageBox.Show(_EMBodyQDel, "Formatted email body")
            Me.tbUserAffectedFile.Text = ofd.FileName
            Exit Sub
        Else
            DelQUnchecked()
        End If
    End Sub

    Private Sub btnDelQ_Click(sender As Object, e As EventArgs) _
        Handles btnDelQ.Click
        ' With no users holding answers, no confirmation or email handling is needed and the
        ' question is disabled straight away.
        If _cq.UsedCount > 0 Then
            Dim resp As DialogResult

            'Confirm with the user that existing data would be lost
            Dim sTitle = "Remove Question" + " (ID " + _cq.Iid.ToString + ") - Are you sure?"
            Dim sCaption = "Users with answers to this question: " + _cq.UsedCount.ToString() +
                           vbCrLf + vbCrLf
            ' Since the deleted-notice box can be checked only while setup is checked, the ElseIf
            ' branch means setup mail is sent but deleted-notice mail is not.
            If Not ckbSetupReqd.Checked Then
                sCaption += "Do you really want to delete all users' answers to this question " +
                    "without informing them that they no longer have enough questions defined to " +
                    "use Password Reset?"
            ElseIf Not ckbQDeled.Checked Then
                sCaption += "Do you really want to delete all users' answers to this question " +
                            "without informing them that their answers have been deleted?"
            Else
                sCaption += "Do you really want to delete all users' answers to this question?"
            End If
            sCaption &= vbCrLf + vbCrLf +
                        "This action cannot be undone (unless you have a database backup you can " +
                        "restore)."

            ' Button2 makes No the default so that pressing Enter does not delete.
            resp = MessageBox.Show(sCaption, sTitle,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button2)

            If resp <> DialogResult.Yes Then
                Exit Sub
            End If
            ' Subjects are checked after the confirmation, so returning here leaves the form open
            ' and the user must click and confirm again.
            If ckbSetupReqd.Checked AndAlso String.IsNullOrWhiteSpace(tbSetupSubj.Text) Then
                resp = MessageBox.Show(
                    "A subject line for the Setup-Required email must be provided." & vbCrLf & vbCrLf &
                    "Would you like to restore the default email subject line?",
                    "Email subject required",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Error
                )
                If resp = DialogResult.Yes Then
                    tbSetupSubj.Text = "Self-Service Password-Reset Setup Required"
                End If
                Exit Sub
            End If
            If ckbQDeled.Checked AndAlso String.IsNullOrWhiteSpace(tbAffectedSubj.Text) Then
                resp = MessageBox.Show(
                    "A subject line for the Other-affected-users email must be provided." & vbCrLf & vbCrLf &
                    "Would you like to restore the default email subject line?",
                    "Email subject required",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Error
                )
                If resp = DialogResult.Yes Then
                    tbAffectedSubj.Text = "Self-Service Password-Reset Question Deleted"
                End If
                Exit Sub
            End If

            'Remove existing data from users
            Dim f3 As New f3RemQResults(_cq, _cqText, Me)
            ' Only Abort stops the process; any other result goes on to disable the question.
            If f3.ShowDialog() = DialogResult.Abort Then
                MessageBox.Show("Question not disabled", "Aborted")
                ' Setting DialogResult on a modal form ends its ShowDialog, so the form closes and
                ' returns Abort.
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If
        End If

        'Now set that question to disabled
        _cq.Idisabled = True
        _cq.DeleteTime = DateTime.Now
        MessageBox.Show("Question diabled and marked as deleted")
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler serves the Help button of both file dialogs.
    ''' </summary>
    Private Sub ofdSetup_HelpRequest(sender As Object, e As EventArgs) _
        Handles ofdSetup.HelpRequest, ofdAffectedBody.HelpRequest
        MessageBox.Show("Please locate the UTF8-encoded text file you've already created " +
                        "which contains the email body text.")
    End Sub

End Class ' f2DelQ
