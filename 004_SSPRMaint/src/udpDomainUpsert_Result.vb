' Same nullable integer properties as udpDomainUpdate_Result plus retDomID, which may also be
' Nothing.
Partial Public Class udpDomainUpsert_Result
    Public Property retDomID As Nullable(Of Integer)

    Public Property retNewFlag As Nullable(Of Integer)

    Public Property retStsValue1 As Nullable(Of Integer)

    Public Property retRowsAffected As Nullable(Of Integer)
End Class
