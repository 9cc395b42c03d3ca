' A DataGridView text cell whose value type is Long and whose editor is NumericEditingControl,
' plus a column that uses this cell as its template. When editing starts, the grid creates the
' control named by EditType. InitializeEditingControl then copies the cell's current value into it
' as text.
Imports System.Windows.Forms

Public Class NumericCell
    Inherits DataGridViewTextBoxCell
    Sub New()
        ' Digits are shown with no grouping, and the final 0 forces at least one digit, so zero
        ' displays as "0".
        Me.Style.Format = "############0"
    End Sub 'New

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, _
            ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As _
        DataGridViewCellStyle)

        ' Call through to the base class.
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, _
        dataGridViewCellStyle)

        ' cast the DataGridView.EditingControl to my control object 
        Dim ctl As NumericEditingControl = _
        CType(DataGridView.EditingControl, NumericEditingControl)
        ctl.Text = CStr(Value)
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(NumericEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Long)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' A row the user has not yet filled starts at zero, which matches the Long value type.
            Return 0
        End Get
    End Property

End Class

Public Class NumericColumn
    Inherits DataGridViewColumn
    Sub New()
        MyBase.New(New NumericCell())
    End Sub
End Class
