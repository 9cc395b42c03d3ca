Imports System.Runtime.CompilerServices

Module TraceHelper
    ''' <summary>
    ''' Plain holder of the caller's member name, source file path and line, filled by GetTraceInfo.
    ''' </summary>
    Public Class TraceInfo
        Public CallerName As String
        Public CallerSourceFile As String
        Public CallerSourceLine As Integer
    End Class
    ''' <summary>
    ''' When a caller omits these arguments, the compiler supplies its own member name, file path
    ''' and line; any argument passed explicitly replaces that value in the result.
    ''' </summary>
    Public Function GetTraceInfo(<CallerMemberName()> Optional ByVal memberName As String = "",
                         <CallerFilePath()> Optional ByVal sourcefilePath As String = "",
                         <CallerLineNumber()> Optional ByVal sourceLineNumber As Integer = 0) As TraceInfo

        Dim rv As New TraceInfo
        rv.CallerName = memberName
        rv.CallerSourceFile = sourcefilePath
        rv.CallerSourceLine = sourceLineNumber
        Return rv
    End Function
    ''' <summary>
    ''' Returns the calling member's name, e.g. "SetPwd" when called from SetPwd with no argument.
    ''' </summary>
    Public Function GetMemberName(<CallerMemberName()> Optional ByVal memberName As String = "") As String
        ' An explicit argument comes back unchanged, so GetMemberName("X") returns "X".
        Return memberName
    End Function
End Module
