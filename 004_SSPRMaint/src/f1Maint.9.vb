' Loads, saves and commits license files and looks up and administers individual users on this
' maintenance form. A license file is parsed into a License object and shown in tbNewLic.
' Committing parses that text again and copies every field into both AppConfig and blDBConfigFull
' through LicToAppConfig and doVal, before SaveChangesToDB runs; LicFromAppConfig rebuilds a
' License the other way. btnSelect_Click fills _uid and _ur, and the display, disable and lockout
' handlers refuse to run while _uid is not positive. The two handlers that read from the database
' share DB1Ents: each creates a temporary context only when none exists, and disposes only the one
' it created.
Imports MaintClassLibrary.Email
Imports SSPRMaint.TraceHelper          'just used for member name
Imports System.ComponentModel
Imports System.Data.Entity.Core.Objects
Imports mLog4
Imports MaintClassLibrary.Enums

Partial Public Class f1Maint
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Reads the chosen file as UTF-8 and trims it, then parses it with LoadLicenseFromPAK, where
   ''' any non-blank return is a parse error. It shows the result in tbNewLic with its validity,
   ''' termination and support labels. Nothing is committed here: btnLicCommit_Click later parses
   ''' the text from tbNewLic.
   ''' </summary>
   Private Sub btnLicLoad_Click(sender As Object, e As EventArgs) Handles btnLicLoad.Click
      With ofdLicLoad
         If .ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim stream As System.IO.FileStream = Nothing
            Dim licText As String
            Dim reader As System.IO.StreamReader = Nothing
            Try
               Dim lic As License
               ' Sharing Read, Write and Delete lets the file open even while another process
               ' holds it open for writing or deletion.
               stream = New System.IO.FileStream(.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read Or
                                  System.IO.FileShare.Write Or System.IO.FileShare.Delete)
               reader = New System.IO.StreamReader(stream, System.Text.Encoding.UTF8)
               licText = reader.ReadToEnd.Trim
               If String.IsNullOrWhiteSpace(licText) Then
                  MessageBox.Show(String.Format("The file {1} contains no text.{0}{0}Please locate a valid license PAK file to be loaded.", vbCrLf, .FileName),
                                  "Empty file not accepted")
                  Return
               End If
               lic = New License

               ' Splitting on CR and LF separately leaves an empty entry between each CRLF pair.
               ' For example, "a" CRLF "b" gives {"a", "", "b"}, and LoadLicenseFromPAK receives
               ' those empty entries too.
               Dim lines() As String = licText.Split({ControlChars.Cr, ControlChars.Lf})
               Dim verr As String = lic.LoadLicenseFromPAK(lines)
               If Not String.IsNullOrWhiteSpace(verr) Then
                  MessageBox.Show("License file did not parse successfully" & vbCrLf & vbCrLf & verr, "Invalid License")
                  Return
               End If
               ' The text shown is the license written back out by SaveLicenseAsPAK and joined
               ' with CRLF, not the raw file text, so commit parses this rebuilt form.
               licText = String.Join(vbCrLf, lic.SaveLicenseAsPAK)
               tbNewLic.Text = licText

               ' IsValid returns error text, and a blank result is treated as valid.
               If String.IsNullOrWhiteSpace(lic.IsValid) Then
                  SetupLabel(lblNewValid, "Valid", valClr)
               Else
                  SetupLabel(lblNewValid, "Not Valid", invalClr)
               End If

               ' A Termination of Nothing means no end date: the label shows TerminationAsString
               ' in the valid colour, set directly instead of through SetupLabel. A termination
               ' later than now shows valClr; one at or before now shows invalClr, so yesterday's
               ' date turns the label invalid.
               Dim termStr As String = lic.TerminationAsString
               If lic.Termination IsNot Nothing Then
                  Dim termDate As DateTime = CDate(lic.Termination)
                  If termDate > Date.Now Then
                     SetupLabel(lblNewTrial, termStr, valClr)
                  Else
                     SetupLabel(lblNewTrial, termStr, invalClr)
                  End If
               Else
                  lblNewTrial.Text = termStr
                  lblNewTrial.BackColor = valClr
               End If

               ' The maintenance term follows the same rule: Nothing counts as valid, a future
               ' date as valid, and a past date as invalid.
               termStr = lic.MaintTermAsString
               If lic.MaintTerm IsNot Nothing Then
                  Dim termDate As DateTime = CDate(lic.MaintTerm)
                  If termDate > Date.Now Then
                     SetupLabel(lblNewSupport, termStr, valClr)
                  Else
                     SetupLabel(lblNewSupport, termStr, invalClr)
                  End If
               Else
                  lblNewSupport.Text = termStr
                  lblNewSupport.BackColor = valClr
               End If
            Catch ex As Exception
               ' Any failure while reading or parsing is shown with the full exception text. The
               ' Finally block disposes the reader and then the stream, checking each for Nothing
               ' because the FileStream constructor can fail before either exists.
               MessageBox.Show(String.Format("Exception reading {1}{0}{2}", vbCrLf, .FileName, ex.ToString))
            Finally
               If reader IsNot Nothing Then
                  reader.Dispose()
               End If
               If stream IsNot Nothing Then
                  stream.Dispose()
               End If
            End Try
         End If
      End With
   End Sub

   Private Sub btnLicSave_Click(sender As Object, e As EventArgs) Handles btnLicSave.Click
      SaveLic()
   End Sub
   ''' <summary>
   ''' Writes the trimmed text of tbCurLic to the file chosen in sfdLic. It returns True only after
   ''' a successful write, and False when the box is blank, the dialog is cancelled or writing
   ''' throws.
   ''' </summary>
   Protected Friend Function SaveLic() As Boolean
      Dim licText As String

      licText = tbCurLic.Text.Trim
      If Not String.IsNullOrWhiteSpace(licText) Then
         With sfdLic
            Try
               If .ShowDialog = Windows.Forms.DialogResult.OK Then
                  ' OpenFile opens the file the user picked, and the Using block disposes the
                  ' writer, which flushes the text before the success message appears.
                  Using writer = New System.IO.StreamWriter(.OpenFile)
                     writer.Write(licText)
                  End Using
                  MessageBox.Show("Current license written to " & .FileName)
                  Return True
               End If
            Catch ex As Exception
               MessageBox.Show("Exception writing current license to " & .FileName & vbCrLf & vbCrLf & ex.ToString)
            End Try
         End With
      Else
         MessageBox.Show("There is no current license to save.", "No Current License")
      End If
      Return False
   End Function

   ''' <summary>
   ''' Parses tbNewLic again instead of trusting the earlier load, then copies the license into
   ''' AppConfig and the config entries. Only after that does it set _license and call
   ''' SaveChangesToDB, so the new values are in place when the save runs.
   ''' </summary>
   Private Sub btnLicCommit_Click(sender As Object, e As EventArgs) Handles btnLicCommit.Click
      Dim fileText As String = tbNewLic.Text.Trim

      If String.IsNullOrWhiteSpace(fileText) Then
         MessageBox.Show("There is no new license file to commit to the database.", "No New License")
         Return
      End If
      Dim lic As New License

      Dim lines() As String = fileText.Split({ControlChars.Cr, ControlChars.Lf})
      Dim verr As String = lic.LoadLicenseFromPAK(lines)
      If Not String.IsNullOrWhiteSpace(verr) Then
         MessageBox.Show("License file did not parse successfully" & vbCrLf & vbCrLf & verr, "Invalid License")
         Return
      End If

      ' A non-blank result from LicToAppConfig rejects the commit, and _license and
      ' SaveChangesToDB are then left alone.
      verr = LicToAppConfig(lic)
      If Not String.IsNullOrWhiteSpace(verr) Then
         MessageBox.Show("Bad lic: " & verr, "Bad license was not committed")
         Return
      End If

      _license = lic
      SaveChangesToDB()

      ' Once committed, the text moves to the current-license box and SetupLicCur refreshes that
      ' side. The new-license box is cleared, and its three labels return to "Not Valid" with the
      ' invalid colour.
      tbCurLic.Text = fileText
      SetupLicCur()
      tbNewLic.Text = String.Empty
      lblNewValid.Text = "Not Valid"
      lblNewValid.BackColor = invalClr
      lblNewTrial.Text = "Not Valid"
      lblNewTrial.BackColor = invalClr
      lblNewSupport.Text = "Not Valid"
      lblNewSupport.BackColor = invalClr
      MessageBox.Show("New license has been committed and it now your current license" & vbCrLf & vbCrLf &
                      "Website application pool and central service both need to be restarted to read the new license.", "New license committed")

      updateStatusLine()
   End Sub

   ''' <summary>
   ''' Performs the reverse of LicToAppConfig, filling the passed License from AppConfig properties.
   ''' It returns blank on success; on failure it shows a message box and returns the same error
   ''' text.
   ''' </summary>
   Private Function LicFromAppConfig(ByRef lic As License) As String
      Dim verr As String = String.Empty

      'this code is just temporary to get license here in the older appConfig format before a newer appconfig class was built (empty config)
      lic.Type = AppConfig.LicType
      lic.Format = AppConfig.LicFormat
      lic.Product = AppConfig.LicProduct
      lic.IssuedBy = AppConfig.LicIssuedBy
      lic.Created = AppConfig.LicCreated
      lic.Users = AppConfig.LicUsers
      lic.LicensedTo = AppConfig.LicTo
      lic.Options = AppConfig.LicOptions
      lic.Checksum = AppConfig.LicChecksum
      lic.Values = New List(Of LicenseValue)()

      lic.Termination = AppConfig.LicTerm
      ' DateTime.MaxValue is the value LicToAppConfig stores when a term is Nothing, and here it
      ' maps back to an empty Nullable. So a Termination of Nothing goes to MaxValue and back to
      ' Nothing.
      Dim temp As New Nullable(Of DateTime)
      If CDate(AppConfig.LicTerm) = DateTime.MaxValue Then
         lic.Termination = temp
      End If

      lic.MaintTerm = AppConfig.LicMaintTerm
      If CDate(AppConfig.LicMaintTerm) = DateTime.MaxValue Then
         lic.MaintTerm = temp
      End If

      LoadLicVal(AppConfig.LicVal0, lic)
      LoadLicVal(AppConfig.LicVal1, lic)
      LoadLicVal(AppConfig.LicVal2, lic)
      LoadLicVal(AppConfig.LicVal3, lic)
      LoadLicVal(AppConfig.LicVal4, lic)
      LoadLicVal(AppConfig.LicVal5, lic)
      LoadLicVal(AppConfig.LicVal6, lic)
      LoadLicVal(AppConfig.LicVal7, lic)
      LoadLicVal(AppConfig.LicVal8, lic)
      LoadLicVal(AppConfig.LicVal9, lic)

      ' Compares how many values ended up in lic.Values with the stored LicValCnt, and reports any
      ' mismatch as corruption before IsValid is checked.
      If lic.Values.Count <> CInt(AppConfig.LicValCnt) Then
         verr = "Error loading license from database - corruption detected"
         MessageBox.Show("License file did not parse successfully" & vbCrLf & vbCrLf & verr, "Invalid License")
         Return verr
      End If

      verr = lic.IsValid
      If Not String.IsNullOrWhiteSpace(verr) Then
         MessageBox.Show("License file did not parse successfully" & vbCrLf & vbCrLf & verr, "Invalid License")
         Return verr
      End If

      Return verr
   End Function
   ''' <summary>
   ''' Copies each license field into its AppConfig property and into the StrValue of a
   ''' blDBConfigFull entry. Created is stored as dd-MMM-yyyy text. A missing term becomes
   ''' DateTime.MaxValue in AppConfig, while the config entry receives the AsString form instead.
   ''' </summary>
   Protected Friend Function LicToAppConfig(ByVal lic As License) As String
      With lic
         AppConfig.LicType = .Type
         blDBConfigFull(198).StrValue = .Type
         AppConfig.LicFormat = .Format
         blDBConfigFull(201).StrValue = CStr(.Format)
         AppConfig.LicProduct = .Product
         blDBConfigFull(202).StrValue = .Product
         AppConfig.LicIssuedBy = .IssuedBy
         blDBConfigFull(203).StrValue = .IssuedBy
         AppConfig.LicCreated = .Created
         blDBConfigFull(204).StrValue = .Created.ToString("dd-MMM-yyyy")

         If IsNothing(.Termination) Then
            AppConfig.LicTerm = DateTime.MaxValue
         Else
            AppConfig.LicTerm = CDate(.Termination)
         End If

         blDBConfigFull(205).StrValue = .TerminationAsString
         If IsNothing(.MaintTerm) Then
            AppConfig.LicMaintTerm = DateTime.MaxValue
         Else
            AppConfig.LicMaintTerm = CDate(.MaintTerm)
         End If
         blDBConfigFull(206).StrValue = .MaintTermAsString

         AppConfig.LicUsers = .Users
         blDBConfigFull(207).StrValue = CStr(.Users)
         AppConfig.LicTo = .LicensedTo
         blDBConfigFull(208).StrValue = .LicensedTo
         AppConfig.LicOptions = .Options
         blDBConfigFull(209).StrValue = .Options
         AppConfig.LicChecksum = .Checksum
         blDBConfigFull(220).StrValue = .Checksum

         ' The value count is stored before the limit check. Only ten slots exist, LicVal0 to
         ' LicVal9 paired with entries 210 to 219, so more than 10 values returns an error.
         Dim llc As Integer = .Values.Count
         AppConfig.LicValCnt = llc
         blDBConfigFull(221).StrValue = llc.ToString

         If llc > 10 Then
            Return "License contains an unsupported number of values"
         End If
         ' Each doVal call fills slot idx from Values when idx is below the count, and blanks the
         ' slot otherwise. With 3 values, slots 0 to 2 are filled and slots 3 to 9 are emptied.
         doVal(llc, 0, AppConfig.LicVal0, blDBConfigFull(210).StrValue, .Values)
         doVal(llc, 1, AppConfig.LicVal1, blDBConfigFull(211).StrValue, .Values)
         doVal(llc, 2, AppConfig.LicVal2, blDBConfigFull(212).StrValue, .Values)
         doVal(llc, 3, AppConfig.LicVal3, blDBConfigFull(213).StrValue, .Values)
         doVal(llc, 4, AppConfig.LicVal4, blDBConfigFull(214).StrValue, .Values)
         doVal(llc, 5, AppConfig.LicVal5, blDBConfigFull(215).StrValue, .Values)
         doVal(llc, 6, AppConfig.LicVal6, blDBConfigFull(216).StrValue, .Values)
         doVal(llc, 7, AppConfig.LicVal7, blDBConfigFull(217).StrValue, .Values)
         doVal(llc, 8, AppConfig.LicVal8, blDBConfigFull(218).StrValue, .Values)
         doVal(llc, 9, AppConfig.LicVal9, blDBConfigFull(219).StrValue, .Values)

      End With

      Return String.Empty
   End Function
   ''' <summary>
   ''' Both targets are ByRef, so the caller's AppConfig property and config entry are written
   ''' directly. The config entry is assigned only when it is not already blank, so an empty entry
   ''' is left untouched.
   ''' </summary>
   Private Sub doVal(ByVal cnt As Integer, ByVal idx As Integer, ByRef aclv As String, ByRef blStrVal As String,
                     ByVal vals As IList(Of LicenseValue))
      If cnt > idx Then
         aclv = vals(idx).ToString
         blStrVal = aclv
      Else
         aclv = String.Empty
         If Not String.IsNullOrWhiteSpace(blStrVal) Then
            blStrVal = String.Empty
         End If
      End If
   End Sub

   '==================================== B ==========================================================
   Private Sub ReconcileDBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmiReconcileDB.Click
      ' The reconcile form receives this form and runs modally, so this handler returns only after
      ' it closes.
      Dim dbr As New f2DBReconcile(Me)

      dbr.ShowDialog()
   End Sub
   '==================================== C ==========================================================

   Private Sub tc1_Selected(sender As Object, e As TabControlEventArgs) Handles tc1.Selected
      ' On the tab with page index 6, binds the domain combo to DBcurDoms and makes btnSelect the
      ' Enter-key button. The backup warning appears only once per form instance, through
      ' userBackupWarningDone. Any other tab clears AcceptButton, so Enter no longer triggers a
      ' user lookup.
      If e.TabPageIndex = 6 Then
         cbDomain.DataSource = DBcurDoms
         AcceptButton = btnSelect
         If Not userBackupWarningDone Then
            MessageBox.Show(String.Format("Removing users from the database or deleting their security questions is irreversible.{0}{0}Backing up the database first is strongly recommended. Database backups can be done from the Tools menu", vbCrLf), _
                            "Backup recommended")
            userBackupWarningDone = True
         End If
      Else
         AcceptButton = Nothing
      End If
   End Sub

   ''' <summary>
   ''' Looks up the user by domain and name in both the database and Windows and fills the display.
   ''' It also sets _uid and _ur, which the other user handlers depend on.
   ''' </summary>
   Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
      Dim uname As String = tbUsername.Text.Trim

      If String.IsNullOrWhiteSpace(uname) Then
         MessageBox.Show("Please supply a user name", "Username required")
         ActiveControl = tbUsername
         Return
      End If
      ' If no shared context exists, this handler creates one and disposes and clears it in
      ' Finally; a context that already existed is left open.
      Dim localContext As Boolean = (DB1Ents Is Nothing)
      Dim csr As Cursor = Cursor.Current
      Cursor.Current = Cursors.WaitCursor
      Cursor.Show()

      Try
         If localContext Then
            DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
         End If
         Dim idx As Integer = cbDomain.SelectedIndex
         ' The combo's SelectedIndex indexes DBcurDoms directly, which relies on DBcurDoms being
         ' the combo's DataSource so that positions match.
         Dim dom As domval = Me.DBcurDoms(idx)
         Dim domID As Integer = dom.Iid

         Dim userCnt As Integer
         Dim sqcnt As Integer
         Dim ur As DB.UserRec = Gbl.UserRecGetByNameQcnt(domID, uname, DB1Ents, userCnt, sqcnt)

         ' On a lookup error the user fields are reset and the handler returns, while Finally
         ' still restores the cursor and disposes a local context.
         If Not String.IsNullOrWhiteSpace(ur.ErrorText) Then
            MessageBox.Show("Unable to retrieve user record from DB" & vbCrLf & vbCrLf & ur.ErrorText,
                                       "Unable to retrieve user record")
            UserDataReset()
            Return
         End If


         Dim uid As String = String.Empty
         Dim defParentPath As String = String.Empty
         Dim winCreDat As String = String.Empty
         Dim windowsexists As Boolean
         Dim disabled As Boolean
         windowsexists = Gbl.CheckUserExistsAndEnabled(domID, uname, uid, defParentPath, winCreDat, disabled)
         mLog4.Log4.Debug("Gbl.CheckUserExistsAndEnabled returned winCreDat=" & winCreDat)

         tbWinExists.Text = windowsexists.ToString
         If windowsexists Then
            tbWinExists.BackColor = valClr
         Else
            tbWinExists.BackColor = invalClr
         End If

         ' A user who is missing from Windows is treated as disabled. tbWinDisabled shows Not
         ' disabled, so True means enabled and False appears in the invalid colour.
         If Not windowsexists Then
            disabled = True
         End If
         tbWinDisabled.Text = (Not disabled).ToString
         If disabled Then
            tbWinDisabled.BackColor = invalClr
         Else
            tbWinDisabled.BackColor = valClr
         End If

         If String.IsNullOrWhiteSpace(defParentPath) Then
            defParentPath = "None"
         End If
         tbWinEmail.Text = defParentPath
         If String.IsNullOrWhiteSpace(winCreDat) Then
            winCreDat = "None"
         End If
         tbWinCreated.Text = winCreDat
         _uid = ur.UserID
         _ur = ur
         ckbUserDisabled.Checked = ur.Disabled

         If Not String.IsNullOrWhiteSpace(ur.EmailMain) Then
            tbEmailMain.Text = ur.EmailMain
         Else
            tbEmailMain.Text = "None"
         End If
         If Not String.IsNullOrWhiteSpace(ur.EmailAddl) Then
            tbEmailAddl.Text = ur.EmailAddl
         Else
            tbEmailAddl.Text = "None"
         End If
         If _uid > 0 Then
            tbUserID.Text = _uid.ToString
         Else
            tbUserID.Text = String.Empty
         End If
         ' Dates at or before 1/1/1900 count as unset and are shown blank.
         If ur.CreDat > #1/1/1900# Then
            tbCreated.Text = ur.CreDat.ToString
         Else
            tbCreated.Text = String.Empty
         End If
         If ur.ModDat > #1/1/1900# Then
            tbModified.Text = ur.ModDat.ToString
         Else
            tbModified.Text = String.Empty
         End If

         'lock time items
         tbLOReset.BackColor = valClr
         ' A lockout time still in the future means the lockout is active and gets invalClr.
         ' btnClrLockoutReset_Click reads that colour to decide whether clearing is needed.
         If ur.LockoutTimeReset > #1/1/1900# Then
            tbLOReset.Text = ur.LockoutTimeReset.ToString
            If ur.LockoutTimeReset > Date.Now Then
               tbLOReset.BackColor = invalClr
            End If
         Else
            tbLOReset.Text = "None"
         End If
         tbLOSetup.BackColor = valClr
         If ur.LockoutTimeSetup > #1/1/1900# Then
            tbLOSetup.Text = ur.LockoutTimeSetup.ToString
            If ur.LockoutTimeSetup > Date.Now Then
               tbLOSetup.BackColor = invalClr
            End If
         Else
            tbLOSetup.Text = "None"
         End If
         tbSQCnt.Text = sqcnt.ToString

         tbUACount.Text = userCnt.ToString

      Catch ex As Exception
         MessageBox.Show(String.Format("Exception loading user info{0}{1}", vbCrLf, ex.ToString), "Exception")
      Finally
         If DB1Ents IsNot Nothing Then
            If localContext Then
               DB1Ents.Dispose()
               DB1Ents = Nothing
            End If
         End If
         Cursor.Current = csr
         Cursor.Show()
      End Try

   End Sub
   ''' <summary>
   ''' Loads the activity rows for _uid into blvUAV and shows them in f2Activity, creating that
   ''' window once and reusing it afterwards. The window is shown even when no rows are found. The
   ''' context handling matches btnSelect_Click.
   ''' </summary>
   Private Sub btnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
      If _uid <= 0 Then
         MessageBox.Show("Please first select a user", "User selection required")
         Return
      End If
      Dim localContext As Boolean = (DB1Ents Is Nothing)
      Dim csr As Cursor = Cursor.Current
      Cursor.Current = Cursors.WaitCursor
      Cursor.Show()
      Try
         If DB1Ents Is Nothing Then
            DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
         End If
         blvUAV = Gbl.GetUAV(DB1Ents, _uid)
         tbUACount.Text = blvUAV.Count.ToString
         If blvUAV.Count > 0 Then
            tbUserID.Text = blvUAV(0).ID.ToString
         Else
            tbUserID.Clear()
            MessageBox.Show(String.Format("No user activity found for userID: {0}\{1}", cbDomain.Text, _uid.ToString), "No activity found")
         End If

         If IsNothing(f2Activity) Then
            f2Activity = New f2UserActivity(Me)
         End If
         f2Activity.bsUAViewDataSource = blvUAV
         f2Activity.Show()
      Catch ex As Exception
         MessageBox.Show(String.Format("Exception loading UserActivity{0}{1}", vbCrLf, ex.ToString), "Exception")
      Finally
         If DB1Ents IsNot Nothing Then
            If localContext Then
               DB1Ents.Dispose()
               DB1Ents = Nothing
            End If
         End If
         Cursor.Current = csr
         Cursor.Show()
      End Try
   End Sub

   ''' <summary>
   ''' The handler treats ck.Checked as the state still loaded from the database. If it is
   ''' unchecked, the user is disabled; otherwise the user is enabled. The box is flipped here only
   ''' after the database call succeeds.
   ''' </summary>
   Private Sub ckbDisabled_Click(sender As Object, e As EventArgs) Handles ckbUserDisabled.Click
      Dim ck = CType(sender, CheckBox)
      If _uid <= 0 Then
         MessageBox.Show("Please first select a user", "User selection required")
         Return
      End If
      Dim methodName As String = GetMemberName("ckbDisabled_Click")
      Dim msg As String = String.Empty

      Dim csr As Cursor = Cursor.Current
      Cursor.Current = Cursors.WaitCursor
      Cursor.Show()
      Try
         Dim clkDisabled As Boolean = ck.Checked
         Try
            'if we get here, the disabled state is being changed from as-loaded-from-DB state
            If Not clkDisabled Then
               'we are looking to disable the user on DB
               Dim retval As New udpUserDisable_Result
               ' An empty message from UserDisable or UserEnable counts as success, and any text,
               ' including a caught exception, is logged and shown.
               msg = Gbl.UserDisable(_uid, DB1Ents, retval, My.Computer.Name)
            Else
               Dim retval As New udpUserEnable_Result
               msg = Gbl.UserEnable(_uid, DB1Ents, retval, My.Computer.Name)
            End If
         Catch ex As Exception
            msg = methodName & " exception: " & vbCrLf & vbCrLf & ex.ToString
         End Try
         If Not String.IsNullOrEmpty(msg) Then
            Cursor.Current = csr
            Cursor.Show()
            Log4.Error(msg)
            MessageBox.Show(msg, methodName & " error encountered")
         Else
            ' After the flip, a newly disabled user uses ckbEMDisabled with EmailStrings(3) as the
            ' subject template and (2) as the body. An enabled user uses ckbEMEnabled with (7) and
            ' (6). The subject fills {0} with domain\name, and the body fills {0} with CRLF, {1}
            ' with the computer name and {2} with domain\name.
            ck.Checked = Not (ck.Checked)
            Dim emailBodyStr As String
            Dim mustEmail As Boolean = False
            Dim tempStr As String
            If ck.Checked Then
               mustEmail = ckbEMDisabled.Checked
               tempStr = AppConfig.EmailStrings(3)
               emailBodyStr = AppConfig.EmailStrings(2)

            Else
               mustEmail = ckbEMEnabled.Checked
               tempStr = AppConfig.EmailStrings(7)
               emailBodyStr = AppConfig.EmailStrings(6)

            End If

            msg = "Due to caching, this change in status will not take effect on the website until any active browser session for the user has been restarted"
            If mustEmail Then
               ' The recipients combine both stored addresses. The wording about the alert being
               ' sent is used only when that combined address is not blank.
               Dim toEmail As String = EmailStringsConcat({_ur.EmailMain, _ur.EmailAddl})
               Dim ccEmail As String = AppConfig.EmailUserAlertCc
               Dim bccEmail As String = AppConfig.EmailUserAlertBcc
               Dim dnu As String = _ur.Domain & "\" & _ur.Name
               Dim subj As String = String.Format(tempStr, dnu)
               Dim bodyStr As String = String.Format(emailBodyStr, vbCrLf, My.Computer.Name, dnu)
               SendUserAlertEmail(toEmail, ccEmail, bccEmail, subj, _ur.Domain, _ur.Name, bodyStr, "MaintUser_Email")
               If Not String.IsNullOrWhiteSpace(toEmail) Then
                  msg = "The alert email has been sent to the user but due to caching, this change in status will not take effect on the website until any active browser session for the user has been restarted"
               End If
            End If
            MessageBox.Show(msg, "Browser session restart may be needed")
         End If
      Finally
         Cursor.Current = csr
         Cursor.Show()
      End Try
   End Sub

   ''' <summary>
   ''' Acts only when tbLOReset shows invalClr, which btnSelect_Click sets for a reset lockout still
   ''' in the future. If the display is out of date, selecting the user again refreshes it.
   ''' </summary>
   Private Sub btnClrLockoutReset_Click(sender As Object, e As EventArgs) Handles btnClrLOReset.Click
      If _uid <= 0 Then
         MessageBox.Show("Please first select a user", "User selection required")
         Return
      End If

      If tbLOReset.BackColor <> invalClr Then
         MessageBox.Show("It appears any Reset-Lockout has already expired" & vbCrLf & vbCrLf &
                         "If currently-displayed data is inaccurate, please re-select the user", "No action appears to be needed")
         Return
      End If
      Dim methodName As String = GetMemberName("btnClrLockoutReset_Click")
      Dim msg As String = String.Empty

      Dim csr As Cursor = Cursor.Current
      Cursor.Current = Cursors.WaitCursor
      Cursor.Show()
      Try
         Dim retObj As ObjectResult(Of udpClearUserLockoutReset_Result)

         ' The check time is now minus LkoutResetSessWindow minutes; for example, a window of 30
         ' at 10:00 gives 9:30. It is passed to the stored procedure with the user and the
         ' computer name.
         Dim chk As Date = Date.Now.AddMinutes(-AppConfig.LkoutResetSessWindow)
         retObj = DB1Ents.udpClearUserLockoutReset(_uid, chk, My.Computer.Name)
         ' Single throws unless exactly one row comes back, and the Catch turns that into msg. Any
         ' non-zero status is an error. On success, the handler reports RetRowCnt and marks the
         ' box valid with the current time.
         Dim ret As udpClearUserLockoutReset_Result = retObj.Single
         If ret.RetStsValue <> 0 OrElse ret.RetStsValue2 <> 0 OrElse ret.RetStsValue3 <> 0 Then
            msg = String.Format("{3}: Unexpected return status 1={0} 2={1} 3={2}", ret.RetStsValue.ToString, ret.RetStsValue2.ToString, ret.RetStsValue3.ToString, methodName)
         Else
            MessageBox.Show(String.Format("Successfully cleared {1} Reset lockout entries.{0}{0}The user may still need to close their browser to clear any cached browser-session data.", vbCrLf, ret.RetRowCnt.ToString),
                            "Reset-Lockout cleared")
            tbLOReset.BackColor = valClr
            tbLOReset.Text = Date.Now.ToString
         End If
      Catch ex As Exception
         msg = methodName & " exception: " & vbCrLf & vbCrLf & ex.ToString
      End Try
      ' The cursor is restored before any error box appears. There is no Finally, but every
      ' exception inside the Try is caught into msg, so this line is still reached.
      Cursor.Current = csr
      Cursor.Show()
      If Not String.IsNullOrEmpty(msg) Then
         Log4.Error(msg)
         MessageBox.Show(msg, methodName & " error encountered")
      End If
   End Sub

End Class
