''' <summary>
''' Canned question record that exposes id, disabled and displayOrder through Ival. It also keeps a
''' usage count, a separate change timestamp for each editable field, and a creation time.
''' </summary>
Public Class CannedQuestion
    Implements Ival

    Public Property id As Integer Implements Ival.id
    Public Property Question As String
    Public Property disabled As Boolean Implements Ival.disabled
    Public Property displayOrder As Integer Implements Ival.displayOrder
    Public Property UsedCount As Integer


    Public Property ModQuest As DateTime

    Public Property ModDisab As DateTime

    Public Property ModDispOrd As DateTime

    Public Property ModUsed As DateTime

    Public Property CreateTime As DateTime

End Class
