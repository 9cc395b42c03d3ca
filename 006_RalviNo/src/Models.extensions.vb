' Defines plain property-holder classes and a utility that collapses whitespace in strings. The
' holder classes have no behaviour: nullable members let a missing number or date stay empty
' instead of defaulting to zero or a minimum date. CompressWhitespace has two approaches. One
' scans character by character using Char.IsWhiteSpace. The other splits the string on a given
' character set and rejoins the pieces, and a one-argument overload supplies a default set.
Imports System.Data.Entity.Core.EntityClient
Imports System.Text
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Text.RegularExpressions
Imports S = System.Text.RegularExpressions.Regex

''' <summary>
''' Groups two identifiers, two name strings, a numeric id and a raw byte payload; nothing here
''' reads or fills them.
''' </summary>
Public Class QView
    Public Property UID As Integer
    Public Property DNam As String
    Public Property UNam As String
    Public Property QID As Integer
    Public Property BData As Byte()
End Class

Public Class CompressWhitespace
    ' -------------------------------------------------------
    ' Purpose: Compresses whitespace into single spaces.
    ' --------------------------------------------------------------------
    Public Shared Function CompressAllWhite(ByVal instr As String) As String
        '   isWS : true if previous char was whitespace.
        Dim isWS As Boolean
        ' Pre-sizing to the input length is enough, because the output can only be the same length
        ' or shorter; a Nothing input throws here.
        Dim s As New StringBuilder(instr.Length)
        Dim c As Char
        For Each c In instr
            ' Each run of whitespace becomes one space, and runs at either end are kept rather
            ' than trimmed, so "  a<tab><tab>b " becomes " a b ".
            If Char.IsWhiteSpace(c) = False Then
                isWS = False
                s.Append(c)
            Else
                If isWS = False Then
                    s.Append(" "c)
                End If
                isWS = True
            End If
        Next
        Return s.ToString
    End Function

    ' ---------------------------------------------------------------------------
    Public Shared Function CompressWhite(ByVal inStr As String, ByVal CSet() As Char) As String
        Dim s As New StringBuilder(inStr.Length)
        ' RemoveEmptyEntries drops the empty pieces between adjacent separators, which is what
        ' merges a run into one gap; all-separator or empty input yields "".
        Dim va() As String = inStr.Split(CSet, StringSplitOptions.RemoveEmptyEntries)
        Dim w As String
        For Each w In va
            ' Every piece gets a space after it, so the result has no leading space but always
            ' ends with one: "  a<tab><tab>b " becomes "a b ".
            s.AppendFormat("{0} ", w)
        Next
        Return s.ToString
    End Function

    ' --------------------------------------------------------------------------
    '   Instead of a char array, could be a delimited string,
    '   or built from a param list of character literals.
    Public Shared Function CompressWhite(ByVal inputString As String) As String
        ' Space, line feed, tab, carriage return, form feed and vertical tab; this is narrower
        ' than Char.IsWhiteSpace, which also matches other Unicode spaces.
        Dim white() As Char = New Char() {Chr(32), Chr(10), _
            Chr(9), Chr(13), Chr(12), Chr(11)}

        Return CompressWhite(inputString, white)
    End Function
End Class

Public Class udpGetEmailSettings_Result
    Public Property Name As String
    Public Property Value As String
End Class
Public Class udpUserActivity_Result
    Public Property RetStsValue As Nullable(Of Integer)

End Class
Public Class udpUserActivitySince_Result
    Public Property UserID As Integer
    Public Property Code As Integer
    Public Property AccessTime As Date
    Public Property Refnum As Nullable(Of Integer)
End Class
Public Class udpUserGetByID_Result
    Public Property RetID As Nullable(Of Integer)
    Public Property RetStsValue As Nullable(Of Integer)
    Public Property RetEmailAddl As String
    Public Property RetEmailMain As String
    Public Property RetUserName As String
    Public Property RetDomID As Nullable(Of Integer)
    Public Property RetLockoutTimeReset As Nullable(Of Date)
    Public Property RetLockoutTimeSetup As Nullable(Of Date)
End Class
''' <summary>
''' Has the same member names and types as udpUserIDGet_Result.
''' </summary>
Public Class udpUserIDGet1_Result
    Public Property RetID As Nullable(Of Integer)
    Public Property RetStsValue As Nullable(Of Integer)
    Public Property RetEmailAddl As String
    Public Property RetEmailMain As String
    Public Property RetUserName As String
    Public Property RetDomID As Nullable(Of Integer)
    Public Property RetLockoutTimerReset As Nullable(Of Date)
    Public Property RetLockoutTimeSetup As Nullable(Of Date)
End Class
Public Class udpUserIDGet_Result
    Public Property RetID As Nullable(Of Integer)
    Public Property RetStsValue As Nullable(Of Integer)
    Public Property RetEmailAddl As String
    Public Property RetEmailMain As String
    Public Property RetUserName As String
    Public Property RetDomID As Nullable(Of Integer)
    Public Property RetLockoutTimerReset As Nullable(Of Date)
    Public Property RetLockoutTimeSetup As Nullable(Of Date)
End Class
