''' <summary>
''' Lets the user fill in a new domain in the embedded configuration control, choose its 1-based
''' display position, and pass it to the parent f1Maint form to add to its grid. The position list
''' has one entry per existing domain plus one for the end. It is bound to a navigator whose first
''' and last button states drive the top and bottom checkboxes, and those checkboxes move the
''' navigator in turn. After each successful add, the list grows by one and the selection jumps to
''' the end.
''' </summary>
Public Class f2AddDomain

    Private f1 As f1Maint

    ''' <summary>
    ''' Candidate display positions 1..N+1, where N is the parent's domain count. With 3 domains it
    ''' holds 1,2,3,4, and 4 means after every existing domain.
    ''' </summary>
    Dim itms As New List(Of Integer)

    Public Sub New(ByVal f1parent As f1Maint)

        InitializeComponent()

        f1 = f1parent

        Gbl.SetF2Location(f1, Me)  ' move form to shifted location on screen

    End Sub
    Private Sub f2AddDomain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        For idx As Integer = 1 To f1.bsDomain.Count + 1
            itms.Add(idx)
        Next

        BindingSource1.DataSource = itms

        AddHandler BindingNavigatorMoveLastItem.EnabledChanged, AddressOf BindingNavigatorMoveLastItem_EnabledChanged
        AddHandler BindingNavigatorMoveFirstItem.EnabledChanged, AddressOf BindingNavigatorMoveFirstItem_EnabledChanged

        AddHandler cbBot.CheckedChanged, AddressOf cbBot_CheckedChanged
        AddHandler cbTop.CheckedChanged, AddressOf cbTop_CheckedChanged

        ' If cbBot starts checked, the selection starts on the final entry, so the default is to
        ' append.
        If cbBot.Checked Then
            BindingSource1.MoveLast()
        End If
    End Sub

    Private Sub f2AddDomain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a non-blank domain name counts as unsaved work, and answering No keeps the form
        ' open.
        If UcAMCfg1.tbDomName.Text.Trim().Length <> 0 Then
            If MessageBox.Show("The new domain has not yet been added." + vbCrLf + vbCrLf + "Quit without adding it?", "Discard New Domain?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub f2AddDomain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        f1.f2AddD = Nothing  ' important so f1Maint knows Form has been closed
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' DialogResult was set to Cancel

        Me.Close()  ' same as setting DialogResult = Cancel

    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Dim bt As Button = CType(sender, Button)
        Dim dm As Domain = Nothing
        Dim ucdm As ucAMCfg.Domain = UcAMCfg1.getNewDomain()
        If ucdm IsNot Nothing Then
            dm = New Domain(ucdm)
        End If

        If dm IsNot Nothing Then
            dm.ContextOptions = dm.ContextOptions And Gbl.ssprContextOptions.COMask  ' set on, mask off "readOnly" and rootDSE bits

            ' Example: with the navigator on its third entry, Position is 2, so IdisplayOrder
            ' becomes 3.
            dm.IdisplayOrder = BindingSource1.Position + 1  'position in display is 1-based

            Try
                f1.AddNewDom2Grid(dm)
                UcAMCfg1.tbDomName.Clear()

                ' The parent now has one more domain, so a new final position is appended.
                ' ResetBindings refreshes the navigator count, and MoveLast selects the new end.
                itms.Add(f1.bsDomain.Count + 1)
                BindingSource1.ResetBindings(False)
                BindingSource1.MoveLast()
                ' next line moves the focus back to the button, 
                ' so that if the user hits it again it will be disabled.
                Me.SelectNextControl(bt, True, True, True, False)

            Catch ex As Exception
                ' When the add throws, the name is not cleared and the position list is unchanged,
                ' so the user can retry.
                Dim msg As String = "Database Error adding new domain"
                mLog4.Log4.Error(msg + vbCrLf + ex.ToString(), ex)
                MessageBox.Show(msg)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds the button's Tag, read as an integer, to co only when the button is both enabled and
    ''' checked. For example, co 4 with a checked Tag of 2 returns 6.
    ''' </summary>
    Private Function cxtoptrb(ByVal co As Integer, ByRef rb As RadioButton) As Integer
        If rb.Enabled Then
            If rb.Checked Then
                co += CInt(rb.Tag)
            End If
        End If
        Return co
    End Function
    Private Function cxtoptckb(ByVal co As Integer, ByRef ckb As CheckBox) As Integer
        If ckb.Enabled Then
            If ckb.Checked Then
                co += CInt(ckb.Tag)
            End If
        End If
        Return co
    End Function
    ''' <summary>
    ''' A disabled text box yields an empty string, so inactive fields contribute nothing.
    ''' </summary>
    Private Function getStr(ByRef tb As TextBox) As String
        Dim ret As String = String.Empty
        If tb.Enabled Then
            ret = tb.Text.Trim()
        End If
        Return ret
    End Function

    Private Sub IgnoreNonNumeric_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BindingNavigatorPositionItem.KeyPress
        ' Allows only numeric keystrokes.
        Dim numberSet As String = "0123456789" + vbBack
        ' vbBack is backspace, kept so typed digits can still be erased.
        If numberSet.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    
    Private Sub cbBot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim ckb As CheckBox = CType(sender, CheckBox)
        ' Only the checking side acts. Clearing cbTop fires its handler with Checked False, which
        ' does nothing, so the two boxes cannot loop.
        If ckb.Checked Then
            cbTop.Checked = False
            BindingSource1.MoveLast()
        End If
    End Sub

    Private Sub cbTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim ckb As CheckBox = CType(sender, CheckBox)
        If ckb.Checked Then
            cbBot.Checked = False
            BindingSource1.MoveFirst()
        End If
    End Sub
    ''' <summary>
    ''' The move-last button is disabled exactly while the last entry is selected, so cbBot tracks
    ''' that state and its own handler then runs.
    ''' </summary>
    Private Sub BindingNavigatorMoveLastItem_EnabledChanged(sender As Object, e As EventArgs)
        Dim nav As ToolStripButton = CType(sender, ToolStripButton)
        ' at the same time, CheckBox "on bottom" on when user goes to last 
        cbBot.Checked = Not (nav.Enabled)
    End Sub

    ''' <summary>
    ''' cbTop mirrors the move-first button the same way and is checked while the first entry is
    ''' selected.
    ''' </summary>
    Private Sub BindingNavigatorMoveFirstItem_EnabledChanged(sender As Object, e As EventArgs)
        Dim nav As ToolStripButton = CType(sender, ToolStripButton)

        ' now CheckBox "on top" on when checkbox "on bottom" goes to last (which = first, since just 1 domain)
        cbTop.Checked = Not (nav.Enabled)
    End Sub
    Private Sub f2AddDomain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub
End Class
