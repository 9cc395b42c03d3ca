' Runs a background loop that takes MimeKit messages one by one from a shared blocking queue and
' sends each over its own MailKit SMTP connection, using host, port, options and credentials from
' AppConfig. Take waits while the queue is empty. After the queue is marked complete and drained,
' Take throws InvalidOperationException, which ends the loop, and EMShuttingDown decides whether
' that is logged as a normal shutdown. MMs must be assigned before SendQueuedMail starts, because
' the loop uses it directly.
Imports System.Collections.Concurrent
Imports System.Threading
Imports MimeKit
Imports MailKit
Imports MailKit.Net.Smtp

Public Class Email
    ''' <summary>
    ''' Read only after the queue completes, to log the loop's end as a normal shutdown rather than
    ''' an error.
    ''' </summary>
    Public Shared EMShuttingDown As Boolean = False
    Private Shared MMs As BlockingCollection(Of MimeMessage)

    Private Shared Sub MsgSent(sender As Object, e As MailKit.MessageSentEventArgs)
        mLog4.Log4.Info(String.Format("MsgSent: {0}", e))
    End Sub

    Private Shared Async Function SendQueuedMail() As Threading.Tasks.Task
        ' A default token can never be canceled, so connect, authenticate, send and disconnect
        ' cannot be interrupted from outside.
        Dim threadtoken As System.Threading.CancellationToken = New Threading.CancellationToken()  'just to pass
        mLog4.Log4.Info("SendQueueMail loop starting")
        While True
            Try
                ' Count is read before Take, so the logged figure includes the message about to be
                ' sent: three waiting messages log 3.
                Dim QCount As Integer = MMs.Count
                Dim MM As MimeMessage = MMs.Take()
                mLog4.Log4.Info(String.Format("SendQueuedMail has {5} emails queued.{0}Sending email To:{1} Cc:{2} Bcc:{3}{0}Subj:{4}", vbCrLf, MM.To.ToString, MM.Cc.ToString, MM.Bcc.ToString, MM.Subject, QCount))
                ' Each message gets a fresh connection, and Using disposes the client even when a
                ' step throws.
                Using Client As SmtpClient = New SmtpClient
                    AddHandler Client.MessageSent, AddressOf MsgSent

                    Await Client.ConnectAsync(AppConfig.EmailSmtpHost, AppConfig.EmailSmtpPort, AppConfig.EmailSmtpSendOptions, threadtoken)
                    ' A blank or whitespace user name skips authentication entirely.
                    If Not String.IsNullOrWhiteSpace(AppConfig.EmailSmtpUserName) Then Await Client.AuthenticateAsync(AppConfig.EmailSmtpUserName, AppConfig.EmailSmtpPassword, threadtoken)

                    ' Disable BINARYMIME and CHUNKING support in case the server supports it
                    Client.Capabilities = Client.Capabilities And Not (SmtpCapabilities.BinaryMime Or SmtpCapabilities.Chunking)

                    Await Client.SendAsync(MM, threadtoken)

                    Await Client.DisconnectAsync(True, threadtoken)
                End Using
            Catch ex As InvalidOperationException When MMs.IsCompleted
                If EMShuttingDown Then
                    mLog4.Log4.Info("SendQueueMail finished shutting down")
                Else
                    mLog4.Log4.Error("SendQueuedMail got InvalidOperationException so Exit While")
                End If
                Exit While
            Catch ex As Exception
                mLog4.Log4.Error("SendQueuedMail exception: " & ex.ToString)
            End Try
        End While
        mLog4.Log4.Info("SendQueuedMail exited")
    End Function
End Class
