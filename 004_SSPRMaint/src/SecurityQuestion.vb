' A security question record whose ID, display order and disabled flag are exposed through the
' Ival interface. The byte data, timestamps and user ID are ordinary auto-properties. Display
' order and disabled are marked NotMapped, so they are excluded from database mapping.
Imports System.ComponentModel.DataAnnotations.Schema
''' <summary>
''' Iid, Idisabled and IdisplayOrder are the members of Ival.
''' </summary>
Public Class SecurityQuestion
    Implements Ival

    Private _ID As Integer
    Private _DisplayOrder As Integer
    Private _Disabled As Boolean

    ''' <summary>
    ''' This property reads and writes the private _ID field that backs the Ival ID.
    ''' </summary>
    Public Property Iid() As System.Int32 Implements Ival.Iid
        Get
            Return _ID
        End Get
        Set(value As System.Int32)
            _ID = value
        End Set
    End Property
    Public Property BData As Byte()
    Public Property ModifyTime As DateTime
    Public Property CreateTime As DateTime
    Public Property UserID As Integer
    ''' <summary>
    ''' This value is not loaded or saved with the record, so after loading it stays 0 until code
    ''' sets it.
    ''' </summary>
    <NotMapped()>
    Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
        Get
            Return _DisplayOrder
        End Get
        Set(value As Integer)
            _DisplayOrder = value
        End Set
    End Property
    <NotMapped()>
    Public Property Idisabled As Boolean Implements Ival.Idisabled
        Get
            Return _Disabled
        End Get
        Set(value As Boolean)
            _Disabled = value
        End Set
    End Property

End Class
