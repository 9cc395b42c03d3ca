' Builds plain-text MIME messages from comma- or semicolon-separated address strings and delivers
' them over SMTP with MailKit. SendMail sends at once using server settings passed in by the
' caller. The queued path goes through QueueMail, which validates and enqueues; the first enqueue
' starts one background consumer, SendQueuedMail, which opens a fresh connection per message using
' AppConfig settings. SendUserAlertEmail and SendAlertEmailv2 pick a destination, put a timestamp
' and account line in front of the alert text, and queue it. EmailQueueShutdown lets the consumer
' leave its loop, and the address-list helpers merge lists without case-insensitive duplicates.
Imports System.Text
Imports System.Threading
Imports System.Collections.Concurrent
Imports MimeKit
Imports MailKit
Imports MailKit.Net.Smtp
Public Class Email
    Public Enum SentAlertResult
        Success
        No_Destination
        Send_Error
    End Enum
    Public Enum SendMailOptions
        None = 0
        Auto = 1
        SslOnConnect = 2
        StartTls = 3
        StartTlsWhenAvailable = 4
    End Enum

    ''' <summary>
    ''' Set only by EmailQueueShutdown and read by the consumer loop after each message, so the loop
    ''' can end even while Take is not being called.
    ''' </summary>
    Private Shared EMShuttingDown As Boolean
    ''' <summary>
    ''' Used for splitting by QueueMail and SendMail; AddEmails2List splits on
    ''' AppConfig.EmailSepChrs instead.
    ''' </summary>
    Protected Friend Shared EmailSepChrs() As Char = {","c, ";"c}

    ''' <summary>
    ''' Shared by all callers and safe for concurrent Add and Take; the default backing store is a
    ''' ConcurrentQueue, so messages are sent in the order queued.
    ''' </summary>
    Private Shared MMs As New BlockingCollection(Of MimeKit.MimeMessage)
    ' The single consumer of MMs, started on a pool thread (Take blocks) by the first message queued.
    Private Shared ReadOnly MMsSender As New Lazy(Of Tasks.Task)(Function() Tasks.Task.Run(AddressOf SendQueuedMail))
    ''' <summary>
    ''' Success means only that the message was queued, not delivered. Delivery failures are seen
    ''' later by the consumer and reach only Log4.Debug.
    ''' </summary>
    Public Shared Function QueueMail(ByVal mTo As String _
                                , ByVal mSub As String _
                                , ByVal mBod As String _
                                , ByVal mCc As String _
                                , ByVal mBcc As String _
                                              ) As SentAlertResult
        If String.IsNullOrWhiteSpace(mTo) Then
            Log4.Error("QueueMail found To address empty - check Maintenance program configuration")
            Return SentAlertResult.No_Destination
        End If
        Dim mimeMsg As New MimeMessage()
        ' Each piece between separators must parse as a mailbox. A parse exception is thrown to the
        ' caller rather than becoming Send_Error, because the Try below covers only the enqueue.
        For Each adr As String In mTo.Split(EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
            mimeMsg.To.Add(MailboxAddress.Parse(adr))
        Next

        ' Bcc and Cc are optional, and a blank value leaves that header empty.
        If Not String.IsNullOrWhiteSpace(mBcc) Then
            For Each adr As String In mBcc.Split(EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
                mimeMsg.Bcc.Add(MailboxAddress.Parse(adr))
            Next
        End If
        If Not String.IsNullOrWhiteSpace(mCc) Then
            For Each adr As String In mCc.Split(EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
                mimeMsg.Cc.Add(MailboxAddress.Parse(adr))
            Next
        End If

        mimeMsg.Subject = mSub
        Dim mBody As New MimeKit.TextPart(MimeKit.Text.TextFormat.Plain)
        ' The body text is stored with Encoding.Unicode, UTF-16, as its charset.
        mBody.SetText(Encoding.Unicode, mBod)
        mimeMsg.Body = mBody
        ' The sender always comes from AppConfig. A parse failure here is thrown to the caller,
        ' like a bad recipient.
        mimeMsg.From.Add(MailboxAddress.Parse(AppConfig.EmailSmtpFrom))

        Try
            ' After EmailQueueShutdown has called CompleteAdding, Add throws
            ' InvalidOperationException, so late callers get Send_Error.
            MMs.Add(mimeMsg)
            ' Reading Value starts the consumer task on the first successful enqueue only. Later
            ' reads return the same task, so only one consumer ever runs.
            Dim sender As Tasks.Task = MMsSender.Value
        Catch ex As Exception
            Log4.Error("QueueMail exception: " & ex.ToString)
            Return SentAlertResult.Send_Error
        End Try

        Return SentAlertResult.Success
    End Function

    ''' <summary>
    ''' Handles one message per pass: wait for a message, connect, authenticate if configured, send,
    ''' disconnect. A failure on one message is logged and the loop moves on to the next.
    ''' </summary>
    Public Shared Async Sub SendQueuedMail()
        Dim MM As MimeMessage
        Do
            Try
                ' Take blocks while the queue is empty. Once CompleteAdding has run and the queue
                ' is drained, it throws InvalidOperationException, which ends the loop.
                MM = MMs.Take
            Catch ex As InvalidOperationException
                Exit Do
                'We are done or App is closing...
            End Try
            Try
                ' A new client is used for each message, and Using disposes it even when connect,
                ' authentication or send throws.
                Using mySMTPClient As New SmtpClient()
                    AddHandler mySMTPClient.MessageSent, New EventHandler(Of MailKit.MessageSentEventArgs)(AddressOf MsgSent)
                    Await mySMTPClient.ConnectAsync(AppConfig.EmailSmtpHost, AppConfig.EmailSmtpPort, AppConfig.EmailSmtpSendOptions)
                    ' Only user name and password credentials exist here, so XOAUTH2 is removed to
                    ' stop MailKit from choosing it.
                    mySMTPClient.AuthenticationMechanisms.Remove("XOAUTH2")
                    ' A blank user name skips authentication for servers that accept
                    ' unauthenticated submission.
                    If Not String.IsNullOrWhiteSpace(AppConfig.EmailSmtpUserName) Then
                        Await mySMTPClient.AuthenticateAsync(AppConfig.EmailSmtpUserName, AppConfig.EmailSmtpPassword)
                    End If
                    ' Clears the BINARYMIME and CHUNKING flags so MailKit sends with plain DATA
                    ' even when the server advertises those extensions.
                    mySMTPClient.Capabilities = mySMTPClient.Capabilities And Not (MailKit.Net.Smtp.SmtpCapabilities.BinaryMime Or MailKit.Net.Smtp.SmtpCapabilities.Chunking)
                    ' On success, MailKit raises MessageSent, and MsgSent logs the server
                    ' response.
                    Await mySMTPClient.SendAsync(MM)
                    ' Passing True sends QUIT before closing the connection.
                    Await mySMTPClient.DisconnectAsync(True)
                End Using
            Catch ex As Exception
                'Nothing to do - we can't display an error dialog or EL1 entry because it
                'would pile up whenever we're offline or if SMTP is down
                Log4.Debug("SendQueuedMail exception: " & ex.Message)
            End Try
        Loop Until EMShuttingDown

    End Sub
    ''' <summary>
    ''' Call once when the application closes. A consumer blocked in Take then exits. Because the
    ''' loop also tests the flag after each message, messages still in the queue at that point may
    ''' not be sent.
    ''' </summary>
    Public Shared Sub EmailQueueShutdown()
        EMShuttingDown = True
        MMs.CompleteAdding()
    End Sub

    ''' <summary>
    ''' Shared by the queued and the direct paths. It logs the recipients, the subject and the
    ''' server's reply at Info level, one item per line.
    ''' </summary>
    Private Shared Sub MsgSent(ByVal sender As Object, ByVal e As MessageSentEventArgs)
        Log4.Info(String.Format("MsgSent: To={1}{0}Subject={2}{0}Response={3}" _
                 , vbNewLine _
                 , e.Message.To.ToString _
                 , e.Message.Subject _
                 , e.Response.ToString _
                 ))
    End Sub
    'supersedes ucAMCfg.Email, eventually
    Public Shared Function SendMail( _
                                        ByVal mTo As String, _
                                        ByVal mSub As String, _
                                        ByVal mBod As String, _
                                        ByVal mCc As String, _
                                        ByVal mBcc As String, _
                                        ByVal eFrm As String, _
                                        ByVal eHst As String, _
                                        ByVal ePrt As Integer, _
                                        ByVal eUnm As String, _
                                        ByVal ePwd As String _
                                                ) As String

        ' Synchronous alternative to the queue. It returns an empty string on success, or the
        ' error text otherwise, and it never returns a SentAlertResult.
        Dim mySMTPClient As SmtpClient

        ' Left at its default value, this token can never be cancelled, so each call runs until it
        ' completes or throws.
        Dim cancel As CancellationToken
        Dim Result As String = String.Empty

        'Make sure we have a To address
        If String.IsNullOrWhiteSpace(mTo) Then
            Result = "SendMail found To address empty - check Maintenance program configuration"
            Return Result
        End If

        'Parse out the email addresses
        Dim mimeMsg As New MimeMessage()
        ' This address parsing runs before the Try, so a malformed address throws to the caller
        ' instead of becoming a result string.
        For Each adr As String In mTo.Split(EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
            mimeMsg.To.Add(MailboxAddress.Parse(adr))
        Next

        If Not String.IsNullOrWhiteSpace(mBcc) Then
            For Each adr As String In mBcc.Split(EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
                mimeMsg.Bcc.Add(MailboxAddress.Parse(adr))
            Next
        End If
        If Not String.IsNullOrWhiteSpace(mCc) Then
            For Each adr As String In mCc.Split(EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
                mimeMsg.Cc.Add(MailboxAddress.Parse(adr))
            Next
        End If

        mimeMsg.Subject = mSub
        Dim mBody As New MimeKit.TextPart(MimeKit.Text.TextFormat.Plain)
        mBody.SetText(Encoding.Unicode, mBod)
        mimeMsg.Body = mBody
        mimeMsg.From.Add(MailboxAddress.Parse(eFrm))

        ' create an instance of the SmtpTransport
        mySMTPClient = New SmtpClient()

        Try
            AddHandler mySMTPClient.MessageSent, New EventHandler(Of MailKit.MessageSentEventArgs)(AddressOf MsgSent)

            ' Host, port, From and account are the caller's; the send options come from AppConfig.
            mySMTPClient.Connect(eHst, ePrt, AppConfig.EmailSmtpSendOptions, cancel)

            ' note:  since we don't have an OAuth2 token, disable
            ' the XOAUTH2 authentication mechanism.
            mySMTPClient.AuthenticationMechanisms.Remove("XOAUTH2")

            ' Note: only needed if the smtp server requires authentication
            ' Authenticate with an empty EmailSmtpUserName string to bypass smtp authentication
            If Not String.IsNullOrWhiteSpace(eUnm) Then
                mySMTPClient.Authenticate(eUnm, ePwd, cancel)
            End If
            mySMTPClient.Capabilities = mySMTPClient.Capabilities And Not (MailKit.Net.Smtp.SmtpCapabilities.BinaryMime Or MailKit.Net.Smtp.SmtpCapabilities.Chunking)
            mySMTPClient.Send(mimeMsg, cancel)
            mySMTPClient.Disconnect(True, cancel)
        Catch ex As Exception
            ' The result holds the full exception text, stack trace included, for the caller to
            ' show or log.
            Result = "Exception in SendMail: " & ex.ToString
        Finally
            ' Runs on success and on failure, so the connection is released either way.
            If mySMTPClient IsNot Nothing Then mySMTPClient.Dispose()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' When To is blank, Cc, or failing that Bcc, is moved into To. For example, To="", Cc="a@x",
    ''' Bcc="b@y" becomes To="a@x", Cc="", Bcc="b@y". If all three are blank it returns
    ''' No_Destination without logging.
    ''' </summary>
    Public Shared Function SendUserAlertEmail(emTo As String, _
                                                  emCc As String, _
                                                  emBcc As String, _
                                                  subj As String, _
                                                  dName As String, _
                                                  uName As String, _
                                                  msgBody As String, _
                                                  log4msgIdStr As String _
                                                  ) As SentAlertResult

        Dim result As SentAlertResult = SentAlertResult.No_Destination
        Try
            If String.IsNullOrWhiteSpace(emTo) Then
                If String.IsNullOrWhiteSpace(emCc) Then
                    If String.IsNullOrWhiteSpace(emBcc) Then
                        Return result ' we can't send an Email to this user  - already logged
                    Else
                        emTo = emBcc
                        emBcc = String.Empty
                    End If
                Else
                    emTo = emCc
                    emCc = String.Empty
                End If
            End If
            ' Any result other than Success is logged at Fatal level, with log4msgIdStr naming
            ' which alert failed.
            result = Email.SendAlertEmailv2(subj, dName, uName, msgBody, emTo, emCc, emBcc)
            If result <> Email.SentAlertResult.Success Then
                Log4.Fatal(String.Format("Error sending {4}{0}{0}Result: {1} for User {2} on Domain {3}" _
                         , vbNewLine _
                         , result.ToString _
                         , uName _
                         , dName _
                         , log4msgIdStr _
                         ))
            End If
        Catch ex As Exception
            ' Catches anything thrown outside SendAlertEmailv2's own Try, such as while formatting
            ' the alert text.
            Log4.Fatal(String.Format("Unexpected error sending {2} for user ""{0}"" on domain ""{1}""", uName, dName, log4msgIdStr), ex)
            result = Email.SentAlertResult.Send_Error
        End Try
        Return result
    End Function

    Public Shared Function SendAlertEmailv2( _
                                             ByVal subj As String _
                                           , ByVal dnam As String _
                                           , ByVal unam As String _
                                           , ByVal msg As String _
                                           , ByVal emlTo As String _
                                           , ByVal emlCc As String _
                                           , ByVal emlBcc As String _
                                             ) As SentAlertResult

        Dim result As SentAlertResult = SentAlertResult.No_Destination
        Dim sent2 As New List(Of String)
        AddEmails2List(sent2, emlTo)
        ' A blank To returns No_Destination before anything is formatted or queued.
        If String.IsNullOrWhiteSpace(emlTo) Then Return result

        ' Picks one of four account-line formats: 0 when both names are Nothing, 1 for user only,
        ' 2 for domain only, 3 for both. In each format, {0} is a newline, {1} the user name and
        ' {2} the domain name.
        Dim index As Integer
        If dnam IsNot Nothing Then index = 2
        If unam IsNot Nothing Then index += 1
        Dim acct As String = String.Format(Gbl.SSPR_Mail_Accnt_Alert(index) _
                                         , vbNewLine _
                                         , unam _
                                         , dnam _
                                          )
        ' Final body: "At <local time>:", two newlines, the account line, then the caller's
        ' message.
        msg = String.Format("At {1}:{0}{0}{2}{3}" _
                           , vbNewLine _
                           , DateTime.Now.ToString _
                           , acct _
                           , msg)

        Dim msg2Log As String = String.Format("Queueing email to {0} subject {1}", emlTo, subj)
        Try
            ' Success here means only that QueueMail returned without throwing, because its return
            ' value is not examined. A thrown address-parse exception becomes Send_Error.
            Email.QueueMail(emlTo, subj, msg, emlCc, emlBcc)
            Log4.Debug(msg2Log)
            result = SentAlertResult.Success
        Catch ex As Exception
            Log4.Fatal(msg2Log, ex)
            result = SentAlertResult.Send_Error
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Merges any number of address strings and removes case-insensitive duplicates. For example,
    ''' ("a@x;B@y", "b@y") gives "a@x,b@y": the later "b@y" replaces "B@y" in the same position.
    ''' </summary>
    Protected Friend Shared Function EmailStringsConcat(ParamArray emls() As String) As String
        Dim emlLst As New List(Of String)
        For Each em In emls
            AddEmails2List(emlLst, em)
        Next
        Return EmailList2String(emlLst)
    End Function

    ''' <summary>
    ''' Joins the entries with commas and skips blank ones, so an empty list gives an empty string.
    ''' The list itself is not changed.
    ''' </summary>
    Protected Friend Shared Function EmailList2String(ByRef eml As List(Of String)) As String
        Dim resp As New StringBuilder(200)
        Dim fst As Boolean = True
        For Each em In eml
            If Not String.IsNullOrWhiteSpace(em) Then
                If Not fst Then resp.Append(","c)
                resp.Append(em)
                fst = False
            End If
        Next
        Return resp.ToString
    End Function

    Protected Friend Shared Sub AddEmails2List(ByRef emlst As List(Of String), ByVal emstr As String)
        ' A Nothing string adds nothing, whereas a blank one is split into no pieces.
        If emstr Is Nothing Then Exit Sub
        Dim ems() As String = emstr.Split(AppConfig.EmailSepChrs _
                                            , StringSplitOptions.RemoveEmptyEntries _
                                            )
        Dim id As Integer
        Dim ns, ls As String
        Dim found As Boolean
        For Each ns In ems
            ' RemoveEmptyEntries keeps whitespace-only pieces, so "a, ,b" adds an empty entry
            ' here. EmailList2String later drops it.
            ns = ns.Trim
            id = 0
            found = False
            For Each ls In emlst
                ' A case-insensitive match overwrites the existing entry with the new spelling but
                ' keeps its position, so the list stays free of duplicates.
                If String.Compare(ns, ls, True) = 0 Then emlst(id) = ns : found = True : Exit For
                id += 1
            Next
            If Not found Then emlst.Add(ns)
        Next
    End Sub

End Class
