''' <summary>
''' Collects a new domain alias and the domain it maps to, then passes it to the parent f1Maint
''' through AddNewDA2Grid. On load, the domain dropdown is filled from the active domain list, with
''' the default domain preselected. Closing while alias text remains asks for confirmation.
''' FormClosed clears the parent's f2AddDA reference.
''' </summary>
Public Class f2AddDA
    Dim f1 As f1Maint
    Public Sub New(ByVal f1parent As f1Maint)
        InitializeComponent()
        Me.f1 = f1parent
        Gbl.SetF2Location(f1, Me)
    End Sub

    Private Sub f2AddDA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        AppConfig.GetActiveDoms()
        ddDomain.DataSource = AppConfig.DomListActive
        ' FindIndex gives -1 when the default domain is not in the active list, which leaves the
        ' dropdown with no selection.
        i = AppConfig.DomListActive.FindIndex(Function(tv) tv.Iid = AppConfig.DefaultDomainID)
        ddDomain.SelectedIndex = i
    End Sub
    Private Sub f2AddDA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Answering No cancels the close. Blank or whitespace-only text closes without asking.
        If (tbAlias.Text.Trim.Length > 0) AndAlso
           (MessageBox.Show("The new domain alias has not yet been added." + vbCrLf + vbCrLf + "Quit without adding it?",
                            "Discard New Domain Alias?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No) Then e.Cancel = True : Exit Sub

    End Sub
    Private Sub f2AddDA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        f1.f2AddDA = Nothing
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub
    Private Sub IgnoreNonNumeric_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Const AllowedInputChrs As String = "0123456789" + vbBack  '2012-10-18  Allowed numeric keys - bsp. Anything else is stripped out
        If AllowedInputChrs.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub
    Private Sub f2AddDA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        tbAlias.Focus()
    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim addBtn As System.Windows.Forms.Button
        Dim s As String
        Dim o As New DomainAlias
        Dim bAddedOK As Boolean

        addBtn = sender
        s = tbAlias.Text.Trim
        If s.Length = 0 Then
            MessageBox.Show("Please specify the new domain alias to add.", "New Alias Is Blank", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        o.Alias = s
        ' The new alias goes after the rows already bound in bsDomAlias; with 3 rows it gets
        ' display order 4.
        o.IdisplayOrder = f1.bsDomAlias.Count + 1
        o.DomainID = ddDomain.SelectedValue
        Try
            f1.AddNewDA2Grid(o)
            ' The text is cleared before Close, so FormClosing sees an empty alias and does not
            ' prompt.
            tbAlias.Clear()
            Me.SelectNextControl(addBtn, True, True, True, False)
            bAddedOK = True
        Catch ex As Exception
            s = String.Format("Exception 2 adding new domain alias to the list{0}{1}", vbCrLf, ex.ToString)
            mLog4.Log4.Error(s, ex)
            MessageBox.Show(s)
        End Try
        ' After an exception the dialog stays open with the alias text kept for another try.
        If bAddedOK Then Me.Close()
    End Sub

End Class
