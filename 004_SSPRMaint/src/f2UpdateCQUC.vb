''' <summary>
''' Recounts how many security questions refer to each canned question and writes those counts back
''' into the canned questions held by the parent form. The toolbar button starts a BackgroundWorker,
''' which decrypts each SecurityQuestion record and reads a CQ ID from it. The per-ID tallies are
''' kept in cqCnts, which is sized when the form is built from the highest ID in the parent's bsCQs.
''' Progress text reaches the rich text box only through ReportProgress. When the worker finishes,
''' the completion handler copies the tallies into each CannedQuestion's UsedCount and shows the new
''' and old counts.
''' </summary>
Public Class f2UpdateCQUC
    Private Class backgroundWorkerResult
        Public status As Integer
        Public tqcnt As Integer
        Public dqcnt As Integer
        Public ecnt As Integer
        Public ex As Exception
    End Class
    ' The result of the current run. A stopped run's e.Result cannot be read in RunWorkerCompleted.
    Private _bwr As backgroundWorkerResult
    Protected k1(31) As Byte, k2(31) As Byte
    Private _f1 As f1Maint
    Private cqCnts() As Integer
    Public Sub New(ByVal f1 As f1Maint)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _f1 = f1
        ' There is one counter per CQ ID, from 0 to the highest ID in bsCQs.
        ReDim cqCnts(f1.bsCQs.List.Cast(Of CannedQuestion).Select(Function(q) q.Iid).DefaultIfEmpty().Max())
    End Sub

    Private Sub f3RemQResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub f3RemQResults_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        rtbResults.AppendText("Checking every entry in the Security Questions table...")
    End Sub

    Private Sub WriteLine(ByVal s As String)
        rtbResults.AppendText(vbCrLf & s)
    End Sub
    ''' <summary>
    ''' The previous SelectionColor is restored after the append, so later plain WriteLine calls do
    ''' not inherit the highlight colour.
    ''' </summary>
    Private Sub WriteLine(ByVal s As String, ByVal clr As System.Drawing.Color)
        With rtbResults
            Dim prevColor As System.Drawing.Color = .SelectionColor
            .SelectionColor = clr
            .AppendText(vbCrLf & s)
            .SelectionColor = prevColor
        End With
    End Sub

    Private Sub bgwCQs_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwCQs.ProgressChanged
        ' This handler runs on the UI thread, so DoWork sends all of its text here as UserState
        ' and never touches rtbResults itself; the percentage is always 0.
        WriteLine(CStr(e.UserState))
    End Sub

    Private Sub bgwCQs_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwCQs.DoWork
        Dim bgw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim bwr As New backgroundWorkerResult
        _bwr = bwr

        Try
            ' The keys must be loaded before the loop because DoSQ decrypts with Crypto.k1 and
            ' Crypto.k2; the Finally block zeroes them, so each run loads them again.
            Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)

            Using DB1Ents As New Database1Entities(Gbl.DB1EConnectionString)
                For Each sq As SecurityQuestion In DB1Ents.SecurityQuestions.AsNoTracking
                    If bgw.CancellationPending Then
                        e.Cancel = True
                        bwr.status = 2
                        ' Leaving here still runs the Finally block, so the keys are zeroed on
                        ' cancellation as well.
                        Exit Sub
                    End If
                    bwr.tqcnt += 1  'we have one total
                    bgw.ReportProgress(0, String.Format("Checking SQ ID={0}", sq.Iid.ToString))
                    Try
                        If sq.BData IsNot Nothing Then
                            'decrypt the data and check the cq ID
                            Dim s As String = DoSQ(sq, bwr, DB1Ents)
                            If Not String.IsNullOrWhiteSpace(s) Then
                                bgw.ReportProgress(0, s)
                            End If
                        End If
                    Catch ex As Exception
                        bwr.ecnt += 1
                        bgw.ReportProgress(0, String.Format("Exception: " & ex.ToString))
                    End Try
                Next
            End Using
        Catch ex As Exception
            ' A failure outside the per-record Try, such as opening the database or loading the
            ' keys, ends the whole run, and the completion handler prints bwr.ex instead of the
            ' counts.
            bwr.status = 1
            bwr.ex = ex
        Finally
            If Crypto.k1 IsNot Nothing Then
                For i As Integer = 0 To Crypto.k1.Length - 1
                    Crypto.k1(i) = 0
                Next
            End If
            If Crypto.k2 IsNot Nothing Then
                For i As Integer = 0 To Crypto.k2.Length - 1
                    Crypto.k2(i) = 0
                Next
            End If
        End Try
    End Sub
    Private Function DoSQ(ByVal sq As SecurityQuestion, ByVal bwr As backgroundWorkerResult, ByVal DB1Ents As Database1Entities) As String
        Dim s As String = String.Empty
        Dim FB_PublicData() As Byte = Nothing
        Try
            'Decrypt the data
            Crypto.DecryptRecord(sq.Iid, sq.BData, Crypto.k1, Crypto.k2, FB_PublicData)
            ' The first four bytes of the decrypted data are read as an Int32 in machine byte
            ' order; for example, on a little-endian machine the bytes 05 00 00 00 give CQ ID 5.
            Dim cqID As Integer = BitConverter.ToInt32(FB_PublicData, 0)
            s = "CQ ID=" & cqID.ToString
            ' The decrypted CQ ID is used directly as the index, so an ID above every question's ID
            ' throws here. That failure is logged and returned as text below, so it is not added to
            ' ecnt.
            cqCnts(cqID) += 1   'update the count
        Catch ex As Exception
            Dim ae As New ApplicationException("Exception decrypting SQ ID=" & sq.Iid.ToString & " from database: ", ex)
            mLog4.Log4.Error(ae.ToString, ex)
            s = ae.ToString
        End Try
        Return s
    End Function

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCQs.RunWorkerCompleted
        tsbStop.Enabled = False
        tsbStop.Text = "Stopped"

        Dim bwr As backgroundWorkerResult = _bwr
        Dim finalMessage = "Final status: Unknown"
        ' Checks run in priority order: a caught fatal exception, then cancellation, then an error
        ' raised by the worker. Any of these prints its message and returns before UsedCount is
        ' changed; for example, a cancel after 40 records reports 40 checked and leaves every
        ' count as it was.
        If bwr.ex IsNot Nothing Then
            finalMessage = bwr.ex.ToString
        ElseIf e.Cancelled Then
            finalMessage = String.Format("Check canceled after...{0}Total questions checked: {1}{0}Total errors: {2}",
                                         vbCrLf, bwr.tqcnt, bwr.ecnt)
        ElseIf e.Error IsNot Nothing Then
            finalMessage = "Error: " + e.Error.Message
        Else
            finalMessage = String.Empty
        End If
        If Not String.IsNullOrWhiteSpace(finalMessage) Then WriteLine(finalMessage) : Exit Sub

        finalMessage = String.Format("Check completed with...{0}Total questions checked: {1}{0}Total errors: {2}",
                                                             vbCrLf, bwr.tqcnt, bwr.ecnt)
        WriteLine(finalMessage & vbCrLf & "Corrected UsedCounts are:" & vbCrLf & "ID" & vbTab & "New" & vbTab & " Old")
        'Now check the cqUsedCnt values
        For Each cq As CannedQuestion In _f1.bsCQs
            Dim i As Integer = cq.Iid
            Dim n As Integer = cqCnts(i)
            Dim csv As Integer = cq.UsedCount
            ' UsedCount is assigned even when it is unchanged, and a question whose ID got no
            ' matches is set to 0.
            cq.UsedCount = n
            If n = csv Then
                ' The ID is left-aligned in five columns and both counts are right-aligned in
                ' seven, with group separators; changed rows are drawn in dark red.
                WriteLine(String.Format("CQ {0,-5:N0}{1}{2,7:N0}{1}{3,7:N0}", i, vbTab, n, csv))
            Else
                WriteLine(String.Format("CQ {0,-5:N0}{1}{2,7:N0}{1}{3,7:N0}", i, vbTab, n, csv), Drawing.Color.DarkRed)
            End If
        Next

    End Sub

    Private Sub tsbStop_Click(sender As Object, e As EventArgs) Handles tsbStop.Click
        Dim o As ToolStripButton = CType(sender, ToolStripButton)
        ' The button text doubles as the run state: Start becomes Stop, and Stop becomes Stopping
        ' while the cancel request is pending. The completion handler then disables the button, so
        ' each form instance does only one run.
        If o.Text = "Start" Then
            bgwCQs.RunWorkerAsync()
            o.Text = "Stop"
        Else
            o.Enabled = False
            o.Text = "Stopping"
            bgwCQs.CancelAsync()
        End If
    End Sub
End Class
