Imports System.ComponentModel.DataAnnotations.Schema

''' <remarks>
''' Notes from design process for updating config records:
''' 
''' To add a Config item:
''' 1) Append a line to the Enum in module Config with a unique ID for the new config item.
'''     - Update the Enum's summary with the purpose of the config item 
'''       and its default value (and a description of what that value represents)
''' 2) Append a line to DefaultConfig with that ID, a default value, and 
'''     a Boolean indicating whether the Config item is required to have a value.
'''     - The list item in DefaultConfig must match what's in the summary of the Enum
'''     - If the config item does not have a default value set the value to String.Empty
''' 
''' To modify an existing Config item's purpose and/or default value:
'''     Update what's in the Enum's summary and/or the corresponding value(s) in DefaultConfig 
'''     to correct the discrepancy between the code and the actual purpose or default.
''' </remarks>
Public Class Config
    Implements Ival
    ''' <summary>
    ''' Only the properties without NotMapped are stored by Entity Framework. BValue holds the value
    ''' as bytes, and StrValue, DefaultValue and Required live only in memory.
    ''' </summary>
    Public Property Iid As Integer Implements Ival.Iid
    Public Property Setting As String
    Public Property BValue As Byte()
    Public Property DType As String
    Public Property Description As String
    Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
    Public Property ModifyTime As Date
    Public Property CreateTime As Date

    ''' <summary>
    ''' This is not stored, so every loaded Config starts as not disabled and changing it is lost
    ''' after the object is discarded.
    ''' </summary>
    <NotMapped()> Public Property Idisabled As Boolean = False Implements Ival.Idisabled
    <NotMapped()> Public Property StrValue As String = String.Empty
    <NotMapped()> Public Property DefaultValue As String = String.Empty
    <NotMapped()> Public Property Required As Boolean

End Class

''' <summary>
''' Used for seeding the DB the first time
''' </summary>
''' <remarks>
''' Sync the IDs here with the enum in module Config
''' </remarks>
Public Class ConfigDefault
    Public ID As Integer
    Public val As String
    Public reqd As Boolean
    Public Sub New(param_id As Integer, param_value As String, param_required As Boolean)
        ID = param_id
        val = param_value
        reqd = param_required
    End Sub
    ''' <summary>
    ''' This overload leaves val as Nothing, not String.Empty, and reqd as False.
    ''' </summary>
    Public Sub New(param_id As Integer)
        ID = param_id
    End Sub
End Class
