Imports System.Net.Sockets
Imports System.Threading
Public Class AsyncShutdownClient : Implements IDisposable

    ' ManualResetEvent instances signal completion.
    Public client As Socket
    Public asl As AsyncSocketListener
    Private mreAllDone As New ManualResetEvent(False)
    Private disposedValue As Boolean ' To detect redundant calls

    Sub New(ByRef asl As AsyncSocketListener)
        Me.asl = asl
        Me.client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
    End Sub

    Public Sub AsyncClientConnect()
        ' The listener's own endpoint is the target, so this connection reaches the listener and
        ' lets it shut down cleanly.
        Me.client.BeginConnect(Me.asl.localEndPoint, New AsyncCallback(AddressOf ConnectCallback), Me.client)
        ' Blocks until ConnectCallback signals, so Shutdown and Close run only after the connect
        ' has finished.
        mreAllDone.WaitOne()
        If Me.client.Connected Then
            Me.client.Shutdown(SocketShutdown.Both)
        End If
        Me.client.Close()
    End Sub

    Private Sub ConnectCallback(ByVal ar As IAsyncResult)
        Dim MemberName As String = TraceHelper.GetMemberName("ConnectCallback")
        Dim clientsocket As Socket = CType(ar.AsyncState, Socket)
        ' EndConnect must come before reading RemoteEndPoint, which needs a connected socket.
        Try
            clientsocket.EndConnect(ar)
            RalviNo.LogActivity(String.Format(My.Resources.CSAG001f, MemberName, clientsocket.RemoteEndPoint.ToString()), mLog4.L4Level.Info)
        Catch ex As SocketException
            ' The listener is not accepting, so there is no connection to log.
        Finally
            mreAllDone.Set()
        End Try
    End Sub 'ConnectCallback

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                mreAllDone.Close()
                client.Close()

            End If

        End If
        ' Set even when disposing is False, so a later Dispose(True) will not close the event or
        ' socket.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#Region "IDisposable Support"


#End Region

End Class
