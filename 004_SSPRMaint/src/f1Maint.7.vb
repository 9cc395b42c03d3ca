' Handles the maintenance form's grid events for the config, domain, question and alias grids,
' along with the License and Custom tabs. Edits are trimmed and validated, and config values are
' checked against each other. A display-order change is recorded in the shared fields
' displayOrderChanged, cdo, ndo and cid while the cell validates, then applied after
' CellValidated. Disabled rows are shaded through the disabledRow flag: RowPrePaint sets it and
' attaches handlers, CellFormatting reads it, and RowPostPaint clears it and detaches them. On the
' Custom tab, SetupPath must report a valid folder before SetupSF checks each custom file display
' against its stored MD5.
#Region " Imports "

Imports System.IO
Imports System.DirectoryServices.AccountManagement
Imports System.DirectoryServices

Imports SSPRMaint.SSPRTableAdapters
Imports System.ComponentModel

#End Region ' Imports

Partial Public Class f1Maint
    Inherits System.Windows.Forms.Form

#Region " Private Subs, Funcs "

#Region " Config "

#Region " General "

    ''' <summary>
    ''' Copies DefaultValue into StrValue for every selected cell in the DefaultValue column and
    ''' ignores selected cells in other columns. The row is looked up by grid row index in bs.List,
    ''' so this relies on grid rows matching list positions.
    ''' </summary>
    Private Sub tsmiApplyDefault_Click(sender As Object, e As EventArgs) Handles tsmiApplyDefault.Click
        Dim cms As ContextMenuStrip = cmsConfigDefault
        Dim dgv As DataGridView = dgvConfig
        Dim bs As BindingSource = dgv.DataSource
        Dim cfgs As IList(Of Config) = bs.List
        Dim iDflt As Integer = dgv.Columns.Item("DefaultValue").Index
        Dim c As DataGridViewCell
        For Each c In dgv.SelectedCells
            If c.ColumnIndex = iDflt Then
                Dim cfg As Config = cfgs.Item(c.RowIndex)
                cfg.StrValue = cfg.DefaultValue
                ' ResetItem raises a change for this one row, so the grid repaints it and
                ' dgvConfig_CellFormatting recolours it; the DefaultValue cell now turns
                ' ConfigDfltGood because the value equals the default.
                bs.ResetItem(c.RowIndex)
            End If
        Next
    End Sub

    Private Sub dgvConfig_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvConfig.CellMouseClick
        ' Mono's grid never raises CellContextMenuStripNeeded: there a right click asks for the menu.
        If e.Button <> MouseButtons.Right OrElse Type.GetType("Mono.Runtime") Is Nothing Then Return
        ' The args carry the clicked cell. The handler may set ContextMenuStrip, and the ?.
        ' operator skips Show when it leaves the menu Nothing.
        Dim a As New DataGridViewCellContextMenuStripNeededEventArgs(e.ColumnIndex, e.RowIndex)
        dgvConfig_CellContextMenuStripNeeded(sender, a)
        a.ContextMenuStrip?.Show(Cursor.Position)
    End Sub

#Region " CellEndEdit "

    Private Sub dgv_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) _
     Handles _
      dgvConfig.CellEndEdit, _
      dgvDoms.CellEndEdit, _
      dgvCQs.CellEndEdit

        '
        ' make question, answer and domain name more user-friendly by eliminating extra leading or trailing spaces
        '
        Dim dgv As DataGridView = sender
        ' The trim applies to the current cell, which is the cell whose edit just ended, when it
        ' holds text (Mono does not convert a string set on a bound number cell).
        Dim c As DataGridViewCell = dgv.CurrentCell
        ' Numbers and booleans are left alone; text such as "  Sales  " becomes "Sales".
        If TypeOf c.Value Is String Then
            c.Value = c.Value.ToString.Trim
        End If
    End Sub

#End Region ' CellEndEdit

#Region " CellValidated "

    Private Sub dgv_CellValidated(sender As Object, e As DataGridViewCellEventArgs) _
     Handles _
      dgvConfig.CellValidated, _
      dgvDoms.CellValidated, _
      dgvCQs.CellValidated

        ' The edited row and the new order were stored by a CellValidating handler; this handler
        ' only acts on them.
        Dim dgv As DataGridView = sender
        Dim bs As BindingSource = dgv.DataSource

        ' The flag is cleared before acting, so a later validation of another cell does not repeat
        ' the move.
        If displayOrderChanged Then
            displayOrderChanged = False
            If ndo = cdo Then
                ' do nothing
            Else
                ' Mono raises CellValidated while the cell is still in edit, before the typed value
                ' is set (which would undo a clamped order), and a re-sort then validates the edit
                ' again against the row that moved in; so both wait for the edit to end.
                BeginInvoke(Sub()
                                ' The validating handlers clamp ndo to 1 or more, so a 0 here
                                ' skips the renumbering but still re-sorts.
                                If ndo <> 0 Then
                                    UpdateDisplayOrder(bs, cdo, ndo)
                                End If
                                UpdateSort(dgv)
                                ' ResetBindings(False) refreshes every row, not just the edited
                                ' one, so the grid reflects the list after the re-sort.
                                bs.ResetBindings(False)
                            End Sub)
            End If
        End If
    End Sub

#End Region ' CellValidated

#Region " CellValidating "

    ''' <summary>
    ''' Validates the question grid. A question that is blank after trimming is reverted. Changing
    ''' an existing question needs confirmation. A display order is clamped to the row range and
    ''' recorded for CellValidated.
    ''' </summary>
    Private Sub dgvCQs_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) _
     Handles _
      dgvCQs.CellValidating

        Dim dgv As DataGridView = sender
        Dim c As DataGridViewCell = dgv.CurrentCell
        If e.ColumnIndex = DgvColIndexesCQ.Question Then
            Dim s As String

            ' Trimming here lets spaces alone count as blank; the trim that is stored happens in
            ' dgv_CellEndEdit.
            s = CStr(e.FormattedValue)
            s = s.Trim()

            If String.IsNullOrEmpty(s) Then
                ' CancelEdit restores the previous text, and e.Cancel keeps the cell current.
                dgv.CancelEdit()
                e.Cancel = True
                Return
            End If

            Dim scurr As String = CStr(c.Value)
            ' No prompt is shown for a question being entered for the first time (current value
            ' empty) or when only surrounding spaces changed.
            If _
             (Not String.IsNullOrEmpty(scurr)) _
             AndAlso _
             (scurr <> s) Then
                Dim dr As DialogResult = _
                    MessageBox.Show( _
                        "Are you sure this change to the question still calls for the exact same answer from the user?", _
                        "Change Question?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button2)
                ' Only No blocks the change. It leaves the typed text in edit mode, where Escape
                ' reverts it.
                If Not dr = Windows.Forms.DialogResult.No Then
                Else
                    e.Cancel = True
                    Return
                End If
            End If

        ElseIf e.ColumnIndex = DgvColIndexesCQ.DisplayOrder Then
            ' IsNumeric accepts text such as "2.6", which CInt then rounds to 3. A number beyond
            ' the Integer range makes CInt throw.
            If Not IsNumeric(e.FormattedValue) Then
                dgv.CancelEdit()
                e.Cancel = True
                Return
            End If

            ' The local ndo shadows the field, so the stored new order is written through Me.ndo.
            Dim cur As Integer = CInt(c.Value)
            Dim ndo As Integer = CInt(e.FormattedValue)
            If cur <> ndo Then
                cdo = cur
                Me.ndo = CInt(e.FormattedValue)
                ' Clamp example: with 5 rows, typing 9 gives 5 and typing 0 or -3 gives 1.
                If Me.ndo <= 0 Then
                    Me.ndo = 1
                End If

                If Me.ndo > dgv.Rows.Count Then
                    Me.ndo = dgv.Rows.Count
                End If

                ' When clamping lands back on the current order, for example typing 9 on the last
                ' of 5 rows, the edit is reverted and nothing is recorded.
                If Me.ndo = cdo Then
                    dgv.CancelEdit()
                    e.Cancel = True
                    Return
                End If

                displayOrderChanged = True
                Dim cq As Ival = bsCQs.Current
                ' cid keeps the Iid of the row being moved, taken from the binding source's
                ' current item rather than from e.RowIndex.
                cid = cq.Iid
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same display-order handling as the question grid, but it finds the column by
    ''' DataPropertyName. For the config grid it also checks StrValue by its DType and against the
    ''' related question-count settings.
    ''' </summary>
    Private Sub dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) _
     Handles _
      dgvConfig.CellValidating, _
      dgvDoms.CellValidating

        Dim dgv As DataGridView = sender
        Dim bs As BindingSource = dgv.DataSource
        Dim c As DataGridViewCell = dgv.CurrentCell

        ' Matching on DataPropertyName lets one handler serve both grids even if their column
        ' positions differ.
        If dgv.Columns(e.ColumnIndex).DataPropertyName = DgvPropNames.IdisplayOrder.ToString Then
            If Not IsNumeric(e.FormattedValue) Then
                dgv.CancelEdit()
                e.Cancel = True
                Return
            End If

            Dim cur As Integer = CInt(c.Value)
            Dim ndo As Integer = CInt(e.FormattedValue)
            If cur <> ndo Then
                cdo = cur
                Me.ndo = ndo
                If Me.ndo <= 0 Then
                    Me.ndo = 1
                End If

                If Me.ndo > dgv.Rows.Count Then
                    Me.ndo = dgv.Rows.Count
                End If

                If Me.ndo = cdo Then
                    dgv.CancelEdit()
                    e.Cancel = True
                    Return
                End If

                displayOrderChanged = True
                Dim i As Ival = bs.Current
                cid = i.Iid
            End If
        End If

        ' Value checks run only when the typed text differs from what the cell currently displays.
        If dgv Is dgvConfig Then
            If e.ColumnIndex = DgvColIndexesConfig.StrValue Then
                Dim curr As String = c.FormattedValue
                Dim strVal As String = e.FormattedValue
                If curr <> strVal Then
                    Dim cfgs As IList(Of Config) = bs.List
                    Dim cfg As Config = cfgs(e.RowIndex)
                    Dim i As Integer
                    ' i keeps the parsed value for the range checks below. It stays 0 when the
                    ' row's DType is not Integer.
                    If cfg.DType = ConfigIDs.DBDtypes.[Integer].ToString Then
                        If Not Integer.TryParse(strVal, i) Then
                            MessageBox.Show("Value must be an integer" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                            e.Cancel = True
                            Return
                        End If

                        ' A negative additional lockout delay only produces a warning, and the
                        ' edit is still accepted.
                        If cfg.Iid = ConfigIDs.ConfigID.LkoutSetupAddlDelay Then
                            If i < 0 Then
                                WarnNegLkoutSetupAddDelay()
                            End If
                        End If
                    End If

                    If cfg.DType = ConfigIDs.DBDtypes.[Boolean].ToString Then
                        Dim b As Boolean
                        ' Boolean.TryParse accepts "true" or "False" in any letter case, with
                        ' surrounding spaces, but rejects "1" or "yes".
                        If Not Boolean.TryParse(strVal, b) Then
                            MessageBox.Show("Value must be either True or False" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                            e.Cancel = True
                            Return
                        End If
                    End If

                    ' Taken together, these cases keep MinAnswers <= MinQuestions <= MaxQuestions,
                    ' MinAnswers >= 1, TryAnotherQuestions >= 0 and MinAnswers +
                    ' TryAnotherQuestions <= MaxQuestions.
                    Select Case cfg.Iid
                        Case ConfigIDs.ConfigID.MaxQuestions
                            ' These checks compare against the values already held in the other
                            ' rows, not against edits still pending there. First throws if no row
                            ' has that Iid; a value not set yet (blank) counts as 0.
                            Dim cfgMinQ As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.MinQuestions).First
                            Dim cfgMinA As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.MinAnswers).First
                            Dim cfgTry As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.TryAnotherQuestions).First

                            ' Val reads the leading number, so "4x" gives 4 and blank gives 0;
                            ' CInt then rounds any fraction.
                            Dim minQ As Integer = CInt(Val(cfgMinQ.StrValue))
                            Dim tryA As Integer = CInt(Val(cfgTry.StrValue))
                            Dim minA As Integer = CInt(Val(cfgMinA.StrValue))
                            ' Example: MinQuestions 6, MinAnswers 3, TryAnotherQuestions 2. Typing
                            ' 5 fails the first check (5 < 6). With MinQuestions 4, typing 4
                            ' passes that check but fails the second (4 < 3 + 2).
                            Dim min As Integer = minA + tryA

                            If i < minQ Then
                                MessageBox.Show("Value must be >= MinQuestions" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return

                            ElseIf i < min Then
                                MessageBox.Show("Value must be >= MinAnswers + TryAnotherQuestions" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return
                            End If
                        Case ConfigIDs.ConfigID.MinAnswers
                            Dim cfgMinQ As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.MinQuestions).First
                            Dim cfgMaxQ As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.MaxQuestions).First
                            Dim cfgTry As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.TryAnotherQuestions).First

                            Dim maxQ As Integer = CInt(Val(cfgMaxQ.StrValue))
                            Dim tryA As Integer = CInt(Val(cfgTry.StrValue))
                            ' Example: MaxQuestions 6 and TryAnotherQuestions 2 allow MinAnswers
                            ' from 1 to 4, and no more than MinQuestions.
                            Dim total As Integer = i + tryA

                            ' Zero or negative answers are rejected first, before any comparison
                            ' with the other rows.
                            If i <= 0 OrElse i > maxQ Then
                                MessageBox.Show("MinAnswers must be > 0 and <= MaxQuestions" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return
                            ElseIf total > maxQ Then
                                MessageBox.Show("MinAnswers + TryAnotherQuestions must be <= MaxQuestions" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return
                            ElseIf i > CInt(Val(cfgMinQ.StrValue)) Then
                                MessageBox.Show("MinQuestions must be >= MinAnswers" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return
                            End If
                        Case ConfigIDs.ConfigID.MinQuestions
                            Dim cfgMinA As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.MinAnswers).First
                            Dim cfgMaxQ As Config = (From cf In cfgs Where cf.Iid = ConfigIDs.ConfigID.MaxQuestions).First

                            Dim minA As Integer = CInt(Val(cfgMinA.StrValue))
                            Dim maxQ As Integer = CInt(Val(cfgMaxQ.StrValue))

                            ' Example: MaxQuestions 6 and MinAnswers 2 allow MinQuestions from 2
                            ' to 6; the MaxQuestions message wins when both checks would fail.
                            If i > maxQ Then
                                MessageBox.Show("MinQuestion must be <= MaxQuestions" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return
                            ElseIf i < minA Then
                                MessageBox.Show("MinQuestions must be >= MinAnswers" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return
                            End If

                        ' Only the lower bound is checked here. Raising TryAnotherQuestions past
                        ' MaxQuestions minus MinAnswers is caught only later, when MaxQuestions or
                        ' MinAnswers is edited.
                        Case ConfigIDs.ConfigID.TryAnotherQuestions
                            If i < 0 Then
                                MessageBox.Show("TryAnotherQuestions must be >= 0" & vbCrLf & vbCrLf & "(To revert to the previous value, use the Escape key)", "Invalid Value")
                                e.Cancel = True
                                Return
                            End If
                    End Select
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only once it is attached elsewhere. For the
    ''' disabled column it commits the checkbox at once, so CellValueChanged fires on the click
    ''' instead of when the cell loses focus.
    ''' </summary>
    Private Sub dgv_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
        Dim dgv As DataGridView = sender

        Dim c As DataGridViewCell = dgv.CurrentCell
        If dgv.Columns(c.ColumnIndex).DataPropertyName = DgvPropNames.Idisabled.ToString Then
            dgv.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgv_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        Dim dgv As DataGridView = sender

        If dgv.Columns(e.ColumnIndex).DataPropertyName = DgvPropNames.Idisabled.ToString Then
            ' Invalidating the row makes RowPrePaint run again, so the disabled shading appears or
            ' clears immediately.
            dgv.InvalidateRow(e.RowIndex)
            ' Posted, so that the save, which rebinds the grid, runs after the grid has ended the
            ' edit that raised this event (Mono's grid commits that edit again on the rebinding).
            If dgv Is dgvDomAlias Then
                BeginInvoke(New MethodInvoker(AddressOf SaveChangesToDB))
            End If

            If dgv Is dgvDoms Then
                Dim bs As BindingSource = dgv.DataSource
                ' The domain comes from bs.Current, so this relies on the changed row being the
                ' current row. Its disabled flag is copied to the entry with the same Iid in
                ' AppConfig.DomListFull, and nothing is copied when no entry matches.
                Dim d As Domain = bs.Current
                Dim f As Domain = (From dm In AppConfig.DomListFull Where dm.Iid = d.Iid).FirstOrDefault
                If Not IsNothing(f) Then
                    f.Idisabled = d.Idisabled
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each bound item is cast to Ival. For a disabled row this attaches formatting and post-paint
    ''' handlers that live only for this row's paint; dgv_RowPostPaint removes them.
    ''' </summary>
    Private Sub dgv_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs)
        Dim dgv As DataGridView = sender
        Dim bs As BindingSource = dgv.DataSource
        Dim cq As Ival = bs.List.Item(e.RowIndex)

        If cq.Idisabled Then

            ' disabledRow tells dgv_CellFormatting to shade each cell formatted while this row
            ' paints.
            disabledRow = True
            AddHandler dgv.CellFormatting, AddressOf dgv_CellFormatting
            AddHandler dgv.RowPostPaint, AddressOf dgv_RowPostPaint
        End If
    End Sub

    Private Sub dgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)

        If disabledRow Then
            ' InactiveCaption as the back colour marks every cell of a disabled row.
            e.CellStyle.BackColor = SystemColors.InactiveCaption
        End If
    End Sub

    Private Sub dgv_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs)
        Dim dgv As DataGridView = sender

        ' Clearing the flag and detaching both handlers keeps the next enabled row unshaded.
        disabledRow = False
        RemoveHandler dgv.RowPostPaint, AddressOf dgv_RowPostPaint
        RemoveHandler dgv.CellFormatting, AddressOf dgv_CellFormatting
    End Sub
