Imports ucAMCfg

Public Class UcAMCfgTests

    ''' <summary>
    ''' The control's first load starts a new domain as Domain, and keeps the context type of a
    ''' domain assigned before it, as the domain editor assigns the one it edits.
    ''' </summary>
    <Fact>
    Public Sub LoadKeepsTheContextTypeOfAnAssignedDomain()
        Using f As New Form(), edited As New Global.ucAMCfg.ucAMCfg(), added As New Global.ucAMCfg.ucAMCfg()
            edited.Dom = New Domain() With {.DomainName = "HOST", .ContextType = 0}
            added.Dom = New Domain()
            added.Top = edited.Bottom
            f.Controls.AddRange({edited, added})
            f.Show()
            added.tbDomName.Text = "NEW"
            Assert.Equal({CUShort(0), CUShort(1)}, {edited.getNewDomain().ContextType, added.getNewDomain().ContextType})
        End Using
    End Sub

End Class
