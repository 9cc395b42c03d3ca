' Three nullable integers: a flag, a status value and a row count.
Partial Public Class udpDomainUpdate_Result
    Public Property retNewFlag As Nullable(Of Integer)

    Public Property retStsValue1 As Nullable(Of Integer)

    Public Property retRowsAffected As Nullable(Of Integer)
End Class