#End Region ' CellValidating

    ''' <summary>
    ''' Supplies tooltips for four grids. Headers fall back to the header text. Domain context
    ''' columns show the enum name. Config password values show a fixed notice. Other cells show
    ''' their value's text.
    ''' </summary>
    Private Sub dgv_CellToolTipTextNeeded(sender As Object, e As DataGridViewCellToolTipTextNeededEventArgs) _
     Handles _
        dgvDoms.CellToolTipTextNeeded, _
        dgvConfig.CellToolTipTextNeeded, _
        dgvCQs.CellToolTipTextNeeded, _
        dgvDomAlias.CellToolTipTextNeeded

        ' e.columnIndex = -1 when triggered by Form.ShowCellToolTips
        If e.ColumnIndex < 0 Then Return

        Dim dgv As DataGridView = sender
        If e.RowIndex < 0 Then
            ' A header that already has tooltip text keeps it.
            If String.IsNullOrWhiteSpace(e.ToolTipText) Then
                e.ToolTipText = dgv.Columns(e.ColumnIndex).HeaderText
            End If
        Else
            Dim c As DataGridViewCell

            If dgv Is dgvDoms Then
                Dim bs As BindingSource = dgv.DataSource
                If e.ColumnIndex = DgvColIndexesDom.ContextOptions Then
                    Dim d As Domain = bs.List(e.RowIndex)
                    Dim options As Gbl.ssprContextOptions = d.ContextOptions
                    e.ToolTipText = options.ToString
                    Return

                ElseIf e.ColumnIndex = DgvColIndexesDom.ContextType Then
                    Dim d As Domain = bs.List(e.RowIndex)
                    Dim ct As ContextType = d.ContextType
                    e.ToolTipText = ct.ToString
                    Return
                End If
            ElseIf dgv Is dgvConfig Then
                If e.ColumnIndex = DgvColIndexesConfig.StrValue Then
                    c = dgv.Item(e.ColumnIndex, e.RowIndex)
                    ' An empty config value falls through to the generic code below, which also
                    ' finds Nothing and sets no tooltip.
                    If c.Value Is Nothing Then
                    Else
                        Dim bs As BindingSource = dgv.DataSource
                        Dim cfgs As IList(Of Config) = bs.List
                        Dim cfg As Config = cfgs(e.RowIndex)
                        If cfg.Iid = ConfigIDs.ConfigID.EmailSmtpPassword OrElse _
                         cfg.Iid = ConfigIDs.ConfigID.L4SmtpPassword Then
                            e.ToolTipText = "Password value hidden"
                        Else
                            e.ToolTipText = c.Value.ToString
                        End If
                        Return
                    End If
                End If
            End If
            ' Cells not handled above, including other domain columns, show their value's text,
            ' and a Nothing value leaves the tooltip unchanged.
            c = dgv.Item(e.ColumnIndex, e.RowIndex)
            If c.Value Is Nothing Then
            Else
                e.ToolTipText = c.Value.ToString
            End If

        End If
    End Sub

    ''' <summary>
    ''' Having a handler at all stops the grid's default error dialog, so data errors in the alias
    ''' grid are ignored silently.
    ''' </summary>
    Private Sub dgvDomAlias_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) _
     Handles dgvDomAlias.DataError
    End Sub

    ''' <summary>
    ''' Colours StrValue for required rows (blank gets ConfigBad, filled gets ConfigGood) and masks
    ''' non-blank SMTP passwords. The DefaultValue cell is coloured by whether the current value
    ''' equals the default.
    ''' </summary>
    Private Sub dgvConfig_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
     Handles dgvConfig.CellFormatting
        Dim dgv As DataGridView = sender
        If e.ColumnIndex = DgvColIndexesConfig.StrValue Then   ' cellvalue
            Dim bs As BindingSource = dgv.DataSource
            Dim cfgs As IList(Of Config) = bs.List
            Dim cfg As Config = cfgs.Item(e.RowIndex)
            If cfg.Required Then
                If String.IsNullOrWhiteSpace(cfg.StrValue) Then
                    e.CellStyle.BackColor = My.Settings.ConfigBad
                Else
                    e.CellStyle.BackColor = My.Settings.ConfigGood
                End If
            End If
            If cfg.Iid = ConfigIDs.ConfigID.EmailSmtpPassword OrElse _
             cfg.Iid = ConfigIDs.ConfigID.L4SmtpPassword Then
                If e.Value IsNot Nothing AndAlso _
                 Not String.IsNullOrWhiteSpace(CStr(e.Value)) Then
                    ' A blank password is not masked, so the required-value colour still shows it
                    ' as missing.
                    e.Value = "******"
                    ' FormattingApplied tells the grid the mask is the final display text, so it
                    ' does no further formatting.
                    e.FormattingApplied = True
                End If
            End If

        ElseIf e.ColumnIndex = DgvColIndexesConfig.DefaultValue Then
            Dim bs As BindingSource = dgv.DataSource
            Dim cfgs As IList(Of Config) = bs.List
            Dim cfg As Config = cfgs.Item(e.RowIndex)
            ' The comparison is an exact string match, so "030" differs from "30". VB's = treats
            ' Nothing and "" as equal, so a blank value with no default counts as matching.
            If cfg.StrValue = cfg.DefaultValue Then
                e.CellStyle.BackColor = My.Settings.ConfigDfltGood
            Else
                e.CellStyle.BackColor = My.Settings.ConfigDefltBad
            End If
        End If
    End Sub

    Private Sub dgvDoms_RowContextMenuStripNeeded(sender As Object, e As DataGridViewRowContextMenuStripNeededEventArgs) _
     Handles dgvDoms.RowContextMenuStripNeeded

        ' The row's item goes into both menu items' Tag, so their click handlers know which domain
        ' was right-clicked. The lookup uses the grid row index in bsDomain.
        Dim d As Object = bsDomain.Item(e.RowIndex)
        tsmiDomEdit.Tag = d
        tsmiDomTest.Tag = d
        e.ContextMenuStrip = cmsDomain
    End Sub

