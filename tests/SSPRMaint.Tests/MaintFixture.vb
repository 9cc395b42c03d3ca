Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports SSPRMaint

''' <summary>
''' A fresh catalog made from the empty database the program ships, reached as an Additional
''' Instance of the registry (so test runs of other worktrees do not share it), and f1Maint started
''' in this process as the program starts it: New, then Show (Load, Shown), with the command line
''' a test gives.
''' </summary>
Public Class MaintFixture
    Implements IDisposable

    ''' <summary>The -AI name. Mono's registry gives subkey names in lower case, and -AI is
    ''' compared with them exactly.</summary>
    Public ReadOnly Instance As String = "test-" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Public ReadOnly Catalog As String = "SSPR" & Instance.Replace("-", "")
    ''' <summary>The default instance's catalog in the started program (a test may give it this fixture's).</summary>
    Public DefaultCatalog As String = "JalremexSSPR"
    ''' <summary>The instance's own server (the SQL Server stand-in), not the default instance's.</summary>
    Public ReadOnly DbServer As String = "localhost\SQLEXPRESS"
    Private ReadOnly _dbFile As String = $"\\localhost\{Gbl.DBShareName}\{Catalog}.mdf"

    Public Sub New()
        ' As DBSetupWiz puts the empty database on the DB share; a login that attaches it makes
        ' the stand-in create the catalog.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", Gbl.EmptyDBFileName), _dbFile)
        Using c As New SqlConnection(New SqlConnectionStringBuilder With {.DataSource = DbServer, .InitialCatalog = Catalog,
                                     .IntegratedSecurity = True, .AttachDBFilename = _dbFile}.ConnectionString)
            c.Open()
        End Using
        ' The (empty) migrations folder the build puts beside the exe, where Load looks for it: in
        ' this process beside the runner's shadow copy of the program.
        IO.Directory.CreateDirectory(IO.Path.Combine(Global.SSPRMaint.My.MyProject.Application.Info.DirectoryPath, "DBMigrations"))
        Using k = Registry.LocalMachine.CreateSubKey(Gbl.RegKeyAddlInst & "\" & Instance)
            k.SetValue(Gbl.RegValdbServer, DbServer)
            k.SetValue(Gbl.RegValdbInitCat, Catalog)
            k.SetValue(Gbl.RegValWebsite, "/SSPR" & Instance)
        End Using
        ' The program's end (My.Application's Shutdown) ends the e-mail queue; here the end of the
        ' tests' app domain does, which otherwise waits for the queue's sender forever.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(s, e) Email.EmailQueueShutdown()
    End Sub

    ''' <summary>
    ''' Creates f1Maint with these command-line arguments and shows it; the caller answers the
    ''' dialogs it opens (tests/Shared/Dialogs.vb) and ends it with Close. "-AI", Instance start
    ''' it on the fixture's catalog. A form whose start failed is already closed.
    ''' </summary>
    Public Function Start(ParamArray args As String()) As f1Maint
        ' My.Application.CommandLineArgs would be the test runner's own; InternalCommandLine is the
        ' VB runtime's setter for the arguments it hands out.
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .SetValue(Global.SSPRMaint.My.MyProject.Application, New ReadOnlyCollection(Of String)(args))
        ' What New changes once per process: the instance list, the default catalog names, the
        ' instance name, the attach flag; and the splash's connection signal, which is never reset.
        Gbl.AIs.Clear()
        Gbl.dbInitCat = DefaultCatalog : Gbl.DBFileName = Gbl.dfltDBFileName : ConfigIDs.InstanceName = Nothing
        f1Maint._attachDB = False
        DBSplashScreen.mreDBConnected.Reset()
        Dim f As New f1Maint()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Types text into a grid cell as a user does after a double-click (the cell's text selected)
    ''' and presses Enter, which the message loop hands to PreProcessControlMessage (DoEvents, which
    ''' the tests pump, does not).
    ''' </summary>
    Public Shared Sub TypeIntoCell(c As DataGridViewCell, text As String)
        Dim g As DataGridView = c.DataGridView
        g.Focus()
        g.CurrentCell = c
        g.BeginEdit(True)
        g.EditingControl.Text = text
        Dim enter As Message = Message.Create(g.EditingControl.Handle, &H100, CType(Keys.Enter, IntPtr), IntPtr.Zero)
        g.EditingControl.PreProcessControlMessage(enter)
        Application.DoEvents()
    End Sub

    ''' <summary>A start with the window on the fixture's catalog, the licence dialogs cancelled.</summary>
    Public Function StartWindow() As f1Maint
        Using New Dialogs(Function(x) DialogResult.Cancel)
            Return Start("-AI", Instance)
        End Using
    End Function

    ''' <summary>
    ''' Closes a started form (unless its start closed it) as a user does, answering Yes to "No
    ''' domain configured" and OK to the rest, and ends its hold on the instance as the end of its
    ''' process would (the lock file); gives the exit code it set.
    ''' </summary>
    Public Function Close(f As f1Maint) As f1Maint.ExitCode
        If Not f.IsDisposed Then
            Using New Dialogs(Function(d) If(d.Text = "No domain configured", DialogResult.Yes, DialogResult.OK))
                f.Close()
            End Using
        End If
        ' A form whose close was refused is disposed here, on the test's thread: left to the
        ' finalizer, Mono's ToolStripControlHost disposes its control there, which hangs the
        ' unloading of the tests' app domain and loses every result.
        If Not f.IsDisposed Then f.Dispose()
        Dim lockField = GetType(Gbl).GetField("lockFileStream", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        CType(lockField.GetValue(Nothing), IO.FileStream)?.Dispose()
        lockField.SetValue(Nothing, Nothing)
        Return ExitCode()
    End Function

    ''' <summary>The exit code the last closed form set (FormClosed), put back to 0 for the runner.</summary>
    Public Function ExitCode() As f1Maint.ExitCode
        ExitCode = CType(Environment.ExitCode, f1Maint.ExitCode)
        Environment.ExitCode = 0
    End Function

    ''' <summary>
    ''' A new context on the fixture's catalog, as the program builds its connection. The program
    ''' encrypts this instance's data with Crypto.GetMasterKeys(k1, k2, Instance).
    ''' </summary>
    Public Function Entities() As Database1Entities
        Gbl.dbInitCat = Catalog
        Gbl.FixConnString(DbServer)
        Return New Database1Entities(Gbl.DB1EConnectionString)
    End Function

    ''' <summary>
    ''' The first mail that the SMTP server saved for this address and that match accepts, looked
    ''' for every 100 ms, tries times (Nothing when none arrives).
    ''' </summary>
    Public Shared Function SavedMail(address As String, match As Func(Of MimeKit.MimeMessage, Boolean), tries As Integer) As MimeKit.MimeMessage
        Dim dir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("SSPR_MAILDIR"), "new")
        For i As Integer = 1 To tries
            For Each fn In IO.Directory.GetFiles(dir).Where(Function(n) IO.File.ReadAllText(n).Contains(address))
                Dim m As MimeKit.MimeMessage = MimeKit.MimeMessage.Load(fn)
                If match(m) Then Return m
            Next
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>Stores domains as the program does: each saved for its ID, then encryptDom with this instance's master keys.</summary>
    Public Sub AddDomains(ParamArray doms As Domain())
        Using db = Entities()
            Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, Instance)
            For Each d In doms
                db.Domains.Add(d)
                db.SaveChanges()
                f1Maint.encryptDom(db, d)
            Next
            db.SaveChanges()
        End Using
    End Sub

    ''' <summary>Drops the fixture's catalog and deletes its database file.</summary>
    Public Sub DropCatalog()
        FreshCatalog.Drop(DbServer, Catalog)
        IO.File.Delete(_dbFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.LocalMachine.DeleteSubKeyTree(Gbl.RegKeyAddlInst & "\" & Instance, False)
        DropCatalog()
        If EventLog.SourceExists("SSPRMaint" & Instance) Then EventLog.DeleteEventSource("SSPRMaint" & Instance)
    End Sub
End Class
