''' <summary>
''' A directory of the AD stand-in (stubs/AccountManagement) of a test's own, set as SSPR_AD_DIR
''' while it lives: the context dc1.corp with the user alice (password Pw-1alice). Dispose puts the
''' old value back.
''' </summary>
Friend Class AdDirectory
    Implements IDisposable

    Private ReadOnly _dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ad-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _oldDir As String = Environment.GetEnvironmentVariable("SSPR_AD_DIR")

    Public Sub New()
        IO.Directory.CreateDirectory(_dir)
        IO.File.WriteAllText(IO.Path.Combine(_dir, "dc1.corp.users"), String.Join(vbTab, "alice", "Pw-1alice", "1", "0", "alice@corp.example", "2020-01-15 09:30:00") & vbLf)
        Environment.SetEnvironmentVariable("SSPR_AD_DIR", _dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("SSPR_AD_DIR", _oldDir)
        IO.Directory.Delete(_dir, True)
    End Sub
End Class
