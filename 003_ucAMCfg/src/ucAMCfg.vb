Public Class ucAMCfg

    <Flags()>
    Public Enum DomTest
        TestDone = 1
        TestFail = 2
    End Enum
    ''' <summary>
    ''' Shared, so every instance of this control sees one value.
    ''' </summary>
    Public Shared TestFlags As DomTest
    Private _dm As Domain
    Private _dispOrder As Integer

    ' Accessors
    Public ReadOnly Property btnTestSettings As Button
        Get
            Return btnTest
        End Get
    End Property
    Public ReadOnly Property tbDomName As TextBox
        Get
            Return tbDomainName
        End Get
    End Property
    Public Property DispOrder As Integer
        Get
            Return _dispOrder
        End Get
        Set(value As Integer)
            _dispOrder = value
        End Set
    End Property
    Public Property Dom As Domain
        Get
            Return _dm
        End Get
        Set(value As Domain)
            ' A missing Domain shows the defaults of a new Domain.
            If IsNothing(value) Then
                value = New Domain()
            End If
            ' The display order is kept so that getNewDomain carries it into the rebuilt Domain.
            _dispOrder = value.IdisplayOrder
            _dm = value
            tbDomainName.Text = value.DomainName
            ' This raises SelectedIndexChanged, which enables or disables the port, container and
            ' ServerBind fields that getNewDomain later reads.
            ddContextType.SelectedIndex = value.ContextType
            tbServer.Text = value.Server
            tbPort.Text = CStr(value.Port)
            tbUsername.Text = value.Username
            tbPassword.Text = value.Password
            tbContainerDN.Text = value.ContainerDN
            ' Lookup-Accounts options
            rbNegotiate.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.Negotiate) <> 0)
            ckbSealing.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.Sealing) <> 0)
            ckbServerBind.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.ServerBind) <> 0)
            ckbSigning.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.Signing) <> 0)
            rbSimpleBind.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.SimpleBind) <> 0)
            ckbSSL.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.SSL) <> 0)
            ' Validate-Credentials options
            rbVCNegotiate.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.VCNegotiate) <> 0)
            rbVCSimpleBind.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.VCSimpleBind) <> 0)
            ckbVCSSL.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.VCSSL) <> 0)
            ' None is selected only when no validate-credentials bit (64, 128, 256) is set.
            rbVCNone.Checked = ((value.ContextOptions And Gbl.ssprContextOptions.VCMask) = 0)
        End Set
    End Property

    ' Methods
    Private Sub AcntMgmtCfg_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' A new domain (none, or the unnamed one the forms' designers assign) starts as Domain (1);
        ' a named Dom, being edited or tested, keeps the context type its setter showed.
        If IsNothing(_dm) OrElse String.IsNullOrEmpty(_dm.DomainName) Then ddContextType.SelectedIndex = 1
    End Sub

    Private Sub rbVCSimpleBind_CheckedChanged(sender As Object, e As EventArgs) Handles rbVCSimpleBind.CheckedChanged
        ' The handler runs on both check and uncheck, so VC SSL is available only with SimpleBind.
        ckbVCSSL.Enabled = rbVCSimpleBind.Checked
    End Sub

    Private Sub rbNegotiate_CheckedChanged(sender As Object, e As EventArgs) Handles rbNegotiate.CheckedChanged
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        ' Sealing and Signing only count with Negotiate, because disabled boxes are skipped.
        ckbSealing.Enabled = rb.Checked
        ckbSigning.Enabled = rb.Checked
    End Sub

    ''' <summary>
    ''' Take a new or edited Domain object, new-domain-settings from tb, and try and connect to validate the settings.
    ''' Provide error-messages if bad settings.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        ' Validate all required data
        If tbTestUserName.Text.Trim().Length = 0 OrElse tbTestPassword.Text.Trim().Length = 0 Then
            MessageBox.Show("Please specify the username and password to use when testing the domain settings.", "Missing Input", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim tdom As F3TestDom
        Dim dm As Domain = getNewDomain()
        If IsNothing(dm) Then
            Return
        End If
        tdom = New F3TestDom(Me, dm)
        lblConnecting.Visible = True
        ' Paints the label now, before the modal test dialog opens.
        lblConnecting.Refresh()
        tdom.ShowDialog()
        tdom.Dispose()
        lblConnecting.Visible = False
    End Sub
    ''' <summary>
    ''' Take new-domain-settings from user-control and stuff them into a new Domain object and return it.
    ''' Validate user input along the way and provide a MessageBox if any wrongness is detected.
    ''' Returns Nothing (after a MessageBox explains the problem) if wrong data is entered.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function getNewDomain() As Domain

        Dim containerDN As String
        Dim conOpt As Integer
        Dim dm As Domain = Nothing
        Dim disp As String
        disp = tbDomainName.Text.Trim()
        If disp.Length = 0 Then
            MessageBox.Show("Please specify a domain name.", "Display Name Is Blank", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return dm
        End If
        Dim port As Integer
        Dim portTmp As String
        Dim passwd As String
        Dim server As String
        Dim username As String
        Dim dug As DialogResult
        ' Cancelling this warning returns Nothing, and nothing further is validated.
        If rbSimpleBind.Checked AndAlso Not ckbSSL.Checked Then
            dug = MessageBox.Show("Communications may be sent over the Internet in clear text if the SecureSocketsLayer option is not specified with simple bind.", "Caution", MessageBoxButtons.OKCancel)
            If dug <> Windows.Forms.DialogResult.OK Then
                Return dm
            End If
        End If
        ' Validate simple bind and no SSL -- when validating user credentials.
        Dim dugVC As DialogResult
        If rbVCSimpleBind.Checked AndAlso Not ckbVCSSL.Checked Then
            dugVC = MessageBox.Show("Communications may be sent over the Internet in clear text if the SecureSocketsLayer option is not specified with simple bind when validating user credentials.", "Caution", MessageBoxButtons.OKCancel)
            If dugVC <> Windows.Forms.DialogResult.OK Then
                Return dm
            End If
        End If
        server = getStr(tbServer)
        portTmp = getStr(tbPort)
        ' A blank or non-numeric port leaves port at 0.
        If IsNumeric(portTmp) Then
            Dim portVal As Double = Math.Round(CDbl(portTmp))
            If portVal < 0 OrElse portVal > 65535 Then
                MessageBox.Show("Please specify a port number from 0 to 65535.", "Invalid Port", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return dm
            End If
            port = CInt(portVal)
        End If
        username = getStr(tbUsername)
        passwd = getStr(tbPassword)
        ' A password without a username is accepted; only a username without a password is
        ' rejected.
        If Not String.IsNullOrWhiteSpace(username) AndAlso String.IsNullOrWhiteSpace(passwd) Then
            ' We have a name but not password
            MessageBox.Show("If you provide a username then you must also supply a password", "Inconsistent Settings")
            Return dm
        End If
        containerDN = getStr(tbContainerDN)

        ' Assemble the information into a Domain object
        dm = New Domain
        dm.DomainName = disp
        dm.ContainerDN = containerDN

        ' Add LookupAccounts options to conOpt
        conOpt = cxtoptrb(conOpt, rbNegotiate)
        conOpt = cxtoptckb(conOpt, ckbSealing)
        conOpt = cxtoptckb(conOpt, ckbServerBind)
        conOpt = cxtoptckb(conOpt, ckbSigning)
        conOpt = cxtoptrb(conOpt, rbSimpleBind)
        conOpt = cxtoptckb(conOpt, ckbSSL)

        ' Add ValidateCredentialsOptions to conOpt
        conOpt = cxtoptrb(conOpt, rbVCNegotiate)
        conOpt = cxtoptrb(conOpt, rbVCSimpleBind)
        conOpt = cxtoptckb(conOpt, ckbVCSSL)
        ' Each checked and enabled option adds its designer Tag, e.g. Negotiate 1 + Signing 8 +
        ' Sealing 16 + VC SimpleBind 128 + VC SSL 256 gives 409. The radio buttons within each
        ' group are exclusive, so no bit is added twice.
        dm.ContextOptions = CUShort(conOpt)

        dm.ContextType = CUShort(ddContextType.SelectedIndex)
        dm.IdisplayOrder = _dispOrder
        dm.Password = passwd
        dm.Port = CUShort(port)
        dm.Server = server
        dm.Username = username
        Return dm
    End Function

    Private Function cxtoptrb(co As Integer, ByRef rb As RadioButton) As Integer
        ' Add radio button's tag to co if it's checked
        ' Return resulting co.
        If rb.Enabled AndAlso rb.Checked Then
            ' Tag holds the numeric string set in the designer and is converted when added, so a
            ' non-numeric Tag would throw here.
            co += rb.Tag
        End If
        Return co
    End Function
    Private Function cxtoptckb(co As Integer, ByRef ckb As CheckBox) As Integer
        ' Add checkbox's tag to co if it's checked
        ' Return resulting co.
        If ckb.Enabled AndAlso ckb.Checked Then
            co += ckb.Tag
        End If
        Return co
    End Function

    Private Function getStr(ByRef tb As TextBox) As String
        ' Retrieve the text from a textbox
        Dim txt As String = String.Empty
        ' A disabled box yields an empty string, so Machine gets no container DN and the port
        ' reads as blank unless ApplicationDirectory is selected.
        If tb.Enabled Then
            txt = tb.Text.Trim()
        End If
        Return txt
    End Function


    Private Sub RichTextBox1_LinkClicked(sender As Object, e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub


    Private Sub ddContextType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddContextType.SelectedIndexChanged
        Dim seli As Integer = ddContextType.SelectedIndex
        ' (0=machine, 1=domain, 2=application directory) ServerBind is only allowed for the domain context type.
        ckbServerBind.Enabled = (seli = 1)
        ' Machine does not have a containerDN, so disable the container field if that is selected.
        tbContainerDN.Enabled = (seli <> 0)
        ' The port should only be enabled when ApplicationDirectory is selected.
        tbPort.Enabled = (seli = 2)
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.ParentForm.Close()
    End Sub
End Class
