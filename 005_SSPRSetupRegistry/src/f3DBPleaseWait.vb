Public Class f3DBPleaseWait
    Private sqlConn As SqlClient.SqlConnection
    Private startTime As DateTime = DateTime.Now
    Public Property splashSeconds As Integer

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

    Public Structure f3DBPleaseWaitResult
        Dim result As Boolean
        Dim exception As String
    End Structure

    Public Sub New(ByVal cs As Data.SqlClient.SqlConnection)

        ' This call is required by the designer.
        InitializeComponent()

        sqlConn = cs
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub f3DBPleaseWait_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fills the {0} in the designer text; after this the placeholder is gone, so formatting
        ' again would change nothing.
        lblDBConnTimeout.Text = String.Format(lblDBConnTimeout.Text, sqlConn.ConnectionTimeout.ToString)
    End Sub

    Private Sub f3DBPleaseWait_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Reset here so the minimum display time counts from when the form appears, not from
        ' construction.
        startTime = DateTime.Now ' start the clock ticking, so startTime corresponds pretty much to when the form is actually displayed
        Refresh()
        ' Refresh first so the form is painted before the worker starts.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim retVal As New f3DBPleaseWaitResult
        retVal.exception = String.Empty
        Try
            sqlConn.Open()
            ' Result is true only when the connection reports Open; otherwise exception holds the
            ' details.
            retVal.result = sqlConn.State = ConnectionState.Open
        Catch ex As Exception
            retVal.exception = ex.ToString
            If ex.InnerException IsNot Nothing Then retVal.exception &= "InnerException=" & ex.InnerException.ToString
            Dim csb As New SqlClient.SqlConnectionStringBuilder(sqlConn.ConnectionString)
            ' Mask the password before the connection string goes into the event log.
            If csb.Password <> String.Empty Then csb.Password = "*****"
            retVal.exception &= vbCrLf & "Connection string=" & csb.ConnectionString
        End Try
        e.Result = retVal
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            Me.DialogResult = DialogResult.Abort
        Else
            Dim retVal As f3DBPleaseWaitResult = e.Result
            If retVal.result Then
                Me.DialogResult = DialogResult.Yes
            Else
                Form1.EL1.WriteEntry("Error checking database connection: " & retVal.exception, EventLogEntryType.Error)
                Me.DialogResult = DialogResult.No
            End If
        End If
        ' Close raises FormClosing on the UI thread, so any remaining minimum time freezes the
        ' dialog there.
        Me.Close()
    End Sub

    Private Sub f3DBPleaseWait_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If splashSeconds > 0 Then
            ' Example: splashSeconds 5, closing 2 s after Shown gives about 3000 ms of sleep; 0 or
            ' less never waits.
            Dim delayTimespan As TimeSpan = startTime.AddSeconds(splashSeconds) - Date.Now() ' subtract create time from timeout time, giving remaining time
            If delayTimespan.TotalSeconds > 0 Then
                ' if running on the UI thread, the following call will also cause the UI thread to freeze;
                ' if running on a child thread, the following call will only freeze the calling thread.
                Threading.Thread.Sleep(CType(delayTimespan.TotalSeconds * 1000, Int32))
            End If
        End If
    End Sub

End Class
