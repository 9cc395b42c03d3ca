Imports System.Net.Sockets
Imports System.Text
Imports velveVex

Public Class ListenerTests

    ''' <summary>
    ''' Receives up to 16 bytes and fails the test if nothing arrives within 10 seconds. A result of
    ''' 0 means the listener closed the connection from its side.
    ''' </summary>
    Private Shared Function Received(s As Socket) As Integer
        Dim buf(15) As Byte
        Dim t = s.ReceiveAsync(buf, 0, buf.Length, SocketFlags.None)
        Assert.True(t.Wait(10000))
        Return t.Result
    End Function

    ''' <summary>
    ''' With CentralServerConcurrentConnections at 1 a second client is closed at once while the
    ''' first stays open; stopping closes the first too.
    ''' </summary>
    <Fact>
    Public Sub ConnectionOverTheLimitIsClosedAndStopClosesTheRest()
        Dim port As Integer = ServiceCatalog.FreePort()
        ' The three settings are process-wide, so they are saved as a tuple and restored in
        ' Finally. This keeps the free port and the limit of 1 from reaching later tests.
        Dim saved = (SSPRMaint.AppConfig.CentralServer, SSPRMaint.AppConfig.CentralServerPort, SSPRMaint.AppConfig.CentralServerConcurrentConnections)
        SSPRMaint.AppConfig.CentralServer = "127.0.0.1"
        SSPRMaint.AppConfig.CentralServerPort = port
        SSPRMaint.AppConfig.CentralServerConcurrentConnections = 1
        Dim asl As New AsyncSocketListener
        Try
            asl.StartListening()
            Using first As Socket = ServiceTests.Connect(port), second As Socket = ServiceTests.Connect(port)
                ' With the limit at 1, the second connection is closed straight away, so its
                ' receive returns 0.
                Assert.Equal(0, Received(second))
                first.Send(Encoding.ASCII.GetBytes("x"))
                Dim pending = first.ReceiveAsync(New Byte(15) {}, 0, 16, SocketFlags.None)
                ' The first connection stays open and sends no reply, so its pending receive is
                ' still waiting after 500 ms.
                Assert.False(pending.Wait(500))
                asl.ShuttingDown = True
                Using asc As New AsyncShutdownClient(asl)
                    asc.AsyncClientConnect()
                End Using
                asl.StopListening()
                ' This wait comes after StopListening, so a result of 0 shows that stopping closed
                ' the connection that was still open.
                Assert.True(pending.Wait(10000))
                Assert.Equal(0, pending.Result)
            End Using
        Finally
            SSPRMaint.AppConfig.CentralServer = saved.Item1
            SSPRMaint.AppConfig.CentralServerPort = saved.Item2
            SSPRMaint.AppConfig.CentralServerConcurrentConnections = saved.Item3
        End Try
    End Sub
End Class
