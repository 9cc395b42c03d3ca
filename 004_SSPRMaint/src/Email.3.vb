' Runs a background loop that takes MimeMessage objects from the shared MMs queue and sends each
' one over SMTP with MailKit, using the host, port and credentials from AppConfig. Each message
' gets its own connect, authenticate, send and disconnect. The loop ends only when taking from a
' completed queue throws InvalidOperationException.
Imports System.Collections.Concurrent
Imports System.Net.Mail
Imports MailKit
Imports MimeKit
Imports MailKit.Security
Imports System.Threading
Imports MailKit.Net.Smtp

Partial Public Class Email

#Region "subs and functions"

    ''' <summary>
    ''' loops waiting for MMs messages to send
    ''' </summary>
    Friend Shared Async Sub SendQueuedMail()
        mLog4.Log4.Info("SendQueueMail loop starting")
        ' Never assigned, so it keeps its default value, which cannot be cancelled.
        Dim cts As CancellationToken
        While True
            Try
                Dim num As Integer
                Dim MMmessage As MimeMessage
                ' The count is read before Take, so it includes the message about to be sent:
                ' three queued logs 3.
                num = MMs.Count
                ' Take blocks until a message arrives, and throws once the queue is marked
                ' complete and empty.
                MMmessage = MMs.Take
                mLog4.Log4.Info(String.Format("SendQueuedMail has {5} emails queued.{0}Sending email To:{1} Cc:{2} Bcc:{3}{0}Subj:{4}", vbCrLf, MMmessage.To.ToString, MMmessage.Cc.ToString, MMmessage.Bcc.ToString, MMmessage.Subject, num))

                'Now using MailKit
                Using cl As New MailKit.Net.Smtp.SmtpClient
                    ' more verbose feedback
                    AddHandler cl.MessageSent, AddressOf MsgSent

                    Await cl.ConnectAsync(AppConfig.EmailSmtpHost, AppConfig.EmailSmtpPort, MailKit.Security.SecureSocketOptions.Auto, cts)
                    Await cl.AuthenticateAsync(AppConfig.EmailSmtpUserName, AppConfig.EmailSmtpPassword, cts)
                    Await cl.SendAsync(MMmessage, cts)
                    Await cl.DisconnectAsync(True, cts)
                End Using
            Catch ioe As InvalidOperationException When MMs.IsCompleted
                'BlockingCollection completed adding
                If Email.EMShuttingDown = True Then
                    mLog4.Log4.Info("SendQueueMail finished shutting down")
                Else
                    ' The queue completed while EMShuttingDown was false.
                    mLog4.Log4.Error("SendQueuedMail got InvalidOperationException so Exit While")
                End If
                Exit While
            Catch ex As Exception
                ' A message that fails here is not re-queued.
                mLog4.Log4.Error("SendQueuedMail exception: " + ex.ToString())
            End Try

        End While
        mLog4.Log4.Info("SendQueuedMail exited")
    End Sub

#End Region
End Class
