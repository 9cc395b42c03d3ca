' Holds part of a Windows form's state: email separators, flags, and read-only views of backing
' fields.
Imports System.Management
Imports System.Data.Entity
Imports System.ComponentModel.DataAnnotations
Imports System.DirectoryServices.AccountManagement
Imports MimeKit
Imports Mailkit.Net.Smtp
Imports Mailkit
Imports Mailkit.Security

Partial Public Class f1Maint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comma and semicolon are the characters used to separate email addresses.
    ''' </summary>
    Protected Friend Shared EmailSepChrs As Char() = {CChar(","), CChar(";")}

    Public Property f2Activity As f2UserActivity
    Public Property v2QReplace As Boolean
    Public Property v2SuppAlertEmail As Boolean

    Public ReadOnly Property UID As Integer
        Get
            Return _uid
        End Get
    End Property

    ''' <summary>
    ''' Shared, so every form instance sees one value.
    ''' </summary>
    Public Shared ReadOnly Property OldDBVers As Integer
        Get
            Return _oldDbVers
        End Get
    End Property

    Protected Friend Property RegistryBasedSQLConnString As String
    Public ReadOnly Property v2file As String
        Get
            ' Assigning to the property name sets the Get's result to v2Import.
            v2file = v2Import
        End Get
    End Property

End Class
