' Wizard form that takes a SQL Server database from one schema version to the next. Load builds
' the default backup-set name, description and file names from the catalog name, the old version
' and a single timestamp. Step 1 runs a copy-only BACKUP DATABASE through the caller's command
' object. Step 2 hands the migration list to VersionManager.ExecuteMigrations and keeps the
' version it returns. The caller must set DbInitCat, both versions, AppVersion, conn, DBcmd and
' migrations before the form loads, because the handlers read them directly. Output from both
' steps builds up in tbResults and can be saved to a text file.
Imports System.ComponentModel
Imports System.Data

Public Class f2DBMig

  Public Enum MigResults
    NoMigrationNeeded = 0
    UnknowError = -1
    NoMigrationsFound = -2
    DuplicateMigrationFound = -3
  End Enum

  Const BackupMsg = "It is STRONGLY recommended that a database backup be done prior to migrating to the new DB version. " _
    & "Step 1 of this wizard offers to make a standalone (copy-only) DB backup." & vbCrLf & vbCrLf _
    & "If ANY of the DB migration steps fail, this new version of SSPR will NOT fuction." & vbCrLf & vbCrLf _
    & "If ANY of the DB migration steps succeed, the previous version of SSPR will NOT function." & vbCrLf & vbCrLf _
    & "So, being able to restore a recent backup is essential to the continued workabililty of SSPR should there be any DB migration mishap." & vbCrLf & vbCrLf _
    & "Are you sure you want to continue without a successful Step-1 backup?"
  ''' <summary>
  ''' {0} is a line break, so GO starts its own line, which the ^GO split in btnBackupDB_Click
  ''' depends on. {1} is the bracketed catalog, {2} the disk path, {3} the description and {4} the
  ''' set name. STATS = 10 asks SQL Server for progress messages at every 10 percent.
  ''' </summary>
  Const BackupSQLfmt = "BACKUP DATABASE [{1}] TO  DISK = N'{2}' " &
                            "WITH  COPY_ONLY,  DESCRIPTION = N'{3}', NOFORMAT," &
                            " NOINIT,  NAME = N'{4}', SKIP, NOREWIND, NOUNLOAD," &
                            "  STATS = 10{0}GO"
  Const BackupSetNameFmt = "{0}-Full Database V{1} Backup {2}"
  Const BackupSetDescFmt = "Standalone (Copy-Only) Backup of DB version {0} prior to migrating it to DB version {1}."
  ''' <summary>
  ''' Fields are catalog, version, timestamp and extension; catalog Db1, version 3 and extension bak
  ''' give "Db1_V3_&lt;stamp&gt;.bak".
  ''' </summary>
  Const FileNameFmt = "{0}_V{1}_{2}.{3}"
  ''' <summary>
  ''' Set only after every backup batch runs without an exception; while false, opening the migrate
  ''' tab prompts for confirmation.
  ''' </summary>
  Dim backupSuccessful As Boolean

  Public Property oldDBvers As Integer
  Public Property newDBvers As Integer
  Public Property AppVersion As String
  Public Property DbInitCat As String
  Public Property conn As IDbConnection
  Public Property migrations As IReadOnlyList(Of Migration)
  Public Property DBcmd As IDbCommand
  ''' <summary>
  ''' Stays -1 until a migration run returns, then holds the version reported by ExecuteMigrations.
  ''' </summary>
  Public Property finalDBVers As Integer = -1

  Dim DBbackupDfltName As String
  Dim ResultsDfltFnam As String
  Dim DBbackupSQL As String
  Dim dateTimeString As String

  Private Sub f2DBMig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.Text &= " - " & DbInitCat

    ' One timestamp serves the set name and both default file names, so they match within a
    ' session.
    dateTimeString = DateTime.Now.ToString("yyMMdd_HHmmss")
    tbBackupSetDesc.Text = String.Format(BackupSetDescFmt, oldDBvers, newDBvers)
    tbBackupSetName.Text = String.Format(BackupSetNameFmt, DbInitCat, oldDBvers, dateTimeString)
    DBbackupDfltName = String.Format(FileNameFmt, DbInitCat, oldDBvers, dateTimeString, "bak")
    ResultsDfltFnam = "DB Migration Results " & String.Format(FileNameFmt, DbInitCat, oldDBvers, dateTimeString, "txt")

    ' The default applies only when the dialog has no file name yet.
    With sfdBackup
      If String.IsNullOrWhiteSpace(.FileName) Then .FileName = DBbackupDfltName
    End With
    With sfdResults
      If String.IsNullOrWhiteSpace(.FileName) Then .FileName = ResultsDfltFnam
    End With
    ' {0} is the line break, {1} the application version, {2} and {3} the old and new DB versions,
    ' and {4} the catalog name.
    tbInfoMig.Text = String.Format("Version {1} of Jalremex SSPR requires your existing {4} database be migrated from DB version {2} to DB version {3}.{0}{0}" &
"SSPR version {1} will NOT fuction until you either migrate the database to DB version {3} or else " &
"revert back to your prior working version of SSPR that uses the existing DB version {2}.{0}{0}" &
"This wizard will attempt to perform the DB migration steps.{0}{0}" &
"If ANY of the DB migration steps fail, this new version of SSPR will NOT fuction.{0}{0}" &
"If ANY of the DB migration steps succeed, the previous version of SSPR will NOT function unless the database is restored to version {2}.{0}{0}" &
"To increase the chances of a successful DB migration, please stop the SSPR Central Service and the IIS Application Pool " &
"that use the {4} database. If you have any SQL Server Management Studio instance that might have accessed the {4} database, " &
"please also close it.{0}{0}" &
"The migration steps from DB version {2} to DB version {3} will be performed one at a time, with the results of each step shown below.",
      vbCrLf,
      AppVersion, oldDBvers, newDBvers.ToString, DbInitCat)
  End Sub

  ''' <summary>
  ''' Shown fires after Load once the form is visible, so this modal notice appears on top of the
  ''' fully populated wizard.
  ''' </summary>
  Private Sub f2DBMig_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    Dim str As String
    str = String.Format("Version {1} of Jalremex SSPR requires your existing {4} database be migrated from DB version {2} to DB version {3}.{0}{0}" &
"SSPR version {1} will NOT fuction until you either migrate the database to DB version {3} or else " &
"revert back to your prior working version of SSPR that uses the existing DB version {2}.{0}{0}" &
"This wizard will attempt to perform the DB migration.{0}{0}" &
"To increase the chances of a successful DB migration, please stop the SSPR Central Service and the IIS Application Pool " &
"that use the {4} database. If you have any SQL Server Management Studio instance that might have accessed the {4} database, " &
"please also close it.{0}{0}" &
"It is STRONGLY recommended that a database backup be done prior to migrating to the new DB version. Step 1 of this wizard offers to make a DB backup.{0}",
      vbCrLf,
      AppVersion, oldDBvers.ToString, newDBvers.ToString, DbInitCat)

    MessageBox.Show(str, DbInitCat & " database migration required")
  End Sub

  Private Sub btnBackupLoc_Click(sender As Object, e As EventArgs) Handles btnBackupLoc.Click
    With sfdBackup
      .InitialDirectory = My.Settings.sfdMigLocInitDir
      If .ShowDialog() = DialogResult.OK Then
        tbBackupLoc.Text = .FileName
        btnBackupDB.Enabled = True
        ' The chosen folder is stored in user settings and used as the starting folder on the next
        ' click.
        My.Settings.sfdMigLocInitDir = IO.Path.GetDirectoryName(.FileName)
      End If
    End With
  End Sub

  Private Sub btnBackupDB_Click(sender As Object, e As EventArgs) Handles btnBackupDB.Click
    If String.IsNullOrWhiteSpace(tbBackupLoc.Text) Then
      MessageBox.Show("Please provide a backup location", "Required Item Missing")
      Return
    End If
    If String.IsNullOrWhiteSpace(tbBackupSetDesc.Text) Then
      MessageBox.Show("Please provide a backup-set description", "Required Item Missing")
      Return
    End If
    If String.IsNullOrWhiteSpace(tbBackupSetName.Text) Then
      MessageBox.Show("Please provide a backup-set name", "Required Item Missing")
      Return
    End If

    ' "]" is doubled because the catalog sits inside a bracketed identifier, and quotes are
    ' doubled inside the N'...' literals. A Nothing catalog becomes an empty name. The path comes
    ' from sfdBackup.FileName, not from the text box.
    Me.DBbackupSQL = String.Format(BackupSQLfmt, vbCrLf, If(DbInitCat, "").Replace("]", "]]"), sfdBackup.FileName.Replace("'", "''"),
                                 tbBackupSetDesc.Text.Trim.Replace("'", "''"), tbBackupSetName.Text.Trim.Replace("'", "''"))
    If Not String.IsNullOrWhiteSpace(tbResults.Text) Then tbResults.AppendText(vbCrLf & vbCrLf)
    tbResults.AppendText(String.Format("Attempting SQL commands...{0}{1}", vbCrLf, DBbackupSQL))
    tbResults.Refresh()

    Dim result As String = String.Empty
    Try
      ' GO is a client batch separator, not T-SQL, so the script is split at each line that starts
      ' with GO; Multiline lets ^ match after every line break. The empty piece after the final GO
      ' is skipped by the length check.
      Dim Reg As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("^GO",
          System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline)
      Dim arrSQL() As String = Reg.Split(Me.DBbackupSQL)
      For Each SQLcmd As String In arrSQL
        If SQLcmd.Length > 0 Then
          Me.DBcmd.CommandText = SQLcmd
          Try
            Me.DBcmd.ExecuteNonQuery()
          Catch ex As Exception
            ' Rethrown to the outer handler, which shows the message and leaves backupSuccessful
            ' false.
            Throw
          End Try
        End If
      Next
      result = vbCrLf & "Backup Successful" & vbCrLf & vbCrLf & "OK to proceed to Step 2"
      MessageBox.Show(result, "Backup Successful")
      tbResults.AppendText(result)
      backupSuccessful = True
    Catch ex As Exception
      result = "Exception doing backup: " & vbCrLf & ex.Message.ToString
      MessageBox.Show(result, "Exception Doing Backup")
      tbResults.AppendText(vbCrLf & result)
    End Try
  End Sub

  Private Sub tsbMig_Click(sender As Object, e As EventArgs) Handles tsbMig.Click
    Try
      ' The current results box is passed in so each migration step can write its output there.
      Me.finalDBVers = VersionManager.ExecuteMigrations(migrations, conn, DBcmd, oldDBvers, tbResults)
      tbResults.AppendText(vbCrLf & vbCrLf & "The upgraded maintenance program should open when you close this window.")

    Catch ex As Exception
      ' The failure is wrapped with context, written to the event log, then rethrown, so a failed
      ' migration does not end quietly.
      Dim ae As New ApplicationException("Error migrating database version", ex)
      Gbl.EL1.WriteEntry(ae.ToString(), EventLogEntryType.Error)
      Throw ae
    End Try
  End Sub

  Private Sub tc1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tc1.Selecting
    ' Button2 (No) is the default, so pressing Enter cancels the tab change; only an explicit Yes
    ' continues without a backup.
    If (e.TabPage Is tpMigrate) AndAlso (Not backupSuccessful) Then
      Dim mr As DialogResult = MessageBox.Show(BackupMsg, "Backup STRONGLY recommended",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Exclamation,
                                               MessageBoxDefaultButton.Button2)
      If Not (mr = Windows.Forms.DialogResult.Yes) Then
        e.Cancel = True
        Return
      End If
    End If
  End Sub

  Private Sub tc1_Selected(sender As Object, e As TabControlEventArgs) Handles tc1.Selected
    ' Migration can start only while the migrate tab is showing.
    tsbMig.Enabled = (e.TabPage Is tpMigrate)
  End Sub

  Private Sub tsbSaveResults_Click(sender As Object, e As EventArgs) Handles tsbSaveResults.Click
    If String.IsNullOrWhiteSpace(tbResults.Text) Then
      MessageBox.Show("No results to save", "No results yet")
      Return
    End If

    With sfdResults
      .InitialDirectory = My.Settings.sfdMigResultsInitDir
      ' This replaces any earlier name, including the default set at load, with the catalog and
      ' session timestamp.
      .FileName = DbInitCat & " DB migration results " & dateTimeString
      Dim dlgRslt As DialogResult = .ShowDialog()
      If dlgRslt = DialogResult.OK Then
        My.Settings.sfdMigResultsInitDir = IO.Path.GetDirectoryName(.FileName)
        Try
          ' WriteAllText replaces any existing file at the chosen path.
          IO.File.WriteAllText(.FileName, tbResults.Text)
          MessageBox.Show("Results written to " & .FileName)
        Catch ex As Exception
          MessageBox.Show("Exception saving results: " & vbCrLf & ex.ToString)
        End Try
      End If
    End With

  End Sub
End Class
