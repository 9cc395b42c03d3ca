Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports log4net.Appender
Imports velveVex

''' <summary>
''' A fresh catalog (SSPRMaint.Tests' FreshCatalog) holding the Config rows the service reads: the
''' central server on 127.0.0.1 and a free port, the alert mail server on 127.0.0.1:25 (env.sh's
''' SMTP server).
''' </summary>
Public Class ServiceCatalog
    Inherits FreshCatalog

    Public ReadOnly Port As Integer = FreePort()

    Public Sub New()
        SSPRMaint.Crypto.GetMasterKeys(SSPRMaint.Crypto.k1, SSPRMaint.Crypto.k2, Nothing)
        Using DB1Ents As New SSPRMaint.Database1Entities(SSPRMaint.Gbl.DB1EConnectionString)
            For Each kv In {(SSPRMaint.ConfigIDs.ConfigID.CentralServer, "127.0.0.1"), (SSPRMaint.ConfigIDs.ConfigID.CentralServerPort, Port.ToString),
                            (SSPRMaint.ConfigIDs.ConfigID.EmailSmtpHost, "127.0.0.1"), (SSPRMaint.ConfigIDs.ConfigID.EmailSmtpPort, "25"),
                            (SSPRMaint.ConfigIDs.ConfigID.EmailSmtpFrom, "sspr@localhost")}
                Dim enc As Byte() = Nothing
                SSPRMaint.Crypto.EncryptRecord(kv.Item1, Encoding.Unicode.GetBytes(kv.Item2), SSPRMaint.Crypto.k1, SSPRMaint.Crypto.k2, enc)
                DB1Ents.udpConfigSet(kv.Item1, enc).ToList()
            Next
        End Using
    End Sub

    Public Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function
End Class

Public Class ServiceTests
    Implements IClassFixture(Of ServiceCatalog)

    Private ReadOnly _cat As ServiceCatalog

    Public Sub New(cat As ServiceCatalog)
        _cat = cat
    End Sub

    Friend Shared Sub WaitFor(what As String, cond As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(30)
        Do Until cond()
            If Date.Now > until Then Assert.Fail("Timed out waiting for " & what)
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    Friend Shared Function Connect(port As Integer) As Socket
        Dim s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Assert.True(s.ConnectAsync(New IPEndPoint(IPAddress.Loopback, port)).Wait(5000))
        Return s
    End Function

    ''' <summary>Mono's installutil, run as the README says, finds ProjectInstaller and installs to the commit.</summary>
    <Fact>
    Public Sub InstallUtilRunsTheProjectInstaller()
        Dim dir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("SSPR_ROOT"), "006_RalviNo", "src", "bin", "Debug", "net48")
        Using p = Process.Start(New ProcessStartInfo("mono", "/usr/lib/mono/4.5/installutil.exe RalviNo.exe") With {
                                .WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True})
            Dim out As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
            Assert.Contains("OnCommitted", out)
        End Using
    End Sub

    ''' <summary>
    ''' A start on a catalog whose CentralServer is not set fails at the listener, and the event log
    ''' holds the reason as an Error entry of the service.
    ''' </summary>
    <Fact>
    Public Sub FailedStartLogsWhy()
        Dim since As Date = Date.Now.AddSeconds(-1)
        Using New FreshCatalog()
            ' A new process has none; the catalog's blank row leaves an earlier test's in place.
            SSPRMaint.AppConfig.CentralServer = Nothing
            Dim onStart = GetType(RalviNo).GetMethod("OnStart", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() onStart.Invoke(New RalviNo, {New String() {}}))
            Assert.IsType(Of ArgumentNullException)(ex.InnerException)
        End Using
        SSPRMaint.Gbl.dbInitCat = _cat.Catalog
        Assert.Contains(New EventLog("JalremexAG").Entries.Cast(Of EventLogEntry),
                        Function(en) en.Source = "SSPRCentralService" AndAlso en.EntryType = EventLogEntryType.Error AndAlso
                                     en.TimeGenerated >= since AndAlso en.Message.Contains("hostNameOrAddress"))
    End Sub

    ''' <summary>
    ''' The service as mono-service runs it: OnStart loads the Config rows from the catalog, the
    ''' listener takes a client on 127.0.0.1 and receives its bytes, the mail queue delivers a queued
    ''' message to the SMTP server's Maildir, and OnStop closes the port and ends the queue.
    ''' </summary>
    <Fact>
    Public Sub ServiceStartsListensSendsQueuedMailAndStops()
        Dim svc As New RalviNo
        Dim invoke = Sub(name As String, args As Object()) GetType(RalviNo).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(svc, args)
        invoke("OnStart", {New String() {}})
        Dim mem As New MemoryAppender
        log4net.Config.BasicConfigurator.Configure(mem)
        Dim logged = Function(text As String) mem.GetEvents().Any(Function(e) e.RenderedMessage.Contains(text))
        Try
            Using client As Socket = Connect(_cat.Port)
                client.Send(Encoding.ASCII.GetBytes("hello"))
                WaitFor("the bytes received", Function() logged("received 5 bytes"))
            End Using
            Dim subj As String = "RalviNo test " & Guid.NewGuid().ToString("N")
            Assert.Equal(Email.SentAlertResult.Success, Email.QueueMail("alice@localhost", subj, "Queued by the service test", String.Empty, String.Empty))
            Dim maildir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("SSPR_MAILDIR"), "new")
            WaitFor("the mail in " & maildir, Function() IO.Directory.GetFiles(maildir).Any(Function(f) IO.File.ReadAllText(f).Contains(subj)))
        Finally
            invoke("OnStop", {})
        End Try
        Dim ex = Assert.ThrowsAny(Of AggregateException)(Sub() Connect(_cat.Port))
        Assert.IsType(Of SocketException)(ex.InnerException)
        WaitFor("the mail queue's end", Function() logged("SendQueueMail finished shutting down"))
    End Sub
End Class
