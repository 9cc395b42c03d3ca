' RetStatus1 and RetStatus2 may be Nothing; RetStatus3 cannot and defaults to zero.
Partial Public Class udpQDelete_Result
    Public Property RetStatus1 As Nullable(Of Integer)

    Public Property RetStatus2 As Nullable(Of Integer)

    Public Property RetStatus3 As Integer
End Class
