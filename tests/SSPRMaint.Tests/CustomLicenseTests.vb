Imports System.Globalization
Imports System.IO
Imports SSPRMaint

Public Class CustomLicenseTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture
    Private ReadOnly _dir As String

    Public Sub New(fx As MaintFixture)
        _fx = fx
        _dir = Path.Combine(Path.GetTempPath(), "sspr-" & fx.Instance & "-" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(_dir)
    End Sub

    ''' <summary>
    ''' Answers as a user does: in Mono's file dialog the folder of name() is typed and opened, then
    ''' name() itself (Open or Save); the folder browser OK after folder() (the user's choice);
    ''' "Confirm ..." Yes, f2NewLic Cancel, the rest OK.
    ''' </summary>
    Private Shared Function Answer(name As Func(Of String), Optional folder As Action = Nothing) As Func(Of Form, DialogResult)
        Dim ticks As New Dictionary(Of Form, Integer), tries As New Dictionary(Of Form, Integer)
        Return Function(x As Form) As DialogResult
                   Dim all = Dialogs.Descendants(x).ToList
                   Dim btn = all.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                   If btn IsNot Nothing Then
                       ' Once the dialog has settled (a tick later), pressed from its own loop, so that a
                       ' message box it shows is answered as well. Mono shows the same form each time.
                       ticks(x) = If(ticks.ContainsKey(x), ticks(x), 0) + 1
                       If ticks(x) < 2 Then Return DialogResult.None
                       tries(x) = If(tries.ContainsKey(x), tries(x), 0) + 1
                       If tries(x) > 5 Then Return DialogResult.Cancel
                       Dim box = all.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                       ticks(x) = Integer.MinValue
                       x.BeginInvoke(Sub()
                                         box.Text = Path.GetDirectoryName(name()) : btn.PerformClick()
                                         box.Text = name() : btn.PerformClick()
                                         ticks.Remove(x)
                                     End Sub)
                       Return DialogResult.None
                   End If
                   If x.Text = "Browse For Folder" Then folder()
                   If TypeOf x Is f2NewLic Then Return DialogResult.Cancel
                   Return If(x.Text.StartsWith("Confirm"), DialogResult.Yes, DialogResult.OK)
               End Function
    End Function

    ''' <summary>
    ''' License tab, under a culture whose month names are not English: a tampered PAK file is
    ''' refused; a PAK the program made (a trial request) is loaded and committed, is the licence of
    ''' the next start (no "Invalid License") and is saved back to a file as it was.
    ''' </summary>
    <Fact>
    Public Sub LicenceFileLoadedCommittedShownAfterRestartAndSavedBack()
        Dim lic As License = License.CreateExpiredTrialLicense("Acme Ltd,Zurich,8000,CH")
        Dim good = Path.Combine(_dir, "good.txt"), bad = Path.Combine(_dir, "bad.txt"), saved = Path.Combine(_dir, "saved.txt")
        File.WriteAllLines(good, lic.SaveLicenseAsPAK())
        File.WriteAllLines(bad, File.ReadAllLines(good).Select(Function(l) l.Replace("Acme", "Acne")))
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-CH")
        Dim fileName As String = Nothing
        Dim f As f1Maint = Nothing
        Try
            Using d As New Dialogs(Answer(Function() fileName))
                f = _fx.Start("-AI", _fx.Instance)
                f.tc1.SelectedIndex = 5
                fileName = bad
                Dim n = d.Captions.Count
                f.btnLicLoad.PerformClick()
                Assert.Equal({"Invalid License"}, d.Captions.Skip(n))
                Assert.Equal("", f.tbNewLic.Text)
                fileName = good
                f.btnLicLoad.PerformClick()
                f.btnLicCommit.PerformClick()
                Assert.Equal({"Invalid License", "New license committed"}, d.Captions.Skip(n))
            End Using
            _fx.Close(f)

            Using d As New Dialogs(Answer(Function() fileName))
                f = _fx.Start("-AI", _fx.Instance)
                Assert.DoesNotContain("Invalid License", d.Captions)
                f.tc1.SelectedIndex = 5
                fileName = saved
                f.btnLicSave.PerformClick()
            End Using
            Dim back As New License
            Assert.Equal("", back.LoadLicenseFromPAK(File.ReadAllLines(saved)))
            Assert.Equal({lic.Checksum, lic.LicensedTo}, {back.Checksum, back.LicensedTo})
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            If f IsNot Nothing Then _fx.Close(f)
            Directory.Delete(_dir, True)
        End Try
    End Sub

    ''' <summary>
    ''' Customize tab: the secured folder located, a custom file imported (with another extension
    ''' than the secured name's) is copied, its MD5 stored and still found when the tab is shown
    ''' again; removed, its MD5 is cleared and the file renamed; the folders are saved on close.
    ''' </summary>
    <Fact>
    Public Sub CustomFileImportedAndRemoved()
        Dim web = Directory.CreateDirectory(Path.Combine(_dir, "web")).FullName
        File.WriteAllText(Path.Combine(web, "SetupLogin1.aspx"), "")
        Dim src = Path.Combine(_dir, "setup.htm")
        File.WriteAllText(src, "<p>Setup</p>")
        Dim f As f1Maint = Nothing
        Try
            Using d As New Dialogs(Answer(Function() src, Sub() f.fbdWebDir.SelectedPath = web))
                f = _fx.Start("-AI", _fx.Instance)
                f.tc1.SelectedIndex = 4
                f.btnLocFiles.PerformClick()
                Dim rows = f.TableLayoutPanel1.Controls.Cast(Of CustomFileDisplay).ToList
                Assert.Equal(rows.Count, rows.Select(Function(r) r.Name).Distinct.Count)
                Dim cfd = rows.Single(Function(r) r.Name = "cfdSetup")
                Dim md5 = Function() f.bsFSpec.List.Cast(Of Config).Single(Function(c) c.Iid = 48).StrValue

                cfd.btnImport.PerformClick()
                Dim secured = Path.Combine(web, "Message_Setup_secured.htm")
                Assert.Equal(File.ReadAllText(src), File.ReadAllText(secured))
                Assert.Equal(Convert.ToBase64String(Crypto.CalculateMd5FromString(File.ReadAllText(src))), md5())
                f.tc1.SelectedIndex = 3
                f.tc1.SelectedIndex = 4
                Assert.Equal({secured, "File valid"}, {cfd.tbSF.Text, cfd.lblSF.Text})

                cfd.btnRemove.PerformClick()
                Assert.Equal("", md5())
                Assert.Matches("^Message_Setup_secured_Removed-\d{8}_\d{6}\.htm$", Path.GetFileName(Directory.GetFiles(web, "Message_*").Single))
            End Using
            _fx.Close(f)
            f = Nothing
            Using db = _fx.Entities()
                Assert.Equal({web, _dir}, {"ASPNETAppPath", "CustomFilePath"}.Select(Function(n) db.Database.SqlQuery(Of String)("SELECT Value FROM dbo.Settings WHERE Name = @p0", n).Single))
            End Using
        Finally
            If f IsNot Nothing Then _fx.Close(f)
            Directory.Delete(_dir, True)
        End Try
    End Sub

End Class
