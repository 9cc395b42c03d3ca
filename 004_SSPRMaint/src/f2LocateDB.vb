' Lets the user check the SQL Server location stored in the registry, test a replacement, save it
' to the registry and the application config, and choose an empty database file to copy to a
' share. Two Disp objects, "Current" and "New", each hold a registry value, a connection string
' and status values, and each is bound to its own buttons, split panels, text boxes and status
' labels. The click and text-change handlers feed values into these objects, and changes to the
' status labels decide which buttons are enabled. On closing, the two connection statuses are
' combined into one case number that chooses between saving, keeping, retrying and aborting, and
' the outcome is reported through DialogResult.
Imports System.IO
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.ComponentModel

Public Class f2LocateDB

    Private RegValNew As String = String.Empty
    Private DBFileCur As String = String.Empty
    Private DBFileNew As String = String.Empty
    ''' <summary>
    ''' Set in Load to the Database folder under the startup path and used as the file dialog's
    ''' starting folder.
    ''' </summary>
    Private EmptyDBInitialDir As String
    Protected Friend Property f1 As f1Maint
    ''' <summary>
    ''' The registry value as last read. btnRegUpdate compares against it so that it skips writing a
    ''' value that is unchanged.
    ''' </summary>
    Private _curRegVal As String = String.Empty
    ''' <summary>
    ''' Both Disp objects are created before the constructor runs, so the constructor only has to
    ''' wire controls into them.
    ''' </summary>
    Private DispCur As New Disp("Current", Me)
    Private DispNew As New Disp("New", Me)

    Public Sub New(f1 As f1Maint)

        ' This call is required by the designer.
        InitializeComponent()

        tbShareName.Text = "JalremexSSPRDB$"
        ' Both sides start with the same connection string, which comes from the f1Maint parameter
        ' rather than the f1 property; that property is only assigned further down.
        DispCur.SQLConnString = f1.RegistryBasedSQLConnString
        ' Add any initialization after the InitializeComponent() call.
        btnInitDBCur.Tag = DispCur
        ' btnRegTest is shared by both sides: its Tag is overwritten with DispNew below, and both
        ' Disp objects reference it as btnRegChange.
        btnRegTest.Tag = DispCur
        btnSharePathChooseCur.Tag = DispCur
        btnShareUpdateCur.Tag = DispCur

        DispCur.btnInitDB = Me.btnInitDBCur
        DispCur.btnRegChange = Me.btnRegTest
        DispCur.btnSharePath = Me.btnSharePathChooseCur
        DispCur.btnShareUpdate = Me.btnShareUpdateCur
        DispCur.spInitDB = scInitDBSplit.Panel1
        DispCur.spReg = scRegSplit.Panel1
        DispCur.spShare = scShareSplit.Panel1
        DispCur.tbRegVal = Me.tbRegCur
        DispCur.tbShareName = tbShareNameCur
        DispCur.tbSharePath = tbSharePathCur
        DispCur.tsslDBConn = Me.tsslDBConnCur
        DispCur.tsslDBFile = Me.tsslInitDBCur
        DispCur.tsslReg = Me.tsslRegCur
        DispCur.tsslShare = Me.tsslShareCur


        DispNew.SQLConnString = f1.RegistryBasedSQLConnString
        btnInitDBNew.Tag = DispNew
        btnRegTest.Tag = DispNew
        btnSharePathChooseNew.Tag = DispNew
        btnShareUpdateNew.Tag = DispNew
        DispNew.btnInitDB = Me.btnInitDBNew
        DispNew.btnRegChange = Me.btnRegTest
        DispNew.btnSharePath = btnSharePathChooseNew
        DispNew.btnShareUpdate = btnShareUpdateNew
        DispNew.spInitDB = scInitDBSplit.Panel2
        DispNew.spReg = scRegSplit.Panel2
        DispNew.spShare = scShareSplit.Panel2
        DispNew.tbRegVal = Me.tbRegNew
        DispNew.tbShareName = tbShareNameNew
        DispNew.tbSharePath = tbSharePathNew
        DispNew.tsslDBConn = tsslDBConnNew
        DispNew.tsslDBFile = Me.tsslInitDBNew
        DispNew.tsslReg = Me.tsslRegNew
        DispNew.tsslShare = Me.tsslShareNew
        Me.f1 = f1
        ' Only the direct children of each group box are recoloured, because Controls does not
        ' include nested controls.
        For Each c As Control In gbReg.Controls
            c.ForeColor = SystemColors.ControlText
        Next
        For Each c As Control In gbShare.Controls
            c.ForeColor = SystemColors.ControlText
        Next
        For Each c As Control In gbInitDB.Controls
            c.ForeColor = SystemColors.ControlText
        Next

    End Sub
    Private Sub F2LocateDB_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When the registry holds no value, the new-value box is pre-filled with this machine's
        ' name plus "\SQLExpress", which matches the computer\instance format that btnRegTest
        ' accepts.
        Dim curRegVal As String = Gbl.ReadRegistryValue()
        DispCur.RegVal = curRegVal
        _curRegVal = curRegVal
        If String.IsNullOrWhiteSpace(_curRegVal) Then
            tbRegNew.Text = My.Computer.Name & "\SQLExpress"
        End If
        Dim appPath As String = Application.StartupPath
        Dim baseDBPath As String = System.IO.Path.Combine(appPath, "Database")
        EmptyDBInitialDir = baseDBPath
        ' This local hides the DBFileCur field. The path is shown only if the file exists, and
        ' filling the box raises tbEmptyDBSource_TextChanged, which can enable the init buttons.
        Dim DBFileCur As String = Path.Combine(baseDBPath, "JalremexSSPREmptyDB.mdf")
        If My.Computer.FileSystem.FileExists(DBFileCur) Then
            tbEmptyDBSource.Text = DBFileCur
        End If
    End Sub

    Private Sub f2LocateDB_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles MyBase.FormClosing

        ' Statuses above 2 are folded to 0, and st = current*3 + new then gives one case per pair.
        ' For example, current 2 and new 1 gives 7, and both 2 gives 8.
        Dim val As Integer = DispCur.ConStatus
        Dim tvar As Integer = DispNew.ConStatus

        If val > 2 Then val = 0
        If tvar > 2 Then tvar = 0
        Dim st As Integer = val * 3 + tvar

        Select Case st

            ' Neither status is 2. Retry cancels the close so the form stays open; Cancel jumps to
            ' DBAbort.
            Case 0, 1, 3, 4
                If MessageBox.Show(String.Format("The current connection to the database is not valid.{0}{0}The connection string is:{0}{0}{1}{0}{0}Cancelling will cause the application to exit.", vbCrLf, f1.RegistryBasedSQLConnString),
                    "Unable to connect to the database", MessageBoxButtons.RetryCancel) = DialogResult.Retry Then
                    e.Cancel = True
                    Return
                Else
                    GoTo DBAbort
                End If

                ' If the new registry value is different than the current registry value then ask them what to do.
            Case 2, 5
                If String.Equals(DispNew.RegVal, DispCur.RegVal, StringComparison.OrdinalIgnoreCase) Then
                Else
                    Dim msgboxresult As DialogResult _
                        = MessageBox.Show(String.Format("The new registry value ({1}) has not yet been saved.{0} Answer 'Yes' to save the new value to the registry.{0}" &
                                                        " Answer 'No' to exit the application without saving the new registry value.{0} Answer 'Cancel' to leave this window open so you can adjust the settings.{0}" &
                                                        "{0}Do you want to save the new registry value?", vbCrLf, DispNew.RegVal),
                                          "New Registry Value Not Yet Saved", MessageBoxButtons.YesNoCancel)
                    If msgboxresult = DialogResult.No Then
                        GoTo DBAbort
                    ElseIf msgboxresult = DialogResult.Cancel Then
                        e.Cancel = True
                        Return
                    Else
                        GoTo checkwritereg
                    End If

                End If
            ' Current status is 2 and new status is 0, so there is nothing to ask, and control
            ' falls through to current_NoChange.
            Case 6
            ' Current status is 2 and new status is 1. OK closes with OK and keeps the current
            ' value.
            Case 7
                Dim msgboxresult As DialogResult
                msgboxresult _
                    = MessageBox.Show(String.Format("The new registry value ({1}) isn't valid so the current " &
                                                    "registry value ({2}) will be retained.{0} Answer 'OK' to keep the current ({2}) value.{0} " &
                                                    "Answer 'Cancel' to leave this window open so you can adjust the settings.", vbCrLf, DispNew.RegVal, DispCur.RegVal),
                                      "New Registry Value Not Valid", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                If msgboxresult = DialogResult.Cancel Then
                    e.Cancel = True
                    Return
                Else
                    DialogResult = DialogResult.OK
                    Return
                End If

            ' Both statuses are 2. Equal values fall through to current_NoChange; otherwise Yes
            ' saves, No keeps the current value and Cancel keeps the form open.
            Case 8
                If String.Equals(DispNew.RegVal, DispCur.RegVal, StringComparison.OrdinalIgnoreCase) Then
                    Exit Select
                Else
                    Dim msgboxresult As DialogResult _
                        = MessageBox.Show(String.Format("The new registry value ({1}) has not yet been saved.{0} Answer 'Yes' to save the new value to the registry.{0}" &
                                                        " Answer 'No' to exit keeping the current registry value ({2}).{0} Answer 'Cancel' to leave this window open so you can adjust the settings.{0}" &
                                                        "{0}Do you want to save the new registry value before exiting?", vbCrLf, DispNew.RegVal, DispCur.RegVal),
                                          "New Registry Value Not Yet Saved",
                                          MessageBoxButtons.YesNoCancel)
                    If msgboxresult = DialogResult.Cancel Then
                        e.Cancel = True
                        Return
                    ElseIf msgboxresult = DialogResult.Yes Then
                        GoTo checkwritereg
                    Else
                        GoTo current_NoChange
                    End If

                End If
            Case Else
                MessageBox.Show("Debug: Doing nothing because hit Case Else in FormClosing with value=" & st.ToString)
                Return
        End Select

' Labels reached either by GoTo or by falling out of the Select. Each block sets DialogResult and
' returns, so no block runs into the next.
current_NoChange:
        MessageBox.Show(String.Format("Note: The current registry value (""{0}"") has been left unchanged", DispCur.RegVal), "Registry Value Unchanged", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        DialogResult = DialogResult.OK
        Return
checkwritereg:
        ' The registry is written first and the app config only after that succeeds. An Abort from
        ' the config write ends the close with Abort, before f1 is updated.
        Dim regWritten As Boolean = Gbl.WriteReg(DispNew.RegVal)
        If regWritten = True Then
            tbRegCur.Text = DispNew.RegVal
            Dim scs As Gbl.wcsapret = Gbl.WriteCS2AppConfig(DispNew.RegVal)
            If scs.dr = DialogResult.Abort Then
                DialogResult = DialogResult.Abort
                Return
            End If


            ' Both f1 and the current Disp are given the connection string built from the config
            ' write, so later tests use the saved location.
            f1.RegistryBasedSQLConnString = scs.newSQLcs
            DispCur.SQLConnString = scs.newSQLcs

            ' The registry is read back, so the current side shows what was actually stored, not
            ' what was sent.
            Dim tbCur As String = Gbl.ReadRegistryValue()
            tbRegCur.Text = tbCur
            _curRegVal = tbCur
            DispCur.RegVal = tbCur

            DialogResult = DialogResult.OK
            Return
        Else
            ' If the registry write failed, the close ends with Cancel.
            DialogResult = DialogResult.Cancel
            Return
        End If

DBAbort:
        MessageBox.Show("No connection to the database could be made so application will exit.", "Unable to connect to database", MessageBoxButtons.OK, MessageBoxIcon.Error)
        DialogResult = DialogResult.Abort

    End Sub

    ''' <summary>
    ''' Needs the New side's connection status to be Good. The value written is the trimmed text box
    ''' contents, not DispNew.RegVal.
    ''' </summary>
    Private Sub btnRegUpdate_Click(sender As Object, e As EventArgs) Handles btnRegUpdate.Click
        If DispNew.ConStatus <> Gbl.DBState.Good Then
            MessageBox.Show("Please ensure the new registry value validates as OK before attempting to write it out to the registry", "Invalid Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim nv As String = tbRegNew.Text.Trim()
        If nv = _curRegVal Then
            MessageBox.Show("Note: The current and new registry value are the same - Nothing to do.", "Registry value already exists", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If

        Dim regWritten As Boolean = Gbl.WriteReg(nv)

        If regWritten = True Then
            tbRegCur.Text = nv
            Dim scs As Gbl.wcsapret = Gbl.WriteCS2AppConfig(nv)
            If scs.dr = DialogResult.Abort Then
                DialogResult = DialogResult.Abort
                ' DialogResult is set before calling Close, which raises FormClosing and evaluates
                ' the statuses again.
                Me.Close()
                Return
            End If

            f1.RegistryBasedSQLConnString = scs.newSQLcs
            DispCur.SQLConnString = scs.newSQLcs

            ' Same refresh as in FormClosing, but no DialogResult is set here, so the form stays
            ' open after a successful save.
            Dim tbCur As String = Gbl.ReadRegistryValue()

            tbRegCur.Text = tbCur
            _curRegVal = tbCur
            DispCur.RegVal = tbCur
        End If

    End Sub


    Private Sub btnRegTest_Click(sender As Object, e As EventArgs) Handles btnRegTest.Click
        Dim nv As String = tbRegNew.Text.Trim()
        If String.IsNullOrWhiteSpace(nv) Then
            MessageBox.Show("A new registry value is required", "Value Required", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Splitting on the backslash must give exactly two non-blank parts. "PC\SQLExpress"
        ' passes, while "PC", "PC\a\b" and "\SQLExpress" are rejected.
        Dim brokenup() As String = nv.Split("\"c)
        If brokenup.Length <> 2 OrElse String.IsNullOrWhiteSpace(brokenup(0)) OrElse String.IsNullOrWhiteSpace(brokenup(1)) Then
            MessageBox.Show("New registry value must use the format computer\SQLinstance e.g. MYCOMPUTER\SQLExpress", "Incorrect Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' On success the only action is to assign DispNew.RegVal, which FormClosing later compares
        ' with DispCur.RegVal.
        DispNew.RegVal = nv

    End Sub

    Private Sub btnLocEmptyDB_Click(sender As Object, e As EventArgs) Handles btnLocEmptyDB.Click
        ' The dialog opens in the Database folder set in Load, and only a confirmed choice
        ' replaces the source path.
        With ofdEmptyDB
            .InitialDirectory = EmptyDBInitialDir
            If .ShowDialog() = DialogResult.OK Then
                tbEmptyDBSource.Text = .FileName
            End If
        End With
    End Sub

    Private Sub tbRegNew_TextChanged(sender As Object, e As EventArgs) Handles tbRegNew.TextChanged
        ' Any edit made after the status has moved past Undetermined or Initial sets it back to
        ' Undetermined, so an earlier result is not trusted for the changed text.
        If DispNew.RegStatus <> Gbl.DBState.Undetermined AndAlso DispNew.RegStatus <> Gbl.DBState.Initial Then
            DispNew.RegStatus = Gbl.DBState.Undetermined
        End If
        ' Testing is allowed only when the box holds non-blank text; btnRegTest repeats this
        ' check.
        btnRegTest.Enabled = Not String.IsNullOrWhiteSpace(tbRegNew.Text)
    End Sub

    Private Sub spInitDB_Enter(sender As Object, e As EventArgs) Handles scInitDB.Panel1.Enter
        ' While focus is inside this panel, pressing Enter clicks the locate button.
        Me.AcceptButton = btnLocEmptyDB
    End Sub

    Private Sub ofdDB_HelpRequest(sender As Object, e As EventArgs) Handles ofdEmptyDB.HelpRequest
        ' Raised by the file dialog's Help button. The message names the share and Gbl.DBFileName
        ' as the copy target.
        MessageBox.Show(String.Format("The SSPRMaint setup program creates an empty configured DB file (JalremexSSPREmptyDB.mbd) in the application's installation folder. Upon initial installation, please locate this file so it can be copied to the {0} file share as {1}.", "JalremexSSPRDB$", Gbl.DBFileName))
    End Sub

    Private Sub tsslDBConnNew_TextChanged(sender As Object, e As EventArgs) Handles tsslDBConnNew.TextChanged
        ' A change to the New connection label's text is the cue to recheck DispNew.ConStatus.
        ' Update is enabled, and takes focus, only when the status is Good.
        Dim val As Boolean = DispNew.ConStatus = Gbl.DBState.Good
        btnRegUpdate.Enabled = val
        If val Then
            Me.ActiveControl = btnRegUpdate
        End If
    End Sub

    Private Sub f2LocateDB_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs after Load, so focus lands on the new-value box once the form is visible.
        tbRegNew.Focus()
    End Sub

    Private Sub tbEmptyDBSource_TextChanged(sender As Object, e As EventArgs) Handles tbEmptyDBSource.TextChanged
        ' An init button is enabled only when a source file is given and that side's share status
        ' is Good. This is re-evaluated only when the path text changes.
        If String.IsNullOrWhiteSpace(tbEmptyDBSource.Text) Then
            DispCur.btnInitDB.Enabled = False
            DispNew.btnInitDB.Enabled = False
        Else
            DispCur.btnInitDB.Enabled = DispCur.ShrStatus = Gbl.DBState.Good
            DispNew.btnInitDB.Enabled = DispNew.ShrStatus = Gbl.DBState.Good
        End If
    End Sub
End Class
