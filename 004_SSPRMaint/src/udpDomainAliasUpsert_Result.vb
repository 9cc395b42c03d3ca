' Four nullable integers; unlike udpConfigSet_Result, its retNewFlag is an integer rather than a
' Boolean.
Partial Public Class udpDomainAliasUpsert_Result
    Public Property retStsValue1 As Nullable(Of Integer)

    Public Property retNewFlag As Nullable(Of Integer)

    Public Property retRowsAffected As Nullable(Of Integer)

    Public Property retIDVal As Nullable(Of Integer)
End Class
