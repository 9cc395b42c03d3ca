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

    ''' <summary>A port above 65535 is refused with a message, as the other wrong settings are.</summary>
    <Fact>
    Public Sub PortOutOfRangeIsRefused()
        Using f As New Form(), uc As New Global.ucAMCfg.ucAMCfg(), d As New Dialogs()
            uc.Dom = New Domain() With {.DomainName = "HOST", .ContextType = 2, .Server = "dc1"}
            f.Controls.Add(uc)
            f.Show()
            uc.Controls.Find("tbPort", True)(0).Text = "70000"
            Assert.Null(uc.getNewDomain())
            Assert.Equal({"Invalid Port"}, d.Captions)
        End Using
    End Sub

End Class
