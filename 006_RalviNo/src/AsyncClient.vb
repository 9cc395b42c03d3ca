Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' One connection the listener accepted. It receives with velveVex's ReceiveAsync until the remote
''' end closes, nothing arrives for CentralServerPurgeIdleMinutes, or the service stops. The request
''' format that would call AcntMgmt.SetPwd or UnlockAcnt is not part of this program, so what
''' arrives is only logged.
''' </summary>
Public Class AsyncClient
    Private ReadOnly sock As Socket
    Private ReadOnly asl As AsyncSocketListener
    Private ReadOnly remote As String
    Private closed As Integer

    Public Sub New(sock As Socket, asl As AsyncSocketListener)
        Me.sock = sock
        Me.asl = asl
        remote = sock.RemoteEndPoint.ToString
    End Sub

    Public Async Sub Receive()
        Dim buffer(1023) As Byte
        ReportProgress("connected", mLog4.L4Level.Info)
        Try
            Do
                Dim rt As Task(Of Integer) = sock.ReceiveAsync(buffer, 0, buffer.Length, SocketFlags.None)
                If Await Task.WhenAny(rt, Task.Delay(TimeSpan.FromMinutes(AppConfig.CentralServerPurgeIdleMinutes))) IsNot rt Then
                    ReportProgress($"idle for {AppConfig.CentralServerPurgeIdleMinutes} minutes, purged", mLog4.L4Level.Info)
                    Exit Do
                End If
                Dim n As Integer = Await rt
                If n = 0 Then Exit Do
                ReportProgress($"received {n} bytes", mLog4.L4Level.Info)
            Loop
        Catch ex As Exception
            ' A receive ended by Close (the service stopping) is no error.
            If closed = 0 Then ReportProgress("receive failed: " & ex.Message, mLog4.L4Level.Error)
        End Try
        Close()
    End Sub

    Public Sub ReportProgress(msg As String, lvl As mLog4.L4Level)
        RalviNo.LogActivity($"Client {remote}: {msg}", lvl)
    End Sub

    ''' <summary>
    ''' Closes the connection once, giving data still queued CentralServerCloseSocketDelaySeconds
    ''' to be sent.
    ''' </summary>
    Public Sub Close()
        If Interlocked.Exchange(closed, 1) = 1 Then Exit Sub
        asl.Remove(Me)
        ReportProgress("closing", mLog4.L4Level.Info)
        Try
            sock.Shutdown(SocketShutdown.Both)
        Catch ex As SocketException
            ' The remote end has gone already.
        End Try
        sock.Close(AppConfig.CentralServerCloseSocketDelaySeconds)
    End Sub
End Class
