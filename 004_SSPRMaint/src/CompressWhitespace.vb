Public Class CompressWhitespace
    ''' <summary>
    ''' Compress All White, Even if the whitespace has size.
    ''' It keeps whitespace between non-whitespace items to one space character
    ''' </summary>
    ''' <param name="instr">incoming input string</param>
    ''' <returns>compressed string</returns>
    Public Shared Function CompressAllWhite(instr As String) As String
        ' Null input throws at instr.Length. Leading and trailing runs are kept as one space each,
        ' not removed: "  a\t\nb " gives " a b ".
        Dim wht As Boolean ' note that at start "blank is false"
        Dim sb As New System.Text.StringBuilder(instr.Length)
        For Each c As Char In instr
            ' Char.IsWhiteSpace also matches Unicode spaces such as no-break space, which the
            ' separator-set overload keeps.
            If (Not Char.IsWhiteSpace(c)) Then
                wht = False
                sb.Append(c)
            Else
                If (Not wht) Then
                    sb.Append(" "c)
                End If
                wht = True
            End If
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Compress white space - This matches default definitions in 'C#' instead of VB.NET's strange definitions.
    ''' Such that a C# return is Envirnment.NewLine where VB.NET used vbCrLf
    ''' </summary>
    ''' <param name="inStr">incoming input string</param>
    ''' <param name="CSet">Character set used as seperators</param>
    ''' <returns>compressed string</returns>
    Public Shared Function CompressWhite(inStr As String, CSet As Char()) As String
        Dim words As String() ' Split words
        Dim sb As New System.Text.StringBuilder(inStr.Length)  ' Create result string faster
        ' Iterate through the split words
        words = inStr.Split(CSet, System.StringSplitOptions.RemoveEmptyEntries)  ' Use string.Split and escape empty strings
        For Each wd As String In words
            ' Every word gets a space after it, so " a\t\tb" gives "a b ".
            sb.AppendFormat("{0} ", wd) ' instead of using += to join the strings together
        Next wd
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Compress white space - This matches default definitions in 'C#' instead of VB.NET's strange definitions.
    ''' Such that a C# return is Envirnment.NewLine where VB.NET used vbCrLf
    ''' </summary>
    ''' <param name="inputString">incomming String</param>
    ''' <returns>compressed string</returns>
    ''' <remarks>Characters Split: "space" "\n" "\t" "\r" "\f" "\v" </remarks>
    Public Shared Function CompressWhite(ByVal inputString As String) As String
        ' Only these six characters split words; other Unicode whitespace stays inside the words.
        Dim CSet() As Char = {" "c, ControlChars.Lf, ControlChars.Tab, ControlChars.Cr, ControlChars.FormFeed, ControlChars.VerticalTab}
        Return CompressWhite(inputString, CSet)
    End Function
End Class
