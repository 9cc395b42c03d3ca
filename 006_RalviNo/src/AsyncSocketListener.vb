Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The service's listener on AppConfig.CentralServer:CentralServerPort. A thread of its own
''' accepts one connection at a time and hands each to an AsyncClient, up to
''' CentralServerConcurrentConnections open at once; a connection over that number is closed at
''' once. Once ShuttingDown is set, the next accepted connection (AsyncShutdownClient's) ends the
''' accepting, and StopListening closes the clients still open.
''' </summary>
Public Class AsyncSocketListener
    Public localEndPoint As IPEndPoint
    Public ShuttingDown As Boolean
    Private listener As Socket
    Private acceptThread As Thread
    Private mreAllDone As New ManualResetEvent(False)
    Private clients As New List(Of AsyncClient)

    ''' <summary>
    ''' CentralServer is an IP address or a host name; a name is looked up and its first IPv4
    ''' address is used.
    ''' </summary>
    Public Sub New()
        Dim addr As IPAddress = Nothing
        If Not IPAddress.TryParse(AppConfig.CentralServer, addr) Then
            addr = Dns.GetHostAddresses(AppConfig.CentralServer).First(Function(a) a.AddressFamily = AddressFamily.InterNetwork)
        End If
        localEndPoint = New IPEndPoint(addr, AppConfig.CentralServerPort)
    End Sub

    Public Sub StartListening()
        listener = New Socket(localEndPoint.AddressFamily, SocketType.Stream, ProtocolType.Tcp)
        listener.Bind(localEndPoint)
        listener.Listen(AppConfig.CentralServerConcurrentConnections)
        acceptThread = New Thread(AddressOf AcceptConnections) With {.IsBackground = True}
        acceptThread.Start()
    End Sub

    Private Sub AcceptConnections()
        Do
            mreAllDone.Reset()
            listener.BeginAccept(New AsyncCallback(AddressOf AcceptCallback), listener)
            mreAllDone.WaitOne()
        Loop Until ShuttingDown
        listener.Close()
        RalviNo.LogActivity("Listener on " & localEndPoint.ToString & " closed", mLog4.L4Level.Info)
    End Sub

    Private Sub AcceptCallback(ByVal ar As IAsyncResult)
        Dim ac As AsyncClient = Nothing
        Try
            Dim handler As Socket = listener.EndAccept(ar)
            ac = New AsyncClient(handler, Me)
            SyncLock clients
                If ShuttingDown Then
                    handler.Close()
                    ac = Nothing
                ElseIf clients.Count >= AppConfig.CentralServerConcurrentConnections Then
                    ac.ReportProgress($"refused: {clients.Count} connections open", mLog4.L4Level.Warn)
                    handler.Close()
                    ac = Nothing
                Else
                    clients.Add(ac)
                End If
            End SyncLock
        Catch ex As Exception
            RalviNo.LogActivity("Accepting a connection failed: " & ex.ToString, mLog4.L4Level.Error)
        Finally
            mreAllDone.Set()
        End Try
        If ac IsNot Nothing Then ac.Receive()
    End Sub

    Friend Sub Remove(ac As AsyncClient)
        SyncLock clients
            clients.Remove(ac)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Waits for the accepting thread, which ends once ShuttingDown is set and a connection has
    ''' woken it, then closes the clients still open.
    ''' </summary>
    Public Sub StopListening()
        acceptThread.Join()
        Dim open As AsyncClient()
        SyncLock clients
            open = clients.ToArray
        End SyncLock
        For Each ac In open
            ac.Close()
        Next
    End Sub
End Class
