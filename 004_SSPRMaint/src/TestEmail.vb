''' <summary>
''' Holds ten strings and one Integer, eprt, for a test email. The class only stores data and does
''' no sending or checking.
''' </summary>
Public Class TestEmail
        Public Property gbTitleSettings As String
        Public Property gbTitleSend As String
        Public Property emlTo1 As String
        Public Property subj As String
        Public Property msg As String
        Public Property efrm As String
        Public Property ehst As String
        Public Property eprt As Integer
        Public Property eunm As String
        Public Property epwd As String
        Public Property eopt As String
    End Class
