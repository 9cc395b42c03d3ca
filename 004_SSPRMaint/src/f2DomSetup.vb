' Edits a domain in a dialog: the caller puts a Domain in Tag, Load hands a converted copy to the
' embedded config control, and Save builds a new Domain from that control's values. NewDomain is
' set only after a name-uniqueness check against the parent form's domain list passes, so quitting
' leaves it Nothing. While focus is inside the config control, Enter presses its test button
' instead of Save.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class f2DomSetup
  Private _f1 As f1Maint
  Private _dm As Domain
  Private _nd As Domain
  Public ReadOnly Property NewDomain As Domain
    Get
      Return _nd
    End Get
  End Property

  Public Sub New(ByVal f1parent As f1Maint)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    _f1 = f1parent
    SetF2Location(_f1, Me)
  End Sub
  Private Sub f2DomEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Tag must already hold the Domain being edited, because Save reuses its Iid.
    _dm = Tag
    UcAMCfg1.Dom = Dom2ucDom(_dm)
  End Sub

  Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
    Me.Close()

  End Sub

  Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

    Dim newDom As Domain = Nothing


    Dim but As Button = CType(sender, Button)

    '' get the new values 
    Dim ucDom = UcAMCfg1.getNewDomain
    If ucDom IsNot Nothing Then
      newDom = New Domain(ucDom)
    End If


    '' check contents

    If newDom IsNot Nothing Then
      Dim newName = newDom.DomainName
      ' Copying the original Iid makes the result replace that record and lets the uniqueness
      ' check skip the domain itself.
      newDom.Iid = _dm.Iid


      '' ensure domain name unique
      Dim w As BindingList(Of Domain) = _f1.bsDomain.DataSource
      ' Only a different Iid with the same name counts as a clash, so saving a domain under its
      ' current name is allowed.
      Dim x = (From Domain In w Where Domain.DomainName = newName AndAlso Not Domain.Iid = newDom.Iid).FirstOrDefault
      If x IsNot Nothing Then
        MessageBox.Show($"The domain name specified is already present with ID {x.Iid}.{vbCrLf}Please use a different domain name or quit and edit ID {x.Iid} instead.", "Domain Name Already Exists", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return

      End If
      _nd = newDom
      Me.Close()
    End If
  End Sub

  Private Function cxtoptrb(ByVal co As Integer, ByRef rb As RadioButton) As Integer
    If rb.Enabled AndAlso rb.Checked Then
      ' Adds the control's Tag value as a flag, e.g. co 2 with Tag 4 gives 6; disabled or
      ' unchecked controls add nothing.
      co += CInt(rb.Tag)
    End If
    Return co
  End Function

  Private Function cxtoptckb(ByVal co As Integer, ByRef ckb As CheckBox) As Integer
    If ckb.Enabled AndAlso ckb.Checked Then
      co += CInt(ckb.Tag)
    End If
    Return co
  End Function

  Private Function getStr(ByRef tb As TextBox) As String
    Dim retval = String.Empty
    ' A disabled box yields an empty string whatever its text.
    If tb.Enabled Then
      retval = tb.Text.Trim
    End If
    Return retval
  End Function

  Private Sub f2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    UcAMCfg1.tbDomName.Focus()
  End Sub

  Private Sub GroupBox1_Enter(sender As Object, e As EventArgs)

    AcceptButton = UcAMCfg1.btnTestSettings

  End Sub

  Private Sub GroupBox1_Leave(sender As Object, e As EventArgs)

    AcceptButton = btnSave

  End Sub

  Private Sub UcAMCfg1_Enter(sender As Object, e As EventArgs) Handles UcAMCfg1.Enter
    AcceptButton = UcAMCfg1.btnTestSettings
  End Sub

  Private Sub UcAMCfg1_Leave(sender As Object, e As EventArgs) Handles UcAMCfg1.Leave
    AcceptButton = btnSave
  End Sub
End Class
