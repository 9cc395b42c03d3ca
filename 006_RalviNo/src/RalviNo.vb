Imports System.ServiceProcess

''' <summary>
''' The central service, SSPRCentralService as ProjectInstaller registers it. OnStart loads the
''' configuration from the database as SSPRMaint's start-up does (registry value dbServer, the
''' connection string, the schema version, AppConfig.LoadAppConfigFromDB) and starts the listener on
''' AppConfig.CentralServer:CentralServerPort, writing to the event log why either failed; then it
''' starts the e-mail queue sender. OnStop wakes the listener with AsyncShutdownClient and ends the
''' e-mail queue.
''' </summary>
Public Class RalviNo
    Inherits ServiceBase

    ''' <summary>
    ''' Created in OnStart once the configuration has loaded; OnStop uses it to wake and stop the
    ''' listener.
    ''' </summary>
    Private asl As AsyncSocketListener

    Public Sub New()
        ServiceName = "SSPRCentralService"
    End Sub

    Shared Sub Main()
        ' Run blocks until the service control manager stops the service.
        ServiceBase.Run(New RalviNo)
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        ' The source is registered once per machine; later starts find it and go straight to
        ' opening the log.
        If Not EventLog.SourceExists(ServiceName) Then
            EventLog.CreateEventSource(ServiceName, "JalremexAG")
        End If
        Gbl.EL1 = New EventLog("JalremexAG", ".", ServiceName)
        Gbl.EL1.WriteEntry("Starting " & ServiceName, EventLogEntryType.Information)
        Dim dbServer As String = Gbl.ReadRegistryValue()
        ' An empty registry value falls back to the local SQL Express instance, e.g. a machine
        ' named SRV1 gives SRV1\SQLExpress.
        If dbServer.Length = 0 Then dbServer = My.Computer.Name & "\SQLExpress"
        Gbl.FixConnString(dbServer)
        Try
            Using DB1Ents As New SSPRMaint.Database1Entities(Gbl.DB1EConnectionString)
                ' Stays 0 when there is no Settings table or its Version value does not parse as
                ' an integer; that 0 is what LoadAppConfigFromDB then gets.
                Dim olddbvers As Integer
                Dim conn As IDbConnection = DB1Ents.Database.Connection
                conn.Open()
                Using DBcmd As IDbCommand = conn.CreateCommand
                    If VersionManager.SettingsTableExists(DBcmd) Then
                        DBcmd.CommandText = "SELECT Value FROM dbo.Settings WHERE Name = 'Version'"
                        Integer.TryParse(CStr(DBcmd.ExecuteScalar), olddbvers)
                    End If
                End Using
                Gbl.EL1.WriteEntry("Current DB schema version is " & olddbvers, EventLogEntryType.Information)
                ' Built from the install folder, since a service's working directory is not where
                ' its files are.
                Dim cf As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log4net.config")
                AppConfig.LoadAppConfigFromDB(cf, ServiceName, DB1Ents, Gbl.EL1, olddbvers)
            End Using
            asl = New AsyncSocketListener
            asl.StartListening()
        Catch ex As Exception
            Gbl.EL1.WriteEntry("Exception starting with the configuration from " & dbServer & ": " & ex.ToString, EventLogEntryType.Error)
            ' Rethrowing makes OnStart fail, so the service does not reach the running state; the
            ' error is already in the event log.
            Throw
        End Try
        LogActivity(ServiceName & " starting with the configuration from " & dbServer, mLog4.L4Level.Info)
        ' Runs on a pool thread and is not awaited; OnStart returns while the queue keeps sending.
        Task.Run(AddressOf Email.SendQueuedMail)
        LogActivity(ServiceName & " listening on " & asl.localEndPoint.ToString, mLog4.L4Level.Info)
    End Sub

    Protected Overrides Sub OnStop()
        LogActivity(ServiceName & " stopping", mLog4.L4Level.Info)
        ' Set before the wake-up connection, so the accept loop, released by that connection, sees
        ' the flag and ends; otherwise StopListening's Join would wait on the pending accept.
        asl.ShuttingDown = True
        Using asc As New AsyncShutdownClient(asl)
            asc.AsyncClientConnect()
        End Using
        asl.StopListening()
        Email.EmailQueueShutdown()
        LogActivity(ServiceName & " stopped", mLog4.L4Level.Info)
    End Sub

    Public Shared Sub LogActivity(msg As String, lvl As mLog4.L4Level)
        Select Case lvl
            Case mLog4.L4Level.Debug : Log4.Debug(msg)
            Case mLog4.L4Level.Info : Log4.Info(msg)
            Case mLog4.L4Level.Warn : Log4.Warn(msg)
            Case mLog4.L4Level.Error : Log4.Error(msg)
            ' Any level other than the four above is logged as Fatal.
            Case Else : Log4.Fatal(msg)
        End Select
    End Sub
End Class
