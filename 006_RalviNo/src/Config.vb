''' <summary>
''' Holds one configuration entry: a setting name with its sort order, raw byte value, description,
''' DType string and two timestamps.
''' </summary>
Public Class Config
    Public Property ID As Integer
    Public Property DisplayOrder As Integer
    Public Property Setting As String
    Public Property BValue As Byte()
    Public Property Description As String
    Public Property DType As String
    Public Property ModifyTime As Date
    Public Property CreateTime As Date
End Class