#End Region ' General

    ''' <summary>
    ''' Shows the configured path for this display's FilespecID and whether that file exists. The
    ''' label starts as "Path not valid" and changes only when a matching config row names an
    ''' existing file. With no matching row, the textbox is left as it was.
    ''' </summary>
    Private Sub SetupCfdIFText(ByRef cfd As CustomFileDisplay, ByRef bl As BindingList(Of Config))
        cfd.lblIF.BackColor = invalClr
        cfd.lblIF.Text = "Path not valid"

        Dim fsd As FilespecData = cfd.Tag
        Dim cIF As Config = (From cfg In bl Where cfg.Iid = fsd.FilespecID).FirstOrDefault
        If cIF IsNot Nothing Then
            cfd.tbIF.Text = cIF.StrValue

            If My.Computer.FileSystem.FileExists(cIF.StrValue) Then
                cfd.lblIF.BackColor = valClr
                cfd.lblIF.Text = "File exists"
            End If
        End If
    End Sub

#End Region ' Config

#End Region ' Private Subs, Funcs

    Private Sub tc1_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles tc1.Selecting
        ' Selecting runs before the page is shown, so each page's controls are refreshed from
        ' current state every time it is chosen.
        Select Case e.TabPageIndex

            Case tcPageNames.License  ' License
                SetupLicCur()
                ' A non-blank result from LicFromAppConfig opens the new-license dialog modally.
                ' The display and status line are refreshed after it closes.
                Dim s As String = LicFromAppConfig(_license)
                If Not String.IsNullOrWhiteSpace(s) Then
                    Dim f2 As New f2NewLic(Me)
                    f2.ShowDialog()
                    SetupLicCur()
                    updateStatusLine()
                End If

            Case tcPageNames.Custom  ' Custom
                Dim bl As BindingList(Of Config) = bsFSpec.DataSource
                For Each cfd As CustomFileDisplay In TableLayoutPanel1.Controls
                    SetupCfdIFText(cfd, bl)
                Next

                ' btnLocFiles_Click writes the folder, machine name and user name into DBSettings
                ' slots 0, 2 and 4, which this page reads back.
                Dim webdir As String = AppConfig.DBSettings(0)

                ' The box is filled only when empty, so a folder already shown this session
                ' survives a return to the tab.
                If String.IsNullOrWhiteSpace(tbSecuredFolder.Text) Then
                    tbSecuredFolder.Text = webdir
                End If

                tbLastSF.Text = AppConfig.DBSettings(2)
                tbLastCF.Text = AppConfig.DBSettings(8)

                tbLastSFUser.Text = AppConfig.DBSettings(4)
                tbLastCFUser.Text = AppConfig.DBSettings(10)

                Dim s As String = tbSecuredFolder.Text
                ' SetupPath also enables or disables every file group box. Individual files are
                ' checked only when the folder holds the expected marker page.
                If SetupPath(s) Then 'update status of custom files
                    For Each cfd As CustomFileDisplay In TableLayoutPanel1.Controls
                        SetupSF(s, cfd)
                    Next
                End If


        End Select
    End Sub

#Region " Maint Tab "

#Region " License Tab "

    ''' <summary>
    ''' Fills the License tab from _license. IsValid returns text, and blank means valid. Each date
    ''' turns green when it is after Date.Now and red otherwise, and a missing date shows its text
    ''' with the valid colour.
    ''' </summary>
    Private Sub SetupLicCur()
        Dim cl As License = _license
        tbCurLic.Text = String.Join(vbCrLf, cl.SaveLicenseAsPAK)

        If String.IsNullOrWhiteSpace(cl.IsValid) Then
            SetupLabel(lblCurValid, "Valid", valClr)
        Else
            SetupLabel(lblCurValid, "Not Valid", invalClr)
        End If

        Dim s As String = cl.TerminationAsString
        If cl.Termination.HasValue Then
            ' Reading the nullable into a Date is done only after HasValue has been checked.
            Dim dt As Date = cl.Termination

            If dt > Date.Now Then
                SetupLabel(lblCurTrial, s, valClr)
            Else
                SetupLabel(lblCurTrial, s, invalClr)
            End If
        Else
            lblCurTrial.Text = s
            lblCurTrial.BackColor = valClr
        End If

        s = cl.MaintTermAsString
        If cl.MaintTerm.HasValue Then
            Dim dt As Date = cl.MaintTerm

            If dt > Date.Now Then
                SetupLabel(lblCurSupport, s, valClr)
            Else
                SetupLabel(lblCurSupport, s, invalClr)
            End If
        Else
            lblCurSupport.Text = s
            lblCurSupport.BackColor = valClr
        End If
    End Sub

