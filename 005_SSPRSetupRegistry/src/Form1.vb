' Reads a SQL Server instance name from a machine-wide registry value, builds a connection string
' from it and tests the connection, colouring the text box and status strip by the result. DoSetup
' runs on load and after each change: it reads the registry, calls UpdateSQLConnString and
' CheckDBConnectionStatus, then ReportStatus. The change button writes the trimmed text box value
' under HKLM when it differs from curRegVal, which the text-changed handler also uses.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class Form1

  Protected Friend Const RegKey As String = "SOFTWARE\Jalremex AG\SSPR"
  Protected Friend Const RegVal As String = "dbServer"
  Protected Friend Const DBName As String = "JalremexSSPR"

  Protected Friend Const SQLConnectionTimeoutSeconds As Integer = 30
  Protected Friend Const SQLConnectionStringInitial As String = "data source=sqlhost.example\SQLEXPRESS;Initial Catalog=JalremexSSPR;integrated security=True;connect timeout=30;App=EntityFramework"

  Protected Friend Const splashSeconds As Integer = 3

  Public Shared Property EL1 As EventLog

  ''' <summary>
  ''' Holds the last non-blank value read from the registry; a later read that finds the value
  ''' missing or blank leaves it unchanged.
  ''' </summary>
  Private curRegVal As String = String.Empty

  '''''''''Form_Load''''''''''''''''''''
  Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    DoSetup()
  End Sub

  ''' <summary>
  ''' Entry point
  ''' </summary>
  ''' <returns></returns>
  Private Function DoSetup() As Boolean

    Dim success As Boolean = False

    Dim dbServer As String = String.Empty
    tsslStatus.Text = "Status: Unknown"
    tsslStatus.BackColor = SystemColors.Control
    ' Yellow marks a check in progress until DoSetup ends in pink or green; the Refresh calls
    ' repaint before the blocking connection check.
    tbCN.BackColor = Color.FromArgb(255, 255, 192)
    Me.ToolStripContainer1.Refresh()
    tbCN.Refresh()

    ' Try to get reg value

    Dim registryKey As Microsoft.Win32.RegistryKey
    registryKey = My.Computer.Registry.LocalMachine.OpenSubKey(RegKey)

    If (registryKey IsNot Nothing) Then
      EL1.WriteEntry("In DoSetup rkSSPR=" & registryKey.ToString(), EventLogEntryType.Information)
      dbServer = registryKey.GetValue(RegVal, String.Empty)
      dbServer = dbServer.Trim()
      If (Not String.IsNullOrWhiteSpace(dbServer)) Then
        EL1.WriteEntry("dbServer=" & dbServer, EventLogEntryType.Information)
        ' curRegVal is set before tbCN.Text so that the TextChanged handler fired by the
        ' assignment sees equal values and disables the change button.
        curRegVal = dbServer

        tbCN.Text = dbServer
      Else
        EL1.WriteEntry("dbServer=Null or Empty", EventLogEntryType.Information)
      End If
      registryKey.Close()
    Else
      EL1.WriteEntry("In DoSetup rkSSPR=Nothing", EventLogEntryType.Information)
    End If

    ' Only a missing or blank value takes this branch; success stays False, so a caller such as
    ' btnChange_Click shows its failure message.
    If (String.IsNullOrWhiteSpace(dbServer)) Then
      tbCN.BackColor = Color.Pink
      tsslStatus.Text = "Status: Error - Value Not Set"
      tsslStatus.BackColor = Color.Pink

    Else

      ' Update the connection string from the regsitry
      Dim newCS As String = UpdateSQLConnString(SQLConnectionStringInitial, dbServer)

      ' Check the status of the DB connection
      success = CheckDBConnectionStatus(newCS)

      ' Display the status
      ReportStatus(success)

    End If

    Return success

  End Function

  Public Shared Function UpdateSQLConnString(oldSQLcs As String, newdbServer As String) As String
    ' The builder parses the template and replaces only the data source and timeout, keeping
    ' catalog, integrated security and App; a newdbServer of db01\SQLEXPRESS yields the same
    ' string with that data source.
    Dim newSQLcs As SqlConnectionStringBuilder = New SqlConnectionStringBuilder(oldSQLcs)
    newSQLcs.ConnectTimeout = SQLConnectionTimeoutSeconds
    newSQLcs.DataSource = newdbServer
    Return newSQLcs.ConnectionString
  End Function

  Public Shared Function CheckDBConnectionStatus(cs As String) As Boolean

    Dim success = False

    If (Not String.IsNullOrWhiteSpace(cs)) Then

    Try

      Using sqlConn = New SqlConnection(cs)

        ' The dialog receives the unopened connection; only DialogResult.Yes counts as success,
        ' and the Using disposes the connection once the dialog closes.
        Dim connecting = New f3DBPleaseWait(sqlConn)
        connecting.splashSeconds = splashSeconds
        Dim sts As DialogResult = connecting.ShowDialog()

        success = (sts = DialogResult.Yes)

      End Using

    Catch ex As Exception
      ' Exceptions are logged and become a False result instead of propagating.
      EL1.WriteEntry("Unexpected exception in CheckDBConnectionStatus=" & ex.ToString)
    End Try
    End If


    Return success
  End Function

  ''''''''''''''btnChange_Click'''''''''''''''''
  Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click

    Dim newRegistryValue As String

    newRegistryValue = tbCN.Text.Trim()

    If (String.IsNullOrWhiteSpace(newRegistryValue)) Then
      MessageBox.Show("A value is required", "Value Required", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If

    ' String.Equals compares ordinally and case-sensitively, so a change only in letter case is
    ' still written.
    If (Not String.Equals(curRegVal, newRegistryValue)) Then

      ' Write to registry only if different
      Try

        Using rk = My.Computer.Registry.LocalMachine.CreateSubKey(RegKey)
          rk.SetValue(RegVal, newRegistryValue)
        End Using

      Catch exAccess As UnauthorizedAccessException
        MessageBox.Show(String.Format("Exception writing registry entry:{0}{1}{2}", vbCrLf, "You do not have sufficient privileges to write to the registry. ", "Please start the program using 'Run as Administrator'"), "Exception Writing Registry", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Catch ex As Exception
        MessageBox.Show(String.Format("Exception writing registry entry:{0}{1}", vbCrLf, ex.ToString()), "Exception Writing Registry", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try

    End If

    ' Refresh from registry and check - result in color code
    If (Not DoSetup()) Then

      ' DoSetup rereads the registry, so after a failed write the stored value is checked while
      ' this message names the typed one.
      MessageBox.Show(String.Format("Unable to connection to DB using {0}", newRegistryValue), "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End If

  End Sub

  Private Sub ReportStatus(sts As Boolean)
    If (sts = True) Then
      tbCN.BackColor = Color.LightGreen
      tsslStatus.Text = "Status: Success - DB connection OK"
      tsslStatus.BackColor = Color.LightGreen
      Return
    Else
      tbCN.BackColor = Color.Pink
      tsslStatus.Text = "Status: Error - Unable to connect to DB"
      tsslStatus.BackColor = Color.Pink
      Return
    End If
  End Sub

  'constructor
  Public Sub New()
    ' Initialize the component
    Me.InitializeComponent()

    ' EL1 is assigned here because Form1_Load, which logs through it, runs only after the
    ' constructor.
    If Not System.Diagnostics.EventLog.SourceExists(EventLog1.Source) Then
      System.Diagnostics.EventLog.CreateEventSource(EventLog1.Source, EventLog1.Log)
    End If

    Form1.EL1 = EventLog1

  End Sub

  ''' <summary>
  ''' Text changed - YAY!!
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks>Disable the button unless the data entered is different to the registry entry</remarks>
  Private Sub tbCN_TextChanged(sender As Object, e As EventArgs) Handles tbCN.TextChanged
    Dim t As TextBox = DirectCast(sender, TextBox)
    Dim newDat As String = t.Text.Trim()
    If String.IsNullOrWhiteSpace(newDat) Then
      btnChange.Enabled = False
    Else
      ' The trimmed text is compared, so surrounding spaces alone do not enable the button.
      btnChange.Enabled = Not (newDat = curRegVal)
    End If

  End Sub

End Class
