Imports SSPRMaint
Imports ucAMCfg
Imports ExitCode = SSPRMaint.f1Maint.ExitCode

' The Domains and Domain Aliases tabs, the domain command-line options and the domain test, run
' against a directory of the AD stand-in (a users file in a folder of the test's own).
Public Class DomainTests
    Implements IClassFixture(Of MaintFixture), IDisposable

    Private ReadOnly _fx As MaintFixture
    Private ReadOnly _ad As New AdDirectory()

    Public Sub New(fx As MaintFixture)
        _fx = fx
        Using db = _fx.Entities()
            db.DomainAliases.RemoveRange(db.DomainAliases)
            db.Domains.RemoveRange(db.Domains)
            db.SaveChanges()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The domain test's flags are Shared, once per process in the program: no later start may see them.
        Global.ucAMCfg.ucAMCfg.TestFlags = 0
        _ad.Dispose()
    End Sub

    ''' <summary>
    ''' -Dom* with -DomTest True stores the domain given on the command line once and opens it in
    ''' the domain editor, whose test gives the exit code: a context that binds passes, a server
    ''' that can't be contacted fails. -DomSetup True left with Done stores no domain.
    ''' </summary>
    <Fact>
    Public Sub DomainOptionsStoreTheFirstDomainAndDomTestGivesTheExitCode()
        Dim t As New TestAnswers("alice", "Pw-1alice")
        Using New Dialogs(AddressOf t.Answer)
            Dim f = _fx.Start("-AI", _fx.Instance, "-DomDisplayName", "CORP", "-DomContextType", "Dom", "-DomServer", "dc1.corp", "-DomTest", "True")
            Assert.Equal(ExitCode.DomTestPass, _fx.Close(f))
        End Using
        Assert.Contains("SamAccountName user |alice| found", t.Results.Single())
        Using db = _fx.Entities()
            Assert.Equal("CORP", db.Domains.Single().DomainName)
            db.Domains.RemoveRange(db.Domains)
            db.SaveChanges()
        End Using

        t = New TestAnswers("alice", "Pw-1alice")
        Using New Dialogs(AddressOf t.Answer)
            Dim f = _fx.Start("-AI", _fx.Instance, "-DomDisplayName", "CORP", "-DomContextType", "Dom", "-DomServer", "dc9.corp", "-DomTest", "True")
            Assert.Equal(ExitCode.DomTestFail, _fx.Close(f))
        End Using
        Assert.Contains("PrincipalServerDownException", t.Results.Single())
        Using db = _fx.Entities()
            db.Domains.RemoveRange(db.Domains)
            db.SaveChanges()
        End Using

        ' -DomSetup shows the window afterwards; its dialogs are cancelled. An error in Load would
        ' reach Application.ThreadException.
        Dim quit As Boolean
        Dim errors As New List(Of Exception)
        Dim onError As New Threading.ThreadExceptionEventHandler(Sub(s, e) errors.Add(e.Exception))
        AddHandler Application.ThreadException, onError
        Dim setup As f1Maint
        Using New Dialogs(Function(x)
                              If TypeOf x IsNot f2DomSetup Then Return DialogResult.Cancel
                              quit = True
                              DirectCast(x, f2DomSetup).btnQuit.PerformClick()
                              Return DialogResult.None
                          End Function)
            setup = _fx.Start("-AI", _fx.Instance, "-DomSetup", "True")
        End Using
        ' Closed outside the Using: its Cancel would answer the close's own dialogs and keep the window.
        _fx.Close(setup)
        RemoveHandler Application.ThreadException, onError
        Assert.True(quit)
        Assert.Empty(errors)
        Using db = _fx.Entities()
            Assert.Empty(db.Domains)
        End Using
    End Sub

    ''' <summary>
    ''' In the window: a domain added through Add New Domain is stored once, encrypted, and read
    ''' back equal; the editor shows its context type; Test from its context menu reports the user
    ''' found and the credentials valid, and a wrong password as not valid; disabling it saves; an
    ''' alias added for it is listed, its dialog selecting the default domain among the active ones,
    ''' and ticking the alias's Disabled saves it.
    ''' </summary>
    <Fact>
    Public Sub DomainIsAddedTestedAndGetsAnAlias()
        ' A disabled domain first, so the full and the active domain lists differ.
        _fx.AddDomains(New Domain With {.DomainName = "OLD", .IdisplayOrder = 1, .Idisabled = True, .ContextType = 1, .Server = "dc0"})

        Dim f As f1Maint = _fx.StartWindow()
        Try
            Using New Dialogs()
                f.tc1.SelectedIndex = 1
            End Using
            Using d As New Dialogs()
                f.btnAddDom.PerformClick()
                f.f2AddD.UcAMCfg1.Dom = New Global.ucAMCfg.Domain With {.DomainName = "APPDIR", .ContextType = 2, .Server = "dc1.corp", .Port = 389,
                    .Username = "alice", .Password = "Pw-1alice", .ContextOptions = 1}
                f.f2AddD.btnAddNew.PerformClick()
                f.f2AddD.Close()
                f.btnDomSave.PerformClick()
                Assert.Empty(d.Captions)
            End Using
            Dim dom As Domain
            Using db = _fx.Entities()
                dom = db.Domains.Single(Function(x) x.DomainName = "APPDIR")
            End Using
            Dim back As Domain = CType(f.bsDomain.List, IList(Of Domain)).Single(Function(x) x.DomainName = "APPDIR")
            Assert.Equal({CStr(dom.Iid), "2", "dc1.corp", "389", "alice", "Pw-1alice", "1", "2"},
                         {CStr(back.Iid), CStr(back.ContextType), back.Server, CStr(back.Port), back.Username, back.Password, CStr(back.ContextOptions), CStr(back.IdisplayOrder)})

            Dim shown As Integer = -1
            Using New Dialogs(Function(x)
                                  shown = CType(x.Controls.Find("ddContextType", True)(0), ComboBox).SelectedIndex
                                  Return DialogResult.Cancel
                              End Function)
                f.tsmiDomEdit.Tag = back
                f.tsmiDomEdit.PerformClick()
            End Using
            Assert.Equal(2, shown)

            ' Renamed in the editor to a name in use, it is refused; Quit then leaves it as it was.
            Dim saved As Boolean
            Using d As New Dialogs(Function(x)
                                       If TypeOf x IsNot f2DomEdit Then Return DialogResult.OK
                                       If saved Then Return DialogResult.Cancel
                                       saved = True
                                       Dim ed = DirectCast(x, f2DomEdit)
                                       ed.UcAMCfg1.tbDomName.Text = "OLD"
                                       ed.BeginInvoke(New MethodInvoker(AddressOf ed.btnSave.PerformClick))
                                       Return DialogResult.None
                                   End Function)
                f.tsmiDomEdit.PerformClick()
                Assert.Contains("Domain Name Already Exists", d.Captions)
            End Using
            Assert.Equal("APPDIR", back.DomainName)

            For Each pwd In {"Pw-1alice", "Pw-1wrong"}
                Dim t As New TestAnswers("alice@dc1.corp", pwd)
                Using New Dialogs(AddressOf t.Answer)
                    f.tsmiDomTest.Tag = back
                    f.tsmiDomTest.PerformClick()
                End Using
                Assert.Contains("UserPrincipalName user |alice@dc1.corp| found", t.Results.Single())
                Assert.Equal(pwd = "Pw-1alice", t.Results.Single().Contains("User credentials validated: Name=|APPDIR\alice@dc1.corp| Email=|alice@corp.example|"))
            Next

            ' The alias dialog lists the active domains and starts on the default one; opening it
            ' keeps an edit that leaving the Domains tab did not save.
            AppConfig.DefaultDomainID = dom.Iid
            back.Server = "dc2.corp"
            Using New Dialogs()
                f.tc1.SelectedIndex = 2
            End Using
            Using d As New Dialogs()
                f.btnAddDA.PerformClick()
                Assert.Empty(d.Captions)
            End Using
            Assert.Equal("dc2.corp", CType(f.bsDomain.List, IList(Of Domain)).Single(Function(x) x.Iid = dom.Iid).Server)
            Assert.Equal(dom.Iid, CInt(f.f2AddDA.ddDomain.SelectedValue))
            f.f2AddDA.tbAlias.Text = "apps.corp.example"
            f.f2AddDA.btnAddNew.PerformClick()
            Assert.Equal("apps.corp.example", CType(f.dgvDomAlias.Rows.Cast(Of DataGridViewRow).Single().DataBoundItem, DomainAlias).Alias)
            Tick(f.dgvDomAlias, f.dgvDomAlias.Rows(0).Cells(0))
            Using db = _fx.Entities()
                Dim da As DomainAlias = db.DomainAliases.Single()
                Assert.Equal({CStr(dom.Iid), "True"}, {CStr(da.DomainID), CStr(da.Idisabled)})
            End Using

            Using New Dialogs()
                f.tc1.SelectedIndex = 1
            End Using
            Dim row As DataGridViewRow = f.dgvDoms.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, Domain).Iid = dom.Iid)
            Tick(f.dgvDoms, row.Cells(1))
            f.btnDomSave.PerformClick()
            Using db = _fx.Entities()
                Assert.True(db.Domains.Single(Function(x) x.Iid = dom.Iid).Idisabled)
            End Using
        Finally
            _fx.Close(f)
        End Try
    End Sub

    ' Ticks a Disabled checkbox cell as a click and leaving the cell do.
    Private Shared Sub Tick(dgv As DataGridView, cell As DataGridViewCell)
        dgv.CurrentCell = cell
        dgv.BeginEdit(False)
        CType(cell, DataGridViewCheckBoxCell).EditingCellFormattedValue = True
        dgv.NotifyCurrentCellDirty(True)
        dgv.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Answers a dialog that holds the domain settings control: types the test account, clicks
    ''' Test Settings, records the test dialog's results and then closes both.
    ''' </summary>
    Private Class TestAnswers
        Public ReadOnly Results As New List(Of String)
        Private ReadOnly _user, _pwd As String
        Private _clicked As Boolean

        Public Sub New(user As String, pwd As String)
            _user = user : _pwd = pwd
        End Sub

        Public Function Answer(f As Form) As DialogResult
            If TypeOf f Is F3TestDom Then
                Dim tb As Control = f.Controls.Find("tbResults", True)(0)
                If tb.Text.Length = 0 Then Return DialogResult.None
                Results.Add(tb.Text)
                Return DialogResult.OK
            End If
            If f.Controls.Find("tbTestUserName", True).Length = 0 Then Return DialogResult.Cancel
            If Results.Count > 0 Then Return DialogResult.Cancel
            If Not _clicked Then
                _clicked = True
                f.Controls.Find("tbTestUserName", True)(0).Text = _user
                f.Controls.Find("tbTestPassword", True)(0).Text = _pwd
                f.BeginInvoke(New MethodInvoker(AddressOf CType(f.Controls.Find("btnTest", True)(0), Button).PerformClick))
            End If
            Return DialogResult.None
        End Function
    End Class
End Class
