' Shows a wait form while a SqlConnection supplied by the caller is opened on a background worker.
' Load puts the connection timeout into the label. Shown checks that the AttachDBFilename file
' exists and then starts the worker. The completion handler turns the outcome into DialogResult
' Yes, No or Abort and then closes the form. On success the connection stays open in sqlConn for
' the caller, and FormClosing delays the close until two seconds after Shown.
Imports System.Data.SqlClient
Imports System.ComponentModel
Public Class f3DBPleaseWait

    Public Structure BWResult       'used for passing data to the background worker thread & ret result
        Dim result As Boolean
        Dim exception As String
    End Structure

    ''' <summary>
    ''' Must be set before the form loads, since Load and Shown read it; this form opens it but
    ''' never closes it.
    ''' </summary>
    Public Property sqlConn As SqlConnection
    Public Property startTime As Date = Date.Now

    Public ReadOnly Property lbl As Label
        Get
            Return Me.lblDBConnTimeout
        End Get
    End Property
    Public ReadOnly Property pb As ProgressBar
        Get
            Return Me.ProgressBar1
        End Get
    End Property

    Private Sub f3DBPleaseWait_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer text holds a {0} placeholder that is filled with the connection's timeout.
        lblDBConnTimeout.Text = String.Format(lblDBConnTimeout.Text, sqlConn.ConnectionTimeout.ToString)
    End Sub

    Private Sub f3DBPleaseWait_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        startTime = Date.Now
        Refresh()
        Dim sError As String = String.Empty
        'check attachment filename is valid
        Try
            Dim csb As New SqlConnectionStringBuilder(sqlConn.ConnectionString)
            If My.Computer.FileSystem.FileExists(csb.AttachDBFilename) = False Then
                sError = "Error checking database connection: File not found for file=" & csb.AttachDBFilename
            End If
        Catch ex As Exception
            sError = "Exception checking database connection: " & ex.ToString
        End Try
        ' Any error skips the worker: it is logged with the password masked and the form closes
        ' with No.
        If String.IsNullOrEmpty(sError) = False Then
            Gbl.EL1.WriteEntry("For connection string=" & DBSplashScreen.MaskedConnStr(sqlConn.ConnectionString) & vbNewLine & sError, EventLogEntryType.Error)
            Me.DialogResult = Windows.Forms.DialogResult.No
            Me.Close()
        Else
            'starting the connection process "async" appears to keep the progress bar (marque) looping
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim bwRes As New BWResult
        bwRes.exception = String.Empty
        Try
            ' Runs on the worker thread against the shared sqlConn; on failure the logged text
            ' includes the masked connection string.
            sqlConn.Open()
            bwRes.result = (sqlConn.State = ConnectionState.Open)
        Catch ex As Exception
            bwRes.exception = ex.ToString()
            If ex.InnerException IsNot Nothing Then
                bwRes.exception &= "InnerException=" & ex.InnerException.ToString()
            End If
            'also dump the connection string setting
            bwRes.exception &= vbNewLine & "Connection string=" & DBSplashScreen.MaskedConnStr(sqlConn.ConnectionString)
        End Try
        e.Result = bwRes
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' e.Error is set only by exceptions outside the Try in DoWork, and it gives Abort after a
        ' message box.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Else
            Dim bwRes As BWResult = CType(e.Result, BWResult)
            If bwRes.result = True Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Else
                'log errr
                Gbl.EL1.WriteEntry("Error checking database connection: " & bwRes.exception, EventLogEntryType.Error)
                Me.DialogResult = System.Windows.Forms.DialogResult.No
            End If
        End If
        ' Close raises FormClosing, which may hold the form open for the rest of its two seconds.
        Me.Close()
    End Sub

    'keep splash screen open for a couple of seconds so users can see it intended to display as Splash/Branded startup
    Private Sub f3DBPleaseWait_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim splashSeconds As Integer = 2
        ' Example: Shown at 10:00:00.0 and closing at 10:00:01.2 leaves 0.8 s, so the form's
        ' thread sleeps 800 ms; past two seconds there is no wait.
        Dim timeleft As TimeSpan = startTime.AddSeconds(splashSeconds) - Date.Now
        If timeleft.TotalSeconds > 0 Then
            System.Threading.Thread.Sleep(CInt(timeleft.TotalSeconds * 1000))
        End If
    End Sub
End Class
