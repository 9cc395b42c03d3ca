' Checks, step by step, that a database server, a hidden share on it, a database file in that
' share and a SQL connection to it are all in place, and shows each result on a status label. It
' also holds two record types for domain settings. Disp gets its controls through property setters
' that attach event handlers. Assigning RegVal then starts a chain in which each status setter
' reports its result and runs the next check: server, share, file, connection. The share and copy
' buttons rerun the part of the chain that depends on them. Domain and DomainAlias only hold data
' behind the Ival members.
Imports System.ComponentModel.DataAnnotations.Schema

''' <summary>
''' Keeps one display's controls and the four chained statuses. Every control must be assigned
''' before RegVal is set, because the status chain writes to the text boxes and status labels with
''' no null checks.
''' </summary>
Public Class Disp
    ''' <summary>
    ''' The setters of this and the other wired properties attach a handler on each assignment.
    ''' Assigning the same control twice makes its event run the handler twice.
    ''' </summary>
    Public Property btnInitDB As Button
        Set(value As Button)
            _btnInitDB = value
            AddHandler _btnInitDB.Click, AddressOf btnInitDB_Click
        End Set
        Get
            Return _btnInitDB
        End Get
    End Property
    Private _btnInitDB As Button
    ''' <summary>
    ''' Not wired here. It only becomes the form's AcceptButton when the registry panel gets focus.
    ''' </summary>
    Public Property btnRegChange As Button
    Public Property btnSharePath As Button
        Set(value As Button)
            _btnSharePath = value
            AddHandler _btnSharePath.Click, AddressOf btnSharePath_Click

        End Set
        Get
            Return _btnSharePath
        End Get
    End Property
    Private _btnSharePath As Button
    Public Property btnShareUpdate As Button
        Set(value As Button)
            _btnShareUpdate = value
            AddHandler _btnShareUpdate.Click, AddressOf btnShareUpdate_Click
        End Set
        Get
            Return _btnShareUpdate
        End Get
    End Property
    Private _btnShareUpdate As Button
    ''' <summary>
    ''' Entering each splitter panel changes which button the Enter key presses on f2.
    ''' </summary>
    Public Property spReg As SplitterPanel
        Set(value As SplitterPanel)
            _spReg = value
            AddHandler _spReg.Enter, AddressOf spReg_Enter
        End Set
        Get
            Return _spReg
        End Get
    End Property
    Private _spReg As SplitterPanel
    Public Property spShare As SplitterPanel
        Set(value As SplitterPanel)
            _spShare = value
            AddHandler _spShare.Enter, AddressOf spShare_Enter
        End Set
        Get
            Return _spShare
        End Get
    End Property
    Private _spShare As SplitterPanel
    Public Property spInitDB As SplitterPanel
        Set(value As SplitterPanel)
            _spInitDB = value
            AddHandler _spInitDB.Enter, AddressOf spInitDB_Enter
        End Set
        Get
            Return _spInitDB
        End Get
    End Property
    Private _spInitDB As SplitterPanel
    ''' <summary>
    ''' Its background colour is set by ReportStatus on every status change and finally by
    ''' ConStatus.
    ''' </summary>
    Public Property tbRegVal As TextBox
    Public Property tbShareName As TextBox
    ' This is the DB path which is created by the user on the DB server
    Public Property tbSharePath As TextBox
        Set(value As TextBox)
            _tbSharePath = value
            AddHandler _tbSharePath.TextChanged, AddressOf tbSharePath_TextChanged
        End Set
        Get
            Return _tbSharePath
        End Get
    End Property
    Private _tbSharePath As TextBox
    ''' <summary>
    ''' These labels, together with tsslReg and tsslShare, are the only places ReportStatus writes
    ''' status text.
    ''' </summary>
    Public Property tsslDBConn As ToolStripStatusLabel
    Public Property tsslDBFile As ToolStripStatusLabel
    ''' <summary>
    ''' The TextChanged handler fires when ReportStatus rewrites the label. That happens after
    ''' _RegStatus is stored, so the handler sees the new status.
    ''' </summary>
    Public Property tsslReg As ToolStripStatusLabel
        Set(value As ToolStripStatusLabel)
            _tsslReg = value
            AddHandler _tsslReg.TextChanged, AddressOf tsslReg_TextChanged
        End Set
        Get
            Return _tsslReg
        End Get
    End Property
    Private _tsslReg As ToolStripStatusLabel
    Public Property tsslShare As ToolStripStatusLabel
        Set(value As ToolStripStatusLabel)
            _tsslShare = value
            AddHandler _tsslShare.TextChanged, AddressOf tsslShare_TextChanged
        End Set
        Get
            Return _tsslShare
        End Get
    End Property
    Private _tsslShare As ToolStripStatusLabel

    ''' <summary>
    ''' Starts every status at Initial, so the first checks are seen as changes and get reported.
    ''' </summary>
    Public Sub New(ByVal DisplayName As String, ByVal f2 As f2LocateDB)
        dispName = DisplayName
        Me.f2 = f2
        _RegStatus = Gbl.DBState.Initial
        _ShrStatus = Gbl.DBState.Initial
        _FilStatus = Gbl.DBState.Initial
        _ConStatus = Gbl.DBState.Initial
    End Sub

    ''' <summary>
    ''' Filled by DBFileExists. btnInitDB_Click uses it as the copy target, so it depends on a file
    ''' check having run first.
    ''' </summary>
    Dim _DBFile As String
    Dim f2 As f2LocateDB
    Dim dispName As String
    ''' <summary>
    ''' Starts empty. SetupStatusFil rewrites it from RegVal only when the DB file is found, and
    ''' SetupStatusCon tests it.
    ''' </summary>
    Public Property SQLConnString As String = String.Empty
    Private _dbServerName As String = String.Empty
    Private _dbInstanceName As String = String.Empty
    ''' <summary>
    ''' Both values are derived from the last valid RegVal and are never set directly.
    ''' </summary>
    Public ReadOnly Property dbServerName As String
        Get
            Return _dbServerName
        End Get
    End Property
    Public ReadOnly Property dbInstanceName As String
        Get
            Return _dbInstanceName
        End Get
    End Property
    Private _RegVal As String = String.Empty
    ''' <summary>
    ''' For ".\SQLEXPRESS", the server becomes this computer's name and the instance becomes
    ''' SQLEXPRESS. For "DBSRV\SQLEXPRESS" they are DBSRV and SQLEXPRESS. An empty value gives an
    ''' empty server name.
    ''' </summary>
    Public Property RegVal As String
        Get
            Return _RegVal
        End Get
        Set(value As String)
            value = value.Trim
            If value <> _RegVal Then
                ' The value must be empty or exactly SERVER\INSTANCE. A value with no backslash, or
                ' with more than one, throws before _RegVal and tbRegVal change.
                Dim pieces As String() = value.Split("\"c)
                If value <> String.Empty AndAlso pieces.Length <> 2 Then
                    Throw New ApplicationException("Invalid registry value specified (" & value & ")")
                End If
                ' The text box and the fields are updated before any status is reported, so every
                ' status message names the new server.
                tbRegVal.Text = value
                _RegVal = value
                Dim svr As String = pieces(0)
                ' A "." is replaced with the real computer name so that the ping check, the share
                ' path and the same-machine test all use that name.
                If svr = "." Then
                    svr = My.Computer.Name
                End If
                _dbServerName = svr
                _dbInstanceName = If(pieces.Length = 2, pieces(1), String.Empty)
                ' A new value reruns every check and reports every status for the new server.
                _RegStatus = Gbl.DBState.Initial
                _ShrStatus = Gbl.DBState.Initial
                _FilStatus = Gbl.DBState.Initial
                _ConStatus = Gbl.DBState.Initial
                ' Starts the chain: RegStatus → SetupStatusShr → ShrStatus → SetupStatusFil →
                ' FilStatus → SetupStatusCon → ConStatus.
                SetupStatusReg()
            End If
        End Set
    End Property
    Private _ShrVal As String = String.Empty
    ''' <summary>
    ''' Whatever is assigned is overwritten at once, because SetupStatusShr always sets _ShrVal to
    ''' either empty or the computed share path.
    ''' </summary>
    Public Property ShrVal As String
        Get
            Return _ShrVal
        End Get
        Set(value As String)
            value = value.Trim
            If value <> _ShrVal Then
                _ShrVal = value
                SetupStatusShr()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An empty or blank registry value gives Undetermined. Otherwise Gbl.ComputerExists on the
    ''' server name decides Good or Bad, which the status text describes as a ping response.
    ''' </summary>
    Private Sub SetupStatusReg()
        If String.IsNullOrWhiteSpace(_RegVal) Then
            RegStatus = Gbl.DBState.Undetermined
        Else
            If Gbl.ComputerExists(_dbServerName) Then
                RegStatus = Gbl.DBState.Good
            Else
                RegStatus = Gbl.DBState.Bad
            End If
        End If
    End Sub
    ''' <summary>
    ''' Acts only on a change. With no change it neither reports nor runs the later checks.
    ''' </summary>
    Public Property RegStatus As Gbl.DBState
        Get
            Return _RegStatus
        End Get
        Set(value As Gbl.DBState)
            If value <> _RegStatus Then
                _RegStatus = value
                ReportStatus(tsslReg, value, dispName & " reg status: Undetermined",
                             dispName & " reg status: " & _dbServerName & " is a valid computer name",
                             dispName & " reg status: " & _dbServerName & " is not a computer that responds to ping")
                ' The share check always follows a server change, so a server that becomes
                ' unreachable clears the share, file and connection results.
                SetupStatusShr()
            End If
        End Set
    End Property
    Private _RegStatus As Gbl.DBState

    ''' <summary>
    ''' Without a reachable server, the share name is blanked and its status becomes Undetermined
    ''' with no file-system access.
    ''' </summary>
    Private Sub SetupStatusShr()
        Dim shrExists As Boolean = False
        If RegStatus <> Gbl.DBState.Good Then
            _ShrVal = String.Empty
            ShrStatus = Gbl.DBState.Undetermined
        Else
            ' For server DBSRV this gives \\DBSRV\JalremexSSPRDB$\. The trailing $ keeps the share
            ' out of normal share browsing.
            _ShrVal = String.Format("\\{0}\{1}\", _dbServerName, "JalremexSSPRDB$")
            shrExists = My.Computer.FileSystem.DirectoryExists(_ShrVal)
            ' Convert.ToInt32 turns True into 1 and False into 0. A found share therefore casts to
            ' enum value 2, and a missing one to 1.
            ShrStatus = CType(Convert.ToInt32(shrExists) + 1, Gbl.DBState)
            If shrExists Then
                ' Only an existing share fills the path box. It gets what Gbl.GetSharePath returns
                ' for that share, so the box shows the folder behind the share.
                tbSharePath.Text = Gbl.GetSharePath(_dbServerName, _ShrVal)
            End If
        End If
        ' The share-name box shows the computed UNC path, or empty when the server is not Good.
        tbShareName.Text = _ShrVal
    End Sub
    Public Property ShrStatus As Gbl.DBState
        Get
            Return _ShrStatus
        End Get
        Set(value As Gbl.DBState)
            If value <> _ShrStatus Then
                _ShrStatus = value
                ReportStatus(tsslShare, value, dispName & " share status: Undetermined",
                             dispName & " share status: Share exists on " & _dbServerName,
                             dispName & " share status: Share does not exist on " & _dbServerName)
                ' The file check runs whenever the share status changes, including a change to
                ' Undetermined.
                SetupStatusFil()
            End If
        End Set
    End Property
    Private _ShrStatus As Gbl.DBState

    ''' <summary>
    ''' Runs whatever the share status is. For an empty server name, the path starts with "\\\".
    ''' </summary>
    Private Sub SetupStatusFil()
        Dim FilExists As Boolean = DBFileExists(_dbServerName)
        If FilExists Then
            ' Only a found file rewrites the connection string. When the file is missing, the
            ' previous string is kept.
            SQLConnString = Gbl.UpdateSQLConnString(SQLConnString, _RegVal, True)
        End If
        ' Same cast as in SetupStatusShr: found gives 2, not found gives 1.
        FilStatus = CType(Convert.ToInt32(FilExists) + 1, Gbl.DBState)
    End Sub
    Public Property FilStatus As Gbl.DBState
        Get
            Return _FilStatus
        End Get
        Set(value As Gbl.DBState)
            If value <> _FilStatus Then
                _FilStatus = value
                ReportStatus(tsslDBFile, value, dispName & " DB-file status: Undetermined",
                             dispName & " DB-file status: File exists: " & _DBFile,
                             dispName & " DB-file status: File not found: " & _DBFile)
            End If
            ' Runs outside the change test, so the connection is rechecked even when the file
            ' status is unchanged, for example after a repeated copy.
            SetupStatusCon()
        End Set
    End Property
    Private _FilStatus As Gbl.DBState

    ''' <summary>
    ''' A connection test is made only when the server, share and file are all Good. Any other mix
    ''' gives Undetermined.
    ''' </summary>
    Private Sub SetupStatusCon()
        If RegStatus = Gbl.DBState.Good AndAlso
            ShrStatus = Gbl.DBState.Good AndAlso
            FilStatus = Gbl.DBState.Good Then
            Dim goodCon As Boolean = Gbl.CheckDBConnectionStatus(SQLConnString, True, 0, f2, False)
            ' Each connection attempt is logged with its outcome and the registry value it used.
            Gbl.EL1.WriteEntry(String.Format("Got {0} with connection to {1}", goodCon.ToString(), _RegVal), EventLogEntryType.Information)
            ConStatus = CType(Convert.ToInt32(goodCon) + 1, Gbl.DBState)
        Else
            ConStatus = Gbl.DBState.Undetermined
        End If
    End Sub
    ''' <summary>
    ''' As the last step in the chain, this setter decides the final colour of tbRegVal, replacing
    ''' the colours ReportStatus set earlier.
    ''' </summary>
    Public Property ConStatus As Gbl.DBState
        Get
            Return _ConStatus
        End Get
        Set(value As Gbl.DBState)
            If value <> _ConStatus Then
                _ConStatus = value
                ReportStatus(tsslDBConn, value, dispName & " DB-connection status: Undetermined",
                             dispName & " DB-connection status: Connection to " & _RegVal & " is OK",
                             dispName & " DB-connection status: Unable to connect to DB on " & _RegVal)
                If value = Gbl.DBState.Bad Then
                    tbRegVal.BackColor = My.Settings.StatusBadColor
                ElseIf value = Gbl.DBState.Good Then
                    tbRegVal.BackColor = My.Settings.StatusGoodColor
                Else
                    tbRegVal.BackColor = SystemColors.Window
                End If
            End If
        End Set
    End Property
    Private _ConStatus As Gbl.DBState

    ''' <summary>
    ''' The cn argument is a server name, not a connection string.
    ''' </summary>
    Private Function DBFileExists(ByVal cn As String) As Boolean
        ' This also stores the path in _DBFile, which the status text and btnInitDB_Click use as
        ' the copy target. For server DBSRV the path is \\DBSRV\JalremexSSPRDB$\ followed by
        ' Gbl.DBFileName.
        _DBFile = String.Format("\\{0}\{1}\{2}", cn, "JalremexSSPRDB$", Gbl.DBFileName)
        Return My.Computer.FileSystem.FileExists(_DBFile)
    End Function

    ''' <summary>
    ''' Shows one of three messages: ud for Undetermined, gd for Good, bd for Bad. Initial matches
    ''' no case, so the label and the text box stay as they were.
    ''' </summary>
    Private Sub ReportStatus(ByVal tssl As ToolStripStatusLabel, ByVal sts As Gbl.DBState, ByVal ud As String, ByVal gd As String, ByVal bd As String)
        Select Case sts
            Case Gbl.DBState.Bad
                tbRegVal.BackColor = My.Settings.StatusBadColor
                tssl.BackColor = My.Settings.StatusBadColor
                tssl.Text = bd
            Case Gbl.DBState.Good
                tbRegVal.BackColor = My.Settings.StatusGoodColor
                tssl.BackColor = My.Settings.StatusGoodColor
                tssl.Text = gd
            Case Gbl.DBState.Undetermined
                tbRegVal.BackColor = SystemColors.Window
                tssl.BackColor = SystemColors.Window
                tssl.Text = ud
        End Select
    End Sub

    ''' <summary>
    ''' Update is enabled only for a non-blank path that differs, ignoring case, from the share's
    ''' UNC name. Typing the share name itself therefore leaves the button off.
    ''' </summary>
    Private Sub tbSharePath_TextChanged(sender As Object, e As EventArgs)
        Me.btnShareUpdate.Enabled =
            Not (String.IsNullOrWhiteSpace(tbSharePath.Text) OrElse
                 String.Equals(tbSharePath.Text.Trim(), _ShrVal, StringComparison.OrdinalIgnoreCase))
    End Sub

    ''' <summary>
    ''' Choosing or typing a share folder is possible only while the server is Good.
    ''' </summary>
    Private Sub tsslReg_TextChanged(sender As Object, e As EventArgs)
        Dim SrvReached As Boolean = RegStatus = Gbl.DBState.Good
        btnSharePath.Enabled = SrvReached
        tbSharePath.Enabled = SrvReached
    End Sub

    ''' <summary>
    ''' Creating the DB needs both an existing share and an empty-DB source path already entered on
    ''' f2.
    ''' </summary>
    Private Sub tsslShare_TextChanged(sender As Object, e As EventArgs)
        Dim ShareExists As Boolean = ShrStatus = Gbl.DBState.Good
        Me.btnInitDB.Enabled = ShareExists AndAlso Not String.IsNullOrWhiteSpace(f2.tbEmptyDBSource.Text)
    End Sub

    ''' <summary>
    ''' For server DBSRV, with another machine running this code and an empty path box, the dialog
    ''' opens at "\\DBSRV\". A current path that exists and starts with "\\DBSRV\" is used as the
    ''' start point instead.
    ''' </summary>
    Private Sub btnSharePath_Click(sender As Object, e As EventArgs)
        With f2.FolderBrowserDialog1
            Dim EquivalentMachine As Boolean =
                _dbServerName.Equals(My.Computer.Name, StringComparison.OrdinalIgnoreCase)
            Dim ComputerName As String = String.Format("\\{0}\", _dbServerName)

            Dim CurrentShrPath As String = tbSharePath.Text.Trim
            Dim DirToBrowse As String = String.Empty
            Dim ValidShr As Boolean = Not (String.IsNullOrWhiteSpace(CurrentShrPath)) AndAlso
                My.Computer.FileSystem.DirectoryExists(CurrentShrPath)
            ' On the server itself, local folders can be browsed. The dialog starts at the current
            ' path only if that path exists.
            If EquivalentMachine Then
                If (ValidShr) Then DirToBrowse = CurrentShrPath
            Else ' this is NOT the server with the current share
                If ValidShr AndAlso CurrentShrPath.StartsWith(ComputerName) Then
                    ' They currently have a valid choice
                    DirToBrowse = CurrentShrPath
                Else
                    DirToBrowse = ComputerName
                End If
            End If
            .SelectedPath = DirToBrowse
            If .ShowDialog() = DialogResult.OK Then
                Dim SelPath As String = .SelectedPath
                ' Local paths are accepted as they are. A UNC path must begin with \\server\, and
                ' this prefix test is case-sensitive.
                Dim IsRemote As Boolean = SelPath.StartsWith("\\")
                If Not (IsRemote) OrElse SelPath.StartsWith(ComputerName) Then
                    tbSharePath.Text = SelPath
                    ' After a valid choice, pressing Enter goes straight to creating the share.
                    f2.AcceptButton = btnShareUpdate
                Else
                    MessageBox.Show(
                        String.Format("Selected path for the share MUST be on the computer pointed to by the registry entry above ({0}).", _dbServerName),
                        "Chosen path is on the wrong system",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Stop)
                    ' After a rejection, the dialog's start folder is restored, so the next browse
                    ' opens where this one began.
                    .SelectedPath = DirToBrowse
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Checks run in order: non-blank, not the share's own UNC name, folder exists. Each failure
    ''' moves focus to the control that fixes it and stops.
    ''' </summary>
    Private Sub btnShareUpdate_Click(sender As Object, e As EventArgs)
        Dim newPath As String = tbSharePath.Text.Trim
        If String.IsNullOrWhiteSpace(newPath) Then
            MessageBox.Show("Please provide a path for the share",
                            "Share Path Required")
            tbSharePath.Focus()
            Exit Sub
        End If
        If String.Equals(newPath, _ShrVal, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show(String.Format("{1} is the name of the share.{0}{0}Please provide the folder path to which the share should point.",
                                          vbNewLine,
                                          newPath),
                            "File-System Path Required")
            btnSharePath.Focus()
            Exit Sub
        End If
        If Not (My.Computer.FileSystem.DirectoryExists(newPath)) Then
            MessageBox.Show(String.Format("The path ""{1}"" does not exist.{0}{0}A valid file-system path for the share is required",
                                          vbNewLine,
                                          newPath),
                            "Folder for share does not exist")
            btnSharePath.Focus()
            Exit Sub
        End If
        ' Gbl.CreateShare reports failure as message text. An empty or blank result counts as
        ' success.
        Dim errVal As String = Gbl.CreateShare(newPath, "JalremexSSPRDB$", f2.tbShareDesc.Text.Trim)
        If String.IsNullOrWhiteSpace(errVal) Then
            MessageBox.Show(String.Format("Share {0} successfully created as {1}",
                                          "JalremexSSPRDB$",
                                          newPath))
        Else
            MessageBox.Show(errVal,
                            "Unable to create share",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End If
        ' The share status is rechecked whether or not creation succeeded. A new share then
        ' cascades into the file and connection checks.
        SetupStatusShr()
    End Sub

    ''' <summary>
    ''' Copies the empty DB file to the path last stored in _DBFile, so a share check must have run
    ''' before.
    ''' </summary>
    Private Sub btnInitDB_Click(sender As Object, e As EventArgs)
        Dim FullSourcePath As String = f2.tbEmptyDBSource.Text
        If String.IsNullOrWhiteSpace(FullSourcePath) Then
            MessageBox.Show(String.Format("Please locate {0} before trying to copy it", "JalremexSSPREmptyDB.mdf"),
                            "File not yet located",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Exit Sub
        End If
        FullSourcePath = FullSourcePath.Trim
        ' A source path that does not exist is skipped with no message. The file status is still
        ' rechecked.
        If My.Computer.FileSystem.FileExists(FullSourcePath) Then
            Try
                MessageBox.Show(String.Format("Copying {0} to {1}", FullSourcePath, _DBFile))
                ' OnlyErrorDialogs shows the system dialog only for errors. Any exception thrown
                ' is caught below and shown in full.
                Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(FullSourcePath,
                                                _DBFile,
                                                Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs)
            Catch ex As Exception
                MessageBox.Show(String.Format("Please correct the following exception and try again:{0}{1}",
                                              vbNewLine,
                                              ex.ToString),
                                "Exception Copying File",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End Try
        End If
        ' Rechecks the file whether or not the copy happened. Through FilStatus, this also
        ' rechecks the connection.
        SetupStatusFil()
    End Sub

    Private Sub spReg_Enter(sender As Object, e As EventArgs)
        f2.AcceptButton = btnRegChange
    End Sub
    Private Sub spShare_Enter(sender As Object, e As EventArgs)
        f2.AcceptButton = btnSharePath
    End Sub

    Private Sub spInitDB_Enter(sender As Object, e As EventArgs)
        f2.AcceptButton = f2.btnLocEmptyDB
    End Sub
End Class

''' <summary>
''' Holds a domain record through the Ival members and its own stored properties, plus connection
''' settings that are not stored.
''' </summary>
Public Class Domain
    Implements Ival
    Private _ID As Integer
    Private _Disabled As Boolean
    Private _DisplayOrder As Integer
    Private _DomainName As String
    ''' <summary>
    ''' A raw byte payload kept exactly as assigned. Nothing in this class reads or converts it.
    ''' </summary>
    Private _BData As Byte()
    Private _ModifyTime As System.DateTime
    Private _CreateTime As System.DateTime
    Public Property Iid As Integer Implements Ival.Iid
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Public Property Idisabled As Boolean Implements Ival.Idisabled
        Get
            Return _Disabled
        End Get
        Set(ByVal value As Boolean)
            _Disabled = value
        End Set
    End Property
    Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
        Get
            Return _DisplayOrder
        End Get
        Set(ByVal value As Integer)
            _DisplayOrder = value
        End Set
    End Property


    Public Property DomainName As String
        Get
            Return _DomainName
        End Get
        Set(ByVal value As String)
            _DomainName = value
        End Set
    End Property
    Public Property BData As Byte()
        Get
            Return _BData
        End Get
        Set(value As Byte())
            _BData = value
        End Set
    End Property
    Public Property ModifyTime As System.DateTime
        Get
            Return _ModifyTime
        End Get
        Set(value As System.DateTime)
            _ModifyTime = value
        End Set
    End Property
    Public Property CreateTime As System.DateTime
        Get
            Return _CreateTime
        End Get
        Set(value As System.DateTime)
            _CreateTime = value
        End Set
    End Property
    ''' <summary>
    ''' NotMapped keeps these properties out of an Entity Framework style model, so they live only
    ''' in memory.
    ''' </summary>
    <NotMapped>
    Public Property ContainerDN As String = String.Empty
    <NotMapped>
    Public Property ContextOptions As UShort = 0
    <NotMapped>
    Public Property ContextType As UShort = 0
    <NotMapped>
    Public Property Password As String = String.Empty
    <NotMapped>
    Public Property Port As UShort = 0
    <NotMapped>
    Public Property Server As String = String.Empty
    <NotMapped>
    Public Property Username As String = String.Empty

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Copies connection settings and display order from a ucAMCfg.Domain. Iid, Idisabled, BData
    ''' and both times keep their defaults: 0, False, Nothing and DateTime.MinValue.
    ''' </summary>
    Public Sub New(ByVal ucdm As ucAMCfg.Domain)
        ContainerDN = ucdm.ContainerDN
        ContextOptions = ucdm.ContextOptions
        ContextType = ucdm.ContextType
        IdisplayOrder = ucdm.IdisplayOrder
        DomainName = ucdm.DomainName
        Password = ucdm.Password
        Port = ucdm.Port
        Server = ucdm.Server
        Username = ucdm.Username
    End Sub
End Class

''' <summary>
''' Holds an alias record through the Ival members, a DomainID and the two time stamps.
''' </summary>
Public Class DomainAlias
    Implements Ival
    Private _ID As Integer
    Private _Disabled As Boolean
    Private _DisplayOrder As Integer
    Private _Alias As String
    Private _DomainID As Integer
    Private _CreateTime As System.DateTime
    Private _ModifyTime As System.DateTime
    Public Property Iid As Integer Implements Ival.Iid
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Public Property Idisabled As Boolean Implements Ival.Idisabled
        Get
            Return _Disabled
        End Get
        Set(ByVal value As Boolean)
            _Disabled = value
        End Set
    End Property
    Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
        Get
            Return _DisplayOrder
        End Get
        Set(ByVal value As Integer)
            _DisplayOrder = value
        End Set
    End Property
    ''' <summary>
    ''' The brackets are needed because Alias is a Visual Basic keyword.
    ''' </summary>
    Public Property [Alias] As String
        Get
            Return _Alias
        End Get
        Set(ByVal value As String)
            _Alias = value
        End Set
    End Property
    Public Property DomainID As Integer
        Get
            Return _DomainID
        End Get
        Set(ByVal value As Integer)
            _DomainID = value
        End Set
    End Property
    Public Property CreateTime As System.DateTime
        Get
            Return _CreateTime
        End Get
        Set(ByVal value As System.DateTime)
            _CreateTime = value
        End Set
    End Property
    Public Property ModifyTime As System.DateTime
        Get
            Return _ModifyTime
        End Get
        Set(ByVal value As System.DateTime)
            _ModifyTime = value
        End Set
    End Property
End Class
