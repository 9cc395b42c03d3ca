Imports System.Data.SqlClient
Imports SSPRSetupRegistry

Public Class Form1Tests

    <Fact>
    Public Sub UpdateSQLConnStringChangesOnlyServerAndTimeout()
        Dim cs As New SqlConnectionStringBuilder(Form1.UpdateSQLConnString(Form1.SQLConnectionStringInitial, "db01\INST"))
        Assert.Equal("db01\INST", cs.DataSource)
        Assert.Equal(30, cs.ConnectTimeout)
        Assert.Equal("JalremexSSPR", cs.InitialCatalog)
        Assert.True(cs.IntegratedSecurity)
    End Sub

End Class
