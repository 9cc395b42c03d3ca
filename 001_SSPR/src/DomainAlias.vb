' Entity record for an alternative name that points at a domain through the integer DomainID, with
' its own id, disabled flag, display order and timestamps.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Public Class DomainAlias
    Implements Ival

    ''' <summary>
    ''' Primary key
    ''' </summary>
    ''' <remarks></remarks>
    Public Property id() As Integer Implements Ival.id
    Public Property disabled As Boolean Implements Ival.disabled

    ''' <summary>
    ''' Square brackets let the keyword Alias serve as a property name.
    ''' </summary>
    Public Property [Alias] As String
    Public Property DomainID As Integer
    Public Property CreateTime As DateTime
    Public Property ModifyTime As DateTime

    Public Property displayOrder() As Integer
End Class
