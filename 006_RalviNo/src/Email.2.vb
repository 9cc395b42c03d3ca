Imports MimeKit

Partial Public Class Email
    Public Shared Async Sub SendQueuedMail()

        Dim InvalidOperationExcept As InvalidOperationException
        Dim Excpt As Exception
        Dim MM As MimeMessage
        ' A default token never signals cancellation, so the loop stops only through the exception
        ' from Take.
        Dim Cancel As New System.Threading.CancellationToken()

        Log4.Info("SendQueueMail loop starting")

        While True

            Try

                ' Counted before Take, so the logged total includes the message being sent.
                Dim intMMsCount = MMs.Count

                MM = Nothing
                MM = MMs.Take() ' remove first item from queue either blocks or throws an exception

                Log4.Info(String.Format("SendQueuedMail has {5} emails queued.{0}Sending email To:{1} Cc:{2} Bcc:{3}{0}Subj:{4}", vbNewLine, MM.To.ToString, MM.Cc.ToString,
                            MM.Bcc.ToString, MM.Subject, intMMsCount))

                ' Opens a fresh connection for each message, and Using disposes it even when
                ' sending fails.
                Using SmtpClient = New MailKit.Net.Smtp.SmtpClient

                    AddHandler SmtpClient.MessageSent, AddressOf MsgSent

                    Await SmtpClient.ConnectAsync(AppConfig.EmailSmtpHost, AppConfig.EmailSmtpPort, AppConfig.EmailSmtpSendOptions, Cancel)

                    If Not String.IsNullOrWhiteSpace(AppConfig.EmailSmtpUserName) Then

                        Await SmtpClient.AuthenticateAsync(AppConfig.EmailSmtpUserName, AppConfig.EmailSmtpPassword, Cancel)

                    End If

                    ' MS-Exchange 2013 smtp presents a compatibility challenge with MailKit smtp service
                    ' seems like MailKit does not read/process the response
                    ' MS-Exchange 13 smtp appears to need to receive all extension commands or something
                    ' simple fix is turn off extension support, PLAIN TEXT, until remote is fixed or goes away lol
                    SmtpClient.Capabilities = SmtpClient.Capabilities And Not (MailKit.Net.Smtp.SmtpCapabilities.BinaryMime Or
                                                                               MailKit.Net.Smtp.SmtpCapabilities.Chunking)

                    ' The capability mask is applied after ConnectAsync because connecting fills
                    ' Capabilities from the server.
                    Await SmtpClient.SendAsync(MM, Cancel)
                    Await SmtpClient.DisconnectAsync(True, Cancel)

                End Using

            Catch InvalidOperationExcept When MM Is Nothing

                If EMShuttingDown Then

                    Log4.Info("SendQueueMail finished shutting down")

                Else

                    Log4.Error("SendQueuedMail got InvalidOperationException so Exit While")

                End If

                ' An InvalidOperationException from Take ends the loop, whether or not shutdown
                ' was requested; one raised by the SMTP calls is handled below.
                Exit While

            Catch Excpt

                ' Other failures are logged and the loop continues, but the message already taken
                ' is not sent again.
                Log4.Error("SendQueuedMail exception: " & Excpt.ToString)

            End Try

        End While

        Log4.Info("SendQueuedMail exited")

    End Sub
End Class
