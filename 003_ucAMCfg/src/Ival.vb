''' <summary>
''' Declares read-write properties that implementers supply: an integer identifier, a disabled flag
''' and an integer display order.
''' </summary>
Public Interface Ival
    Property Iid() As Integer
    Property Idisabled() As Boolean
    Property IdisplayOrder() As Integer
End Interface
