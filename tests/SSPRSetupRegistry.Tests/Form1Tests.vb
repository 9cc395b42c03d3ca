Imports System.Data.SqlClient
Imports SSPRSetupRegistry

Public Class Form1Tests

    ''' <summary>
    ''' Used for attaching the catalog and as the value that the final connection test must pass.
    ''' </summary>
    Private Const GoodServer As String = "localhost\SQLEXPRESS"

    <Fact>
    Public Sub UpdateSQLConnStringChangesOnlyServerAndTimeout()
        ' Parsed back so the asserts compare fields, not the order of the string.
        Dim cs As New SqlConnectionStringBuilder(Form1.UpdateSQLConnString(Form1.SQLConnectionStringInitial, "db01\INST"))
        Assert.Equal("db01\INST", cs.DataSource)
        Assert.Equal(30, cs.ConnectTimeout)
        Assert.Equal("JalremexSSPR", cs.InitialCatalog)
        Assert.True(cs.IntegratedSecurity)
    End Sub

    <Fact>
    Public Sub ChangeRefusesAnEmptyValueThenWritesAndRetestsANewOne()
        ' The catalog must exist for the last test to report success.
        EnsureCatalog()
        ' The wait form is left open (None); other dialogs get OK. The empty start value gives the
        ' "Value Not Set" status.
        Using r As New DbServerValue(""), f As New Form1(), d As New Dialogs(Function(x) If(TypeOf x Is f3DBPleaseWait, DialogResult.None, DialogResult.OK))
            f.Show()
            Assert.Equal("Status: Error - Value Not Set", f.tsslStatus.Text)
            f.btnChange.PerformClick()
            Assert.Equal({"Value Required"}, d.Captions)
            Assert.Equal("", r.Read())

            f.tbCN.Text = "localhost,1"
            ' The value is written even though the connection test that follows fails.
            f.btnChange.PerformClick()
            Assert.Equal("localhost,1", r.Read())
            Assert.Equal("Status: Error - Unable to connect to DB", f.tsslStatus.Text)
            Assert.Equal({"Value Required", "File Error"}, d.Captions)

            f.tbCN.Text = GoodServer
            f.btnChange.PerformClick()
            Assert.Equal(GoodServer, r.Read())
            Assert.Equal("Status: Success - DB connection OK", f.tsslStatus.Text)
        End Using
    End Sub

    ''' <summary>The default catalog, made when missing as `SSPRMaint.exe -AttachDB True` makes it:
    ''' from the empty database that env.sh puts on the DB share.</summary>
    Private Shared Sub EnsureCatalog()
        ' On first open, AttachDBFilename attaches the file under this catalog name; opening alone
        ' is enough.
        Using c As New SqlConnection("Data Source=" & GoodServer & ";Initial Catalog=JalremexSSPR;Integrated Security=True;AttachDBFilename=\\localhost\JalremexSSPRDB$\JalremexSSPR.mdf")
            c.Open()
        End Using
    End Sub

End Class