#End Region ' License Tab 

#Region " Custom Tab "

    Private Sub SetupLabel(lbl As Label, txt As String, clr As Color)
        lbl.Text = txt
        lbl.BackColor = clr
    End Sub

    ''' <summary>
    ''' Starts from the invalid state, with "Path not valid", the invalid colour and every file
    ''' group box disabled. It enables them and returns True only when the folder exists and
    ''' contains SetupLogin1.aspx. A missing folder shows "No such folder"; an existing folder
    ''' without that file stays "Path not valid".
    ''' </summary>
    Private Function SetupPath(ByVal fp As String) As Boolean
        Dim pathValid As Boolean = False

        ' The textbox and folder dialog take fp even when it proves invalid, so the user sees what
        ' was checked.
        tbSecuredFolder.Text = fp
        fbdWebDir.SelectedPath = fp

        lblPath.Text = "Path not valid"
        lblPath.BackColor = invalClr

        For Each cfd As CustomFileDisplay In TableLayoutPanel1.Controls
            cfd.gb.Enabled = False
        Next

        If Not String.IsNullOrWhiteSpace(fp) Then

            If My.Computer.FileSystem.DirectoryExists(fp) Then

                Dim f As String = Path.Combine(fp, "SetupLogin1.aspx")
                If My.Computer.FileSystem.FileExists(f) Then
                    lblPath.Text = "Path valid"
                    lblPath.BackColor = valClr
                    fbdWebDir.SelectedPath = fp

                    For Each cfd As CustomFileDisplay In TableLayoutPanel1.Controls
                        cfd.gb.Enabled = True
                    Next
                    pathValid = True

                End If
            Else
                lblPath.Text = "No such folder"
            End If
        End If
        Return pathValid
    End Function

    ''' <summary>
    ''' Shows where this display's file should be in folder fp and whether it is there and matches
    ''' the MD5 stored in config. An image filespec first takes the extension of its configured
    ''' source image.
    ''' </summary>
    Private Sub SetupSF(ByVal fp As String, ByVal cfd As CustomFileDisplay)
        Dim bl As BindingList(Of Config) = bsFSpec.DataSource

        Dim fsd As FilespecData = cfd.Tag

        If fsd.img Then
            Dim cImgFSID As Config = (From cfg In bl Where cfg.Iid = fsd.FilespecID).FirstOrDefault
            If IsNothing(cImgFSID) Then
                Throw New ArgumentException("Filespec ID not found for " & fsd.FilespecID.ToString)
            Else
                ' Example: SFName "logo.png" with a configured image "brand.jpg" becomes
                ' "logo.jpg". Extensions differing only in case, or a blank extension on either
                ' side, leave the name unchanged.
                Dim ext As String = System.IO.Path.GetExtension(cImgFSID.StrValue)
                Dim xext As String = System.IO.Path.GetExtension(fsd.SFName)
                If Not String.IsNullOrWhiteSpace(ext) AndAlso _
                    Not String.IsNullOrWhiteSpace(xext) AndAlso _
                    Not String.Compare(xext, ext, True) = 0 Then

                    fsd.SFName = fsd.SFName.Replace(xext, ext)
                End If
            End If
        End If

        Dim f As String = Path.Combine(fp, fsd.SFName)
        cfd.tbSF.Text = f

        ' Defaults before any check: "File not found", the invalid colour, and both buttons
        ' disabled.
        cfd.lblSF.Text = "File not found"
        cfd.lblSF.BackColor = invalClr

        cfd.btnPreview.Enabled = False
        cfd.btnRemove.Enabled = False

        If My.Computer.FileSystem.FileExists(f) Then
            cfd.btnPreview.Enabled = True
            cfd.btnRemove.Enabled = False
            ' An existing file can be previewed but stays "File not valid", with Remove disabled,
            ' until its hash matches.
            cfd.lblSF.Text = "File not valid"

            Try
                Dim m As String = Md5File(f)    ' this can throw file not found exception (if not initially caught by previous computer.filesystem.fileexists call) and access denied exception

                Dim mIDConfig As Config = (From cfg In bl Where cfg.Iid = fsd.Md5ID).FirstOrDefault
                If mIDConfig IsNot Nothing Then
                    ' String.Equals is an ordinal, case-sensitive match, so the stored value must
                    ' match Md5File's output exactly, letter case included.
                    If String.Equals(m, mIDConfig.StrValue) Then
                        cfd.lblSF.Text = "File valid"
                        cfd.lblSF.BackColor = valClr
                        cfd.btnRemove.Enabled = True
                    End If
                Else
                    Throw New ArgumentException("Md5 ID not found for " & fsd.Md5ID.ToString)
                End If
            Catch ex As Exception
                ' Any failure, including the missing-Md5ID ArgumentException thrown just above,
                ' reaches the caller as an ApplicationException with the cause inside.
                Throw New ApplicationException("Unexpected error checking file MD5", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder dialog at the saved folder. On OK it saves the folder, machine name and
    ''' user name into DBSettings, marks the Custom tab dirty, and rechecks the folder and files.
    ''' Cancel changes nothing.
    ''' </summary>
    Private Sub btnLocFiles_Click(sender As System.Object, e As System.EventArgs) Handles btnLocFiles.Click
        Dim fbd As FolderBrowserDialog = fbdWebDir

        Dim s As String = AppConfig.DBSettings(0)

        If Not String.IsNullOrWhiteSpace(s) Then
            fbd.SelectedPath = s
        End If

        Dim dr As DialogResult = fbd.ShowDialog

        If dr = Windows.Forms.DialogResult.OK Then
            CustomTabSFDirty = True
            Dim sfDir As String = fbd.SelectedPath
            ' The choice is saved even if SetupPath then finds the folder invalid.
            AppConfig.DBSettings(0) = sfDir
            AppConfig.DBSettings(2) = My.Computer.Name
            AppConfig.DBSettings(4) = My.User.Name

            If SetupPath(sfDir) Then 'update status of custom files
                For Each cfd As CustomFileDisplay In TableLayoutPanel1.Controls
                    SetupSF(sfDir, cfd)
                Next
            End If
        End If
    End Sub

    Private Sub btnPreviewFile_Click(sender As Object, e As EventArgs)
        Dim btn As Button = sender
        ' Each preview button's Tag holds the CustomFileDisplay it belongs to.
        Dim cfd As CustomFileDisplay = btn.Tag

        Try
            ' Starts the path shown in the display's textbox, with the secured folder as working
            ' directory.
            Dim psi As New ProcessStartInfo(cfd.tbSF.Text)
            psi.WorkingDirectory = tbSecuredFolder.Text
            Process.Start(psi)
        Catch win32ex As System.ComponentModel.Win32Exception
            ' The ErrorCode test only picks the dialog title; both branches show the full
            ' exception text, and no error leaves this handler.
            If win32ex.ErrorCode = &H80004005 Then
                Dim s As String = "No default browser defined"
                MessageBox.Show(win32ex.ToString, s)
            Else
                Dim s As String = "Unexpected Win32Exception encountered"
                MessageBox.Show(win32ex.ToString, s)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Unexpected exception encountered")
        End Try
    End Sub

#End Region ' Custom Tab

#End Region ' Maint Tab

End Class
