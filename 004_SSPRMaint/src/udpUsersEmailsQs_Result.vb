' One result row with a status, main and additional emails and a question count; the numbers may
' be Nothing.
Partial Public Class udpUsersEmailsQs_Result
    Public Property RetStsValue As Nullable(Of Integer)
    Public Property RetEmailAddl As String
    Public Property RetEmailMain As String
    Public Property RetQCnt As Nullable(Of Integer)
End Class
