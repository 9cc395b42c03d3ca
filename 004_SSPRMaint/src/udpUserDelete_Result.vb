' Has the same four nullable integers, in the same declared order, as udpSQsDelete_Result.
Partial Public Class udpUserDelete_Result
    Public Property RetStatus1 As Nullable(Of Integer)

    Public Property RetStatus2 As Nullable(Of Integer)

    Public Property RetRowAfftd2 As Nullable(Of Integer)

    Public Property RetRowAfftd1 As Nullable(Of Integer)
End Class
