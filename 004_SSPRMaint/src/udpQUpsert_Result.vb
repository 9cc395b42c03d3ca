' Mirrors udpDomainUpsert_Result with retQID in place of retDomID; all four integers are nullable.
Partial Public Class udpQUpsert_Result
    Public Property retQID As Nullable(Of Integer)

    Public Property retNewFlag As Nullable(Of Integer)

    Public Property retStsValue1 As Nullable(Of Integer)

    Public Property retRowsAffected As Nullable(Of Integer)
End Class
