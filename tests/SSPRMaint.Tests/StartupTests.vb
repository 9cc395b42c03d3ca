Imports SSPRMaint
Imports ExitCode = SSPRMaint.f1Maint.ExitCode
Imports CO = SSPRMaint.Gbl.ssprContextOptions

Public Class StartupTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture

    Public Sub New(fx As MaintFixture)
        _fx = fx
    End Sub

    ''' <summary>
    ''' A headless start seeds the new catalog (defaults, two settings); the start with the window
    ''' then fills the four grids and AppConfig from the catalog (values decrypted by their ID),
    ''' finds no licence and offers f2NewLic, and writes the status line; a second start meanwhile
    ''' finds the instance in use.
    ''' </summary>
    <Fact>
    Public Sub StartLoadsTheCatalogAndHoldsTheInstance()
        Dim opts As UShort = CO.Negotiate Or CO.Signing Or CO.VCSimpleBind Or CO.VCSSL
        Dim corp As New Domain With {.DomainName = "CORP", .IdisplayOrder = 1, .ContextType = 1, .Server = "dc01", .ContextOptions = opts}
        _fx.AddDomains(corp)
        Using db = _fx.Entities()
            db.DomainAliases.Add(New DomainAlias With {.Alias = "corp.example", .DomainID = corp.Iid, .IdisplayOrder = 1})
            db.CannedQuestions.Add(New CannedQuestion With {.Question = "First pet?", .IdisplayOrder = 1})
            db.SaveChanges()
        End Using

        ' An unrecognized option rejects the run: the option given with it is not saved (a saved
        ' one would refuse the -CSport below).
        Dim f As f1Maint
        Using d As New Dialogs()
            f = _fx.Start("-AI", _fx.Instance, "-CSport", "7399", "-Bogus", "x")
            Assert.True(f.IsDisposed)
            Assert.Equal({"Unrecognized command option"}, d.Captions)
        End Using
        Assert.Equal(ExitCode.BadCmdArg, _fx.Close(f))

        ' -AI alone would show the window; a seeded setting keeps -ShowUI False.
        Using d As New Dialogs()
            f = _fx.Start("-AI", _fx.Instance, "-ApplyDefaults", "True", "-CSport", "7300", "-CSaddr", "central01", "-ShowUI", "False")
            Assert.Empty(d.Captions)
        End Using
        Assert.True(f.IsDisposed)
        Assert.Equal(ExitCode.UINormal, _fx.Close(f))

        Using d As New Dialogs(Function(x) DialogResult.Cancel)
            f = _fx.Start("-AI", _fx.Instance)
            Assert.Equal({"Invalid License", "New License"}, d.Captions)
        End Using
        Dim code As ExitCode
        Try
            Assert.Equal({146, 1, 1, 1}, {f.dgvConfig.RowCount, f.dgvDoms.RowCount, f.dgvDomAlias.RowCount, f.dgvCQs.RowCount})
            Assert.Equal($"DB connection: {_fx.DbServer}\{_fx.Catalog}  |  CentralServer: central01 Port: 7300  |  Enabled users: 0/Unlimited",
                         f.tsslDbServer.Text)
            Assert.Equal(5, AppConfig.MinQuestions)
            Dim dom As Domain = AppConfig.DomListActive.Single()
            Assert.Equal({"dc01", CStr(opts)}, {dom.Server, CStr(dom.ContextOptions)})

            Using d As New Dialogs()
                Dim f2 = _fx.Start("-AI", _fx.Instance)
                Assert.True(f2.IsDisposed)
                Assert.Equal({"Instance already in use", "Program startup aborted"}, d.Captions)
            End Using
            Assert.Equal(ExitCode.NoInstance, _fx.ExitCode())
        Finally
            code = _fx.Close(f)
        End Try
        Assert.Equal(ExitCode.UINormal, code)
    End Sub

    ''' <summary>The command-line errors New checks stop the start with their exit codes.</summary>
    <Theory>
    <InlineData(ExitCode.InvalidArgcnt, "Invalid number of arguments", "-AI")>
    <InlineData(ExitCode.InvalidInstance, "Invalid -AI argument value (nosuch)", "-AI", "nosuch")>
    <InlineData(ExitCode.NotTrueFalse, "Invalid Command Line Argument", "-AttachDB", "yes")>
    Public Sub BadCommandLineStopsTheStart(code As ExitCode, caption As String, ParamArray args As String())
        Using d As New Dialogs()
            Assert.True(_fx.Start(args).IsDisposed)
            Assert.Equal({caption}, d.Captions)
        End Using
        Assert.Equal(code, _fx.ExitCode())
    End Sub

End Class

''' <summary>
''' The start with the default instance alone in the registry, on this fixture's catalog: the
''' additional instances (the fixture's, and any a killed test run left) are set aside meanwhile.
''' </summary>
Public Class DefaultInstanceTests
    Implements IClassFixture(Of MaintFixture), IDisposable

    Private ReadOnly _fx As MaintFixture
    Private ReadOnly _aside As New Dictionary(Of String, Dictionary(Of String, Object))

    Public Sub New(fx As MaintFixture)
        _fx = fx
        _fx.DefaultCatalog = _fx.Catalog
        Using k = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Gbl.RegKeyAddlInst, True)
            For Each n In k.GetSubKeyNames()
                Using ai = k.OpenSubKey(n)
                    _aside(n) = ai.GetValueNames().ToDictionary(Function(v) v, Function(v) ai.GetValue(v))
                End Using
                k.DeleteSubKeyTree(n)
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each ai In _aside
            Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Gbl.RegKeyAddlInst & "\" & ai.Key)
                For Each v In ai.Value : k.SetValue(v.Key, v.Value) : Next
            End Using
        Next
    End Sub

    ''' <summary>
    ''' -AI "Default Instance" takes the instance once: the headless start stores the central
    ''' server, the window shows it, and a second start meanwhile finds the instance in use.
    ''' </summary>
    <Fact>
    Public Sub AiDefaultInstanceStarts()
        Dim f As f1Maint
        Using d As New Dialogs()
            f = _fx.Start("-AI", "Default Instance", "-CSaddr", "127.0.0.1", "-ShowUI", "False")
            Assert.Empty(d.Captions)
        End Using
        Assert.True(f.IsDisposed)
        Assert.Equal(ExitCode.UINormal, _fx.Close(f))
        Using New Dialogs(Function(x) DialogResult.Cancel)
            f = _fx.Start("-AI", "Default Instance")
        End Using
        Try
            Assert.Contains("CentralServer: 127.0.0.1 ", f.tsslDbServer.Text)
            Using d As New Dialogs()
                Assert.True(_fx.Start("-AI", "Default Instance").IsDisposed)
                Assert.Equal({"Instance already in use", "Program startup aborted"}, d.Captions)
            End Using
        Finally
            _fx.Close(f)
        End Try
    End Sub
End Class
