' Builds plain-text MIME messages with MimeKit. It either queues them on a shared
' BlockingCollection for later sending or sends one at once over SMTP with MailKit, using sender
' and server settings from AppConfig. Alerts flow from SendUserAlertEmail to SendAlertEmailv2 to
' QueueMail: the first fills an empty To from Cc or Bcc, the second adds a timestamp and header,
' and the last parses addresses and enqueues. After EmailQueueShutdown, no more messages can be
' queued. The helpers merge separated address strings into one case-insensitively de-duplicated,
' comma-joined list.
Imports System.Collections.Concurrent
Imports System.Configuration
Imports System.Text
Imports System.Threading
Imports MailKit
Imports MailKit.Net.Smtp
Imports MimeKit
Imports MimeKit.Text

Partial Public Class Email
    Protected Friend Shared EmailSepChrs As Char() = {","c, ";"c}
    ''' <summary>
    ''' Shared by all callers. BlockingCollection allows concurrent adds, and with the default
    ''' constructor it is unbounded and first-in, first-out.
    ''' </summary>
    Private Shared MMs As New BlockingCollection(Of MimeMessage)
    Private Shared EMShuttingDown As Boolean
    Public Enum SendMailOptions
        None = 0
        Auto = 1
        SslOnConnect = 2
        StartTls = 3
        StartTlsWhenAvailable = 4
    End Enum
    Public Enum SentAlertResult
        Success = 0
        No_Destination = 1
        Send_Error = 2
    End Enum
    ''' <summary>
    ''' Checks only that To is non-blank, then builds and enqueues the message; the result reports
    ''' enqueueing, not delivery. Address lists split on commas only. MailboxAddress.Parse runs
    ''' outside the Try, so a malformed address throws to the caller instead of returning
    ''' Send_Error.
    ''' </summary>
    Public Shared Function QueueMail(mTo As String, mSub As String, mBod As String, mCc As String, mBcc As String) As SentAlertResult
        Dim mMSG As MimeMessage
        Dim mBP As TextPart
        If String.IsNullOrWhiteSpace(mTo) Then
            Log4.Error("QueueMail found To address empty - check Maintenance program configuration")
            Return SentAlertResult.No_Destination
        End If
        mMSG = New MimeMessage()
        For Each s As String In mTo.Split(","c)
            mMSG.To.Add(MailboxAddress.Parse(s))
        Next s
        If Not String.IsNullOrWhiteSpace(mBcc) Then
            For Each s As String In mBcc.Split(","c)
                mMSG.Bcc.Add(MailboxAddress.Parse(s))
            Next s
        End If
        If Not String.IsNullOrWhiteSpace(mCc) Then
            For Each s As String In mCc.Split(","c)
                mMSG.Cc.Add(MailboxAddress.Parse(s))
            Next s
        End If
        mMSG.Subject = mSub
        mBP = New TextPart(TextFormat.Plain)
        mBP.SetText(Encoding.UTF8, mBod)
        mMSG.Body = mBP
        mMSG.From.Add(MailboxAddress.Parse(AppConfig.EmailSmtpFrom))
        Try
            ' Once CompleteAdding has run, Add throws InvalidOperationException, so mail queued
            ' after shutdown comes back as Send_Error.
            MMs.Add(mMSG)
        Catch ex As Exception
            Log4.Error("QueueMail exception: " & ex.ToString)
            Return SentAlertResult.Send_Error
        End Try
        Return SentAlertResult.Success
    End Function
    Public Shared Sub EmailQueueShutdown()
        ' The flag is set before CompleteAdding so SendQueuedMail logs the end of Take as a shutdown.
        EMShuttingDown = True
        MMs.CompleteAdding()
    End Sub
    Private Shared Sub MsgSent(sender As Object, e As MessageSentEventArgs)
        Log4.Info(String.Format("MsgSent: To={1}{0}Subject={2}{0}Response={3}", vbCrLf, e.Message.To.ToString, e.Message.Subject, e.Response.ToString))
    End Sub
    ''' <summary>
    ''' Sends one message synchronously and returns an empty string on success or a description of
    ''' the failure. Server, port, security options, credentials and sender all come from AppConfig.
    ''' </summary>
    Public Shared Function SendMail(mTo As String, mSub As String, mBod As String, mCc As String, mBcc As String, eFrm As String, eHst As String, ePrt As Integer, eUnm As String, ePwd As String) As String
        Dim mMSG As MimeMessage
        Dim mBP As TextPart
        Dim smtp As SmtpClient
        Dim response As String = String.Empty
        If String.IsNullOrWhiteSpace(mTo) Then
            response = "SendMail found To address empty - check Maintenance program configuration"
            Return response
        End If
        mMSG = New MimeMessage()
        For Each s As String In mTo.Split(","c)
            mMSG.To.Add(MailboxAddress.Parse(s))
        Next s
        If Not String.IsNullOrWhiteSpace(mBcc) Then
            For Each s As String In mBcc.Split(","c)
                mMSG.Bcc.Add(MailboxAddress.Parse(s))
            Next s
        End If
        If Not String.IsNullOrWhiteSpace(mCc) Then
            For Each s As String In mCc.Split(","c)
                mMSG.Cc.Add(MailboxAddress.Parse(s))
            Next s
        End If
        mMSG.Subject = mSub
        mBP = New TextPart(TextFormat.Plain)
        mBP.SetText(Encoding.UTF8, mBod)
        mMSG.Body = mBP
        mMSG.From.Add(MailboxAddress.Parse(AppConfig.EmailSmtpFrom))
        ' Created before the Try so the Finally can dispose it whether connecting or sending
        ' fails.
        smtp = New SmtpClient()
        Try
            AddHandler smtp.MessageSent, AddressOf MsgSent
            smtp.Connect(AppConfig.EmailSmtpHost, AppConfig.EmailSmtpPort, AppConfig.EmailSmtpSendOptions)
            ' Dropping XOAUTH2 keeps Authenticate from choosing OAuth2, which expects a token, so
            ' it uses a password mechanism the server offers.
            smtp.AuthenticationMechanisms.Remove("XOAUTH2")
            If Not String.IsNullOrWhiteSpace(AppConfig.EmailSmtpUserName) Then
                smtp.Authenticate(AppConfig.EmailSmtpUserName, AppConfig.EmailSmtpPassword)
            End If
            ' Clearing Chunking and BinaryMime makes MailKit send with the plain DATA command
            ' instead of BDAT.
            smtp.Capabilities = smtp.Capabilities And Not (SmtpCapabilities.Chunking Or SmtpCapabilities.BinaryMime)
            smtp.Send(mMSG)
            smtp.Disconnect(True)
        Catch ex As Exception
            ' Any connect, authentication or send failure returns the full exception text, so only
            ' an empty result means success.
            response = "Exception in SendMail: " & ex.ToString
        Finally
            smtp?.Dispose()
        End Try
        Return response
    End Function
    ''' <summary>
    ''' When To is blank, moves the first non-blank of Cc, then Bcc, into To and clears the moved
    ''' field so the addresses are not listed twice. For example, To "", Cc "", Bcc "a@x" becomes To
    ''' "a@x", Bcc "". If all three are blank, it returns No_Destination without logging.
    ''' </summary>
    Public Shared Function SendUserAlertEmail(emTo As String, emCc As String, emBcc As String, subj As String, dName As String, uName As String, msgBody As String, log4msgIdStr As String) As SentAlertResult
        Dim res = SentAlertResult.No_Destination
        Try
            If String.IsNullOrWhiteSpace(emTo) Then
                If String.IsNullOrWhiteSpace(emCc) Then
                    If String.IsNullOrWhiteSpace(emBcc) Then
                        Return res
                    Else
                        emTo = emBcc
                        emBcc = String.Empty
                    End If
                Else
                    emTo = emCc
                    emCc = String.Empty
                End If
            End If
            res = SendAlertEmailv2(subj, dName, uName, msgBody, emTo, emCc, emBcc)
            If res <> SentAlertResult.Success Then
                Log4.Fatal(String.Format("Error sending {4}{0}{0}Result: {1} for User {2} on Domain {3}", vbCrLf, res.ToString, uName, dName, log4msgIdStr))
            End If
        Catch ex As Exception
            Log4.Fatal($"Unexpected error sending {log4msgIdStr} for user ""{uName}"" on domain ""{dName}""", ex)
            res = SentAlertResult.Send_Error
        End Try
        Return res
    End Function
    Public Shared Function SendAlertEmailv2(subj As String, dnam As String, unam As String, msg As String, emlTo As String, emlCc As String, emlBcc As String) As SentAlertResult
        Dim userFnd As Integer
        Dim ret As SentAlertResult = SentAlertResult.No_Destination
        Dim EmLst As New List(Of String)
        AddEmails2List(EmLst, emlTo)
        If String.IsNullOrWhiteSpace(emlTo) Then
            Return ret
        End If
        ' userFnd selects the alert header from Gbl.SSPR_Mail_Accnt_Alert: 0 with neither name, 1
        ' with only the user, 2 with only the domain, 3 with both. The header receives the line
        ' break as {0}, the user as {1} and the domain as {2}.
        If Not dnam Is Nothing Then userFnd = 2
        If Not unam Is Nothing Then userFnd += 1
        Dim alertFmt As String = String.Format(Gbl.SSPR_Mail_Accnt_Alert(userFnd), vbCrLf, unam, dnam)
        ' The body becomes "At", the local time and a colon, then two line breaks, the header and
        ' the caller's text, with nothing between header and text.
        msg = String.Format("At {1}:{0}{0}{2}{3}", vbCrLf, DateTime.Now.ToString, alertFmt, msg)
        Dim s As String = $"Queueing email to {emlTo} subject {subj}"
        Try
            QueueMail(emlTo, subj, msg, emlCc, emlBcc)
            Log4.Debug(s)
            ret = SentAlertResult.Success
        Catch ex As Exception
            Log4.Fatal(s, ex)
            ret = SentAlertResult.Send_Error
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Merges any number of address strings, each possibly Nothing, through one list, so duplicates
    ''' across arguments collapse before joining.
    ''' </summary>
    Protected Friend Shared Function EmailStringsConcat(ParamArray emls As String()) As String
        Dim eMlLst As New List(Of String)
        For Each emls1x In emls
            AddEmails2List(eMlLst, emls1x)
        Next
        Return EmailList2String(eMlLst)
    End Function
    Protected Friend Shared Function EmailList2String(ByRef eml As List(Of String)) As String
        Dim sB As New StringBuilder(200)
        Dim isFirst As Boolean = True
        For Each s In eml
            If Not String.IsNullOrWhiteSpace(s) Then
                If Not isFirst Then
                    sB.Append(","c)
                End If
                sB.Append(s)
                isFirst = False
            End If
        Next s
        Return sB.ToString
    End Function

    ''' <summary>
    ''' Splits on AppConfig.EmailSepChrs, dropping empty pieces, then trims each piece and compares
    ''' it case-insensitively with existing entries. A match is overwritten in place with the new
    ''' spelling; otherwise the piece is appended, so first-seen order is kept. For example, a list
    ''' holding "A@x" plus the piece "a@x" ends with the single entry "a@x". A whitespace-only piece
    ''' becomes an empty entry, which EmailList2String later skips.
    ''' </summary>
    Protected Friend Shared Sub AddEmails2List(ByRef emlst As List(Of String), emstr As String)
        Dim foundit As Boolean
        If emstr Is Nothing Then Exit Sub
        For Each emx In emstr.Split(AppConfig.EmailSepChrs, StringSplitOptions.RemoveEmptyEntries)
            emx = emx.Trim
            Dim ix As Integer = 0
            foundit = False
            For Each emy In emlst
                If String.Compare(emx, emy, True) = 0 Then
                    ' Exit For must follow this write: setting an element changes the list's
                    ' version, and resuming the For Each would make the enumerator throw.
                    emlst(ix) = emx
                    foundit = True
                    Exit For
                End If
                ix += 1
            Next
            If Not foundit Then
                emlst.Add(emx)
            End If
        Next
    End Sub
End Class
