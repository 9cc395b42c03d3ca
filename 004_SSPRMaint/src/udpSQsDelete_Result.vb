' Two nullable status integers and two nullable row counts, RetRowAfftd1 and RetRowAfftd2, each
' possibly Nothing.
Partial Public Class udpSQsDelete_Result
    Public Property RetStatus1 As Nullable(Of Integer)

    Public Property RetStatus2 As Nullable(Of Integer)

    Public Property RetRowAfftd2 As Nullable(Of Integer)

    Public Property RetRowAfftd1 As Nullable(Of Integer)
End Class
