' Stand-in for System.DirectoryServices.AccountManagement (Mono has none, and there is no domain
' controller here). A context is a plain text file of users: <SSPR_AD_DIR>/<server>.users, the
' server being the context's name without its port (the machine's name for a Machine context, the
' user's domain for a Domain context without one). One user a line, fields split by tabs:
'     name  password  enabled(1/0)  locked-out(1/0)  e-mail  created(yyyy-MM-dd HH:mm:ss)
' Blank lines and lines starting with # are kept as they are. A context whose file does not exist
' is a server that cannot be contacted. Container and bind options are taken but not used.

Public Enum ContextType
    Machine = 0
    Domain = 1
    ApplicationDirectory = 2
End Enum

<Flags()>
Public Enum ContextOptions
    Negotiate = 1
    SimpleBind = 2
    SecureSocketLayer = 4
    Signing = 8
    Sealing = 16
    ServerBind = 32
End Enum

Public Class PrincipalContext
    Implements IDisposable

    Private ReadOnly _file As String
    Private ReadOnly _host As String
    Private ReadOnly _userName As String
    Private ReadOnly _password As String

    Public Sub New(contextType As ContextType)
        Me.New(contextType, Nothing, Nothing, ContextOptions.Negotiate, Nothing, Nothing)
    End Sub

    Public Sub New(contextType As ContextType, name As String, container As String, options As ContextOptions,
                   userName As String, password As String)
        If String.IsNullOrEmpty(name) Then
            name = If(contextType = ContextType.Machine, Environment.MachineName, Environment.UserDomainName)
        End If
        _host = name.Split(":"c)(0)
        _userName = userName
        _password = password
        Dim dir As String = Environment.GetEnvironmentVariable("SSPR_AD_DIR")
        If Not String.IsNullOrEmpty(dir) AndAlso IO.Directory.Exists(dir) Then
            _file = IO.Directory.GetFiles(dir, "*.users").FirstOrDefault(
                Function(f) String.Equals(IO.Path.GetFileNameWithoutExtension(f), _host, StringComparison.OrdinalIgnoreCase))
        End If
        If _file Is Nothing Then Throw New PrincipalServerDownException("The server could not be contacted.")
    End Sub

    Public Function ValidateCredentials(userName As String, password As String) As Boolean
        Dim u As DirUser = Load().FirstOrDefault(Function(r) r.IsNamed(userName))
        Return u IsNot Nothing AndAlso u.Enabled AndAlso Not u.LockedOut AndAlso u.Password = password
    End Function

    Public Function ValidateCredentials(userName As String, password As String, options As ContextOptions) As Boolean
        Return ValidateCredentials(userName, password)
    End Function

    ' The users of the directory, read as the context's own account (when it names one) would.
    Friend Function Users() As List(Of DirUser)
        If Not String.IsNullOrEmpty(_userName) AndAlso Not ValidateCredentials(_userName, _password) Then
            Throw New DirectoryServicesCOMException("The user name or password is incorrect." & vbCrLf, &H8007052E, 1326)
        End If
        Return Load()
    End Function

    Private Function Load() As List(Of DirUser)
        Return IO.File.ReadAllLines(_file).Select(Function(l) DirUser.Parse(l, _host)).Where(Function(u) u IsNot Nothing).ToList()
    End Function

    ' Changes the line of the user named name and writes the file back.
    Friend Sub Store(name As String, change As Action(Of DirUser))
        Dim lines As String() = IO.File.ReadAllLines(_file)
        For i As Integer = 0 To lines.Length - 1
            Dim u As DirUser = DirUser.Parse(lines(i), _host)
            If u IsNot Nothing AndAlso String.Equals(u.Name, name, StringComparison.OrdinalIgnoreCase) Then
                change(u)
                lines(i) = u.ToString()
            End If
        Next
        IO.File.WriteAllLines(_file, lines)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

' One line of a users file.
Friend Class DirUser
    Public Name As String
    Public Password As String
    Public Enabled As Boolean
    Public LockedOut As Boolean
    Public Mail As String
    Public Created As String
    Public Upn As String

    Public Shared Function Parse(line As String, host As String) As DirUser
        If line.Trim().Length = 0 OrElse line.StartsWith("#") Then Return Nothing
        Dim f As String() = (line & New String(ControlChars.Tab, 5)).Split(ControlChars.Tab)
        Return New DirUser With {.Name = f(0), .Password = f(1), .Enabled = f(2) = "1", .LockedOut = f(3) = "1",
                                 .Mail = f(4), .Created = f(5), .Upn = f(0) & "@" & host}
    End Function

    ' True for the SAM account name (also as DOMAIN\name) or the user principal name.
    Public Function IsNamed(value As String) As Boolean
        Dim sam As String = value.Substring(value.LastIndexOf("\"c) + 1)
        Return String.Equals(sam, Name, StringComparison.OrdinalIgnoreCase) OrElse
            String.Equals(value, Upn, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Overrides Function ToString() As String
        Return String.Join(ControlChars.Tab, Name, Password, If(Enabled, "1", "0"), If(LockedOut, "1", "0"), Mail, Created)
    End Function
End Class
