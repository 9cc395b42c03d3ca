' Event handlers for a maintenance form that manages custom secured files, domain entries,
' configuration rows and canned questions, plus grid clipboard work and test-email checks. Each
' custom-file button finds its CustomFileDisplay through its Tag, and that display's Tag holds the
' FilespecData whose IDs select Config rows in the list bound to bsFSpec. Handlers that change
' data first edit the bound Config objects, then call SaveChangesToDB, then refresh labels or
' bindings. EmailSepChrs is shared state: the test-email handler may replace it, and
' addEmailString splits addresses with it.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Data.Common
Imports System.IO
Imports MailKit.Security
Imports Microsoft.Win32
Imports ucAMCfg
Imports Microsoft.Win32.SafeHandles
Imports SSPRMaint.Config

Partial Public Class f1Maint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Invalidates and renames the secured file of one custom-file panel. Only an explicit Yes
    ''' proceeds; No and Cancel both return before anything changes.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)
        Dim cfd As CustomFileDisplay = DirectCast(btn.Tag, CustomFileDisplay)
        Dim fsd As FilespecData = DirectCast(cfd.Tag, FilespecData)
        Dim q As String = cfd.tbSF.Text, err As String = String.Empty
        Dim rs As DialogResult = MessageBox.Show(String.Format("This will invalidate and rename the current {1} file so the associated web page will no longer display it.{0}{0}Are you sure you want to remove this file?", vbCrLf, q), "Confirm Secured-File Removal", MessageBoxButtons.YesNoCancel)
        If rs <> DialogResult.Yes Then
            Return
        End If
        ' The dirty flag is set before the Try, so a failed removal still leaves the custom tab
        ' marked as changed.
        CustomTabCFDirty = True
        Try
            ' Clearing the stored hash and saving happen before the rename, so the stored hash is
            ' already gone even if the rename below fails.
            Dim newVal As String = String.Empty 'invalidate the md5 for this file
            Dim bl As BindingList(Of Config) = DirectCast(bsFSpec.DataSource, BindingList(Of Config))
            ' Config rows are matched on Iid against the panel's Md5ID; a missing row throws and
            ' is reported through the Catch below.
            Dim c As Config = bl.FirstOrDefault(Function(w) w.Iid = fsd.Md5ID)
            If c IsNot Nothing Then
                c.StrValue = newVal
            Else
                Throw New ArgumentException("Md5 ID not found for " & fsd.Md5ID.ToString)
            End If

            SaveChangesToDB()
            ' The label shows "File invalidated" after the save. It changes to "File removed" only
            ' if the rename also succeeds.
            cfd.lblSF.Text = "File invalidated"
            cfd.lblSF.BackColor = invalClr

            MessageBox.Show("The secured file has been invalidated and renamed but the new integrity verfication won't take effect until the Asp.net Application Pool has been restarted." & vbCrLf & vbCrLf & "You will get ""missing-file"" messages about the file from the website until the restart is done.", "Application-Pool Restart Required")

            'Invalidate the file
            err = RenameFile(q, "_Removed-")
            ' RenameFile reports failure as a message rather than an exception. An empty result
            ' means success, and only then are the panel's buttons disabled.
            If String.IsNullOrWhiteSpace(err) Then
                cfd.lblSF.Text = "File removed"
                cfd.btnRemove.Enabled = False
                cfd.btnPreview.Enabled = False
            End If
        Catch ex As Exception
            err = String.Format("Error removing {1}{0}{2}", vbCrLf, q, ex.ToString)
            mLog4.Log4.Error(err, ex)
        End Try
        ' err holds either the rename message or the exception text, so one dialog reports both
        ' kinds of failure.
        If Not String.IsNullOrWhiteSpace(err) Then
            MessageBox.Show(err, "Error Encountered - retry or else contact support")
        End If
    End Sub
    ''' <summary>
    ''' Renames a file in place by inserting a suffix and a timestamp before its extension. For
    ''' example, logo.png with suffix "_Removed-" becomes logo_Removed- followed by an 8-digit date,
    ''' an underscore, a 6-digit time and .png. The result is an empty string on success; otherwise
    ''' it is the logged error text.
    ''' </summary>
    Protected Friend Shared Function RenameFile(filpath As String, suffix As String) As String
        Dim Result As String = String.Empty
        'Now rename the file to "<filname><suffix><yyyyMMdd_HHmmss>.<ext>"
        Dim tim As DateTime = Date.Now
        ' Second resolution keeps names from separate calls distinct unless two calls happen
        ' within the same second.
        Dim timStr As String = tim.ToString("yyyyMMdd_HHmmss")

        ' Only a file name is built here, with no folder, because the rename call takes a new
        ' name, so the file stays in its own folder.
        Dim invalFilspec As String = Path.GetFileNameWithoutExtension(filpath) & suffix & timStr & Path.GetExtension(filpath)
        mLog4.Log4.Info("Renaming " & filpath & " to " & invalFilspec)
        Try
            My.Computer.FileSystem.RenameFile(filpath, invalFilspec)
        Catch ex As Exception
            Result = String.Format("Exception renaming file from {1} to {2}:{0}{3}", vbCrLf, filpath, invalFilspec, ex.ToString())
            mLog4.Log4.Error(Result, ex)
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Lets the user pick a source file and copies it over the panel's secured file. It then stores
    ''' the copy's hash and the source path in the bound Config rows, saves them, and records audit
    ''' settings.
    ''' </summary>
    Private Sub btnImportFile_Click(sender As Object, e As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)
        Dim cfd As CustomFileDisplay = DirectCast(btn.Tag, CustomFileDisplay)
        Dim fsd As FilespecData = DirectCast(cfd.Tag, FilespecData)
        Dim tb As TextBox = Nothing

        Dim imgi As String
        Dim defExt As String, orgExt As String

        Dim fd As OpenFileDialog = ofdCustomFile
        ' The panel's img flag chooses between the image filter and the html/text filter, along
        ' with the default extension.
        If fsd.img Then
            fd.Filter = "Image files (*.jpg, *.jpeg, *.png, *.gif) | *.jpg; *.jpeg; *.png; *.gif;|All files (*.*)|*.*"
            fd.DefaultExt = "jpg"
        Else
            fd.Filter = "Html or Text files (*.html, *.htm, *.txt) | *.html; *.htm; *.txt|All files (*.*)|*.*"
            fd.DefaultExt = "html"
        End If
        tb = cfd.tbIF
        fd.Title = "Import File: " & cfd.gb.Text
        imgi = tb.Text
        fd.FileName = imgi
        ' imgi is reused: first the current import path, then its parent folder, which becomes the
        ' starting folder when that folder still exists.
        If Not String.IsNullOrWhiteSpace(imgi) Then
            imgi = My.Computer.FileSystem.GetParentPath(fd.FileName)
        End If
        If Not String.IsNullOrWhiteSpace(imgi) AndAlso My.Computer.FileSystem.DirectoryExists(imgi) Then
            fd.InitialDirectory = imgi
        Else
            ' With no usable folder from the textbox, the last folder saved in settings is used.
            ' If that is blank, a fixed namespace string is used instead.
            Dim fip As String = AppConfig.DBSettings(DBSettingIdx.CustomFilePath)
            If String.IsNullOrWhiteSpace(fip) Then
                fd.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
            Else
                fd.InitialDirectory = fip
            End If
        End If
        Dim r As DialogResult = fd.ShowDialog()
        If r = DialogResult.OK Then
            CustomTabCFDirty = True
            ' The chosen file's folder is saved so the next import dialog opens there.
            AppConfig.DBSettings(DBSettingIdx.CustomFilePath) = My.Computer.FileSystem.GetParentPath(fd.FileName)
            tb.Text = fd.FileName
            Dim invalImgi As String = cfd.tbSF.Text
            'Change the file extension of the secured-file if the extension isn't the same as the altered extension
            defExt = Path.GetExtension(fd.FileName)
            orgExt = Path.GetExtension(invalImgi)
            ' The secured file takes the extension of the imported file when the two differ,
            ' ignoring case. For example, secured page.htm with an imported .html source becomes
            ' page.html, and the new name is written back to the textbox and the FilespecData.
            If Not String.IsNullOrWhiteSpace(orgExt) AndAlso String.Compare(orgExt, defExt, True) <> 0 Then
                invalImgi = invalImgi.Replace(orgExt, defExt)
                cfd.tbSF.Text = invalImgi
                fsd.SFName = invalImgi
                cfd.Tag = fsd
            End If

            'copy the file, compute the file's md5, enable the preview button
            Try
                ' The copy overwrites any existing secured file. The hash below is taken from this
                ' copy, not from the source.
                My.Computer.FileSystem.CopyFile(fd.FileName, invalImgi, True)
                cfd.btnPreview.Enabled = True
                cfd.btnRemove.Enabled = True

                Dim newVal As String = Md5File(invalImgi)
                Dim bl As BindingList(Of Config) = DirectCast(bsFSpec.DataSource, BindingList(Of Config))
                Dim c As Config = bl.FirstOrDefault(Function(w) w.Iid = fsd.Md5ID)
                If c IsNot Nothing Then
                    c.StrValue = newVal
                Else
                    Throw New ArgumentException("Md5 ID not found for " & fsd.Md5ID.ToString)
                End If

                ' A second Config row, matched on FilespecID, stores the full path of the imported
                ' source file.
                c = bl.FirstOrDefault(Function(w) w.Iid = fsd.FilespecID)
                If c IsNot Nothing Then
                    c.StrValue = fd.FileName
                Else
                    Throw New ArgumentException("Filespec ID not found for " & fsd.FilespecID.ToString)
                End If
                ' Both Config rows are changed before one save. If either ID is missing, the
                ' exception skips the save and the labels.
                SaveChangesToDB()

                cfd.lblIF.Text = "File valid"
                cfd.lblIF.BackColor = valClr
                cfd.lblSF.Text = "File valid"
                cfd.lblSF.BackColor = valClr

                MessageBox.Show("The secured file has been updated but the new integrity verfication won't take effect until the Asp.net Application Pool has been restarted." & vbCrLf & vbCrLf & "A default message will appear, not the new or old custom messasge, until the restart is done.", "Restart required")

                'Update audit context info
                AppConfig.DBSettings(DBSettingIdx.CustomFileServer) = My.Computer.Name
                ' The machine name and user name are written into the settings as audit context
                ' after the save.
                AppConfig.DBSettings(DBSettingIdx.CustomFileAdmin) = My.User.Name
            Catch ex As Exception
                Dim msg As String = String.Format("Error processing {1}{0}{2}", vbCrLf, fd.FileName, ex.ToString)
                mLog4.Log4.Warn(msg, ex)
                MessageBox.Show(msg, "Error Encountered")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reads the whole file as text and returns the Base64 of the digest that Crypto computes from
    ''' that text. On any failure it logs, shows the error, and returns Nothing.
    ''' </summary>
    Private Function Md5File(fp As String) As String
        Dim sr As StreamReader = Nothing
        Dim md() As Byte = Nothing
        Dim b64 As String = Nothing
        Try
            sr = New StreamReader(fp)
            ' The file is decoded by the StreamReader before hashing, so the digest covers the
            ' decoded text rather than the raw bytes.
            Dim fstr As String = sr.ReadToEnd() 'read the file
            md = Crypto.CalculateMd5FromString(fstr)
            sr.Close()
            b64 = Convert.ToBase64String(md)
        Catch ex As Exception
            Dim msg As String = String.Format("Error getting MD5 for file {1}{0}{2}", vbCrLf, fp, ex.ToString)
            mLog4.Log4.Warn(msg, ex)
            MessageBox.Show(msg, "Error Encountered")
        Finally
            ' The Finally disposes the reader on both paths; on success it has already been
            ' closed, and disposing again does no harm.
            If sr IsNot Nothing Then
                sr.Dispose()
                sr = Nothing
            End If
        End Try
        Return b64
    End Function
    ''' <summary>
    ''' The import dialog opens only after the user confirms that the canned questions have been
    ''' prepared.
    ''' </summary>
    Private Sub ImportV2DatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiImportV2Database.Click
        Dim msg As String = String.Format("Prior to importing the V2 database, please ensure the V3 canned questions EXACTLY match the V2 canned questions.{0}{0}Any V2 question that does not EXACTLY match a V3 canned question will be imported as a user-defined question{0}{0}Has any needed canned-question preparation been completed?", vbCrLf)
        Dim r As DialogResult = MessageBox.Show(msg, "Canned-Question Preparation Done?", MessageBoxButtons.YesNo)
        If r = DialogResult.Yes Then
            Dim f2Imp As New f2ImportV2DB(Me)
            f2Imp.ShowDialog()
        End If
    End Sub
    Private Sub tsmiDomTest_Click(sender As Object, e As EventArgs) Handles tsmiDomTest.Click
        Dim tsmi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' The menu item's Tag is passed on to the test dialog unchanged.
        Dim f2 As New f2DomTest With {.Tag = tsmi.Tag}
        f2.ShowDialog()
    End Sub
    Private Sub tsmiDomEdit_Click(sender As Object, e As EventArgs) Handles tsmiDomEdit.Click
        Dim tsmi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        DomEdit(DirectCast(tsmi.Tag, Domain))
    End Sub
    ''' <summary>
    ''' Opens the setup dialog for a domain. If the dialog produces a NewDomain, each field is
    ''' copied onto the existing object instead of replacing it, so the bound list keeps the same
    ''' instance. Nothing leaves the domain untouched.
    ''' </summary>
    Private Sub DomSetup(ByRef dm As Domain)
        Dim dtNew As Domain = Nothing
        Dim f2 As New f2DomSetup(Me) With {.Tag = dm}
        f2.ShowDialog()

        dtNew = f2.NewDomain
        If dtNew IsNot Nothing Then
            dm.ContainerDN = dtNew.ContainerDN
            dm.ContextOptions = dtNew.ContextOptions
            dm.ContextType = dtNew.ContextType
            dm.DomainName = dtNew.DomainName
            dm.Password = dtNew.Password
            dm.Port = dtNew.Port
            dm.Server = dtNew.Server
            dm.Username = dtNew.Username
            ' ResetBindings refreshes the grid, because changing fields on a list item does not
            ' refresh it here.
            bsDomain.ResetBindings(False)
        End If
    End Sub
    ''' <summary>
    ''' Same field-by-field copy as DomSetup, but it uses the edit dialog.
    ''' </summary>
    Private Sub DomEdit(ByRef dm As Domain)
        Dim dtNew As Domain = Nothing
        Dim f2 As New f2DomEdit(Me) With {.Tag = dm}
        f2.ShowDialog()

        dtNew = f2.NewDomain
        If dtNew IsNot Nothing Then
            dm.ContainerDN = dtNew.ContainerDN
            dm.ContextOptions = dtNew.ContextOptions
            dm.ContextType = dtNew.ContextType
            dm.DomainName = dtNew.DomainName
            dm.Password = dtNew.Password
            dm.Port = dtNew.Port
            dm.Server = dtNew.Server
            dm.Username = dtNew.Username
            bsDomain.ResetBindings(False)
        End If
    End Sub
    ''' <summary>
    ''' Switches to the Config tab before asking, so the user sees the grid that will change.
    ''' </summary>
    Private Sub tsmiResetAllDefaults_Click(sender As Object, e As EventArgs) Handles tsmiResetConfigDefaults.Click
        tc1.SelectedIndex = tcPageNames.Config
        If MessageBox.Show("You are about to reset all Configuration settings which have default values to those default values", "Reset all configuration values to their defaults?", MessageBoxButtons.OKCancel) <> DialogResult.OK Then
            Return
        End If
        resetDefaults(False)
    End Sub
    ''' <summary>
    ''' Sets every Config row that has a non-blank default in cfgDflts to that default, then
    ''' refreshes the grid. With checkNull, the first row that has a default and already holds a
    ''' BValue stops the loop and returns a message. Rows earlier in the loop have already been
    ''' changed by then. An empty return means every row was processed.
    ''' </summary>
    Private Function resetDefaults(checkNull As Boolean) As String
        Dim retStr As String = String.Empty
        Dim dgv As DataGridView = dgvConfig
        Dim bs As BindingSource = DirectCast(dgv.DataSource, BindingSource)
        Dim bl As IList(Of Config) = DirectCast(bs.List, IList(Of Config))

        For Each c As Config In bl
            Dim defVal As String = cfgDflts(c.Iid).val
            If Not String.IsNullOrWhiteSpace(defVal) Then
                ' Rows with no default are skipped entirely, so a value already in such a row
                ' never causes an error.
                If checkNull AndAlso c.BValue IsNot Nothing Then
                    retStr = String.Format("Config ID {1} ({2}) already has a value{0}{0}Command-line arguments are only for initial configuration of SSPR. They may not be used to replace already-existing configuration settings", vbCrLf, c.Iid.ToString, c.Setting)
                    Return retStr
                End If
                c.StrValue = defVal
            End If
        Next
        bs.ResetBindings(False)
        Return retStr
    End Function

    Private Sub dgvDoms_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvDoms.CellFormatting
        ' Only the displayed text is masked; the cell's underlying value is not changed.
        If e.ColumnIndex = DgvColIndexesDom.Password Then
            e.Value = "******"
        End If
    End Sub
    ''' <summary>
    ''' If the database dialog ends with anything but OK, the main form closes with the BadDB exit
    ''' code.
    ''' </summary>
    Private Sub DBConnectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiTestDBConnection.Click
        Dim f2 As New f2LocateDB(Me)
        Dim r As DialogResult = f2.ShowDialog()
        If r <> DialogResult.OK Then
            _exitCode = ExitCode.BadDB
            Me.Close()
        End If
    End Sub
    Private Sub TestEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiTestEmail.Click
        ' Validate and EndEdit commit any cell still being edited, so the values read below are
        ' the ones on screen.
        Me.Validate()
        Dim bs As BindingSource = DirectCast(dgvConfig.DataSource, BindingSource)
        bs.EndEdit()
        Dim bl As IList(Of Config) = DirectCast(bs.List, IList(Of Config))

        Dim sb As New Text.StringBuilder(500)
        Dim pwd As String = String.Empty
        Dim uid As String = String.Empty
        Dim portStr, host, sendOpt, fromEma, sepChrs As String
        Dim portNum As Int32

        ' First throws if the list has no row with this ID. The password and username are not
        ' checked for blanks, so they may be empty.
        pwd = bl.First(Function(w) w.Iid = CInt(ConfigIDs.ConfigID.EmailSmtpPassword)).StrValue
        uid = bl.First(Function(w) w.Iid = CInt(ConfigIDs.ConfigID.EmailSmtpUsername)).StrValue
        portStr = GetEmailParam(bl, ConfigIDs.ConfigID.EmailSmtpPort, sb)
        ' A missing or non-numeric port adds a message, and portNum stays 0.
        If Not Int32.TryParse(portStr, portNum) Then
            sb.AppendLine("Invalid EmailPort value")
        End If
        host = GetEmailParam(bl, ConfigIDs.ConfigID.EmailSmtpHost, sb)
        ' The send option comes from AppConfig, not from the grid.
        sendOpt = AppConfig.EmailSmtpSendOptions.ToString
        fromEma = GetEmailParam(bl, ConfigIDs.ConfigID.EmailSmtpFrom, sb)
        ' All missing-value messages collected so far are shown together, and the dialog does not
        ' open.
        If sb.Length > 0 Then
            MessageBox.Show(sb.ToString, "Please correct the following")
            Return
        End If
        ' The separator setting is read after the error check. When it is not blank, its
        ' characters replace the shared EmailSepChrs used by addEmailString.
        sepChrs = GetEmailParam(bl, ConfigIDs.ConfigID.EmailSepChrs, sb)
        If Not String.IsNullOrWhiteSpace(sepChrs) Then
            EmailSepChrs = sepChrs.ToArray
        End If

        Dim te As New TestEmail
        te.subj = "Test Jalremex SSPR security-alert email"
        te.msg = "This is a test Jalremex SSPR security-alert email"
        te.gbTitleSend = "Send a test alert email"
        te.gbTitleSettings = "Current alert-email settings"
        te.efrm = fromEma
        te.ehst = host
        te.eprt = portNum
        te.eopt = sendOpt
        te.epwd = pwd
        te.eunm = uid

        Dim f2 As New f2TestEmail(te)
        f2.ShowDialog()

    End Sub
    ''' <summary>
    ''' Checks that the log-mail settings are present and that the port parses before opening the
    ''' log test dialog. The values read here are not passed to that dialog.
    ''' </summary>
    Private Sub TestLog4netToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiTestLog4net.Click
        Me.Validate()
        Dim bs As BindingSource = DirectCast(dgvConfig.DataSource, BindingSource)
        bs.EndEdit()
        Dim bl As IList(Of Config) = DirectCast(bs.List, IList(Of Config))

        Dim sb As New Text.StringBuilder(500)
        Dim pwd As String, uid As String
        Dim portStr, host, fromEma As String, portNum As Int32

        pwd = GetEmailParam(bl, ConfigIDs.ConfigID.L4SmtpPassword, sb)
        uid = GetEmailParam(bl, ConfigIDs.ConfigID.L4SmtpUsername, sb)
        portStr = GetEmailParam(bl, ConfigIDs.ConfigID.L4SmtpPort, sb)
        If Not Int32.TryParse(portStr, portNum) Then
            sb.AppendLine("Invalid L4SmtpPort value")
        End If
        host = GetEmailParam(bl, ConfigIDs.ConfigID.L4SmtpHost, sb)
        fromEma = GetEmailParam(bl, ConfigIDs.ConfigID.L4SmtpFrom, sb)
        If sb.Length > 0 Then
            MessageBox.Show(sb.ToString, "Please correct the following")
            Return
        End If

        Dim f2 As New f2TestLog4Config()
        f2.ShowDialog()

    End Sub
    ''' <summary>
    ''' Returns the StrValue of the row with the given ID, and appends a "Missing" line to sb when
    ''' that value is blank. It throws if no row has the ID.
    ''' </summary>
    Private Shared Function GetEmailParam(bl As IList(Of Config), cid As ConfigIDs.ConfigID, sb As Text.StringBuilder) As String
        Dim val As String = bl.First(Function(w) w.Iid = CInt(cid)).StrValue
        If String.IsNullOrWhiteSpace(val) Then
            sb.AppendLine("Missing " & cid.ToString & " value")
        End If
        Return val
    End Function
    ''' <summary>
    ''' Sends the test email built from the dialog's TestEmail after asking the user to confirm. It
    ''' returns Success, Send_Error, Cancel, or No_Destination when no address remains after
    ''' splitting and removing duplicates.
    ''' </summary>
    Protected Friend Shared Function SendTestEmail(ByRef f2 As f2TestEmail) As SentAlertResult
        Dim ret As SentAlertResult = SentAlertResult.No_Destination
        Dim te As TestEmail = f2.te
        Dim tol As New List(Of String)
        f1Maint.addEmailString(tol, te.emlTo1)
        Dim allWho As String = EmailsConcat(tol)
        ' This check runs before the Try, so the Finally does not touch the dialog on this path.
        If String.IsNullOrWhiteSpace(allWho) Then Return SentAlertResult.No_Destination

        Dim msg As String = String.Format("At {1}:{0}{0}{2}", vbCrLf, DateTime.Now.ToString(), te.msg)
        Dim emStr As String = String.Format("About to sending email to {0} subject {1}", allWho, te.subj)

        Try
            If MessageBox.Show(emStr, "Sending test email", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                mLog4.Log4.Debug(emStr)
                Application.UseWaitCursor = True
                f2.btnSend.Enabled = False
                f2.lblTestIP.Visible = True
                ' Refresh and DoEvents repaint the disabled button and the progress label before
                ' SendMail blocks the UI thread.
                f2.Refresh()
                Application.DoEvents()
                Dim resErr As String = Email.SendMail(allWho, te.subj, msg, "", "", te.efrm, te.ehst, te.eprt, te.eunm, te.epwd)
                ' SendMail reports failure as a returned message; blank means sent.
                If String.IsNullOrWhiteSpace(resErr) Then
                    ret = SentAlertResult.Success
                Else
                    Dim tmp As String = "Error in SendMail: " & resErr
                    MessageBox.Show(tmp)
                    mLog4.Log4.Error(tmp)
                    ret = SentAlertResult.Send_Error
                End If
            Else
                ret = (SentAlertResult.Cancel)
            End If
        Catch ex As Exception
            mLog4.Log4.Error(emStr, ex)
            MessageBox.Show("Exception sending email: " & ex.ToString)
            ret = SentAlertResult.Send_Error
        Finally
            Application.UseWaitCursor = False
            f2.lblTestIP.Visible = False
            f2.btnSend.Enabled = True
        End Try
        Return ret
    End Function
    Protected Friend Shared Sub addEmailString(ByRef eml As List(Of String), ems As String)
        If ems Is Nothing Then Return
        Dim dup As Boolean
        ' RemoveEmptyEntries runs before Trim, so a piece made only of spaces becomes an empty
        ' entry. EmailsConcat skips such entries.
        Dim tmppa As String() = ems.Split(EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
        Dim i As Integer
        For Each tmp As String In tmppa
            tmp = tmp.Trim()
            i = 0
            dup = False
            For Each em2 As String In eml
                If String.Compare(tmp, em2, True) = 0 Then
                    eml(i) = tmp
                    dup = True
                    ' Leaving the loop right after assigning through the indexer matters: that
                    ' assignment changes the list, so moving the enumerator on would throw.
                    Exit For
                End If
                i += 1
            Next
            If Not dup Then
                eml.Add(tmp)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Joins the non-blank addresses with commas and no spaces. For example, a, blank, b gives
    ''' "a,b"; an empty list gives an empty string.
    ''' </summary>
    Protected Friend Shared Function EmailsConcat(ByRef eml As List(Of String)) As String
        Dim emls As New Text.StringBuilder(200)
        Dim first As Boolean = True
        For Each em As String In eml
            If String.IsNullOrWhiteSpace(em) Then Continue For
            If Not first Then
                emls.Append(","c)
            End If
            emls.Append(em)
            first = False
        Next
        Return emls.ToString()
    End Function
    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        If tc1.SelectedIndex = tcPageNames.Config Then
            dgvConfig.SelectAll()
        Else
            MessageBox.Show("Sorry - not yet implemented for this tab")
        End If
    End Sub
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        If tc1.SelectedIndex = tcPageNames.Config Then
            Dim dgv As DataGridView = dgvConfig
            ' Copy needs at least one selected cell; CurrentCell is then used to tell edit mode
            ' from a plain selection.
            If dgv.GetCellCount(DataGridViewElementStates.Selected) > 0 Then
                Try
                    Dim cell As DataGridViewCell = dgv.CurrentCell
                    If cell.IsInEditMode Then
                        ' CheckPasswordCell returns Yes when the user aborts and No when the user
                        ' continues; OK means the cell is not a password.
                        If CheckPasswordCell(cell, dgv) = DialogResult.Yes Then Return
                        Clipboard.SetDataObject(CStr(dgv.CurrentCell.FormattedValue))
                    Else
                        ' Every selected cell is checked. Yes cancels the copy, and No stops
                        ' checking the remaining cells before the whole selection is copied.
                        For Each c As DataGridViewCell In dgv.SelectedCells
                            Dim dr As DialogResult = CheckPasswordCell(c, dgv)
                            If dr = DialogResult.Yes Then
                                Return
                            ElseIf dr = DialogResult.No Then
                                Exit For
                            End If
                        Next
                        Clipboard.SetDataObject(dgv.GetClipboardContent())
                    End If
                Catch ex As Exception
                    MessageBox.Show("Exception accessing clipboard: " & ex.ToString())
                End Try
            Else
                MessageBox.Show("Please select the cells to copy")
            End If
        ElseIf tc1.SelectedIndex = tcPageNames.CQs Then
            Dim dgv As DataGridView = dgvCQs
            If dgv.GetCellCount(DataGridViewElementStates.Selected) > 0 Then
                Try
                    Dim cell As DataGridViewCell = dgv.CurrentCell
                    If cell.IsInEditMode Then
                        Clipboard.SetDataObject(CStr(dgv.CurrentCell.FormattedValue))
                    Else
                        Clipboard.SetDataObject(dgv.GetClipboardContent())
                    End If
                Catch ex As Exception
                    MessageBox.Show("Exception accessing clipboard: " & ex.ToString())
                End Try
            Else
                MessageBox.Show("Please select the cells to copy")
            End If
        Else
            MessageBox.Show("Sorry - Copy not yet implemented for this tab")
        End If
    End Sub
    ''' <summary>
    ''' Warns when a StrValue cell with a value belongs to either SMTP password row, and returns the
    ''' user's Yes or No answer; any other cell gives OK. The row index is used directly as the list
    ''' index, so this relies on the grid rows being in list order.
    ''' </summary>
    Private Function CheckPasswordCell(cell As DataGridViewCell, dgv As DataGridView) As DialogResult
        If cell.ColumnIndex = DgvColIndexesConfig.StrValue AndAlso cell.Value IsNot Nothing Then
            Dim bs As BindingSource = DirectCast(dgv.DataSource, BindingSource)
            Dim bl As IList(Of Config) = DirectCast(bs.List, IList(Of Config))
            Dim cfg As Config = bl(cell.RowIndex)
            If cfg.Iid = ConfigIDs.ConfigID.EmailSmtpPassword OrElse cfg.Iid = ConfigIDs.ConfigID.L4SmtpPassword Then
                Return MessageBox.Show("For security reasons, the password(s) will not be copied to the clipboard" & vbCrLf & vbCrLf & "Do you want to abort the copy?", "Password(s) will not be copied", MessageBoxButtons.YesNo)
            End If
        End If
        Return DialogResult.OK
    End Function
    Private Sub OpenFileDialog1_HelpRequest(sender As Object, e As EventArgs) Handles ofdCustomFile.HelpRequest
        MessageBox.Show("Please choose a file to import")
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        MessageBox.Show(String.Format("Jalremex SSPR Maintenance program version {0}", My.Application.Info.Version.ToString), "About")
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        If tc1.SelectedIndex = tcPageNames.Config Then
            Paste(dgvConfig)
        ElseIf tc1.SelectedIndex = tcPageNames.CQs Then
            Paste(dgvCQs)
        Else
            MessageBox.Show("Global Paste has only been implemented for the Config and Canned-Questions tables." & vbCrLf & vbCrLf & "For textboxes, try using Paste from the textbox's right-click menu", "Global Paste not implemented here")
        End If
    End Sub
    ''' <summary>
    ''' Pastes tab-separated clipboard text into the grid, starting at the one selected cell. Values
    ''' that would fall outside the grid are dropped, and read-only cells are skipped. For example,
    ''' with the anchor at row 2, column 1, "a&lt;tab&gt;b" then "c&lt;tab&gt;d" fill (2,1)=a,
    ''' (2,2)=b, (3,1)=c and (3,2)=d.
    ''' </summary>
    Private Sub Paste(dgv As DataGridView)
        If dgv.SelectedCells.Count <> 1 Then
            MessageBox.Show("Please select the single top-left cell where pasting should start", "Select a single cell")
            Return
        End If
        ' Rows end in CR LF, or LF alone as Mono's grids copy them.
        Dim rows() As String = Clipboard.GetText().Split({vbCrLf, vbLf}, StringSplitOptions.None)
        Dim j As Integer = 0, i As Integer = 0
        For Each r As String In rows
            Dim cols() As String = r.Split({vbTab}, StringSplitOptions.None)
            ' The first column is trimmed here, and every value is trimmed again when it is
            ' assigned.
            cols(0) = cols(0).Trim
            i = 0
            For Each c As String In cols
                Dim cel As DataGridViewCell = dgv.SelectedCells(0)
                Dim i0 As Integer = cel.ColumnIndex
                Dim j0 As Integer = cel.RowIndex
                ' The bounds are measured from the anchor: i must stay below the columns remaining
                ' to the right, and j below the rows remaining below.
                If i < dgv.ColumnCount - i0 And j < dgv.RowCount - j0 Then
                    Dim dgvc As DataGridViewCell = dgv.Rows(j + j0).Cells(i + i0)
                    If Not dgvc.ReadOnly Then dgvc.Value = c.Trim
                End If
                i += 1
            Next
            j += 1
        Next
    End Sub
    Private Sub tsmiCQDel_Click(sender As Object, e As EventArgs) Handles tsmiCQDel.Click
        Dim tsmi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim f2 As New f2DelQ(Me) With {.Tag = tsmi.Tag}
        Dim r As DialogResult = f2.ShowDialog()
        ' The changes are saved and the grid refreshed only when the delete dialog ends with OK.
        If r = DialogResult.OK Then
            SaveChangesToDB()
            bsCQs.ResetBindings(False)
        End If
    End Sub
    Private Sub dgvCQs_RowContextMenuStripNeeded(sender As Object, e As DataGridViewRowContextMenuStripNeededEventArgs) Handles dgvCQs.RowContextMenuStripNeeded
        ' The row's bound item is put in the delete item's Tag, which tsmiCQDel_Click hands to the
        ' delete dialog.
        Dim cqItem As Object = bsCQs(e.RowIndex)
        tsmiCQDel.Tag = cqItem
        e.ContextMenuStrip = cmsCQ
    End Sub
    Private Sub dgvCQs_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvCQs.CellMouseClick, dgvDoms.CellMouseClick
        ' Mono's grid never raises RowContextMenuStripNeeded: there a right click on a row asks for the menu.
        If e.Button <> MouseButtons.Right OrElse e.RowIndex < 0 OrElse Type.GetType("Mono.Runtime") Is Nothing Then Return
        ' The arguments are built here so the row handler can fill in ContextMenuStrip. If a
        ' handler sets no menu, it stays Nothing and no menu is shown.
        Dim a As New DataGridViewRowContextMenuStripNeededEventArgs(e.RowIndex)
        If sender Is dgvDoms Then dgvDoms_RowContextMenuStripNeeded(sender, a) Else dgvCQs_RowContextMenuStripNeeded(sender, a)
        a.ContextMenuStrip?.Show(Cursor.Position)
    End Sub

    Private Sub btnUpdaeUC_Click(sender As Object, e As EventArgs) Handles btnUpdaeUC.Click
        Dim f2 As New f2UpdateCQUC(Me)
        f2.ShowDialog()
        ' The grid is refreshed whatever the dialog returns.
        bsCQs.ResetBindings(False)
    End Sub
End Class
