' Holds one setting whose value is stored as bytes with a type tag, and is reachable through Ival.
' Members marked NotMapped are ignored by any DataAnnotations-aware mapper, so they hold only
' values computed at run time.
Imports System.ComponentModel.DataAnnotations.Schema

Public Class Config
    Implements Ival

    Public Property Setting As String
    Public Property BValue As Byte()
    Public Property DType As String
    Public Property Description As String
    Public Property ModifyTime As DateTime
    Public Property CreateTime As DateTime
    Public Property id As Integer Implements Ival.id
    <NotMapped>
    Public Property disabled As Boolean = False Implements Ival.disabled
    Public Property displayOrder As Integer Implements Ival.displayOrder
    <NotMapped>
    Public Property StrValue As String = String.Empty
    <NotMapped>
    Public Property DefaultValue As String = String.Empty
    <NotMapped>
    Public Property Required As Boolean

End Class
