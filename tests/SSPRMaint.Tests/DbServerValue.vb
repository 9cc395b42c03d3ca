Imports Microsoft.Win32
Imports SSPRMaint

''' <summary>
''' Sets the registry value dbServer (HKLM\SOFTWARE\Jalremex AG\SSPR, which the setup wizard and
''' Test DB Connection read and write) for a test and puts the old one back.
''' </summary>
Friend Class DbServerValue
    Implements IDisposable

    Private ReadOnly _key As RegistryKey = Registry.LocalMachine.CreateSubKey(Gbl.RegKeySSPR)
    Private ReadOnly _old As Object = _key.GetValue(Gbl.RegValdbServer)

    Public Sub New(value As String)
        _key.SetValue(Gbl.RegValdbServer, value)
    End Sub

    Public Function Read() As String
        Return CStr(_key.GetValue(Gbl.RegValdbServer))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _old Is Nothing Then _key.DeleteValue(Gbl.RegValdbServer, False) Else _key.SetValue(Gbl.RegValdbServer, _old)
        _key.Dispose()
    End Sub
End Class
