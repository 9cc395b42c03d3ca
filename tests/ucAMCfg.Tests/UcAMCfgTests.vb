Imports ucAMCfg

Public Class UcAMCfgTests

    <Fact>
    Public Sub DomainSetInDomComesBackFromGetNewDomain()
        Dim dm As New Domain() With {.DomainName = "CORP", .ContextType = 1, .Server = "dc1.corp.example",
            .Username = "svc", .Password = "pw1", .ContainerDN = "OU=Users,DC=corp", .ContextOptions = 1 Or 8 Or 64, .IdisplayOrder = 4}
        Using uc As New Global.ucAMCfg.ucAMCfg()
            uc.Dom = dm
            Dim got As Domain = uc.getNewDomain()
            Assert.Equal("CORP", got.DomainName)
            Assert.Equal(CUShort(1), got.ContextType)
            Assert.Equal("dc1.corp.example", got.Server)
            Assert.Equal("svc", got.Username)
            Assert.Equal("pw1", got.Password)
            Assert.Equal("OU=Users,DC=corp", got.ContainerDN)
            Assert.Equal(CUShort(1 Or 8 Or 64), got.ContextOptions)
            Assert.Equal(4, got.IdisplayOrder)
        End Using
    End Sub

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
