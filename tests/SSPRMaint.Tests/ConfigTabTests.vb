Imports SSPRMaint

Public Class ConfigTabTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture

    Public Sub New(fx As MaintFixture)
        _fx = fx
    End Sub

    ''' <summary>The text of a message box (Mono's MessageBoxForm keeps it in msgbox_text).</summary>
    Private Shared Function Text(d As Form) As String
        Return CStr(d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(d))
    End Function

    Friend Shared Function Cell(f As f1Maint, id As Integer, col As String) As DataGridViewCell
        Return f.dgvConfig.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, Config).Iid = id).Cells(col)
    End Function

    ''' <summary>
    ''' Types text into a cell (Value) of Config row id and moves on, as a user does; a refused
    ''' value is then reverted with Escape. Gives the texts of the message boxes shown.
    ''' </summary>
    Private Function Edit(f As f1Maint, id As Integer, value As String, Optional col As String = "Value") As List(Of String)
        Dim texts As New List(Of String)
        Dim g As DataGridView = f.dgvConfig
        Using New Dialogs(Function(d)
                              texts.Add(Text(d))
                              Return DialogResult.OK
                          End Function)
            g.CurrentCell = Cell(f, id, col)
            g.BeginEdit(True)
            g.EditingControl.Text = value
            g.CurrentCell = g.Rows(0).Cells(1)
            If g.IsCurrentCellInEditMode Then g.CancelEdit() : g.EndEdit()
            Application.DoEvents() ' the renumbering of a display-order edit is posted
        End Using
        Return texts
    End Function

    ''' <summary>
    ''' Defaults reset from the Help menu or applied from the cell menu, a setting edited
    ''' and saved from the Config tab (one of the rows kept with the application keys among them)
    ''' are read back decrypted by the next start; leaving the tab with an unsaved edit asks, and
    ''' the edit is discarded.
    ''' </summary>
    <Fact>
    Public Sub SavedSettingsAreReadBackOnTheNextStart()
        Dim f As f1Maint = _fx.StartWindow()
        Try
            Using New Dialogs()
                f.tsmiResetConfigDefaults.PerformClick()
            End Using
            Assert.Equal("8", Cell(f, 8, "Value").Value)
            Assert.Empty(Edit(f, 8, "9"))
            Assert.Empty(Edit(f, 224, "app-key value"))
            Assert.Empty(Edit(f, 9, "7"))
            ' A right click on a selected default that differs from its value offers the menu.
            Dim dflt As DataGridViewCell = Cell(f, 9, "DefaultValue")
            f.dgvConfig.ClearSelection()
            dflt.Selected = True
            GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.dgvConfig,
                {New DataGridViewCellMouseEventArgs(dflt.ColumnIndex, dflt.RowIndex, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))})
            Assert.True(f.cmsConfigDefault.Visible)
            f.tsmiApplyDefault.PerformClick()
            f.cmsConfigDefault.Close()
            Assert.Equal("5", Cell(f, 9, "Value").Value)
            f.btnCfgSave.PerformClick()
            Assert.Empty(Edit(f, 9, "77"))
            Using d As New Dialogs(Function(x) If(x.Text = "Changes not yet saved", DialogResult.Cancel, DialogResult.OK))
                f.tc1.SelectedIndex = 1
                Assert.Equal({"Missing Required Value", "Changes not yet saved"}, d.Captions)
            End Using
            Assert.Equal(0, f.tc1.SelectedIndex)
            f.btnCfgDiscard.PerformClick()
            Assert.Equal("5", Cell(f, 9, "Value").Value)
        Finally
            _fx.Close(f)
        End Try

        f = _fx.StartWindow()
        Try
            Assert.Equal({"9", "app-key value", "5"}, {Cell(f, 8, "Value").Value, Cell(f, 224, "Value").Value, Cell(f, 9, "Value").Value})
        Finally
            _fx.Close(f)
        End Try
    End Sub

    ''' <summary>
    ''' A value that breaks a rule of dgv_CellValidating is refused with its message and the
    ''' setting keeps its value; a negative LkoutSetupAddlDelay only warns and is kept; a setting
    ''' moved to another display order shifts the ones between.
    ''' </summary>
    <Fact>
    Public Sub EditsFollowTheGridRules()
        Dim f As f1Maint = _fx.StartWindow()
        Try
            Using New Dialogs()
                f.tsmiResetConfigDefaults.PerformClick()
            End Using
            ' Defaults: MinQuestions 5, MinAnswers 3, MaxQuestions 8, TryAnotherQuestions 2.
            For Each c In {(8, "x", "Value must be an integer"), (1, "yes", "Value must be either True or False"),
                           (8, "4", "Value must be >= MinQuestions"), (7, "7", "MinAnswers + TryAnotherQuestions must be <= MaxQuestions"),
                           (6, "2", "MinQuestions must be >= MinAnswers"), (7, "6", "MinQuestions must be >= MinAnswers"),
                           (87, "-1", "TryAnotherQuestions must be >= 0")}
                Dim before As Object = Cell(f, c.Item1, "Value").Value
                Assert.Equal({c.Item3 & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)"}, Edit(f, c.Item1, c.Item2))
                Assert.Equal(before, Cell(f, c.Item1, "Value").Value)
            Next
            Assert.Equal({"Use of negative values for LkoutSetupAddDelay is depricated." & vbCrLf & vbCrLf & "A value of 0 will be used."}, Edit(f, 88, "-3"))
            Assert.Equal("-3", Cell(f, 88, "Value").Value)
            ' Display orders: AllowHints 2, AllowCustomQuestions 3, MaxQuestions 6.
            Assert.Empty(Edit(f, 8, "2", "DataGridViewTextBoxColumn9"))
            Assert.Equal({2, 3, 4}, {8, 1, 2}.Select(Function(id) Cell(f, id, "DataGridViewTextBoxColumn9").Value))
        Finally
            _fx.Close(f)
        End Try
    End Sub

    ''' <summary>
    ''' Edit > Copy keeps the SMTP password out of the clipboard, Paste writes the copied
    ''' rows from the selected cell on, Select All selects the grid; closing with unsaved changes
    ''' asks, Cancel keeps the window and asks nothing more, and a close that goes on saves the
    ''' alert settings to My.Settings.
    ''' </summary>
    <Fact>
    Public Sub EditMenuAndCloseGuard()
        Dim f As f1Maint = _fx.StartWindow()
        Dim g As DataGridView = f.dgvConfig
        Try
            Edit(f, 13, "mailer")
            Edit(f, 14, "s3cret")
            g.ClearSelection()
            Cell(f, 13, "Value").Selected = True
            Cell(f, 14, "Value").Selected = True
            Using d As New Dialogs(Function(x) DialogResult.No)
                f.CopyToolStripMenuItem.PerformClick()
                Assert.Equal({"Password(s) will not be copied"}, d.Captions)
            End Using
            Assert.DoesNotContain("s3cret", Clipboard.GetText())
            g.ClearSelection()
            Cell(f, 15, "Value").Selected = True
            f.PasteToolStripMenuItem.PerformClick()
            Assert.Equal({"mailer", "******"}, {Cell(f, 15, "Value").Value, Cell(f, 16, "Value").Value})

            f.SelectAllToolStripMenuItem.PerformClick()
            Assert.Equal(g.RowCount * g.ColumnCount, g.GetCellCount(DataGridViewElementStates.Selected))

            f.tbEMDelQFN.Text = "delq.txt"
            Using d As New Dialogs(Function(x) If(x.Text = "Changes not yet saved", DialogResult.Cancel, DialogResult.OK))
                f.Close()
                Assert.Equal({"Missing Required Value", "Changes not yet saved"}, d.Captions)
            End Using
            Assert.False(f.IsDisposed)
        Finally
            ' Closed here, not in _fx.Close, whose own Dialogs would answer some of these boxes.
            Using d As New Dialogs(Function(x) If(x.Text = "Changes not yet saved", DialogResult.No, DialogResult.Yes))
                f.Close()
                Assert.Equal({"Missing Required Value", "Changes not yet saved", "No domain configured", "Restart Reminder"}, d.Captions)
            End Using
            _fx.Close(f)
        End Try
        Global.SSPRMaint.My.MySettings.Default.Reload()
        Assert.Equal("delq.txt", Global.SSPRMaint.My.MySettings.Default.EMDelQFName)
    End Sub

End Class

''' <summary>The Config tab on a new catalog: every setting still blank.</summary>
Public Class NewCatalogConfigTests
    Implements IClassFixture(Of MaintFixture)

    Private ReadOnly _fx As MaintFixture

    Public Sub New(fx As MaintFixture)
        _fx = fx
    End Sub

    Private Shared Function Order(f As f1Maint) As Integer()
        Return f.dgvConfig.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, Config).IdisplayOrder).ToArray()
    End Function

    ''' <summary>
    ''' MaxQuestions typed and saved with the button (AllowHints moved to display order 4) is stored
    ''' and read back by the next start; a MinQuestions above it is refused and Discard drops it;
    ''' the grid keeps its display order after Save and Discard.
    ''' </summary>
    <Fact>
    Public Sub TypedIntegerIsSaved()
        Dim f As f1Maint = _fx.StartWindow()
        Dim value = Function(id As Integer) ConfigTabTests.Cell(f, id, "Value")
        Try
            MaintFixture.TypeIntoCell(value(8), "7")
            MaintFixture.TypeIntoCell(ConfigTabTests.Cell(f, 1, "DataGridViewTextBoxColumn9"), "4")
            f.btnCfgSave.PerformClick()
            Assert.Equal(Order(f).OrderBy(Function(o) o), Order(f))
            Using d As New Dialogs()
                MaintFixture.TypeIntoCell(value(6), "9")
                Assert.Equal({"Invalid Value"}, d.Captions)
            End Using
            Using d As New Dialogs()
                f.btnCfgDiscard.PerformClick()
                Assert.Empty(d.Captions)
            End Using
            Assert.Equal({"7", ""}, {value(8).Value, value(6).Value})
            Assert.Equal(Order(f).OrderBy(Function(o) o), Order(f))
        Finally
            _fx.Close(f)
        End Try
        f = _fx.StartWindow()
        Try
            Assert.Equal("7", value(8).Value)
        Finally
            _fx.Close(f)
        End Try
    End Sub
End Class
