''' <summary>
''' Carries one canned question: its text, a usage count, and the Ival id, disabled flag and display
''' order, plus a modification time per field, a creation time and an optional deletion time.
''' </summary>
Public Class CannedQuestion
    Implements Ival
    Public Property Iid As Integer Implements Ival.Iid
    Public Property Question As String
    Public Property Idisabled As Boolean Implements Ival.Idisabled
    Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
    Public Property UsedCount As Integer
    Public Property ModQuest As Date
    Public Property ModDisab As Date
    Public Property ModDispOrd As Date
    Public Property ModUsed As Date
    Public Property CreateTime As Date
    Public Property DeleteTime As Nullable(Of Date)
End Class
