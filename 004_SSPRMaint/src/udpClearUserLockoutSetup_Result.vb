' Identical in shape to udpClearUserLockoutReset_Result, with three nullable status integers and a
' nullable row count.
Partial Public Class udpClearUserLockoutSetup_Result
    Public Property RetStsValue As Nullable(Of Integer)

    Public Property RetStsValue2 As Nullable(Of Integer)

    Public Property RetStsValue3 As Nullable(Of Integer)

    Public Property RetRowCnt As Nullable(Of Integer)
End Class
