' Same shape as udpUserDisable_Result: two nullable statuses and a row count.
Partial Public Class udpUserEnable_Result
    Public Property RetStatus1 As Nullable(Of Integer)

    Public Property RetStatus2 As Nullable(Of Integer)

    Public Property RetRowAfftd1 As Nullable(Of Integer)
End Class
