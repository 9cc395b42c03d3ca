' Entity record for an AD domain. The id and disabled flag come through Ival, and the name,
' display order, timestamps and byte data are stored fields. The LDAP connection settings carry
' NotMapped, so Entity Framework leaves them out of the table and they live only in memory.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
''' <summary>
''' Represents an AD domain that self-service extends name resolultion into
''' </summary>
''' <remarks></remarks>
Public Class Domain
    Implements Ival

    Public Property id() As Integer Implements Ival.id
    Public Property disabled As Boolean Implements Ival.disabled

    'LDAP Connection properties
    <NotMapped()>
    Public Property ContextType As UShort = 0
    <NotMapped()>
    Public Property Server As String = String.Empty
    <NotMapped()>
    Public Property Port As UShort = 0
    <NotMapped()>
    Public Property ContainerDN As String = String.Empty
    <NotMapped()>
    Public Property ContextOptions As UShort = 0
    <NotMapped()>
    Public Property Username As String = String.Empty
    <NotMapped()>
    Public Property Password As String = String.Empty

	Public Property DomainName() As String
	Public Property displayOrder() As Integer
	Public Property ModifyTime() As Date
	Public Property CreateTime() As Date
    Public Property BData As Byte()
End Class
