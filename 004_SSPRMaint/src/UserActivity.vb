' One logged user activity, with a code, access time, optional reference number, and user and IP
' ids.
Imports System.ComponentModel.DataAnnotations.Schema

Public Class UserActivity
    Implements Ival

    Public Overridable Property Iid As Integer Implements Ival.Iid
    Public Overridable Property Code As Integer
    Public Overridable Property AccessTime As DateTime
    Public Overridable Property Refnum As Integer?
    Public Overridable Property UserID As Integer
    Public Overridable Property IpID As Integer

    ''' <summary>
    ''' NotMapped leaves these Ival members out of the database mapping, so they hold only in-memory
    ''' values.
    ''' </summary>
    <NotMapped()> Public Overridable Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
    <NotMapped()> Public Overridable Property Idisabled As Boolean Implements Ival.Idisabled

End Class
