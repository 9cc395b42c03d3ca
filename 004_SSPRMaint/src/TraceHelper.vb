''' <summary>
''' Returns the caller's member name, source file path and line number. The compiler fills these in
''' through the Caller attributes when the optional arguments are left out. GetTraceInfo wraps all
''' three in a TraceInfo, and GetMemberName returns only the name.
''' </summary>
Module TraceHelper
    Function GetTraceInfo(
                        <Runtime.CompilerServices.CallerMemberName()>
                        Optional ByVal memberName As String = "",
                        <Runtime.CompilerServices.CallerFilePath()>
                        Optional ByVal sourcefilePath As String = "",
                        <Runtime.CompilerServices.CallerLineNumber()>
                        Optional ByVal sourceLineNumber As Integer = 0) As TraceInfo

        Dim _TraceInfo As New TraceInfo
        _TraceInfo.CallerName = memberName
        _TraceInfo.CallerSourceFile = sourcefilePath
        _TraceInfo.CallerSourceLine = sourceLineNumber

        Return _TraceInfo

    End Function
    Function GetMemberName(
                <Runtime.CompilerServices.CallerMemberName()>
                     Optional ByVal memberName As String = "") As String
        Return memberName
    End Function
    Class TraceInfo
        Public CallerName As String
        Public CallerSourceFile As String
        Public CallerSourceLine As Integer
    End Class
End Module
