Imports Microsoft.Win32

''' <summary>
''' Sets the registry value dbServer (HKLM\SOFTWARE\Jalremex AG\SSPR, which the setup wizard and
''' Test DB Connection read and write, as SSPRSetupRegistry does) for a test and puts the old one
''' back. The same key and value name stand in SSPRMaint's Gbl and SSPRSetupRegistry's Form1.
''' </summary>
Friend Class DbServerValue
    Implements IDisposable

    Private Const Name As String = "dbServer"

    Private ReadOnly _key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Jalremex AG\SSPR")
    Private ReadOnly _old As Object = _key.GetValue(Name)

    Public Sub New(value As String)
        _key.SetValue(Name, value)
    End Sub

    Public Function Read() As String
        Return CStr(_key.GetValue(Name))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _old Is Nothing Then _key.DeleteValue(Name, False) Else _key.SetValue(Name, _old)
        _key.Dispose()
    End Sub
End Class
