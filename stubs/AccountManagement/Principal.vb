' Stand-in for System.DirectoryServices.AccountManagement (see PrincipalContext.vb): the user
' principals of a users file. FindByIdentity finds by the identity type asked, PrincipalSearcher
' finds by the SamAccountName of its query filter; SetPassword and UnlockAccount change the file at
' once, Save writes the e-mail address and the enabled flag.

Public Enum IdentityType
    SamAccountName = 0
    Name = 1
    UserPrincipalName = 2
End Enum

Public MustInherit Class Principal
    Implements IDisposable

    Public ReadOnly Context As PrincipalContext
    ' The user's line as it was read; Nothing for a principal that is only a query filter.
    Friend ReadOnly Found As DirUser

    Friend Sub New(context As PrincipalContext, found As DirUser)
        Me.Context = context
        Me.Found = found
        If found IsNot Nothing Then
            SamAccountName = found.Name
            UserPrincipalName = found.Upn
        End If
    End Sub

    Public Property SamAccountName As String
    Public ReadOnly Property UserPrincipalName As String

    ''' <summary>
    ''' Gives the account name, unlike the real Principal.Name, which is the object's name attribute
    ''' and can differ from it.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return SamAccountName
        End Get
    End Property

    Public Function GetUnderlyingObject() As Object
        If Found Is Nothing Then Throw New InvalidOperationException("The principal has not been persisted.")
        Dim de As New DirectoryEntry()
        If Found.Mail.Length > 0 Then de.Properties("mail").Value = Found.Mail
        If Found.Created.Length > 0 Then
            de.Properties("whenCreated").Value = Date.ParseExact(Found.Created, "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End If
        Return de
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class UserPrincipal
    Inherits Principal

    ' A query filter for PrincipalSearcher.
    Public Sub New(context As PrincipalContext)
        MyBase.New(context, Nothing)
    End Sub

    Private Sub New(context As PrincipalContext, found As DirUser)
        MyBase.New(context, found)
        EmailAddress = If(found.Mail.Length > 0, found.Mail, Nothing)
        Enabled = found.Enabled
    End Sub

    Friend Shared Function Wrap(context As PrincipalContext, found As DirUser) As UserPrincipal
        Return If(found Is Nothing, Nothing, New UserPrincipal(context, found))
    End Function

    Public Property EmailAddress As String
    Public Property Enabled As Boolean?

    Public Shared Function FindByIdentity(context As PrincipalContext, identityType As IdentityType, identityValue As String) As UserPrincipal
        ' IdentityType.Name is matched against the account name here, not against the object's
        ' name attribute as in the real FindByIdentity.
        Dim found As List(Of DirUser) = context.Users().FindAll(
            Function(u) String.Equals(If(identityType = IdentityType.UserPrincipalName, u.Upn, u.Name),
                                      If(identityType = IdentityType.SamAccountName, identityValue.Substring(identityValue.LastIndexOf("\"c) + 1), identityValue),
                                      StringComparison.OrdinalIgnoreCase))
        If found.Count > 1 Then Throw New MultipleMatchesException("Multiple principals contain a matching Identity.")
        Return Wrap(context, found.FirstOrDefault())
    End Function

    Public Sub SetPassword(newPassword As String)
        ' The rules are fixed in this stub; the real SetPassword leaves the check to the domain's
        ' own policy, including password history, which is not kept here.
        Dim categories As Integer = {"[A-Z]", "[a-z]", "[0-9]", "[^A-Za-z0-9]"}.Count(Function(p) Text.RegularExpressions.Regex.IsMatch(newPassword, p))
        ' The default domain policy: seven characters, three kinds of character, not the account name.
        If newPassword.Length < 7 OrElse categories < 3 OrElse newPassword.IndexOf(Found.Name, StringComparison.OrdinalIgnoreCase) >= 0 Then
            Throw New PasswordException("The password does not meet the password policy requirements. Check the minimum password length, password complexity and password history requirements.")
        End If
        Context.Store(Found.Name, Sub(u) u.Password = newPassword)
    End Sub

    Public Sub UnlockAccount()
        Context.Store(Found.Name, Sub(u) u.LockedOut = False)
    End Sub

    Public Sub Save()
        Context.Store(Found.Name, Sub(u)
                                      u.Mail = If(EmailAddress, String.Empty)
                                      u.Enabled = Enabled.GetValueOrDefault()
                                  End Sub)
    End Sub
End Class

Public Class PrincipalSearcher
    Implements IDisposable

    Public Sub New(queryFilter As Principal)
        Me.QueryFilter = queryFilter
    End Sub

    Public ReadOnly Property QueryFilter As Principal

    Public Function FindOne() As Principal
        Return UserPrincipal.Wrap(QueryFilter.Context, QueryFilter.Context.Users().FirstOrDefault(
            Function(u) QueryFilter.SamAccountName Is Nothing OrElse String.Equals(u.Name, QueryFilter.SamAccountName, StringComparison.OrdinalIgnoreCase)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public MustInherit Class PrincipalException
    Inherits SystemException

    Protected Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class PasswordException
    Inherits PrincipalException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class MultipleMatchesException
    Inherits PrincipalException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class PrincipalServerDownException
    Inherits PrincipalException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
