' Four required Date stamps and an integer count, with newDeleteTime alone nullable and so able to
' be Nothing.
Partial Public Class udpCQUpdate_Result
    Public Property newModQuest As Date

    Public Property newModDisab As Date

    Public Property newModDispOrd As Date

    Public Property newModUsed As Date

    Public Property newUsedCount As Integer

    Public Property newDeleteTime As Nullable(Of Date)
End Class
