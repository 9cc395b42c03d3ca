Imports System.Data.SqlClient
Imports SSPRSetupRegistry

Public Class Form1Tests

    Private Const GoodServer As String = "localhost\SQLEXPRESS"

    <Fact>
    Public Sub UpdateSQLConnStringChangesOnlyServerAndTimeout()
        Dim cs As New SqlConnectionStringBuilder(Form1.UpdateSQLConnString(Form1.SQLConnectionStringInitial, "db01\INST"))
        Assert.Equal("db01\INST", cs.DataSource)
        Assert.Equal(30, cs.ConnectTimeout)
        Assert.Equal("JalremexSSPR", cs.InitialCatalog)
        Assert.True(cs.IntegratedSecurity)
    End Sub

    ''' <summary>The window's start (Load -> DoSetup) against the registry value, good and bad.</summary>
    <Theory>
    <InlineData(GoodServer, "Status: Success - DB connection OK")>
    <InlineData("localhost,1", "Status: Error - Unable to connect to DB")>
    <InlineData("", "Status: Error - Value Not Set")>
    Public Sub StartTestsTheRegistryValue(dbServer As String, status As String)
        EnsureCatalog()
        Using New DbServerValue(dbServer)
            Using f As New Form1()
                f.Show()
                Assert.Equal(status, f.tsslStatus.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ChangeRefusesAnEmptyValueThenWritesAndRetestsANewOne()
        EnsureCatalog()
        Using r As New DbServerValue(""), f As New Form1(), d As New Dialogs()
            f.Show()
            f.btnChange.PerformClick()
            Assert.Equal({"Value Required"}, d.Captions)
            Assert.Equal("", r.Read())

            f.tbCN.Text = "localhost,1"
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
        Using c As New SqlConnection("Data Source=" & GoodServer & ";Initial Catalog=JalremexSSPR;Integrated Security=True;AttachDBFilename=\\localhost\JalremexSSPRDB$\JalremexSSPR.mdf")
            c.Open()
        End Using
    End Sub

End Class
