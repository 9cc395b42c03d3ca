' Shows a splash form on its own STA thread while a SQL Server connection string is checked and a
' test connection is opened in the background. ShowSplashScreen stores the string, starts the
' thread and waits until the form's handle exists. Shown then checks the string and starts
' BackgroundWorker1. Both outcomes set DialogResult and then signal mreDBConnected, which a caller
' can wait on before reading the result through GetSplashScreen. CloseSplashScreen holds the form
' for at least two seconds after Shown, closes it on its own thread and clears the shared fields.
Imports System.ComponentModel
Imports System.Data.SqlClient
Public Class DBSplashScreen

#Region "Singleton"
    'ref: http://stackoverflow.com/a/5799514
    Private Const TIMER_INTERVAL As Integer = 50
    ''' <summary>
    ''' ShowForm assigns this on the splash thread, and CloseSplashScreen clears it, so Nothing
    ''' means no splash is active yet.
    ''' </summary>
    Private Shared frmSplash As DBSplashScreen = Nothing
    Private Shared oThread As Threading.Thread = Nothing
    Public Shared mreDBConnected As New Threading.ManualResetEvent(False)
    Private Shared AwaitingInit As Boolean
    Private Shared sqlConnStr As String
    Private Shared minimized As Boolean

    ''' <summary>
    ''' Runs on the splash thread, where Application.Run pumps this form's messages until the form
    ''' closes and the thread can end.
    ''' </summary>
    Private Shared Sub ShowForm()
        frmSplash = New DBSplashScreen
        ' Mono's WindowsFormsSynchronizationContext posts to the thread that first made a control
        ' (the main thread, which waits for this check), so the worker reports back through this
        ' form's own thread instead.
        Threading.SynchronizationContext.SetSynchronizationContext(New SplashContext(frmSplash))
        If minimized Then frmSplash.WindowState = FormWindowState.Minimized
        Application.Run(frmSplash)
    End Sub

    'called instead of new() - only ever display one instance of the splash screen
    Public Shared Function GetSplashScreen() As DBSplashScreen
        ' A caller on another thread that arrives while ShowSplashScreen is still starting gets
        ' the same handle wait, so it never receives a half-built form.
        If AwaitingInit Then
            While IsNothing(frmSplash) OrElse Not frmSplash.IsHandleCreated
                Threading.Thread.Sleep(TIMER_INTERVAL)
            End While
            AwaitingInit = False
        End If
        Return frmSplash
    End Function

    Public Shared Sub ShowSplashScreen(ByVal cs As String, ByVal min As Boolean)
        'Make sure it is only launched once.
        If frmSplash IsNot Nothing Then Exit Sub
        sqlConnStr = cs : minimized = min
        oThread = New Threading.Thread(New Threading.ThreadStart(AddressOf ShowForm))
        ' Background so this thread never keeps the process alive; STA because the WinForms form
        ' on this thread needs it.
        oThread.IsBackground = True
        oThread.SetApartmentState(Threading.ApartmentState.STA)
        AwaitingInit = True
        oThread.Start()

        ' frmSplash is set on the other thread, and Invoke or BeginInvoke need a created handle,
        ' so this polls every 50 ms until both hold.
        While IsNothing(frmSplash) OrElse Not frmSplash.IsHandleCreated
            Threading.Thread.Sleep(TIMER_INTERVAL)
        End While
        AwaitingInit = False
    End Sub

    Public Shared Sub CloseSplashScreen()
        Dim frm As DBSplashScreen = frmSplash
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then
            'hold splash for minimum two seconds so users can more adequately see it
            'don't wait if timeout for db conn is less than 2 secs 
            Dim splashSeconds As Integer = 2
            ' splashSeconds stays 0 unless a caller sets it, so the hold is normally two seconds;
            ' a larger value lengthens it.
            If frm.splashSeconds > splashSeconds Then
                splashSeconds = frm.splashSeconds
            End If
            ' Example: Shown at 10:00:00.0 and now 10:00:00.5 leaves 1.5 s, so the caller sleeps
            ' 1500 ms; a negative value skips the sleep.
            Dim timeleft As TimeSpan = frm.startTime.AddSeconds(splashSeconds) - Date.Now
            If timeleft.TotalSeconds > 0 Then
                Threading.Thread.Sleep(CInt(timeleft.TotalSeconds * 1000))
            End If
            'Using it's invoke to close itself avoids the cross threading operation exceptions.
            If frm.InvokeRequired Then
                ' Invoke blocks until CloseSplash has run on the form's thread, where Close ends
                ' Application.Run and lets ShowForm return.
                frm.Invoke(New Action(AddressOf frm.CloseSplash))
            Else
                frm.Close()
            End If
        End If
        ' Clearing both fields lets a later ShowSplashScreen start a new thread and form.
        oThread = Nothing
        frmSplash = Nothing
    End Sub

    Private Sub CloseSplash()
        Me.Close()
    End Sub

    Friend Class SplashContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly frm As Form
        Public Sub New(frm As Form)
            Me.frm = frm
        End Sub
        ''' <summary>
        ''' BackgroundWorker's completion callback is posted through here, so it is queued to the
        ''' form's thread with BeginInvoke.
        ''' </summary>
        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            frm.BeginInvoke(d, state)
        End Sub
    End Class

