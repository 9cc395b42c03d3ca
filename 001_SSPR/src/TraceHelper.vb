' Reports details about the code that calls it. The Caller attributes fill the optional arguments
' at each call site, so a caller that passes nothing gets back its own member name, source path
' and line number.
Imports System.Runtime.CompilerServices
Module TraceHelper

    Public Class TraceInfo
        Public CallerName As String
        Public CallerSourceFile As String
        Public CallerSourceLine As Integer
    End Class

    ''' <summary>
    ''' If a caller passes an argument explicitly, that value replaces the captured one. The result
    ''' is always a new TraceInfo, never Nothing.
    ''' </summary>
    Public Function GetTraceInfo(
        <CallerMemberName> Optional ByVal memberName As String = "",
        <CallerFilePath> Optional ByVal sourcefilePath As String = "",
        <CallerLineNumber> Optional ByVal sourceLineNumber As Integer = 0) As TraceInfo

        Dim rv As TraceInfo = New TraceInfo
        rv.CallerName = memberName
        rv.CallerSourceFile = sourcefilePath
        rv.CallerSourceLine = sourceLineNumber

        Return rv

    End Function

    ''' <summary>
    ''' For example, a call made inside Sub LoadData returns "LoadData".
    ''' </summary>
    Public Function GetMemberName(<CallerMemberName> Optional ByVal memberName As String = "") As String
        Return memberName
    End Function

End Module
