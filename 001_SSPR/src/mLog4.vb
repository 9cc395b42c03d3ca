' Sets up log4net for the program. An optional XML file first defines the appenders. Settings
' looked up from a Config list then override properties of three appenders, each matched by exact
' type and by the name constants below. An override is applied only when the looked-up value is
' non-blank and, for numeric, boolean and enum settings, only when it also parses; otherwise the
' XML value stays in force. SMTP recipients come from AppConfig instead of the list. Each adjusted
' appender is re-activated, then an Info entry is written through the shared Log4 logger and
' Log4Configured is set.
Imports log4net
Imports log4net.Appender
Imports System.IO
Imports System.Collections.Generic

Imports SSPR.ConfigIDs

Public Module mLog4
    ''' <summary>
    ''' Becomes True only after ConfigureLog4Net has run through every appender; nothing shown
    ''' resets it.
    ''' </summary>
    Public Log4Configured As Boolean


    ' -- all the following constants are registered in a static instance of Log4Net and must match with Log4Net's config data
    Friend Const SSPRl4n_EventLogAppender As String = "SSPREventLogAppender" ' -- do not modify the name without updating the log4net configuration file
    ''' <summary>
    ''' These names are compared with IAppender.Name in ConfigureLog4Net. An appender whose
    ''' configured name differs is left with its XML settings untouched.
    ''' </summary>
    Friend Const SSPRl4n_RollingFileAppender As String = "SSPRRollingFileAppender" ' -- do not modify the name without updating the log4net configuration file
    Friend Const SSPRl4n_SmtpAppender As String = "SSPRSmtpAppender" ' -- do not modify the name without updating the log4net configuration file

    ''' <summary>
    ''' The values rise with severity, from Debug 0 to Fatal 4, in the same order as log4net's
    ''' levels of the same names.
    ''' </summary>
    Public Enum L4Level
        Debug = 0
        Info = 1
        Warn = 2
        [Error] = 3
        Fatal = 4
    End Enum

    ''' <summary>
    ''' GetCurrentMethod runs inside the module's type initializer, so DeclaringType is the mLog4
    ''' module and the logger is named after it.
    ''' </summary>
    Public ReadOnly Log4 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Changes the appender objects in place within the default repository. cfgs supplies the
    ''' override values, log4ConfigFile is an optional XML path, and appName is a fallback event log
    ''' application name.
    ''' </summary>
    Public Sub ConfigureLog4Net(ByVal cfgs As List(Of Config), ByVal log4ConfigFile As String, ByVal appName As String)
        Dim aa As log4net.Appender.IAppender() ' appender array 
        Dim smtpAppender As log4net.Appender.SmtpAppender
        Dim rollingFileAppender As log4net.Appender.RollingFileAppender
        Dim eventLogAppender As log4net.Appender.EventLogAppender
        Dim val As String
        Dim lnt As Integer
        Dim lng As Int64
        Dim priority As System.Net.Mail.MailPriority
        Dim enableSsl As Boolean
        Dim ciRollingFileThreshold As ConfigIDs.ConfigID
        Dim ciSmtpThreshold As ConfigIDs.ConfigID
        Dim ciEventLogThreshold As ConfigIDs.ConfigID
        Dim repository As log4net.Repository.Hierarchy.Hierarchy

        ' A missing file is skipped and any load exception is caught and ignored. The loop below
        ' then works on whatever appenders the repository already holds, which may be none.
        If System.IO.File.Exists(log4ConfigFile) Then
            Try
                log4net.Config.XmlConfigurator.Configure(New FileInfo(log4ConfigFile))

            Catch ex As Exception

            Finally

            End Try
        End If

        ' The cast relies on log4net's default repository being a Hierarchy. GetAppenders collects
        ' the appenders attached to its loggers.
        repository = CType(LogManager.GetRepository, log4net.Repository.Hierarchy.Hierarchy)
        aa = repository.GetAppenders

        ' -- retrieve the Threshold from the configuration appender configured in log4net.config file
        ciEventLogThreshold = ConfigIDs.ConfigID.L4EventLogThresholdMaint
        ciRollingFileThreshold = ConfigIDs.ConfigID.L4RollingFileThresholdMaint
        ciSmtpThreshold = ConfigIDs.ConfigID.L4SmtpThresholdMaint

        ' Matching uses the exact runtime type, so a subclass of one of these appenders is skipped
        ' even when its name matches.
        For Each appender As log4net.Appender.IAppender In aa
            If appender.GetType Is GetType(log4net.Appender.RollingFileAppender) AndAlso appender.Name = SSPRl4n_RollingFileAppender Then
                rollingFileAppender = CType(appender, log4net.Appender.RollingFileAppender)
                ' -- to generate 'log.yyyy-mm-dd.txt' instead of 'log.txt.yyyy-mm-dd'
                rollingFileAppender.PreserveLogFileNameExtension = True
                val = CfgCvtStr(ConfigIDs.ConfigID.L4DatePattern, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then
                    rollingFileAppender.DatePattern = val
                End If
                ' -- as this field is a string, let be sure that can't be updated to an empty string
                val = CfgCvtStr(ConfigIDs.ConfigID.L4File, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then
                    rollingFileAppender.File = val
                End If
                val = CfgCvtStr(ConfigIDs.ConfigID.L4MaxFileSize, cfgs)
                ' MaxFileSize is a byte count. A value such as "10MB" fails Int64.TryParse and is
                ' ignored, so the setting must be plain digits, for example "10485760".
                If Not String.IsNullOrWhiteSpace(val) AndAlso Int64.TryParse(val, lng) Then
                    rollingFileAppender.MaxFileSize = lng
                End If
                val = CfgCvtStr(ConfigIDs.ConfigID.L4MaxSizeRollBackups, cfgs)
                If Not String.IsNullOrWhiteSpace(val) AndAlso Integer.TryParse(val, lnt) Then
                    rollingFileAppender.MaxSizeRollBackups = lnt
                End If
                val = CfgCvtStr(ciRollingFileThreshold, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then
                    rollingFileAppender.Threshold = repository.LevelMap.Item(val)
                End If
                ' Called after all property changes so the appender picks them up; a new File or
                ' size value would not take effect without it.
                rollingFileAppender.ActivateOptions()
            ElseIf appender.GetType Is GetType(log4net.Appender.SmtpAppender) AndAlso appender.Name = SSPRl4n_SmtpAppender Then
                smtpAppender = CType(appender, log4net.Appender.SmtpAppender)
                ' Basic is set first and only the exact strings "None" and "NTLM" replace it. Any
                ' other non-blank value, or a blank one, leaves Basic in place.
                smtpAppender.Authentication = SmtpAppender.SmtpAuthentication.Basic
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpAuthentication, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then
                    Select Case val
                        Case "None"
                            smtpAppender.Authentication = SmtpAppender.SmtpAuthentication.None
                        Case "NTLM"
                            smtpAppender.Authentication = SmtpAppender.SmtpAuthentication.Ntlm
                        Case Else
                            ' -- no action
                    End Select
                End If
                ' Bcc, Cc and To are read from AppConfig rather than from cfgs, so the Config list
                ' cannot change the recipients.
                val = AppConfig.L4SmtpBcc
                If Not String.IsNullOrWhiteSpace(val) Then
                    smtpAppender.Bcc = val
                End If
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpBufferSize, cfgs)
                If Not String.IsNullOrWhiteSpace(val) AndAlso Integer.TryParse(val, lnt) Then smtpAppender.BufferSize = lnt
                ' -- It is not permitted to leave Cc or To empty unless another recipient (from Bcc) is present.
                val = AppConfig.L4SmtpCC
                If Not String.IsNullOrWhiteSpace(val) Then
                    smtpAppender.Cc = val
                End If
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpEnableSsl, cfgs)
                ' Boolean.TryParse accepts only "True" or "False", so a value such as "1" or "yes"
                ' leaves the XML setting unchanged.
                If Not String.IsNullOrWhiteSpace(val) AndAlso Boolean.TryParse(val, enableSsl) Then smtpAppender.EnableSsl = enableSsl
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpFrom, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then smtpAppender.From = val
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpPassword, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then smtpAppender.Password = val
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpPort, cfgs)
                If Not String.IsNullOrWhiteSpace(val) AndAlso Integer.TryParse(val, lnt) Then smtpAppender.Port = lnt
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpPriority, cfgs)
                ' The value must name a MailPriority member, such as "High". This Enum.TryParse
                ' overload is case-sensitive, and numeric strings like "2" also parse.
                If Not String.IsNullOrWhiteSpace(val) AndAlso [Enum].TryParse(val, priority) Then smtpAppender.Priority = priority
                ' -- It is permitted for a single address to be present in both the To and ReplyTo fields. 
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpReplyTo, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then smtpAppender.ReplyTo = val
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpHost, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then smtpAppender.SmtpHost = val
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpSubject, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then smtpAppender.Subject = val
                ' -- It is not permitted to leave Cc or To empty unless another recipient (from Bcc) is present.
                val = AppConfig.L4SmtpTo
                If Not String.IsNullOrWhiteSpace(val) Then
                    smtpAppender.To = val
                End If
                val = CfgCvtStr(ConfigIDs.ConfigID.L4SmtpUsername, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then smtpAppender.Username = val

                val = CfgCvtStr(ciSmtpThreshold, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then
                    smtpAppender.Threshold = repository.LevelMap.Item(val)
                End If
                ' Re-activation applies the changed host, port, credentials and recipients to the
                ' appender.
                smtpAppender.ActivateOptions()
            ElseIf appender.GetType Is GetType(log4net.Appender.EventLogAppender) AndAlso appender.Name = SSPRl4n_EventLogAppender Then
                eventLogAppender = CType(appender, log4net.Appender.EventLogAppender)
                ' -- the ApplicationName can be passed in by the calling application through a parameter
                If Not String.IsNullOrWhiteSpace(appName) Then eventLogAppender.ApplicationName = appName
                ' -- a configured ApplicationName overrides the one passed in
                val = CfgCvtStr(ConfigIDs.ConfigID.L4EventApplicationName, cfgs)
                ' Because appName is applied first, a non-blank configured name wins. If both are
                ' blank, the ApplicationName from the XML file stays.
                If Not String.IsNullOrWhiteSpace(val) Then eventLogAppender.ApplicationName = val

                val = CfgCvtStr(ConfigIDs.ConfigID.L4EventLogName, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then eventLogAppender.LogName = val
                val = CfgCvtStr(ciEventLogThreshold, cfgs)
                If Not String.IsNullOrWhiteSpace(val) Then
                    eventLogAppender.Threshold = repository.LevelMap.Item(val)
                End If
                ' Applies the new ApplicationName, LogName and threshold.
                eventLogAppender.ActivateOptions()
            End If
        Next

        ' Written after the appenders are adjusted, so this entry already follows the new
        ' thresholds and targets. If none of the three appenders exists, it goes only where the
        ' XML file sent it.
        Log4.Info("Log4net configured")
        ' Reached even when the XML load failed, because that exception was swallowed above.
        Log4Configured = True
    End Sub

End Module
