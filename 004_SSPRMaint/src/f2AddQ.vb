' A dialog that takes the text of a new canned question and the 1-based position it should get,
' then hands it to the parent form's AddNewCQ2Grid. The possible positions are a list of numbers
' from 1 up to one past the current question count, bound to BindingSource1 and stepped through
' with a BindingNavigator. Two checkboxes pin the choice to the first or last slot, and they
' follow the navigator's First and Last buttons turning enabled or disabled. After each add, one
' more slot is appended so the end position stays available.
Imports System.ComponentModel

Public Class f2AddQ
    Private f1 As f1Maint
    ''' <summary>
    ''' Candidate display positions; with 3 existing questions it holds 1, 2, 3, 4, where 4 means
    ''' after the last one.
    ''' </summary>
    Private itms As New List(Of Integer)

    Public Sub New(ByVal f1parent As f1Maint)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        f1 = f1parent
        Call SetF2Location(f1, Me)
    End Sub

    Private Sub f2AddQuest_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim i As Integer
        ' The extra slot past the count lets a question be placed at the end.
        For i = 1 To f1.bsCQs.Count + 1
            itms.Add(i)
        Next
        BindingSource1.DataSource = itms

        AddHandler BindingNavigatorMoveLastItem.EnabledChanged, AddressOf BindingNavigatorMoveLastItem_EnabledChanged
        AddHandler BindingNavigatorMoveFirstItem.EnabledChanged, AddressOf BindingNavigatorMoveFirstItem_EnabledChanged
        AddHandler cbBot.CheckedChanged, AddressOf cbBot_CheckedChanged
        AddHandler cbTop.CheckedChanged, AddressOf cbTop_CheckedChanged

        ' When cbBot starts checked, the initial choice is the end slot.
        If cbBot.Checked Then
            BindingSource1.MoveLast()
        End If
    End Sub

    Private Sub f2AddQuest_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If tbNewQuestion.Text.Trim.Length <> 0 Then
            If MessageBox.Show("The new question has not yet been added to the grid." & vbNewLine & vbNewLine &
                               "Quit without adding it?",
                               "Discard New Question?",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Warning,
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                ' Cancelling keeps the dialog open with the typed text intact.
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub f2AddQuest_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Drops the parent's reference to this closed dialog.
        f1.f2AddQ = Nothing
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddNew.Click
        Dim btn = DirectCast(sender, Button)        'btnAddNew
        Dim en = tbNewQuestion.Text.Trim            'the newly entered question
        Dim ie As CannedQuestion                    'the CannedQ with this name (if it already exists)
        Dim ct As BindingList(Of CannedQuestion)    'the list of CannedQuests from the parent form

        If en.Length = 0 Then
            MessageBox.Show("Please specify the new question to add.",
                            "New Question Is Blank",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Exit Sub
        Else
            ct = DirectCast(f1.bsCQs.DataSource, BindingList(Of CannedQuestion))
            ' Duplicates are matched on the trimmed text ignoring case, so "What time?" blocks
            ' "what time?".
            ie = ct.FirstOrDefault(Function(tv) String.Equals(tv.Question, en, StringComparison.OrdinalIgnoreCase))
            If ie IsNot Nothing Then
                MessageBox.Show("This question already exists. Please specify a unique new question to add.",
                                "New Question Already Exists",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        ' Mono's BindingNavigator ignores a position typed into its box (Windows takes it on Enter
        ' or when the box is left), so the typed position is taken here.
        Dim typed As Integer
        ' The box shows a 1-based number and Position is 0-based, so typing 2 selects index 1,
        ' whose Current is 2. Text that is not a number leaves the position as it was.
        If Integer.TryParse(BindingNavigatorPositionItem.Text, typed) Then BindingSource1.Position = typed - 1

        Dim h = New CannedQuestion
        h.Question = en
        ' Current is the selected list item itself, the 1-based order number.
        h.IdisplayOrder = BindingSource1.Current

        Try
            Call f1.AddNewCQ2Grid(h)
            tbNewQuestion.Clear()
            ' The parent now has one more question, so the next end slot is appended; 4 questions
            ' adds 5.
            itms.Add(f1.bsCQs.Count + 1)

            ' List(Of Integer) raises no change events, so the binding is refreshed for the
            ' navigator to see the new count.
            BindingSource1.ResetBindings(False)
            If cbBot.Checked Then
                BindingSource1.MoveLast()
            End If

            ' Moves focus to the next tab-stop control after the button.
            SelectNextControl(btn, True, True, True, False)

        Catch ex As Exception
            Dim msg = String.Format("Database Error adding new question{0}{1}", vbNewLine, ex.ToString)
            EL1.WriteEntry(msg, EventLogEntryType.Error)
            MessageBox.Show((msg))
        End Try
    End Sub

    Private Sub tbNewQuestion_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tbNewQuestion.KeyDown
        ' Enter is swallowed so it puts no keystroke into the box.
        If e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
    End Sub

    Private Sub cbBot_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim cb = DirectCast(sender, CheckBox)       'cbBot
        If cb.Checked Then
            ' The two boxes exclude each other; unchecking one leaves the position where it is.
            cbTop.Checked = False
            BindingSource1.MoveLast()
        End If
    End Sub

    Private Sub cbTop_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim cb = DirectCast(sender, CheckBox)       'cbTop
        If cb.Checked Then
            cbBot.Checked = False
            BindingSource1.MoveFirst()
        End If
    End Sub

    Private Sub BindingNavigatorMoveLastItem_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim ti = DirectCast(sender, ToolStripButton)    'BindingNavigatorMoveLastItem
        ' MoveLast is disabled only while the last slot is selected, so cbBot is checked exactly
        ' then; its handler's MoveLast then changes nothing.
        cbBot.Checked = Not ti.Enabled
    End Sub

    Private Sub BindingNavigatorMoveFirstItem_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim ti = DirectCast(sender, ToolStripButton)    'BindingNavigatorMoveFirstItem
        cbTop.Checked = Not ti.Enabled
    End Sub

    Private Sub IgnoredNonNumericKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles BindingNavigatorPositionItem.KeyPress
        Dim nns = "0123456789" & vbBack
        ' Only digits and backspace reach the position box; other keys are marked handled and
        ' dropped.
        If nns.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

End Class
