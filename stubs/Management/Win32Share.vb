' Stand-in for WMI's Win32_Share (part of the System.Management stand-in): shares of this machine
' as symbolic links. The share \\server\NAME is the link /<machine name>/NAME to the shared folder;
' /localhost is a link to /<machine name>. Mono opens \\server\NAME\file as /server/NAME/file under
' MONO_IOMAP=all, so the code's UNC paths reach the folder. The share's description and access
' (security descriptor) are not kept.

Imports System.Runtime.InteropServices

Friend Class Win32Share

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function symlink(target As String, linkpath As String) As Integer
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function readlink(path As String, buf As Byte(), bufsiz As IntPtr) As IntPtr
    End Function

    ' The folder that holds the shares of the server, which must be this machine: another server
    ' cannot be reached, as WMI's RPC would not reach it.
    Friend Shared Function Folder(path As ManagementPath) As String
        Dim s As String = path.Server
        If s <> "." AndAlso Not String.Equals(s, "localhost", StringComparison.OrdinalIgnoreCase) AndAlso
            Not String.Equals(s, Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then
            Throw New COMException("The RPC server is unavailable.", &H800706BA)
        End If
        Return "/" & Environment.MachineName
    End Function

    ' Win32_Share.Create for a disk drive share; gives its return code.
    Friend Shared Function Create(folder As String, name As String, sharedPath As String, type As Object) As UInt32
        If String.IsNullOrEmpty(name) OrElse String.IsNullOrEmpty(sharedPath) OrElse CInt(type) <> 0 Then Return 21UI ' Invalid Parameter
        If name.IndexOfAny("""/\[]:|<>+=;,?*".ToCharArray()) >= 0 Then Return 9UI ' Invalid Name
        Dim target As String = IO.Path.GetFullPath(sharedPath.Replace("\"c, "/"c))
        If Not IO.Directory.Exists(target) Then Return 24UI ' Unknown Device or Directory
        Dim link As String = folder & "/" & name
        If List(folder).Any(Function(s) String.Equals(CStr(s("Name")), name, StringComparison.OrdinalIgnoreCase)) OrElse
            IO.Directory.Exists(link) OrElse IO.File.Exists(link) Then Return 22UI ' Duplicate Share
        Try
            IO.Directory.CreateDirectory(folder)
        Catch ex As UnauthorizedAccessException
            Return 2UI ' Access Denied
        End Try
        If folder <> "/localhost" AndAlso ReadLink("/localhost") Is Nothing AndAlso Not IO.Directory.Exists("/localhost") Then
            symlink(folder, "/localhost")
        End If
        If symlink(target, link) = 0 Then Return 0UI ' Success
        Return If(Marshal.GetLastWin32Error() = 13, 2UI, 8UI) ' EACCES: Access Denied, else Unknown Failure
    End Function

    ' The shares: the links in the folder, with the folder each points at.
    Friend Shared Function List(folder As String) As List(Of ManagementObject)
        Dim shares As New List(Of ManagementObject)
        If Not IO.Directory.Exists(folder) Then Return shares
        For Each entry As String In IO.Directory.GetFileSystemEntries(folder)
            Dim target As String = ReadLink(entry)
            If target IsNot Nothing Then
                Dim share As New ManagementObject()
                share("Name") = IO.Path.GetFileName(entry)
                share("Path") = target
                share("Type") = 0UI
                shares.Add(share)
            End If
        Next
        Return shares
    End Function

    Private Shared Function ReadLink(path As String) As String
        Dim buf(4095) As Byte
        Dim n As Integer = readlink(path, buf, New IntPtr(buf.Length)).ToInt32()
        Return If(n < 0, Nothing, Text.Encoding.UTF8.GetString(buf, 0, n))
    End Function
End Class
