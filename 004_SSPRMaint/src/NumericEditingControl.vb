' A TextBox editor for a DataGridView cell that accepts only digit and backspace keystrokes. It
' tidies its text when the user leaves or validates. Every text change marks the current grid cell
' as dirty, so the grid will commit the edit. The grid exchanges text with it through the
' IDataGridViewEditingControl members, and the cell converts that text to its Long value type.
Imports System.Windows.Forms
Imports System.ComponentModel
Friend Class NumericEditingControl
    Inherits TextBox
    Implements IDataGridViewEditingControl

    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    ''' <summary>
    ''' Gives the text as a Long and writes a Long back as plain digits.
    ''' </summary>
    Public Property Value() As Long
        Get
            ' An empty box counts as zero, so clearing the box reads as 0.
            If Text = "" Then
                Return 0
            Else
                ' This throws if the text is not a whole number or does not fit in a Long, for
                ' example a 20-digit string.
                Return Long.Parse(Me.Text)
            End If
        End Get

        Set(ByVal Value As Long)
            Me.Text = Format(Value, "#######################0")
        End Set

    End Property

    ' Event handler to explicitly specify and limit Key Press values to Digits and BackSpace.
    Protected Overloads Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        Dim digitSet As String = "0123456789" & vbBack
        ' IndexOf returns -1 for any character outside the ten digits and backspace. Setting
        ' Handled then stops that keystroke from reaching the text, so letters, minus signs and
        ' separators cannot be typed.
        If digitSet.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On leaving, an empty box becomes "0" and other text is reparsed to drop leading zeros, so
    ''' "007" becomes "7". Changing Text here raises OnTextChanged, which marks the cell dirty
    ''' again.
    ''' </summary>
    Protected Overloads Overrides Sub OnLeave(ByVal e As EventArgs)
        MyBase.OnLeave(e)
        On Error GoTo ErrorHandler
        If Me.Text = "" Then
            Me.Text = "0"
        Else
            Me.Text = Format(Long.Parse(Me.Text), "#######################0")
        End If
        Exit Sub

' If parsing fails, for example on overflow, the control only beeps and the text stays as typed.
ErrorHandler:
        Beep()
    End Sub

    ''' <summary>
    ''' Text that parses as a Long is reformatted. Anything else goes through Val, which reads the
    ''' leading numeric part, so "12ab" becomes "12".
    ''' </summary>
    Protected Overloads Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        MyBase.OnValidating(e)
        On Error GoTo ErrorHandler
        Dim parsed As Long
        If Long.TryParse(Me.Text, parsed) Then
            Me.Text = Format(parsed, "#######################0")
        Else
            Me.Text = Format(CLng(Val(Me.Text)), "#######################0")
        End If
        Exit Sub

' If the Val result cannot convert to Long, the control beeps and cancels validation, which keeps
' focus in the control until the text is corrected.
ErrorHandler:
        Beep()
        e.Cancel = True
    End Sub

    ' Implements the IDataGridViewEditingControl.EditingControlFormattedValue 
    ' property. 
    Public Property EditingControlFormattedValue() As Object _
    Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Me.Text
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings are ignored, so the text is left unchanged.
            If TypeOf value Is String Then
                Me.Text = CStr(value)
            End If
        End Set
    End Property

    ' Implements the  
    ' IDataGridViewEditingControl.GetEditingControlFormattedValue method. 
    Public Function GetEditingControlFormattedValue(ByVal context _
         As DataGridViewDataErrorContexts) As Object _
         Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        ' The raw text is returned whatever the context, and the cell converts it to Long.
        Return Me.Text
    End Function

    ' Implements the  
    ' IDataGridViewEditingControl.ApplyCellStyleToEditingControl method. 
    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As _
         DataGridViewCellStyle) Implements IDataGridViewEditingControl. _
         ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.ForeColor = dataGridViewCellStyle.ForeColor
        Me.BackColor = dataGridViewCellStyle.BackColor
    End Sub

    ' Implements the IDataGridViewEditingControl.EditingControlRowIndex 
    ' property. 
    Public Property EditingControlRowIndex() As Integer _
         Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl.EditingControlWantsInputKey 
    ' method. 
    Public Function EditingControlWantsInputKey(ByVal key As Keys, _
        ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements _
        IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the control handle the keys listed. 
        Select Case key And _
            Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp

                Return True
            ' Every other key is left to the grid, for example Enter and Tab, whatever
            ' dataGridViewWantsInputKey says.
            Case Else
                Return False
        End Select
    End Function

    ' Implements the IDataGridViewEditingControl.PrepareEditingControlForEdit 
    ' method. 
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean _
        ) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done. 
    End Sub

    ' Implements the IDataGridViewEditingControl 
    ' .RepositionEditingControlOnValueChange property.s 
    Public ReadOnly Property RepositionEditingControlOnValueChange() _
    As Boolean Implements IDataGridViewEditingControl. _
    RepositionEditingControlOnValueChange
        Get
            ' False means the grid does not move or resize the editor when the value changes.
            Return False
        End Get
    End Property

    ' Implements the IDataGridViewEditingControl 
    ' .EditingControlDataGridView property. 
    Public Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl 
    ' .EditingControlValueChanged property 
    Public Property EditingControlValueChanged() As Boolean _
    Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl.Cursor 
    ' property. 
    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' The flag and the dirty notification are set before the base handler runs, so listeners of
    ''' TextChanged already see the cell as dirty.
    ''' </summary>
    Protected Overloads Overrides Sub OnTextChanged( _
        ByVal e As EventArgs)
        ' Notify the DataGridView that the contents of the cell 
        ' have changed. 
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnTextChanged(e)
    End Sub

End Class
