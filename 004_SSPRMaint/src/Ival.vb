' Shared contract for entities: integer id, disabled flag and display order.
Imports System.ComponentModel.DataAnnotations.Schema

Public Interface Ival
    Property Iid As Integer
    Property Idisabled As Boolean
    Property IdisplayOrder As Integer
End Interface
