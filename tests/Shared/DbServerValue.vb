Imports Microsoft.Win32

''' <summary>
''' Sets the registry value dbServer (HKLM\SOFTWARE\Jalremex AG\SSPR, which the setup wizard and
''' Test DB Connection read and write, as SSPRSetupRegistry does) for a test and puts the old one
''' back. The same key and value name stand in SSPRMaint's Gbl and SSPRSetupRegistry's Form1.
''' </summary>
Friend Class DbServerValue
    Implements IDisposable

    Private Const Name As String = "dbServer"
    ' Opened for each use: under Mono, closing one handle of a key (as SSPRSetupRegistry does)
    ' ends every other open handle of that key.
    Private Const SubKey As String = "SOFTWARE\Jalremex AG\SSPR"
    Private Const Key As String = "HKEY_LOCAL_MACHINE\" & SubKey

    Private ReadOnly _old As Object = Registry.GetValue(Key, Name, Nothing)

    Public Sub New(value As String)
        Registry.SetValue(Key, Name, value)
    End Sub

    Public Function Read() As String
        Return CStr(Registry.GetValue(Key, Name, Nothing))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _old IsNot Nothing Then
            Registry.SetValue(Key, Name, _old)
        Else
            Using k = Registry.LocalMachine.OpenSubKey(SubKey, True)
                k.DeleteValue(Name, False)
            End Using
        End If
    End Sub
End Class
