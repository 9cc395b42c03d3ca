' Two nullable status integers and one nullable row count.
Partial Public Class udpUserDisable_Result
    Public Property RetStatus1 As Nullable(Of Integer)

    Public Property RetStatus2 As Nullable(Of Integer)

    Public Property RetRowAfftd1 As Nullable(Of Integer)
End Class