#End Region

    Public Structure BWResult       'used for passing data to the background worker thread & ret result
        Dim result As Boolean
        Dim exception As String
    End Structure

    Public Property startTime As Date = Date.Now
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

    Private Sub f3DBPleaseWait_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Falls back to Gbl.SQLConnectionTimeoutSeconds when the string can't be parsed, then
        ' fills the label's {0} placeholder with the timeout.
        Dim timeout As Integer = Gbl.SQLConnectionTimeoutSeconds
        Try
            timeout = New SqlConnectionStringBuilder(sqlConnStr).ConnectTimeout
        Catch ex As Exception
        End Try
        lblDBConnTimeout.Text = String.Format(lblDBConnTimeout.Text, timeout.ToString)
    End Sub

    Private Sub f3DBPleaseWait_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        startTime = Date.Now
        Refresh()
        Dim sError As String = String.Empty
        'check attachment filename is valid
        Try
            If String.IsNullOrWhiteSpace(sqlConnStr) Then
                Throw New ApplicationException("No conn string")
            End If
            Dim csb As New SqlConnectionStringBuilder(sqlConnStr)
            ' The file is checked only when AttachDBFilename is set; a blank connection string
            ' reaches the Catch through the exception thrown above.
            If Not String.IsNullOrWhiteSpace(csb.AttachDBFilename) AndAlso My.Computer.FileSystem.FileExists(csb.AttachDBFilename) = False Then
                sError = "Error checking database connection: File not found for file=" & csb.AttachDBFilename
            End If
        Catch ex As Exception
            sError = "Exception checking database connection: " & ex.ToString
        End Try
        If String.IsNullOrEmpty(sError) = False Then
            Gbl.EL1.WriteEntry("For connection string=" & MaskedConnStr(sqlConnStr) & vbNewLine & sError, EventLogEntryType.Error)
            Me.DialogResult = Windows.Forms.DialogResult.No
            ' Signalling without starting the worker lets a waiting caller go on with DialogResult
            ' No.
            mreDBConnected.Set()
            Return
        End If
        'starting the connection process "async" appears to keep the progress bar (marque) looping
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim bwRes As New BWResult
        bwRes.exception = String.Empty
        ' The worker opens the only connection; Shown checks the string alone.
        Using conn As New SqlConnection(sqlConnStr)
            Try
                conn.Open()
                ' Only whether Open succeeded is kept; Using closes and disposes the connection
                ' afterwards.
                bwRes.result = (conn.State = ConnectionState.Open)
            Catch ex As Exception
                bwRes.exception = ex.ToString()
                If ex.InnerException IsNot Nothing Then
                    bwRes.exception &= "InnerException=" & ex.InnerException.ToString()
                End If
                'also dump the connection string setting
                bwRes.exception &= vbNewLine & "Connection string=" & MaskedConnStr(conn.ConnectionString)
            End Try
        End Using
        e.Result = bwRes
    End Sub

    ''' <summary>
    ''' Example: Server=s;Password=abc comes back in the builder's form with Password=*****. An
    ''' unparsable string returns fixed text, so the raw string is not logged.
    ''' </summary>
    Friend Shared Function MaskedConnStr(cs As String) As String
        Try
            Dim csb As New SqlConnectionStringBuilder(cs)
            If Not String.IsNullOrEmpty(csb.Password) Then csb.Password = "*****"
            Return csb.ConnectionString
        Catch ex As Exception
            Return "(connection string could not be parsed)"
        End Try
    End Function

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' e.Error is set only by exceptions outside DoWork's Try, such as the SqlConnection
        ' constructor rejecting the string.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Else
            Dim bwRes As BWResult = CType(e.Result, BWResult)
            If bwRes.result = True Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Else
                Gbl.EL1.WriteEntry("Error checking database connection: " & bwRes.exception, EventLogEntryType.Error)
                Me.DialogResult = System.Windows.Forms.DialogResult.No
            End If
        End If
        ' The form stays open after the check, so the label moves on to the next stage until
        ' CloseSplashScreen runs.
        lblDBConnTimeout.Text = "Reading configuration - please wait"
        ' Signalled after DialogResult is assigned, so a waiter reads the final result.
        mreDBConnected.Set()
    End Sub
End Class
