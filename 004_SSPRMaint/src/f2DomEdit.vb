''' <summary>
''' Edits an existing Domain handed in through the form's Tag, copying its fields into a
''' ucAMCfg.Domain that the embedded UcAMCfg1 control displays. On save, a new Domain is built from
''' the control's result, keeps the original Iid, and is refused if another entry in the parent's
''' bsDomain list has the same DomainName. Only an accepted save sets NewDomain; quitting or a
''' refused save leaves it Nothing. While focus is inside UcAMCfg1, Enter runs its test-settings
''' button rather than save.
''' </summary>
Public Class f2DomEdit
    Private _f1 As f1Maint
    Private _dm As Domain
    Private _nd As Domain

    Public ReadOnly Property NewDomain() As Domain
        Get
            Return _nd
        End Get
    End Property

    Public Sub New(f1parent As f1Maint)
        ' This call is required by the designer.
        InitializeComponent()
        _f1 = f1parent
        Gbl.SetF2Location(_f1, Me)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub f2DomEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Tag must hold a Domain before the form loads, or the field copies below fail.
        _dm = DirectCast(Me.Tag, Domain)

        Dim cf As New ucAMCfg.Domain
        cf.ContainerDN = _dm.ContainerDN
        cf.ContextOptions = _dm.ContextOptions
        cf.ContextType = _dm.ContextType
        cf.IdisplayOrder = _dm.IdisplayOrder
        cf.DomainName = _dm.DomainName
        cf.Password = _dm.Password
        cf.Port = _dm.Port
        cf.Server = _dm.Server
        cf.Username = _dm.Username

        UcAMCfg1.Dom = cf


    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim sndr As System.Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
        Dim nd As Domain = Nothing
        ' A Nothing result leaves nd Nothing, so the form silently stays open.
        Dim cf As ucAMCfg.Domain = UcAMCfg1.getNewDomain
        If cf IsNot Nothing Then
            nd = New Domain(cf)
        End If
        If nd IsNot Nothing Then
            ' Reusing the Iid lets the caller replace the edited entry and lets the check below
            ' skip it.
            nd.Iid = _dm.Iid

            'check domain name here, common mistake.
            Dim nm As String = nd.DomainName
            Dim bl = DirectCast(_f1.bsDomain.DataSource, System.ComponentModel.BindingList(Of Domain))
            ' For example, renaming Iid 3 to a name held by Iid 5 shows a message citing ID 5 and
            ' keeps the form open.
            Dim fd = (From tv In bl Where tv.DomainName = nm AndAlso tv.Iid <> nd.Iid).FirstOrDefault
            If fd IsNot Nothing Then
                MessageBox.Show(String.Format("The domain name specified is already present with ID {1}.{0}Please use a different domain name or quit and edit ID {1} instead.", vbCrLf, fd.Iid), "Domain Name Already Exists", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                _nd = nd
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the button's Tag, as an integer, to the running total only when enabled and checked.
    ''' </summary>
    Private Function cxtoptrb(co As Integer, ByRef rb As RadioButton) As Integer
        If rb.Enabled AndAlso rb.Checked Then
            co += CInt(rb.Tag)
        End If
        Return co
    End Function


    Private Function cxtoptckb(co As Integer, ByRef ckb As CheckBox) As Integer
        If ckb.Enabled AndAlso ckb.Checked Then
            co += CInt(ckb.Tag)
        End If
        Return co
    End Function

    ''' <summary>
    ''' A disabled box yields an empty string instead of its text.
    ''' </summary>
    Private Function getStr(ByRef tb As TextBox) As String
        Dim sc As String = String.Empty
        If tb.Enabled Then
            sc = tb.Text.Trim
        End If
        Return sc
    End Function

    Private Sub f2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        UcAMCfg1.tbDomName.Focus()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As System.EventArgs)
        Me.AcceptButton = UcAMCfg1.btnTestSettings
    End Sub

    Private Sub GroupBox1_Leave(sender As Object, e As System.EventArgs)
        Me.AcceptButton = btnSave
    End Sub

    Private Sub UcAMCfg1_Enter(sender As Object, e As EventArgs) Handles UcAMCfg1.Enter
        Me.AcceptButton = UcAMCfg1.btnTestSettings
    End Sub

    Private Sub UcAMCfg1_Leave(sender As Object, e As EventArgs) Handles UcAMCfg1.Leave
        Me.AcceptButton = btnSave
    End Sub
End Class
