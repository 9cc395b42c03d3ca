Imports JalreMexBase
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports System.Security.Principal
Imports System.Runtime.InteropServices

Public Class AcntMgmt
    ''' <summary>
    ''' 1st try at new GUI SetPassword based on SetUserPassMGMT in original JalreMex.
    ''' </summary>
    ''' <param name="ur">User record for user whose pwd is being set</param>
    ''' <param name="pwd">New pwd</param>
    ''' <param name="asc">Need to print progress info where debugger can see it; primarily for trying to figure out what ADODB is doing.</param>
    Protected Friend Shared Function SetPwd(ByVal ur As DB.UserRec, ByVal pwd As String, ByVal asc As AsyncClient) As String
        ' The name is filled in at compile time, so the CSAF001f text below names this function
        ' even where the code is copied elsewhere.
        Dim myName = TraceHelper.GetMemberName()
        asc.ReportProgress($"At SetPwd for UID={ur.UserID.ToString}", mLog4.L4Level.Info)
        Dim retstr As String = String.Empty
        Dim up As UserPrincipal = Nothing

        Try

            up = GetUP(ur, asc) 'droping back to the original GetUP function 
            If up IsNot Nothing Then
                Try
                    ' PasswordException must stay ahead of the general catch, which would
                    ' otherwise take it and return the long exception text instead of CSAF005s.
                    up.SetPassword(pwd)
                Catch ex As PasswordException
                    retstr = My.Resources.CSAF005s
                    'YES I COULD /SHOULD attempt to advance badpwdcount BUT with this CLI app we have to either call up= GETUP;UP.GETUPINFO; 
                    'TO GET bdpwdcnt = up.BadPasswordAttempts to avoid exception msg adding logentry for missing cn
                    'OR WE CALL LuLoad which to same GETNEWUP;up.GETUPINFO to populate BDPWDCNT and uplastbadpwd SO LETS NOT.
                Catch ex1 As Exception
                    retstr = String.Format(My.Resources.CSAF003f, ex1.ToString)
                    Dim ie1 = ex1.InnerException
                    If ie1 IsNot Nothing Then
                        Dim dsc As DirectoryServicesCOMException = TryCast(ie1, DirectoryServicesCOMException)
                        retstr &= String.Format(My.Resources.CSAC065f, vbCrLf, ie1.ToString)
                        ' ExtendedError is added only when the inner exception is a
                        ' DirectoryServicesCOMException; other inner exceptions add just their
                        ' text.
                        If dsc IsNot Nothing Then
                            retstr &= $" ExtendedError={dsc.ExtendedError.ToString}"
                        End If
                    End If
                    'Added trap for  ERR:Exception in acntmgmt.setpwd|System.DirectoryServices. AccountManagement.PasswordException: ExtendedError=1325 Message=Object Name=[AUTHNAME @ DOMAIN ]; cannot change password; Description: The specified network password is not correct.
                    If retstr.Contains("ExtendedError=1325") Then retstr = $"{My.Resources.CSAC101s}{vbCrLf}{retstr}"
                    asc.ReportProgress($"SetPwd up.SetPassword exception={retstr}", mLog4.L4Level.Error)
                End Try
            Else
                ' GetUP returns Nothing both when the user is not found and when its lookup threw.
                retstr = String.Format(My.Resources.CSAF001f, myName)
            End If
        Catch ex As Exception
            retstr = String.Format(My.Resources.CSAF004f, ex.ToString)
            asc.ReportProgress($"SetPwd exception={retstr}", mLog4.L4Level.Error)
        Finally
            If up IsNot Nothing Then
                Dim upCtx As PrincipalContext = up.Context
                up.Dispose()
                up = Nothing
                If upCtx IsNot Nothing Then upCtx.Dispose()
            End If
        End Try
        asc.ReportProgress($"SetPwd retstr={retstr}", mLog4.L4Level.Info)
        ' An empty string means success; any other value is error text.
        Return retstr
    End Function
    ''' <summary>
    ''' Unlocks the account; any error text is returned to the caller.
    ''' </summary>
    Protected Friend Shared Function UnlockAcnt(ByVal ur As DB.UserRec, ByVal asc As AsyncClient) As String
        Dim myName = TraceHelper.GetMemberName() 'this should get the name of this function at runtime, so it will work with cut and paste code!!!!
        Dim retstr As String = String.Empty
        Dim up As UserPrincipal = Nothing
        Try
            up = GetUP(ur, asc)
            If up IsNot Nothing Then
                ' Success returns an empty string; exception text goes back to the caller
                ' unlogged.
                up.UnlockAccount()
                up.Save()
            Else
                retstr = String.Format(My.Resources.CSAF001f, myName)
            End If
        Catch ex As Exception
            retstr = ex.ToString
        Finally
            If up IsNot Nothing Then
                Dim upCtx As PrincipalContext = up.Context
                up.Dispose()
                up = Nothing
                If upCtx IsNot Nothing Then upCtx.Dispose()
            End If
        End Try
        Return retstr
    End Function
    ''' <summary>
    ''' Global version or get UP without the need to have a device
    ''' </summary>
    Protected Friend Shared Function GetUP(ByVal ur As DB.UserRec, ByVal asc As AsyncClient) As UserPrincipal
        Dim myName = TraceHelper.GetMemberName() 'this should get the name of this function at runtime, so it will work with cut and paste code!!!!
        Dim up As UserPrincipal = Nothing
        Dim pc As PrincipalContext = Nothing
        ' Single throws when the record's domId matches no active domain or more than one. This
        ' runs before the Try, so the exception reaches the caller.
        Dim dm = (From tv In AppConfig.DomListActive Where tv.Iid = ur.domId).Single
        Dim uservalid As String = String.Empty
        Dim co As ContextOptions = dm.ContextOptions 'use the bind options (securesocketlayer and/or negotiate) as set in server config app, since the returned principal is also used to set passwords and unlock accounts
        asc.ReportProgress($"At GetUP dm={dm.DomainName} co={co.ToString}", mLog4.L4Level.Debug)
        Try
            Select Case dm.ContextType
                Case ContextType.ApplicationDirectory  'AD or ADAM
                    ' Builds "server:port", e.g. Server "host" and Port 636 give "host:636".
                    Dim server As String = String.Concat(dm.Server, ":", dm.Port.ToString)
                    pc = New PrincipalContext(ContextType.ApplicationDirectory, server, dm.ContainerDN, co, dm.Username, dm.Password)
                    asc.ReportProgress($"At Gbl GetUP have PC for AD", mLog4.L4Level.Debug)
                    ' Lookup is by UPN here but by sAMAccountName in the other cases, so ur.Name
                    ' must be in the matching form.
                    up = UserPrincipal.FindByIdentity(pc, IdentityType.UserPrincipalName, ur.Name)
                    If up IsNot Nothing Then uservalid = up.UserPrincipalName
                Case ContextType.Domain
                    pc = New PrincipalContext(ContextType.Domain, dm.Server, dm.ContainerDN, co, dm.Username, dm.Password)
                    asc.ReportProgress($"At Gbl GetUP have PC for Domain", mLog4.L4Level.Debug)
                    up = UserPrincipal.FindByIdentity(pc, IdentityType.SamAccountName, ur.Name)
                    If up IsNot Nothing Then uservalid = up.SamAccountName
                Case ContextType.Machine
                    ' The local machine context ignores the configured server, container, options
                    ' and credentials.
                    pc = New PrincipalContext(ContextType.Machine)
                    asc.ReportProgress($"At Gbl GetUP have PC for Machine", mLog4.L4Level.Debug)
                    up = UserPrincipal.FindByIdentity(pc, IdentityType.SamAccountName, ur.Name)
                    If up IsNot Nothing Then uservalid = up.SamAccountName
                Case Else
                    Throw New ApplicationException(String.Format(My.Resources.CSAF002f, myName, dm.ContextType, ur.domId))
            End Select
            asc.ReportProgress($"At Gbl GetUP with uservalid |{uservalid}|", mLog4.L4Level.Info)
        Catch ex As Exception
            Dim [ctype] As ContextType = dm.ContextType
            co = dm.ContextOptions
            asc.ReportProgress($"Exception getting {[ctype].ToString} PrincipalContext for domain={dm.DomainName} options={co.ToString}{vbCrLf}{ex.ToString}", mLog4.L4Level.Fatal)
        Finally
            asc.ReportProgress("At Finally for Gbl GetUP", mLog4.L4Level.Debug)
            If pc IsNot Nothing AndAlso up Is Nothing Then
                pc.Dispose()
                pc = Nothing
            End If
        End Try
        Return up
    End Function
End Class
