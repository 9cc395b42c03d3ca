' A Windows form that runs a copy-only SQL Server full backup of one database and records the
' outcome. The caller must set DbInitCat, DBvers and DBcmd before the form loads, because Load
' uses the first two to fill the default names and description and the backup button runs its SQL
' through DBcmd. The location button's save dialog supplies the target file and enables the backup
' button. The backup click builds an escaped BACKUP statement, runs it batch by batch and writes
' progress to tbResults, which the toolbar button can save to a text file.
Imports System.IO
Imports System.Text.RegularExpressions
Imports log4net

Public Class f2BackupDB
    Private Const BackupSQLfmt As String = "BACKUP DATABASE [{1}] TO  DISK = N'{2}' WITH  COPY_ONLY,  DESCRIPTION = N'{3}', NOFORMAT, NOINIT,  NAME = N'{4}', SKIP, NOREWIND, NOUNLOAD,  STATS = 10{0}GO"
    Private Const BackupSetNameFmt As String = "{0}-Full Database V{1} Backup {2}"
    Private Const BackupSetDescFmt As String = "Standalone (Copy-Only) backup of SSPR DB version {0}."
    Private Const FileNameFmt As String = "{0}_V{1}_{2}.{3}"
    ''' <summary>
    ''' Captured once when the form is created, so every default name this form builds shares the
    ''' same yyMMdd_HHmmss stamp.
    ''' </summary>
    Private dateTimeString As String = DateTime.Now.ToString("yyMMdd_HHmmss")

#Region "Accessible properties & properties backing fields"
    Property DbInitCat As String
    Property DBvers As Integer
    Property conn As IDbConnection
    Property DBcmd As IDbCommand

#End Region

    Private Sub f2DBMig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Text & " - " & DbInitCat
        tbBackupSetDesc.Text = String.Format(BackupSetDescFmt, DBvers)
        tbBackupSetName.Text = String.Format(BackupSetNameFmt, DbInitCat, DBvers, dateTimeString)
        DBbackupDfltName = String.Format(FileNameFmt, DbInitCat, DBvers, dateTimeString, "bak")
        ResultsDfltFnam = "DB Migration Results " & String.Format(FileNameFmt, DbInitCat, DBvers, dateTimeString, "txt")
        With sfdBackup
            ' A default is only filled in when the dialog has no file name yet, so a name that is
            ' already set is kept.
            If String.IsNullOrWhiteSpace(.FileName) Then
                .FileName = DBbackupDfltName
            End If
        End With
        With sfdResults
            If String.IsNullOrWhiteSpace(.FileName) Then
                .FileName = ResultsDfltFnam
            End If
        End With
    End Sub


    Private Sub btnBackupLoc_Click(sender As Object, e As EventArgs) Handles btnBackupLoc.Click
        With sfdBackup
            .InitialDirectory = My.Settings.sfdBackLocInitDir
            If .ShowDialog = DialogResult.OK Then
                tbBackupLoc.Text = .FileName
                btnBackupDB.Enabled = True

                ' Remembers the chosen folder so the next browse opens there.
                My.Settings.sfdBackLocInitDir = Path.GetDirectoryName(.FileName)
            End If
        End With
    End Sub

    Private DBbackupDfltName As String
    Private ResultsDfltFnam As String
    Private DBbackupSQL As String

    ''' <summary>
    ''' Doubles each quote character so the value can sit inside a bracketed name or a quoted
    ''' literal. For example, "a]b" with "]" gives "a]]b", and "x'y" with "'" gives "x''y". Nothing
    ''' is passed back as Nothing.
    ''' </summary>
    Private Shared Function SqlQuote(value As String, quoteChar As String) As String
        If value Is Nothing Then Return value
        Return value.Replace(quoteChar, quoteChar & quoteChar)
    End Function

    Private Sub btnBackupDB_Click(sender As Object, e As EventArgs) Handles btnBackupDB.Click
        If String.IsNullOrWhiteSpace(tbBackupLoc.Text) Then
            MessageBox.Show("Please provide a backup location", "Required Item Missing")
            Exit Sub
        ElseIf String.IsNullOrWhiteSpace(tbBackupSetDesc.Text) Then
            MessageBox.Show("Please provide a backup-set description", "Required Item Missing")
            Exit Sub
        ElseIf String.IsNullOrWhiteSpace(tbBackupSetName.Text) Then
            MessageBox.Show("Please provide a backup-set name", "Required Item Missing")
            Exit Sub
        End If

        ' The disk path comes from sfdBackup.FileName, the same value the location button copied
        ' into tbBackupLoc.
        DBbackupSQL = String.Format(BackupSQLfmt, vbCrLf, SqlQuote(DbInitCat, "]"), SqlQuote(sfdBackup.FileName, "'"), SqlQuote(tbBackupSetDesc.Text.Trim, "'"), SqlQuote(tbBackupSetName.Text.Trim, "'"))
        ' A blank line separates this attempt from earlier output in the results box.
        If Not String.IsNullOrWhiteSpace(tbResults.Text) Then
            tbResults.AppendText(vbCrLf & vbCrLf)
        End If
        tbResults.AppendText(String.Format("Attempting SQL commands...{0}{1}", vbCrLf, DBbackupSQL))
        tbResults.Refresh()

        Dim msg As String = String.Empty
        Try
            ' The format puts GO at the start of its own line, so the split gives the BACKUP text
            ' plus an empty tail after GO. The Length check skips that empty tail.
            Dim r1 As New Regex("^GO", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
            Dim x As String() = r1.Split(DBbackupSQL)
            For Each line As String In x
                If line.Length > 0 Then
                    DBcmd.CommandText = line
                    Try
                        DBcmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' A failed batch goes to the outer handler, so later batches are not run
                        ' and no success message is shown.
                        Throw
                    End Try
                End If
            Next

            msg = vbCrLf & DbInitCat & " Backup Successful" & vbCrLf
            MessageBox.Show(msg, "Backup Successful")
            tbResults.AppendText(msg)
            Log4.Info(msg)
        Catch ex As Exception
            msg = "Exception doing " & DbInitCat & " backup: " & vbCrLf & ex.Message.ToString
            MessageBox.Show(msg, "Exception Doing Backup")
            tbResults.AppendText(vbCrLf & msg)
            Log4.Error(msg)
        End Try
    End Sub

    Private Sub tsbSaveResults_Click(sender As Object, e As EventArgs) Handles tsbSaveResults.Click
        If String.IsNullOrWhiteSpace(tbResults.Text) Then
            MessageBox.Show("No results to save", "No results yet")
            Exit Sub
        End If

        With sfdResults
            .InitialDirectory = My.Settings.sfdBackResultsInitDir
            ' The name is reset to this timestamped name each time the results are saved.
            .FileName = DbInitCat & " DB backup results " & dateTimeString

            If .ShowDialog() = DialogResult.OK Then
                My.Settings.sfdBackResultsInitDir = Path.GetDirectoryName(.FileName)
                Try
                    System.IO.File.WriteAllText(.FileName, tbResults.Text)
                    MessageBox.Show("Results written to " & .FileName)
                Catch ex As Exception
                    MessageBox.Show("Exception saving results: " & vbCrLf & ex.ToString)
                End Try
            End If
        End With

    End Sub
End Class
