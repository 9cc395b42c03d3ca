' When the form first appears, it looks up a test user and checks the password against the
' directory a Domain describes, writing timestamped lines to tbResults. The constructor only
' stores the ucAMCfg control and the Domain. The Shown handler reads the test name and password
' from that control, builds a PrincipalContext of the configured type, finds the user and
' validates credentials if found. The shared ucAMCfg.TestFlags gets TestDone every time; TestFail
' is cleared after a lookup that throws nothing and set on any exception.
#Region "Imports"

Imports System.DirectoryServices.AccountManagement

#End Region ' Imports

Public Class F3TestDom
    ''' <summary>
    ''' ByRef has no lasting effect: only the reference passed at construction is kept in dm.
    ''' </summary>
    Public Sub New(uc As ucAMCfg, ByRef dm As Domain)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _uc = uc
        Me.dm = dm
    End Sub ' New

    Private Sub F3TestDom_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim CktPwd As String
        Dim CktUId As String
        Dim EmailAdr As String
        Dim pc As PrincipalContext = Nothing
        Dim GI As Security.Principal.GenericIdentity = Nothing
        Dim oContext As ContextOptions
        Dim pcURL As String
        Dim pcValidated As Boolean
        Dim typIdent As IdentityType
        Dim Username As String

        ' Initialization
        Username = _uc.tbTestUserName.Text.Trim()
        ' Only the user name is trimmed; the password is sent exactly as typed.
        CktPwd = _uc.tbTestPassword.Text
        CktUId = String.Empty

        EmailAdr = String.Empty

        typIdent = IdentityType.Name
        ' Only the low six bits reach the PrincipalContext; a stored &H105 gives 5, Negotiate plus
        ' SecureSocketLayer.
        oContext = CType(dm.ContextOptions And Gbl.ssprContextOptions.COMask, ContextOptions)

        ' Set before the Try, so the test counts as done even when it throws.
        ucAMCfg.TestFlags = ucAMCfg.TestFlags Or ucAMCfg.DomTest.TestDone

        Try
            Select Case dm.ContextType
                Case ContextType.ApplicationDirectory
                    ' The server and port are joined as server:port, e.g. Port 636 gives
                    ' server:636.
                    pcURL = dm.Server & ":" & dm.Port.ToString()
                    pc = New PrincipalContext(ContextType.ApplicationDirectory, pcURL, dm.ContainerDN,
                    oContext, dm.Username, dm.Password)
                    AppendResult("Using an ApplicationDirectory PrincipalContext")
                    ' Application directories are searched by user principal name, so the test
                    ' user must be typed in that form.
                    typIdent = IdentityType.UserPrincipalName

                    Using upUpn As UserPrincipal = UserPrincipal.FindByIdentity(pc, typIdent, Username)
                        If Not (upUpn Is Nothing) Then
                            CktUId = upUpn.UserPrincipalName
                            ' GI only supplies the DomainName\id text shown in the success
                            ' message.
                            GI = New Security.Principal.GenericIdentity(dm.DomainName + "\" + upUpn.UserPrincipalName)

                            If Not (upUpn.EmailAddress Is Nothing) Then
                                EmailAdr = upUpn.EmailAddress
                            End If
                        End If
                    End Using ' upUpn

                Case ContextType.Domain
                    pc = New PrincipalContext(ContextType.Domain, dm.Server, dm.ContainerDN,
                    oContext, dm.Username, dm.Password)
                    AppendResult("Using a Domain PrincipalContext")
                    typIdent = IdentityType.SamAccountName

                    Using upSAM As UserPrincipal = UserPrincipal.FindByIdentity(pc, typIdent, Username)
                        If Not (upSAM Is Nothing) Then
                            CktUId = upSAM.SamAccountName
                            GI = New Security.Principal.GenericIdentity(dm.DomainName + "\" + upSAM.SamAccountName)
                            If Not (upSAM.EmailAddress Is Nothing) Then
                                EmailAdr = upSAM.EmailAddress
                            End If
                        End If
                    End Using ' upSAM

                Case ContextType.Machine
                    ' The machine context ignores Server, ContainerDN, the credentials and the
                    ' packed options.
                    pc = New PrincipalContext(ContextType.Machine)
                    AppendResult("Using a Machine PrincipalContext")
                    typIdent = IdentityType.SamAccountName

                    Using upMcn As UserPrincipal = UserPrincipal.FindByIdentity(pc, typIdent, Username)
                        If Not (upMcn Is Nothing) Then
                            CktUId = upMcn.SamAccountName
                            GI = New Security.Principal.GenericIdentity(dm.DomainName + "\" + upMcn.SamAccountName)
                            If Not (upMcn.EmailAddress Is Nothing) Then
                                EmailAdr = upMcn.EmailAddress
                            End If
                        End If
                    End Using ' upMcn

                Case Else
                    ' Goes to the Catch, which sets TestFail and logs the exception.
                    Throw New ApplicationException(String.Format("Invalid Context Type {0}", dm.ContextType))
            End Select

            ' Validate credentials
            ucAMCfg.TestFlags = ucAMCfg.TestFlags And Not ucAMCfg.DomTest.TestFail

            ' An empty CktUId means FindByIdentity returned Nothing.
            If (String.IsNullOrWhiteSpace(CktUId)) Then
                AppendResult(typIdent.ToString + " user |" + Username + "| not found")

            Else
                AppendResult(typIdent.ToString + " user |" + CktUId + "| found")
            End If

            If Not (String.IsNullOrWhiteSpace(CktUId)) Then
                ' Multiple bits in the value - Use only the upper bits
                ' ServerBind (bit 5) is implied - Only meaningful to server
                Dim typOptions As ContextOptions = CType(dm.ContextOptions >> Gbl.ssprContextOptions.VCShift, ContextOptions)

                ' Shifting right by 6 brings the VC bits down, e.g. &H105 >> 6 = 4,
                ' SecureSocketLayer; a result of 0 uses the overload without options.
                If (typOptions <> 0) Then
                    ' Checks the name as typed, not the CktUId that the lookup found.
                    pcValidated = pc.ValidateCredentials(Username, CktPwd, typOptions)

                Else
                    pcValidated = pc.ValidateCredentials(Username, CktPwd)
                End If ' typOptions

                If (pcValidated) Then
                    AppendResult(String.Format("User credentials validated: Name=|{1}| Email=|{2}|",
                                                vbCrLf, GI.Name, EmailAdr))
                Else
                    AppendResult("User credentials didn't validate")
                End If ' pcValidated
            End If ' Not String.IsNullOrWhitespace(CktUId)

        Catch ex As Exception
            ucAMCfg.TestFlags = ucAMCfg.TestFlags Or ucAMCfg.DomTest.TestFail
            ' The UInt16 is cast back only to print the context type's name.
            Dim ctxType As ContextType = CType(dm.ContextType, ContextType)

            AppendResult(String.Format("Exception getting {1} PrincipalContext with options {2}{0}{3}", vbCrLf,
            ctxType.ToString(), oContext, ex.ToString()))
        Finally
            ' Disposes the context on every path; pc is still Nothing if its constructor threw.
            If pc IsNot Nothing Then
                pc.Dispose()
                pc = Nothing
            End If
        End Try ' ex
    End Sub ' F3TestDom_Shown

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' Copy the contents of the result window to the clipboard
        tbResults.SelectAll()
        ' Copy takes only the selection, hence SelectAll first.
        tbResults.Copy()
    End Sub ' btnCopy_Click

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub ' btnClose_Click

    Private Sub AppendResult(str As String)
        ' Each entry is the time to milliseconds, then the message, then a line break, so every
        ' entry sits on its own line.
        tbResults.AppendText(String.Format("{1} {2} {0}", vbCrLf, DateTime.Now.ToString("HH:mm:ss.fff"), str))
    End Sub ' AppendResult

#Region " Private Storage "

    ''' <summary>
    ''' Set once in the constructor; the Shown handler reads the test fields from this control and
    ''' the settings from dm.
    ''' </summary>
    Private _uc As ucAMCfg
    Private dm As Domain

#End Region ' Private Storage

End Class ' F3TestDom
