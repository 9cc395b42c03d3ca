Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

Public Class f2ImportV2DB

    Private myStream As StreamReader = Nothing

    Private progSB As New System.Text.StringBuilder(200)

    Private f1 As f1Maint

    Private background As Boolean

    Private _msg As String

    ' Local copy of the current computer name or IP address
    Private ra As String = String.Empty

    Private Structure ISQ_Result
        Public ResultString As String
        Public Replaced As Boolean
        Public QID As Integer
        Public SameAns As Boolean
    End Structure

    Private Class backgroundWorkerResult
        Public status As Integer
        Public ucnt As Integer
        Public qcnt As Integer
        Public ecnt As Integer
        Public bcnt As Integer
        Public rcnt As Integer
        Public scnt As Integer
        Public warnStr As String
        Public ex As Exception
        Public cancelled As Boolean
    End Class

    Dim updtTxtBoxDlgt As UpdateTextBoxDelegate = AddressOf UpdateTextBox

    Protected Friend ReadOnly Property ExitMsg As String
        Get
            Return _msg
        End Get
    End Property

    Private Sub btnChooseFile_Click(sender As System.Object, e As System.EventArgs) Handles btnV2Input.Click
        Dim ofd As OpenFileDialog = ofdImportV2Db
        Dim tfn As String = My.Settings.ImportInput
        ' If no saved file path or file path retrieved from settings no longer exists, find the latest folder
        If String.IsNullOrWhiteSpace(tfn) OrElse Not My.Computer.FileSystem.FileExists(tfn) Then
            Dim targetPath As String = chkV2dir(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86))
            If Not String.IsNullOrEmpty(targetPath) Then
                ofd.InitialDirectory = targetPath
            Else
                targetPath = chkV2dir(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
                If Not String.IsNullOrEmpty(targetPath) Then ofd.InitialDirectory = targetPath
            End If
            ofd.FileName = "SEMPwdResetSvr.txt"
        Else
            ofd.InitialDirectory = IO.Path.GetDirectoryName(tfn)
            ofd.FileName = IO.Path.GetFileName(tfn)
        End If
        Dim dlgRes As DialogResult = ofd.ShowDialog
        If dlgRes = Windows.Forms.DialogResult.OK Then
            tbV2Input.Text = ofd.FileName
            My.Settings.ImportInput = ofd.FileName
            btnV2Output.Enabled = True
            tsslResult.Text = "Waiting for Sort Output File selection"
        End If
    End Sub

    Private Function chkV2dir(ByVal bdir As String) As String
        Dim targetPath As String = My.Computer.FileSystem.CombinePath(bdir, "Jalremex AG\Password Reset\Database")
        If My.Computer.FileSystem.DirectoryExists(targetPath) Then Return targetPath
        Return String.Empty
    End Function

    Private Sub btnV2Output_Click(sender As System.Object, e As System.EventArgs) Handles btnV2Output.Click
        Dim ofd As OpenFileDialog = ofdImportV2Db
        ' Verify that Input file still exists. If not return
        If Not My.Computer.FileSystem.FileExists(ofd.FileName) Then
            MessageBox.Show("Please choose an existing V2 database file to sort")
            Return
        End If
        Dim sfd As SaveFileDialog = sfdSortedOutput
        sfd.FileName = ofd.SafeFileName.Replace(".txt", "Sorted.txt")
        Dim dlgRes As DialogResult = sfd.ShowDialog
        If dlgRes = Windows.Forms.DialogResult.OK Then
            tbSortOutput.Text = sfd.FileName
            ' Enable the Sort button
            btnSort.Enabled = True
            tsslResult.Text = "Ready to sort file"
        End If
    End Sub

    Private Sub tc1_Selected(sender As System.Object, e As System.Windows.Forms.TabControlEventArgs) Handles tc1.Selected
        If e.TabPageIndex <> 1 Then Return
        Dim ofd As OpenFileDialog = ofdSortedInput
        Dim fn As String = tbSortedInput.Text
        ' If the sorted input file box is not blank, check if file still exists
        If Not String.IsNullOrWhiteSpace(fn) AndAlso My.Computer.FileSystem.FileExists(fn) Then
            ofd.FileName = fn
            btnImportStartCancel.Enabled = True
            Return
        Else
            ' Set Sorted output file name in the Import tab if it exists
            Dim fn2 As String = tbSortOutput.Text
            If Not String.IsNullOrWhiteSpace(fn2) AndAlso My.Computer.FileSystem.FileExists(fn2) Then
                ofd.FileName = fn2
                tbSortedInput.Text = fn2
                btnImportStartCancel.Enabled = True
            Else
                btnImportStartCancel.Enabled = False
            End If
        End If

    End Sub

    Private Sub btnLocateFile_Click(sender As System.Object, e As System.EventArgs) Handles btnLocateFile.Click
        Dim ofd As OpenFileDialog = ofdSortedInput

        Dim fn As String = My.Settings.ImportSorted
        ' If there is a saved file path or file path retrieved from settings still exists, set it for defaults
        If Not String.IsNullOrWhiteSpace(fn) AndAlso My.Computer.FileSystem.FileExists(fn) Then
            ofd.InitialDirectory = IO.Path.GetDirectoryName(fn)
            ofd.FileName = IO.Path.GetFileName(fn)
        End If

        Dim dlgRes As DialogResult = ofd.ShowDialog

        If dlgRes = DialogResult.OK Then
            tbSortedInput.Text = ofd.FileName
            My.Settings.ImportSorted = ofd.FileName
        End If
        Dim fn2 As String = tbSortedInput.Text
        btnImportStartCancel.Enabled = Not String.IsNullOrWhiteSpace(fn2) AndAlso My.Computer.FileSystem.FileExists(fn2)
    End Sub

    Private Sub btnSort_Click(sender As System.Object, e As System.EventArgs) Handles btnSort.Click
        Dim input As String = tbV2Input.Text
        Dim output As String = tbSortOutput.Text

        If input.Length = 0 OrElse output.Length = 0 Then
            MessageBox.Show("Please choose the input and output files to use")
            Return
        End If

        btnSort.Enabled = False
        btnV2Input.Enabled = False
        btnV2Output.Enabled = False

        Dim ofd As OpenFileDialog = ofdImportV2Db

        TextBox1.AppendText($"Sorting File:{vbCrLf}{input} to{vbCrLf}{output}")

        Dim tfn0 As String = My.Computer.FileSystem.GetTempFileName

        Dim sw As StreamWriter = Nothing

        Try
            sw = My.Computer.FileSystem.OpenTextFileWriter(tfn0, False, System.Text.Encoding.ASCII)

            ' Percent signs in the file names must be doubled so that the batch file does not expand them
            Dim s As String = $"Sort < ""{input.Replace("%", "%%")}"" > ""{output.Replace("%", "%%")}"""
            sw.WriteLine(s)
            sw.WriteLine("if errorlevel 1 pause")
            sw.Close()
            sw = Nothing

            Dim tfn As String = tfn0.Replace(".tmp", ".bat")
            My.Computer.FileSystem.RenameFile(tfn0, My.Computer.FileSystem.GetName(tfn))

            ' The batch file runs through cmd /c, as the Windows shell runs one (Mono's shell opens
            ' no batch file).
            Dim psi As New ProcessStartInfo("cmd", $"/c ""{tfn}""")
            psi.ErrorDialog = True
            Dim resultInt As Integer
            Using useProc As Process = Process.Start(psi)
                useProc.WaitForExit()
                resultInt = useProc.ExitCode
            End Using
            TextBox1.AppendText(vbCrLf)
            If resultInt = 0 Then
                My.Computer.FileSystem.DeleteFile(tfn)
            Else
                TextBox1.AppendText($"An error occurred on the sort.{vbCrLf}The temporary batch file with the sort command has not been deleted since it may help resolve the error encountered.{vbCrLf}The file is: {tfn}{vbCrLf}")
            End If

            Dim resultStr As String = "Success"
            If resultInt <> 0 Then resultStr = resultInt.ToString("X")
            TextBox1.AppendText("Sort final status: " & resultStr)
        Catch ex As Exception
            TextBox1.AppendText($"{vbCrLf}The following exception occurred on the sort:{vbCrLf}{ex.ToString}")
        Finally
            If sw IsNot Nothing Then sw.Close()
        End Try

        btnSort.Enabled = True
        btnV2Input.Enabled = True
        btnV2Output.Enabled = True

    End Sub

    Private Sub btnImportStartCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnImportStartCancel.Click
        If tbSortedInput.Text.Length <= 0 Then
            MessageBox.Show("Please choose a sorted V2 file to import")
            Return
        End If
        ' If the import IS running, cancel the import
        Dim myButton As Button = DirectCast(sender, Button)
        Dim res As String = String.Empty
        If myButton.Text <> "Start File Import" Then
            bgwImport.CancelAsync()
            myButton.Text = "Start File Import"
            myButton.Refresh()
            btnSaveResultsEnable()
        Else
            ' Otherwise if the import is NOT running, start the import
            tbResults.Text = "Importing " + ofdSortedInput.FileName
            f1.v2QReplace = ckbReplaceAns.Checked
            If ckbReplaceAns.Checked Then tbResults.AppendText(vbCrLf & vbTab & "Note: Replacing existing answers")
            f1.v2SuppAlertEmail = ckbSuppEmail.Checked
            If ckbSuppEmail.Checked Then tbResults.AppendText(vbCrLf & vbTab & "Note: Suppressing alert emails")
            ' Start file import
            res = Import(ofdSortedInput.FileName, myButton, ckbReplaceAns.Checked, ckbSuppEmail.Checked)
            If Not String.IsNullOrWhiteSpace(res) Then
                tbResults.AppendText(vbCrLf & res)
                MessageBox.Show(res)
            End If
        End If
        btnSaveResultsEnable()
    End Sub

    Protected Friend Function Import(ByVal fn As String, ByVal btn As Button, ByVal replAns As Boolean, ByVal suppEmail As Boolean) As String

        Dim res As String = String.Empty

        ' Refresh the count of enabled users used by the license-limit checks
        Using db1 As New Database1Entities(Gbl.DB1EConnectionString)
            Log4.Debug("F2ImportV2DB.Import calling GetDBEnabledUsers")
            Call AppConfig.GetDBEnabledUsers(db1)
        End Using

        Try
            If Not bgwImport.IsBusy Then myStream = New StreamReader(fn, System.Text.Encoding.ASCII)
            If myStream IsNot Nothing Then
                With bgwImport
                    If Not .IsBusy Then
                        .RunWorkerAsync(myStream)
                        ' Once the call to RunWorkerAsync is over, the parent button's text should be switched to Cancel if the bgw has started
                        If btn IsNot Nothing AndAlso bgwImport.IsBusy Then
                            btn.Text = "Cancel File Import"
                            btn.Refresh()
                            btnSaveResultsEnable()
                        End If
                    End If
                End With
            End If

        Catch ex As Exception
            res = "Error reading file. Original error: " & ex.Message
        End Try
        Return res
    End Function

    Private Sub btnSaveResultsEnable()
        btnSaveResults.Enabled = Not String.IsNullOrWhiteSpace(tbResults.Text)
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwImport.DoWork
        Dim bw As System.ComponentModel.BackgroundWorker = DirectCast(sender, System.ComponentModel.BackgroundWorker)

        ' Return results as needed in a backgroundWorkerResult object
        Dim bgwr As New backgroundWorkerResult
        e.Result = bgwr

        ' Count users, questions and errors
        Dim ecnt As Integer ' Error count
        Dim bcnt As Integer ' Blank ans count
        Dim qcnt As Integer ' Question count = answers counted
        Dim rcnt As Integer ' Replace count
        Dim scnt As Integer ' "Same" count
        Dim ucnt As Integer ' User count

        Dim res As String ' Result string
        Dim lastDom As String = String.Empty ' Used to track the domain\user of the last line processed
        Dim lastLogin As String = String.Empty ' Used to track the domain\user of the last line processed
        Dim linecnt As Integer
        Dim lineFormat As String = "^(.+\\.+?)\t(.+?)\t(.+)$"
        Dim hintStr As String
        Dim usr As DB.UserRec = Nothing ' User record of the last user processed

        Try

            Dim argSTR As System.IO.StreamReader = CType(e.Argument, System.IO.StreamReader)
            'Loop through the IO.StreamReader
            Do
                If bw.CancellationPending Then
                    ' Need to set result even on cancel to publish amount of users/answers imported before cancel
                    ' NOTE: readline should give the correct count
                    bgwr.cancelled = True
                    bgwr.ucnt = ucnt
                    bgwr.qcnt = qcnt
                    Return
                End If
                Dim s As String = argSTR.ReadLine()
                ' If the end of the file has been reached then publish the counts
                If IsNothing(s) Then
                    bgwr.ucnt = ucnt
                    bgwr.qcnt = qcnt
                    bgwr.ecnt = ecnt
                    bgwr.bcnt = bcnt
                    bgwr.rcnt = rcnt
                    bgwr.scnt = scnt
                    Return
                End If
                ' Increment the line count at each read
                linecnt += 1
                ' Split the record into domain\user, question and answer. Note: V2 also uses the tab char to separate answer text from hint text
                Dim m As Match = Regex.Match(s, lineFormat, RegexOptions.IgnoreCase)
                Dim myGroups As GroupCollection = m.Groups
                If myGroups.Count = 4 Then
                    Dim domlogin As String() = myGroups(1).Value.Split(Gbl.DomSepChrs)
                    If domlogin.Length <> 2 Then
                        res = $"Unexpected Domain\User syntax ignored in line {linecnt}...{vbCrLf}{s}"
                        ecnt += 1
                        Invoke(updtTxtBoxDlgt, {res})
                        Continue Do
                    End If
                    Dim domNm As String = domlogin(0)
                    Dim loginNm As String = domlogin(1)
                    Dim domObj As Domain = (From tv In CType(f1.bsDomain.List, System.ComponentModel.BindingList(Of Domain))
                                 Where tv.DomainName.Equals(domNm, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
                    ' Don't display all this info or look the user up again if it's the same user as the last one processed
                    If String.Compare(domNm, lastDom, True) <> 0 OrElse String.Compare(loginNm, lastLogin, True) <> 0 Then
                        res = $"Processing user {domNm}\{loginNm} starting at line {linecnt}"
                        Invoke(updtTxtBoxDlgt, {res})
                        lastDom = domNm
                        lastLogin = loginNm

                        If IsNothing(domObj) Then
                            usr = Nothing
                        Else
                            usr = Gbl.UserRecGetOrAddNoEmailNoActivity(domNm, loginNm)
                            ' First check if the user is new. If a user is new and we are over our license count limit, don't add any other users
                            If Not IsNothing(usr) Then
                                If AppConfig.LicUsers > 0 Then
                                    Dim countDiff As Integer = (AppConfig.LicUsers - AppConfig.LicDBCnt)
                                    ' Check if the user count is found to be over the license limit
                                    If countDiff < 0 Then

                                        res = "Unable to add new user - license-limit on enabled users has been exceeded"
                                        ' Update the text box on the main thread
                                        Invoke(updtTxtBoxDlgt, {res})
                                        ecnt += 1

                                        ' Throw exception and end here
                                        Dim ex As New ApplicationException(res)
                                        Throw ex
                                    ElseIf countDiff <= AppConfig.LicUserWarnThreshold Then
                                        ' Save the warning to be displayed when the import completes
                                        res = $"Warning - you are now within {countDiff.ToString} of your {AppConfig.LicUsers} enabled-users license limit"
                                        bgwr.warnStr = res
                                        ' Update the text box on the main thread
                                        Invoke(updtTxtBoxDlgt, {res})
                                    End If
                                End If
                                ucnt += 1
                            End If
                        End If
                    End If

                    ' Insert the answer record
                    If usr Is Nothing Then
                        If IsNothing(domObj) Then
                            res = $"At line {linecnt}: Domain |{domNm}| does not exist in the V3 database so user {domNm}\{loginNm} cannot be added. Please first define the domain, then try the import again."
                        Else
                            res = $"At line {linecnt}: DB error encountered for user {domNm}\{loginNm}"
                        End If
                        Invoke(updtTxtBoxDlgt, {res})
                        ecnt += 1
                    Else
                        Dim part3 As String = myGroups(2).Value
                        Dim part4 As String = myGroups(3).Value
                        Dim part4arr As String() = part4.Split(Gbl.UserDataSepChr, StringSplitOptions.None)
                        If (part4arr.Length < 1 OrElse part4arr.Length > 2) Then
                            res = $"Unexpected answer [hint] syntax ignored in line {linecnt}...{vbCrLf}{s}"
                            Invoke(updtTxtBoxDlgt, {res})
                            ecnt += 1
                            Continue Do

                        End If

                        Dim hint As String = part4arr(0)
                        hintStr = String.Empty

                        If part4arr.Length > 1 Then
                            hintStr = part4arr(1)
                        End If

                        qcnt += 1

                        ' Check for blank answer strings and ignore blank answer Qs
                        If String.IsNullOrWhiteSpace(hint) OrElse hint.Equals("md5:") Then
                            res = $"Blank answer ignored at line {linecnt}...{vbCrLf}{s}"
                            Invoke(updtTxtBoxDlgt, {res})
                            bcnt += 1
                            ecnt += 1
                            Continue Do
                        End If

                        Dim insResult As ISQ_Result = InsertSQ(usr, part3, hint, hintStr, f1.v2QReplace, My.Computer.Name)
                        If String.IsNullOrWhiteSpace(insResult.ResultString) Then
                            ' Do email alert here if creating a new answer
                            If Not insResult.SameAns Then
                                SendUserQAddEmailAlert(usr, insResult.Replaced, insResult.QID)
                                If insResult.Replaced Then rcnt += 1 ' Add to replaced
                            End If
                        Else
                            res = $"{insResult.ResultString} at line {linecnt}"

                            ' Update the text box on the main thead
                            Invoke(updtTxtBoxDlgt, {res})

                            If insResult.SameAns Then
                                scnt += 1 ' Add to same count and not to error
                            Else
                                ecnt += 1
                            End If
                        End If
                    End If

                    ' Update progress whenever the previous progress text has been displayed
                    If progSB.Length = 0 Then
                        progSB.Append(String.Format("Running: U's={0,-10:#,0} Q's={1,-10:#,0} Same={2,-10:#,0} Repl={3,-10:#,0} Errs={4,-10:#,0} Blank={5,-10:#,0}", ucnt, qcnt, scnt, rcnt, ecnt, bcnt))
                        bw.ReportProgress(0)
                    End If
                End If
            Loop
        Catch ex As Exception
            bgwr.status = 1
            bgwr.ex = ex
            bgwr.ecnt = ecnt
            bgwr.bcnt = bcnt
            bgwr.scnt = scnt
            bgwr.rcnt = rcnt
            bgwr.qcnt = qcnt
            bgwr.ucnt = ucnt
        End Try
    End Sub

    Private Sub SendUserQAddEmailAlert(ByVal ur As DB.UserRec, ByVal rplcd As Boolean, ByVal qid As Integer)

        If AppConfig.SuppressQAddAlert Then Return

        Dim toUser As String = Email.EmailStringsConcat(ur.EmailMain, ur.EmailAddl)
        Dim subj As String = My.Resources.MT003s
        Dim fmtr As String = My.Resources.MT004f
        If rplcd Then fmtr = My.Resources.MT005f
        Dim body As String = String.Format(fmtr, vbCrLf, ra, qid)

        Dim cc As String = AppConfig.EmailUserAlertCc
        Dim bcc As String = AppConfig.EmailUserAlertBcc

        If f1.v2SuppAlertEmail Then
            cc = String.Empty
            bcc = String.Empty
        End If

        Email.SendUserAlertEmail(toUser, cc, bcc, subj, ur.Domain, ur.Name, body, "V2ImportQuestionAdded_Email")
    End Sub

    ' Assume empty q has already been filtered out
    Private Function InsertSQ(ByVal ur As DB.UserRec, ByVal q As String, ByVal a As String, ByVal h As String, ByVal rpl As Boolean, ByVal ipAddr As String) As ISQ_Result

        Dim res As New ISQ_Result

        Dim q2 As String = CompressWhitespace.CompressAllWhite(q.Trim)
        Dim q3 As String = q2.ToLower
        Dim a2 As String = CompressWhitespace.CompressAllWhite(a.Trim.ToLower) ' answer
        Dim a3 As String = CompressWhitespace.CompressAllWhite(h.Trim) ' hint

        ' Calculate the md5-hash of the answer
        Dim ansMd5 As Byte()

        ' Convert from passed-in Md5 answer
        If a2.StartsWith("md5:") Then
            a2 = a2.Substring(4)
            Dim ans As New System.Text.StringBuilder(a2)
            ' Remove any dashes
            ans.Replace("-", String.Empty)
            ' Verify that length squares with hex conversion
            If ans.Length <> 32 Then
                res.ResultString = "MD5 answer is not in expected format"
                Return res
            End If
            ' Convert hex string to bytes
            ansMd5 = Crypto.HexToBytes(ans.ToString)
            ' Convert low-byte to high-byte by switching every 2 bytes in the array
            Dim i As Integer
            For i = 0 To ansMd5.GetUpperBound(0) Step 2
                Array.Reverse(ansMd5, i, 2)
            Next
        Else
            ansMd5 = Crypto.CalculateMd5FromString(a2)
        End If

        ' First assume answer is new
        Dim desiredCqid As Integer = 0

        ' Check the question against the configured question texts to find its CQID
        For Each myObj As f1Maint.cqval In f1.DBcurCQvals
            If myObj.Iid <> 0 Then
                If String.Equals(Gbl.RemoveEndPunc(CompressWhitespace.CompressAllWhite(myObj.val.Trim.ToLower)), Gbl.RemoveEndPunc(q3)) Then
                    desiredCqid = myObj.Iid
                    Exit For
                End If
            End If
        Next


        ' Calculate hash of provided hint
        Dim hintText As String = a3.ToLower
        Dim hintNoEndPuncText As String = Gbl.RemoveEndPunc(hintText)
        Dim questionText As String = q2.ToLower
        Dim questionNoEndPuncText As String = Gbl.RemoveEndPunc(questionText)

        ' Calculate the md5-hashes of the hint and the question
        Dim hintMd5 As Byte() = Crypto.CalculateMd5FromString(hintText)
        Dim hintNoEndPuncMd5 As Byte() = Crypto.CalculateMd5FromString(hintNoEndPuncText)
        Dim qNoEndPuncMd5 As Byte() = Crypto.CalculateMd5FromString(questionNoEndPuncText)
        Dim questionMd5 As Byte() = Crypto.CalculateMd5FromString(questionText)

        ' Given that the answer is new and the hint is only used for comparing to the answer, also check
        ' against the hint
        If Gbl.BytesEqual(questionMd5, ansMd5) OrElse Gbl.BytesEqual(qNoEndPuncMd5, ansMd5) Then
            ' "ResultString" is essentially an error return string - if it is populated it's an error
            res.ResultString = "Answer too similar to the question"
            Return res
        End If

        If Gbl.BytesEqual(hintNoEndPuncMd5, ansMd5) OrElse Gbl.BytesEqual(hintMd5, ansMd5) Then
            res.ResultString = "Answer too similar to the hint"
            Return res
        End If

        ' Check if this user already has this answer
        For Each myUqObj As UQ In ur.UQs

            ' don't compare against the same question
            If desiredCqid <> 0 AndAlso desiredCqid = myUqObj.CQQID Then Continue For

            ' If the answer matches then do not lookup this question
            If Gbl.BytesEqual(ansMd5, myUqObj.QAnsMd5) Then
                res.ResultString = "Answer too similar to an existing answer"
                Return res
            End If
        Next

        ' Find the existing answer by the current user to this question
        For Each myUqObj As UQ In ur.UQs
            ' See if the desired CQID has been found
            If desiredCqid <> 0 AndAlso desiredCqid = myUqObj.CQQID Then

                ' Replacement is only permitted if requested (f1.v2QReplace)
                If rpl Then
                    ' If the question has been found, first check if new and existing answers identical
                    If Gbl.BytesEqual(ansMd5, myUqObj.QAnsMd5) Then
                        ' New and old answers are identical, so don't need to update and send a message back to the calling routine
                        res.ResultString = "Answer same for CQID " + desiredCqid.ToString
                        ' Replaced is only set true if base answer copy is replaced
                        res.SameAns = True
                        Return res
                    End If

                    ' Question already has a different answer, so exit loop and do ordinary insert at the end
                    Invoke(updtTxtBoxDlgt, {"Updating answer for CQID " + desiredCqid.ToString})

                    res.QID = myUqObj.QID
                    res.Replaced = True
                    ' Exit the loop which searches for same CQID 
                    Exit For
                Else ' Otherwise skip question processing if v2QReplace is not true
                    res.ResultString = "Same question already exists for this user"
                    Return res
                End If
            End If
        Next

        ' Inserts the value in the UQ table
        Log4.Info("Doing QInsert")
        Dim qid As Integer = 0
        res.ResultString = Gbl.QInsert(ur, desiredCqid, q2, ansMd5, a3, ipAddr, qid)
        res.QID = qid
        Return res
    End Function


    ' Display MyString on a TextBox Control
    Delegate Sub UpdateTextBoxDelegate(ByVal myString As String)

    Public Sub UpdateTextBox(ByVal myString As String)
        If tbResults.TextLength > 0 Then tbResults.AppendText(vbCrLf)
        tbResults.AppendText(myString)
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwImport.ProgressChanged
        ' Ordinarily we DON'T have any progress % displayable for databases

        If progSB.Length > 0 Then
            tsslResult.Text = progSB.ToString
            progSB.Length = 0
        End If

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwImport.RunWorkerCompleted

        ' Update the results box and also the Status strip with final results
        Dim resStr As String = "Final status: Unknown"
        Dim bgwr As backgroundWorkerResult = CType(e.Result, backgroundWorkerResult)
        If bgwr.status <> 0 Then
            ' An exception occurred
            resStr = "Exception importing V2 database: " + bgwr.ex.Message

        ElseIf bgwr.cancelled Then
            resStr = $"Import Canceled after {bgwr.ucnt} users and {bgwr.qcnt} questions imported"

        ElseIf e.Error IsNot Nothing Then
            resStr = "Error: " + e.Error.Message
        Else
            resStr = String.Format("Import Complete: users={0} questions={1} same={2} replaced={3} errors={4} blank={5} ",
                                   bgwr.ucnt, bgwr.qcnt, bgwr.scnt, bgwr.rcnt, bgwr.ecnt, bgwr.bcnt)

        End If
        tsslResult.Text = resStr
        tbResults.AppendText(vbCrLf & resStr)

        If Not String.IsNullOrWhiteSpace(_msg) Then _msg &= vbCrLf
        _msg &= resStr

        If myStream IsNot Nothing Then
            myStream.Close()
            myStream = Nothing
        End If

        If Not String.IsNullOrWhiteSpace(bgwr.warnStr) Then
            tbResults.AppendText(vbCrLf & bgwr.warnStr)
            If Not background Then MessageBox.Show(bgwr.warnStr, "Licensed-Users Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        If background Then
            Me.Close()
            Return
        End If

        btnImportStartCancel.Text = "Start File Import"
        btnImportStartCancel.Refresh()

    End Sub

    Public Sub New(ByVal f1 As f1Maint)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.f1 = f1

    End Sub

    Public Sub New(ByVal f1 As f1Maint, ByVal background As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.f1 = f1
        Me.background = background

    End Sub

    Private Sub ofdImportV2Db_HelpRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ofdImportV2Db.HelpRequest
        MessageBox.Show("The V2 database file is a text file named SEMPwdResetSvr.txt which is usually located on the system hosting the Central Service component of Password Reset in the ""C:\Program Files (x86)\Jalremex AG\Password Reset\Database"" folder. For Windows versions that don't have a ""Program Files (x86)"" folder, the ""Jalremex AG"" folder will be found in the ""Program Files"" folder.")
    End Sub

    Private Sub ofdSortedInput_HelpRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ofdSortedInput.HelpRequest
        MessageBox.Show("Please select the sorted database file created in the previous tab")
    End Sub

    Private Sub btnSaveResults_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveResults.Click
        Dim sfd As SaveFileDialog = sfdResults
        Dim s1 As String = "_Log_" & System.DateTime.Now.ToString("yyMMdd_HHmmss") & ".txt"
        sfd.FileName = ofdSortedInput.SafeFileName.Replace(".txt", s1)
        If sfd.ShowDialog = DialogResult.OK Then
            Try
                IO.File.WriteAllText(sfd.FileName, tbResults.Text)
            Catch ex As Exception
                MessageBox.Show("Exception saving results: " & ex.ToString)
            End Try
        End If

    End Sub

    Protected Friend Sub SaveResults()
        If String.IsNullOrWhiteSpace(tbResults.Text) Then Return
        Dim s1 As String = "_Log_" & System.DateTime.Now.ToString("yyMMdd_HHmmss") & ".txt"

        Dim outFile As String = f1.v2file.Replace(".txt", s1)

        IO.File.WriteAllText(outFile, tbResults.Text)
    End Sub

    Private Sub f2ImportV2DB_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Disable the tab control if running in background mode
        If background Then tc1.Enabled = False
        ' Run a query to get the current IP address
        Try
            ' NOTE: Normally dnshostname = my computer name, so use that in the event 
            ' that a valid IP address isn't returned
            ra = (From ip In Dns.GetHostEntry(Dns.GetHostName).AddressList
                  Where ip.AddressFamily = AddressFamily.InterNetwork).FirstOrDefault.ToString
        Catch ex As Exception
            Log4.Error("Exception getting current system IPV4 address - using computer name instead:", ex)
        End Try
        ' Check that the address found above is a valid IPV4 address
        Dim qstr() As String = ra.Split({"."c}, StringSplitOptions.RemoveEmptyEntries)
        Dim inum As Integer
        Dim vAddress As Boolean = False
        If qstr.Count = 4 Then
            vAddress = True
            For Each s As String In qstr
                Log4.Debug("Checking ip quartet=" & s)
                If Not Int32.TryParse(s, inum) Then
                    vAddress = False
                    Exit For
                End If
                If inum < 0 OrElse inum > 255 Then
                    vAddress = False
                    Exit For
                End If
            Next
        End If
        If Not vAddress Then
            Log4.Warn($"System IPV4 address didn't validate - using computer name instead: {System.Environment.MachineName}")
            ra = System.Environment.MachineName
        End If
    End Sub

    Private Sub f2ImportV2DB_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Not background Then Return
        Dim s As String = "Importing " & f1.v2Import
        tbResults.AppendText(s)
        _msg = s
        _msg &= vbCrLf & Import(f1.v2Import, Nothing, f1.v2QReplace, f1.v2SuppAlertEmail)
    End Sub

    Private Sub f2ImportV2DB_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If background Then SaveResults()
    End Sub

End Class
