' Four nullable integers, three status values and a row count, each of which may be Nothing.
Partial Public Class udpClearUserLockoutReset_Result
    Public Property RetStsValue As Nullable(Of Integer)

    Public Property RetStsValue2 As Nullable(Of Integer)

    Public Property RetStsValue3 As Nullable(Of Integer)

    Public Property RetRowCnt As Nullable(Of Integer)
End Class
