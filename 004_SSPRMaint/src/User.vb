' A user record that implements Ival, with a user name, main and additional email, optional
' lockout reset and setup times, modify and create times, and a domain id.
Imports System.ComponentModel.DataAnnotations.Schema

Public Class User
    Implements Ival

    Public Overridable Property Iid As Integer Implements Ival.Iid
    Public Overridable Property UserName As String
    Public Overridable Property Email As String
    Public Overridable Property EmailAddl As String
    ''' <summary>
    ''' Nothing means no lockout reset time is recorded; the setup time below works the same way.
    ''' </summary>
    Public Overridable Property LockoutTimeReset As Nullable(Of DateTime)
    Public Overridable Property LockoutTimeSetup As Nullable(Of DateTime)
    Public Overridable Property Idisabled As Boolean Implements Ival.Idisabled
    Public Overridable Property ModifyTime As DateTime
    Public Overridable Property CreateTime As DateTime
    Public Overridable Property DomainID As Integer
    Public Overridable Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
End Class
