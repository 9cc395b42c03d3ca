Imports SSPRMaint

''' <summary>
''' A catalog made fresh from the empty database the program ships (Database\JalremexSSPREmptyDB.mdf
''' beside the exe) by a login that attaches it, on the SQL Server stand-in the registry's dbServer
''' names; Gbl.FixConnString then builds the Database1Entities connection string from the exe config
''' as the program does.
''' </summary>
Public Class FreshCatalog
    Implements IDisposable

    Public ReadOnly Catalog As String = "SSPRTest" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly _dbServer As String

    Public Sub New()
        _dbServer = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Jalremex AG\SSPR", "dbServer", Nothing))
        Dim sb As New SqlClient.SqlConnectionStringBuilder With {.DataSource = _dbServer, .InitialCatalog = Catalog,
            .IntegratedSecurity = True, .AttachDBFilename = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", Gbl.EmptyDBFileName)}
        Using c As New SqlClient.SqlConnection(sb.ConnectionString)
            c.Open()
        End Using
        Gbl.dbInitCat = Catalog
        Gbl.FixConnString(_dbServer)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Drop(_dbServer, Catalog)
    End Sub

    ''' <summary>Drops a catalog of the server.</summary>
    Friend Shared Sub Drop(server As String, catalog As String)
        Using c As New SqlClient.SqlConnection($"Data Source={server};Initial Catalog=master;Integrated Security=True"), cmd = c.CreateCommand
            c.Open()
            cmd.CommandText = $"DROP DATABASE [{catalog}]"
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
