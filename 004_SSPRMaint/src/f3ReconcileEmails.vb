' Collects optional user-alert emails (a subject plus a body read from a text file) for three
' actions: deleting questions, disabling and removing. The load handler ties each checkbox to a
' ckbTag holding its file dialog, subject box and file-name box. Ticking a checkbox prompts for a
' body file through ReadEmailBodyFile, which stores the text on that tag. The process button
' copies checked subjects and bodies into the EM properties and closes with OK only when every
' checked email has a subject.
Imports System.IO
Imports System.Text

Public Class f3ReconcileEmails
    ''' <summary>
    ''' The caller sets Remval, Delval and Disval before the form loads; they decide which
    ''' checkboxes are enabled.
    ''' </summary>
    Property Remval As Boolean
    Property Delval As Boolean
    Property Disval As Boolean
    ''' <summary>
    ''' The EM properties are the dialog's output, to be read after it returns OK.
    ''' </summary>
    Property EMDis As Boolean
    Property EMDisSubj As String
    Property EMDisBody As String
    Property EMDelQ As Boolean
    Property EMDelQSubj As String
    Property EMDelQBody As String
    Property EMRem As Boolean
    Property EMRemSubj As String
    Property EMRemBody As String

    Private Sub f3ReconcileEmails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'setup user-email fn checkbox tags
        CkbDelQs.Tag = New ckbTag(ofdDelQs, tbDelQsSubj, tbDelQFN)
        CkbDelQs.Enabled = Delval
        ckbDisable.Tag = New ckbTag(ofdDisable, tbDisableSubj, tbDisFN)
        ckbDisable.Enabled = Disval
        ckbRemove.Tag = New ckbTag(ofdRemove, tbRemoveSubj, tbRemFN)
        ckbRemove.Enabled = Remval
    End Sub
    Private Sub btnProc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProc.Click
        ' Becomes True if any checked email has a blank subject, which keeps the form open.
        Dim subjchk As Boolean
        'work out email info
        'delete question
        Dim ckbg As ckbTag = CType(CkbDelQs.Tag, ckbTag)
        EMDelQ = CkbDelQs.Checked
        If EMDelQ Then
            EMDelQSubj = tbDelQsSubj.Text
            If String.IsNullOrWhiteSpace(EMDelQSubj) Then
                subjchk = True
            Else
                ' The tag holds non-blank text here, because ReadEmailBodyFile unchecks the box
                ' whenever it finds no usable body.
                EMDelQBody = ckbg.EMbodyTxt
            End If
        Else
            EMDelQSubj = String.Empty
            EMDelQBody = String.Empty
            ' Clearing the tag means a later re-check starts without a stale body.
            ckbg.EMbodyTxt = String.Empty
        End If
        'Disable
        ckbg = CType(ckbDisable.Tag, ckbTag)
        EMDis = ckbDisable.Checked
        If EMDis Then
            EMDisSubj = tbDisableSubj.Text
            If String.IsNullOrWhiteSpace(EMDisSubj) Then
                subjchk = True
            Else
                EMDisBody = ckbg.EMbodyTxt
            End If
        Else
            EMDisSubj = String.Empty
            EMDisBody = String.Empty
            ckbg.EMbodyTxt = String.Empty
        End If
        'remove
        ckbg = CType(ckbRemove.Tag, ckbTag)
        EMRem = ckbRemove.Checked
        If EMRem Then
            EMRemSubj = tbRemoveSubj.Text
            If String.IsNullOrWhiteSpace(EMRemSubj) Then
                subjchk = True
            Else
                EMRemBody = ckbg.EMbodyTxt
            End If
        Else
            EMRemSubj = String.Empty
            EMRemBody = String.Empty
            ckbg.EMbodyTxt = String.Empty
        End If
        If subjchk Then
            MessageBox.Show("Please provide a subject line for each selected user-alert email", "Email subject required")
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' One handler serves all three checkboxes; the sender's tag supplies the matching dialog and
    ''' text boxes.
    ''' </summary>
    Private Sub ckbDisable_CheckedChanged(sender As Object, e As EventArgs) Handles ckbDisable.CheckedChanged, ckbRemove.CheckedChanged, CkbDelQs.CheckedChanged
        Dim ckb As CheckBox = CType(sender, CheckBox)
        Dim ckbData As ckbTag = CType(ckb.Tag, ckbTag)
        ckbData.EMbodyTxt = ReadEmailBodyFile(ckb, ckbData.ofd, ckbData.tbSubj, ckbData.tbBodyFnam)
    End Sub
    ''' <summary>
    ''' Returns the body text, or an empty string when the box is unchecked, the dialog is
    ''' cancelled, the read fails or the file is blank.
    ''' </summary>
    Private Function ReadEmailBodyFile(ByVal ckb As CheckBox, ByVal ofd As OpenFileDialog, ByVal tbSubj As TextBox, ByVal tbBodyFnam As TextBox) As String
        ReadEmailBodyFile = String.Empty
        If ckb.Checked Then
            If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim fs As FileStream = Nothing
                Dim srdr As StreamReader = Nothing
                Try
                    ' The share flags let the file be read while another program holds it open for
                    ' writing or deletion.
                    fs = New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                    srdr = New StreamReader(fs, Encoding.UTF8)
                    ReadEmailBodyFile = srdr.ReadToEnd()
                    ' A whitespace-only file is only warned about here; the check below then
                    ' rejects it.
                    If String.IsNullOrWhiteSpace(ReadEmailBodyFile) Then
                        MessageBox.Show((String.Format("The file {1} contains no text.{0}{0}Please provide a file containing the email body text.", vbCrLf, ofd.FileName)), "Empty file not accepted")
                    End If
                Catch ex As Exception
                    ' An exception before ReadToEnd completes leaves the result empty, so the box
                    ' is cleared below.
                    MessageBox.Show((String.Format("Exception reading {1}{0}{2}", vbCrLf, ofd.FileName, ex.ToString)))
                Finally
                    ' Disposing the reader also closes the stream, and a second Dispose on the
                    ' stream does nothing.
                    If Not srdr Is Nothing Then
                        srdr.Dispose()
                    End If
                    If Not fs Is Nothing Then
                        fs.Dispose()
                    End If
                End Try
            End If
        Else
            tbBodyFnam.Text = String.Empty
            tbSubj.Enabled = False
            ' Leaving early skips the body preview and avoids unchecking the box again.
            Exit Function
        End If
        ' A cancelled dialog also reaches the else branch, so the box cannot stay checked without
        ' a body.
        If ckb.Checked AndAlso Not String.IsNullOrWhiteSpace(ReadEmailBodyFile) Then
            MessageBox.Show(ReadEmailBodyFile, "Email body")
            tbBodyFnam.Text = ofd.FileName
            tbSubj.Enabled = True
        Else
            'report status and clear fields
            tbBodyFnam.Text = String.Empty
            ReadEmailBodyFile = String.Empty
            ' This raises CheckedChanged again, which runs the unchecked path and clears the file
            ' name and subject box.
            ckb.Checked = False
            tbSubj.Enabled = False
        End If
    End Function
    ''' <summary>
    ''' Holds one checkbox's file dialog, its text boxes and the body text loaded for it.
    ''' </summary>
    Public Class ckbTag
        Public ofd As OpenFileDialog
        Public tbSubj As TextBox
        Public tbBodyFnam As TextBox
        Public EMbodyTxt As String
        Public Sub New(ByVal aofd As OpenFileDialog, ByVal atbsubj As TextBox, ByVal atbbodyFnam As TextBox)
            ofd = aofd
            tbSubj = atbsubj
            tbBodyFnam = atbbodyFnam
        End Sub
    End Class
End Class
