' Creates the shared log4net logger and, after loading an XML config file, adjusts three
' appenders: a rolling file, an SMTP and an event-log appender, each found by exact type and name.
' Their properties are overridden with values from a Config list and AppConfig; a blank or
' unparsable value leaves the XML setting in place. ConfigureLog4Net should run before code that
' relies on those settings, and sets Log4Configured when it finishes. GetLog4NetConfig lists the
' same appenders' public properties by reflection as rows for a settings form.
Imports System.Reflection
Imports log4net
Imports log4net.Repository.Hierarchy
Public Module mLog4
    ''' <summary>
    ''' The logger is named after the member's declaring type, mLog4, and is shared by every module
    ''' that logs through Log4.
    ''' </summary>
    Public ReadOnly Log4 As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' Set only at the end of ConfigureLog4Net.
    ''' </summary>
    Public Log4Configured As Boolean
    ''' <summary>
    ''' Ordered from least to most severe.
    ''' </summary>
    Public Enum L4Level
        Debug = 0
        Info = 1
        Warn = 2
        [Error] = 3
        Fatal = 4
    End Enum
    ''' <summary>
    ''' These names must match the appender names in the XML file. Appenders with any other name or
    ''' type are left untouched.
    ''' </summary>
    Friend Const SSPRl4n_RollingFileAppender As String = "SSPRRollingFileAppender"
    Friend Const SSPRl4n_SmtpAppender As String = "SSPRSmtpAppender"
    Friend Const SSPRl4n_EventLogAppender As String = "SSPREventLogAppender"

    Public Sub ConfigureLog4Net(ByVal cfgs As List(Of Config) _
                                , ByVal log4ConfigFile As String _
                                , ByVal appName As String _
                                , ByVal EL1 As System.Diagnostics.EventLog _
                                )
        ' If the file is missing, nothing is parsed, but any appenders already in the repository
        ' are still adjusted. A parse failure is written only to EL1, when one is given.
        If System.IO.File.Exists(log4ConfigFile) Then
            If EL1 IsNot Nothing Then EL1.WriteEntry("Parse log4net config")
            Try
                log4net.Config.XmlConfigurator.Configure(New IO.FileInfo(log4ConfigFile))
            Catch ex As Exception
                If EL1 IsNot Nothing Then EL1.WriteEntry("Exception parsing Log4Net config", System.Diagnostics.EventLogEntryType.Error)
            End Try
        End If
        ' Assumes the default repository is a Hierarchy, which is needed for GetAppenders and
        ' LevelMap.
        Dim h As Hierarchy = DirectCast(LogManager.GetRepository(), Hierarchy)

        Dim appenders() As log4net.Appender.IAppender = h.GetAppenders()

        ' One threshold setting per appender, read later in each branch.
        Dim id1 As ConfigIDs.ConfigID = ConfigIDs.ConfigID.L4EventLogThresholdMaint
        Dim id2 As ConfigIDs.ConfigID = ConfigIDs.ConfigID.L4RollingFileThresholdMaint
        Dim id3 As ConfigIDs.ConfigID = ConfigIDs.ConfigID.L4SmtpThresholdMaint

        For Each app In appenders
            ' The test uses Is on the exact type, so subclasses of these appenders do not match.
            If app.[GetType]() Is GetType(log4net.Appender.RollingFileAppender) AndAlso app.Name = SSPRl4n_RollingFileAppender Then
                Dim rfa As log4net.Appender.RollingFileAppender = DirectCast(app, log4net.Appender.RollingFileAppender)
                If EL1 IsNot Nothing Then EL1.WriteEntry("Configuring log4net RollingFileAppender")

                '<preserveLogFileNameExtension value="true" />
                rfa.PreserveLogFileNameExtension = True
                '<param name="DatePattern" value=".dd.yyyy.txt" />
                Dim sVal As String = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4DatePattern, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then rfa.DatePattern = sVal
                '<param name="File" value="log/" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4File, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then rfa.File = sVal
                '<maximumFileSize value="2MB" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4MaxFileSize, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then
                    Dim nVal As Int64
                    ' The value must be a plain byte count: "2097152" parses, while "2MB" fails
                    ' TryParse and keeps the XML value.
                    If Int64.TryParse(sVal, nVal) Then rfa.MaxFileSize = nVal
                End If

                '<maxSizeRollBackups value="30" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4MaxSizeRollBackups, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then
                    Dim nVal As Integer
                    If Integer.TryParse(sVal, nVal) Then rfa.MaxSizeRollBackups = nVal
                End If

                '<threshold value="ALL" />
                sVal = ConfigIDs.CfgCvtStr(id2, cfgs)
                ' Level names are looked up in the repository's level map. A blank or unknown setting
                ' falls back to Info for the file and to Warn for SMTP and the event log.
                If String.IsNullOrWhiteSpace(sVal) Then sVal = "Info"
                ' LevelMap returns Nothing for a name it does not know, and If then substitutes
                ' Info.
                rfa.Threshold = If(h.LevelMap(sVal), h.LevelMap("Info"))

                ' The new property values take effect only once ActivateOptions has been called.
                rfa.ActivateOptions()

            ElseIf app.[GetType]() Is GetType(log4net.Appender.SmtpAppender) AndAlso app.Name = SSPRl4n_SmtpAppender Then
                Dim sma As log4net.Appender.SmtpAppender = DirectCast(app, log4net.Appender.SmtpAppender)
                If EL1 IsNot Nothing Then EL1.WriteEntry("Configuring log4net SmtpAppender")

                '<authentication value="Basic" />
                sma.Authentication = log4net.Appender.SmtpAppender.SmtpAuthentication.Basic
                ' Basic is the default. Only the exact strings "None" or "NTLM" replace it; any
                ' other value keeps Basic.
                Dim sVal As String = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpAuthentication, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then
                    Select Case sVal
                        Case "None" : sma.Authentication = log4net.Appender.SmtpAppender.SmtpAuthentication.None
                        Case "NTLM" : sma.Authentication = log4net.Appender.SmtpAppender.SmtpAuthentication.Ntlm
                    End Select
                End If
                ' Bcc, Cc and To come from AppConfig rather than from the cfgs list.
                sVal = AppConfig.L4SmtpBcc
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.Bcc = sVal
                '<bufferSize value="2" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpBufferSize, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then
                    Dim nVal As Integer
                    If Integer.TryParse(sVal, nVal) Then sma.BufferSize = nVal
                End If
                sVal = AppConfig.L4SmtpCC
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.Cc = sVal
                '<enableSsl value="true" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpEnableSsl, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then
                    Dim bVal As Boolean
                    If Boolean.TryParse(sVal, bVal) Then sma.EnableSsl = bVal
                End If
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpFrom, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.From = sVal
                '<password value="" /> 
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpPassword, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.Password = sVal
                '<smtpPort value="587" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpPort, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then
                    Dim nVal As Integer
                    If Integer.TryParse(sVal, nVal) Then sma.Port = nVal
                End If
                '<priority value="High" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpPriority, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then
                    Dim eVal As Net.Mail.MailPriority
                    ' Accepts MailPriority names such as "High".
                    If System.Enum.TryParse(sVal, eVal) Then sma.Priority = eVal
                End If
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpReplyTo, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.ReplyTo = sVal
                '<smtpHost value="smtp.office365.com" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpHost, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.SmtpHost = sVal
                '<subject value="SSPR Alert Message" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpSubject, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.Subject = sVal
                sVal = AppConfig.L4SmtpTo
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.To = sVal
                '<username value="" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4SmtpUsername, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then sma.Username = sVal

                sVal = ConfigIDs.CfgCvtStr(id3, cfgs)
                If String.IsNullOrWhiteSpace(sVal) Then sVal = "Warn"
                ' An unknown level name falls back to Warn here, as for the event log below.
                sma.Threshold = If(h.LevelMap(sVal), h.LevelMap("Warn"))

                sma.ActivateOptions()

            ElseIf app.[GetType]() Is GetType(log4net.Appender.EventLogAppender) AndAlso app.Name = SSPRl4n_EventLogAppender Then
                Dim elv As log4net.Appender.EventLogAppender = DirectCast(app, log4net.Appender.EventLogAppender)
                If EL1 IsNot Nothing Then EL1.WriteEntry("Configuring log4net EventLogAppender")

                ' The caller's appName is applied first, and L4EventApplicationName overrides it
                ' when it is set.
                If Not String.IsNullOrWhiteSpace(appName) Then elv.ApplicationName = appName
                '<param name="ApplicationName" value="MyApp" />
                Dim sVal As String = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4EventApplicationName, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then elv.ApplicationName = sVal
                '<param name="LogName" value="MyLogName" />
                sVal = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.L4EventLogName, cfgs)
                If Not String.IsNullOrWhiteSpace(sVal) Then elv.LogName = sVal

                sVal = ConfigIDs.CfgCvtStr(id1, cfgs)
                If String.IsNullOrWhiteSpace(sVal) Then sVal = "Warn"
                elv.Threshold = If(h.LevelMap(sVal), h.LevelMap("Warn"))

                elv.ActivateOptions()
            End If
        Next
        Log4Configured = True
        Log4.Info("Log4net configured")
    End Sub
    ''' <summary>
    ''' Clears the form's list, then for each recognized appender adds a header row with an empty
    ''' value, followed by one row per property. Appenders appear in repository order.
    ''' </summary>
    Public Sub GetLog4NetConfig(ByRef f2 As f2TestLog4Config)
        f2.L4Settings.Clear()

        Dim h As Hierarchy = DirectCast(LogManager.GetRepository(), Hierarchy)

        Dim appenders() As log4net.Appender.IAppender = h.GetAppenders()

        For Each app In appenders
            Dim l4s As L4Setting
            If app.[GetType]() Is GetType(log4net.Appender.RollingFileAppender) AndAlso app.Name = SSPRl4n_RollingFileAppender Then
                Dim rfa As log4net.Appender.RollingFileAppender = DirectCast(app, log4net.Appender.RollingFileAppender)
                l4s = New L4Setting
                l4s.PropertyName = titleRF
                l4s.propertyValue = String.Empty
                f2.L4Settings.Add(l4s)
                GetObjectInfo(rfa, f2.L4Settings)
            End If

            If app.[GetType]() Is GetType(log4net.Appender.SmtpAppender) AndAlso app.Name = SSPRl4n_SmtpAppender Then
                Dim sma As log4net.Appender.SmtpAppender = DirectCast(app, log4net.Appender.SmtpAppender)
                l4s = New L4Setting
                l4s.PropertyName = titleSM
                l4s.propertyValue = String.Empty
                f2.L4Settings.Add(l4s)
                GetObjectInfo(sma, f2.L4Settings)
            End If

            If app.[GetType]() Is GetType(log4net.Appender.EventLogAppender) AndAlso app.Name = SSPRl4n_EventLogAppender Then
                Dim elv As log4net.Appender.EventLogAppender = DirectCast(app, log4net.Appender.EventLogAppender)
                l4s = New L4Setting
                l4s.PropertyName = TitleEL
                l4s.propertyValue = String.Empty
                f2.L4Settings.Add(l4s)
                GetObjectInfo(elv, f2.L4Settings)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads every public property of the object by reflection. A Nothing value is shown as
    ''' "(Nothing)".
    ''' </summary>
    Public Sub GetObjectInfo(ByVal o As Object, ByRef l4s As BindingListView(Of L4Setting))
        Dim t As Type = o.[GetType]()
        Dim propList As Reflection.PropertyInfo() = t.GetProperties()
        For Each pi In propList
            Dim l4sc As New L4Setting
            Dim val As String = "(Nothing)"
            If Not IsNothing(pi.GetValue(o, Nothing)) Then
                val = pi.GetValue(o, Nothing).ToString
            End If
            ' pi.ToString includes the type, for example "System.String Password", and the match
            ' is case-sensitive, so the value of any property whose name contains "Password" is
            ' hidden.
            If pi.ToString.Contains("Password") Then
                val = "(Password not shown)"
            End If
            l4sc.PropertyName = pi.ToString
            l4sc.propertyValue = val
            l4s.Add(l4sc)
        Next
    End Sub
    ''' <summary>
    ''' The leading spaces mark these as header rows in the property list.
    ''' </summary>
    Public Const TitleEL As String = "     EventLogAppender Properties:"

    Public Const titleRF As String = "     RollingFileAppender Properties:"
    Public Const titleSM As String = "     SmtpAppender Properties:"

End Module
