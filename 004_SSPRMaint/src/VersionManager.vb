' Finds SQL migration scripts in a DBMigrations folder beside the application, whose file names
' begin with a version number, and keeps those newer than the current schema version in ascending
' order. ExecuteMigrations first rejects the list if two neighbours share a version, then runs
' each script in its own transaction, split on GO lines. After each script it records that
' script's version in the Settings table and reports progress to a TextBox. SettingsTableExists
' reports whether dbo.Settings is present.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Data

Public Class Migration
    Private _migrationName As String
    Public Property Name As String
        Get
            Return _migrationName
        End Get
        Private Set(value As String)
            _migrationName = value
        End Set
    End Property
    Private _migrationFilePath As String
    Public Property FilePath As String
        Get
            Return _migrationFilePath
        End Get
        Private Set(value As String)
            _migrationFilePath = value
        End Set
    End Property
    Private _migrationVersion As Integer
    Public Property Version As Integer
        Get
            Return _migrationVersion
        End Get
        Private Set(value As Integer)
            _migrationVersion = value
        End Set
    End Property
    Public Sub New(fileInfo As FileInfo)
        ' The version is the text before the first underscore: "012_AddUsers.sql" gives 12.
        Version = Integer.Parse(fileInfo.Name.Split("_"c).First)
        Name = fileInfo.Name
        FilePath = fileInfo.FullName
    End Sub
    Public Function GetContent() As String
        Return File.ReadAllText(FilePath)
    End Function
End Class
Partial Public Class VersionManager

    Private Shared Sub UpdateVersion(newVersion As Integer, command As IDbCommand)
        ' Runs on the caller's command after ExecuteMigration has already committed the script, so
        ' the stored version trails the applied script by one step; the scalar result is
        ' discarded.
        command.CommandText = String.Format("Update Settings set Value = '{0}' where Name='Version'", newVersion.ToString)
        command.ExecuteScalar()
    End Sub

    Protected Friend Shared Function GetNewMigrations(currentVersion As Integer) As IReadOnlyList(Of Migration)
        Dim relativePath = Path.Combine(My.Application.Info.DirectoryPath, "DBMigrations" & "\")
        Dim directory = New DirectoryInfo(relativePath)
        ' A name must start with digits and an underscore and end in lowercase "sql"; the match is
        ' case-sensitive, so a name ending in ".SQL" is not picked up.
        Dim pattern = "^(\d)*_(.*)(sql)$"
        Dim regex As New Regex(pattern)
        ' With current version 3 and files 2_a.sql, 3_b.sql, 5_d.sql and 4_c.sql, only 4 and 5
        ' remain, returned as 4 then 5.
        Return (From file In directory.GetFiles
                Where regex.IsMatch(file.Name)
               Select mig = New Migration(file)
               Where mig.Version > currentVersion
               Order By mig.Version).ToList
    End Function

    Friend Shared Function ExecuteMigrations(migrations As IReadOnlyList(Of Migration),
                                             connection As IDbConnection, command As IDbCommand, currentVersion As Integer, tb As TextBox) As Integer
        Dim newVersion As Integer = -1

        ' Checked before any script runs, so a duplicate stops the whole batch with nothing
        ' executed.
        Dim duplicatedVersion = GetDuplicatedVersion(migrations)
        If duplicatedVersion.HasValue Then
            tb.AppendText(vbCrLf & "Non-unique migration found: " & If(duplicatedVersion.HasValue, duplicatedVersion.Value, Nothing))
            Return f2DBMig.MigResults.DuplicateMigrationFound
        End If

        ' Each script commits on its own; if one throws, earlier scripts stay applied with their
        ' version recorded, the exception leaves this method and later scripts do not run.
        For Each migration In migrations
            ExecuteMigration(migration.GetContent, connection)
            UpdateVersion(migration.Version, command)
            tb.AppendText(vbCrLf & "Executed migration: " & migration.Name)
        Next

        If (Not migrations.Any) Then
            tb.AppendText(vbCrLf & "No updates needed for the current schema version " & currentVersion.ToString)
            newVersion = f2DBMig.MigResults.NoMigrationNeeded
        Else
            ' The list is sorted ascending, so the last entry holds the highest version applied.
            newVersion = migrations.Last.Version
            tb.AppendText(vbCrLf & "New DB schema version is " & newVersion.ToString)
        End If

        Return newVersion
    End Function

    Private Shared Function GetDuplicatedVersion(migrations As IReadOnlyList(Of Migration)) As Integer?
        ' Comparing only neighbours finds duplicates because the list arrives sorted; a list with
        ' zero or one entry skips the loop and returns Nothing.
        For i As Integer = 1 To migrations.Count - 1
            If migrations(i).Version = migrations(i - 1).Version Then Return migrations(i).Version
        Next
        Return Nothing
    End Function

    Private Shared Sub ExecuteMigration(commandText As String, connection As IDbConnection)
        ' Multiline lets ^ and $ match on each line, and \r? covers CRLF endings; a line holding
        ' only GO, in any case and with optional spaces or tabs, becomes a split point and is
        ' itself removed.
        Dim GoSplitter = New Regex("^[ \t]*GO[ \t]*\r?$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        Dim commandTextParts = GoSplitter.Split(commandText)
        Dim transaction = connection.BeginTransaction
        Using command = connection.CreateCommand
            command.Connection = connection
            command.Transaction = transaction
            For Each commandPart As String In commandTextParts
                ' Zero-length parts are skipped so no empty command reaches the server.
                If commandPart.Length > 0 Then
                    command.CommandText = commandPart
                    command.CommandType = CommandType.Text
                    Try
                        command.ExecuteNonQuery()
                    Catch ex As Exception
                        ' Rolls back every earlier part of this script, then rethrows the original
                        ' exception unchanged.
                        transaction.Rollback()
                        Throw
                    End Try
                End If
            Next
        End Using
        transaction.Commit()
    End Sub

    Public Shared Function SettingsTableExists(Command As IDbCommand) As Boolean
        ' The query returns 1 when OBJECT_ID finds a table named dbo.Settings, and 0 otherwise.
        Command.CommandText = "IF (OBJECT_ID('dbo.Settings', 'table') IS NULL)SELECT 0ELSE SELECT 1"
        Dim tableCountResult As String = Command.ExecuteScalar()
        Dim tableCount As Integer
        ' A result that is not an integer gives False; an integer gives True only when it equals
        ' 1.
        Dim resultIsInt As Boolean = Int32.TryParse(tableCountResult, tableCount)
        If resultIsInt Then
            resultIsInt = (tableCount = 1)
        End If

        Return resultIsInt
    End Function

End Class
