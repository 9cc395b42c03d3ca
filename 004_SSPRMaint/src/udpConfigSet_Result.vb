' Nullable ID, flag, row count and status; retNewFlag is Boolean while the other three are
' integers.
Partial Public Class udpConfigSet_Result
    Public Property retNewID As Nullable(Of Integer)

    Public Property retNewFlag As Nullable(Of Boolean)

    Public Property retRowsAfftd As Nullable(Of Integer)

    Public Property retStatus1 As Nullable(Of Integer)
End Class
