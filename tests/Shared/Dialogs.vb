''' <summary>
''' Answers the modal dialogs (message boxes, the program's own forms) that a test's call opens:
''' a UI-thread timer looks at the open forms while the dialog's loop runs, records each caption
''' and closes the newest one with the given result.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Captions As New List(Of String)
    Private ReadOnly _timer As New Timer With {.Interval = 200}
    Private ReadOnly _seen As New HashSet(Of Form)
    Private ReadOnly _answer As Func(Of Form, DialogResult)

    ''' <param name="answer">The result for a dialog; Nothing leaves it open (e.g. a wait form).</param>
    Public Sub New(Optional answer As Func(Of Form, DialogResult) = Nothing)
        _answer = If(answer, Function(f) DialogResult.OK)
        For Each f As Form In Application.OpenForms
            _seen.Add(f)
        Next
        AddHandler _timer.Tick, AddressOf Tick
        _timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If _seen.Contains(f) OrElse Not f.Modal OrElse Not f.Visible Then Continue For
            Dim r = _answer(f)
            If r = DialogResult.None Then Continue For
            _seen.Add(f)
            Captions.Add(f.Text)
            f.DialogResult = r
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

    ''' <summary>Every control inside c, at any depth (e.g. the buttons of Mono's file dialog).</summary>
    Public Shared Iterator Function Descendants(c As Control) As IEnumerable(Of Control)
        For Each x As Control In c.Controls
            Yield x
            For Each y In Descendants(x) : Yield y : Next
        Next
    End Function
End Class
