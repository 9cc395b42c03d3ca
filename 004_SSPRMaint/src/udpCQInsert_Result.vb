' Holds an integer ID plus five Date stamps; none is nullable, so an unset Date reads as
' Date.MinValue.
Partial Public Class udpCQInsert_Result
    Public Property newID As Integer

    Public Property newModQuest As Date

    Public Property newModDisab As Date

    Public Property newModDispOrd As Date

    Public Property newModUsed As Date

    Public Property newCreateTime As Date
End Class
