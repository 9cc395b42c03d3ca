''' <summary>
''' Holds four timestamps, an integer count and an optional delete time as settable properties with
''' no logic; only newDeleteTime can be empty.
''' </summary>
Public Class udpCQUpdate_Result1
    Public Property newModQuest As DateTime
    Public Property newModDisab As DateTime
    Public Property newModDispOrd As DateTime
    Public Property newModUsed As DateTime
    Public Property newUsedCount As Integer
    Public Property newDeleteTime As Nullable(Of DateTime)
End Class
