''' <summary>
''' The Domains tab's Test dialog (context menu, Test): the domain in Tag shown in the domain
''' settings control, where the user gives the account to look up and clicks Test Settings, which
''' opens the control's test dialog (F3TestDom) with these settings. Nothing here is saved.
''' </summary>
Public Class f2DomTest
    Inherits Form

    Private WithEvents UcAMCfg1 As New ucAMCfg.ucAMCfg()

    Public Sub New()
        Text = "Test Domain Settings"
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(UcAMCfg1)
    End Sub

    Private Sub f2DomTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UcAMCfg1.Dom = Gbl.Dom2ucDom(DirectCast(Tag, Domain))
        AcceptButton = UcAMCfg1.btnTestSettings
    End Sub
End Class
