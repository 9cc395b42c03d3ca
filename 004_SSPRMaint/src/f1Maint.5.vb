Option Explicit On
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Text
Imports log4net


Partial Public Class f1Maint
    Inherits System.Windows.Forms.Form


    Private Sub f1Maint_FormClosing(sender As Object,
                                    e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'If formLoadedOK = False, the Close was already handled successfully in OnActivated, possibly no events raised
        If formLoadedOK = False Then Exit Sub

        ' If the field is still set after Close, the child form did not close. The main form then
        ' stays open as well.
        If IsNothing(Me.f2AddQ) = False Then
            Me.f2AddQ.BringToFront()
            Me.f2AddQ.Close()
            If IsNothing(Me.f2AddQ) = False Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If IsNothing(f2AddD) = False Then
            f2AddD.BringToFront()
            f2AddD.Close()
            If IsNothing(f2AddD) = False Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If IsNothing(Me.f2AddDA) = False Then
            Me.f2AddDA.BringToFront()
            Me.f2AddDA.Close()
            If IsNothing(Me.f2AddDA) = False Then
                e.Cancel = True
                Exit Sub
            End If
        End If


        'There should be no awaiting Description edits sitting around with unprocessed updates because focus moves off the grid cell when a dgv is deactivated due to tabControl selection-change.
        'However, there may be a cell that is "The current cell" in a DataGridView but it fails the Validating (Or maybe the Validated) event and thus never is even considered for a change
        'In this case, .IsCurrentCellDirty will report False
        With tc1
            ' Only the tab in view is checked here. Leaving any other tab already ran the same
            ' checks in tc1_Deselecting.
            If .SelectedIndex = tcPageNames.Config Then  'Application Configuration tab
                If ReqdConfigValMissing() Then
                    'There are missing required values, askuser if they are OK with this
                    e.Cancel = WarnReMissingVals() 'Cancel if User responded that they wanted to Cancel
                    If e.Cancel Then Exit Sub
                End If

                ' AskSave returns True only for Cancel. Yes saves first, and No discards the
                ' changes without saving.
                If DirtyCfg() Then e.Cancel = AskSave()
            ElseIf .SelectedIndex = tcPageNames.Domains Then  'Domains tab

                If DirtyDom() Then e.Cancel = AskSave()
            ElseIf .SelectedIndex = tcPageNames.DomainAliases Then  'DomainAliases tab

                If DirtyDA() Then e.Cancel = AskSave()
            ElseIf .SelectedIndex = tcPageNames.CQs Then  'Canned Questions tab

                'In case the CQs dgvs ever allows Desc to be User updatable, the appropriate handler will check value and report error to the user if the validation fails (issue MessageBoxes)
                '  Since those messages are already issued (if there are errors), we don't need to report any such errors here.
                If DirtyCQ() Then e.Cancel = AskSave()
            End If
        End With
        If e.Cancel Then Exit Sub

        'If no domain is active, hint to user that they should add a domain.
        AppConfig.GetActiveDoms()
        If AppConfig.DomListActive.Count = 0 Then
            ' The default button is No, and any answer but Yes cancels the close.
            If MessageBox.Show("The website and central service will not fuction without a domain properly configured" + ControlChars.CrLf + ControlChars.CrLf +
                               "Are you sure you want to exit without configuring a domain?", "No domain configured",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' These two paths are saved without asking once the close goes ahead.
        If CustomTabSFDirty Then
            'Save the new path to the WebPages folder
            AppConfig.SaveDBSettings(AppConfig.DBSettingIdx.ASPNETAppPath, AppConfig.DBSettingIdx.ASPNETAppPathUserOld, DB1Ents)
        End If
        If CustomTabCFDirty Then
            'Save the new path to the custom files folder
            AppConfig.SaveDBSettings(AppConfig.DBSettingIdx.CustomFilePath, AppConfig.DBSettingIdx.CustomFilePathUserOld, DB1Ents)
        End If

        ' The reminder is shown only when v2Import is blank.
        If String.IsNullOrWhiteSpace(v2Import) Then
            'Let user know they have to restart SSPR
            MessageBox.Show("The SSPR ASP.NET Application Pool and SSPR Central Service must both be restarted before they will start using any changed settings",
                            "Restart Reminder")
        End If


        'v3.3 User settings for EntryMaint
        ' EntryMaint - Delete Queue Notification
        My.Settings.EMDelQ = CkbEMDelQs.Checked
        My.Settings.EMDelQFName = tbEMDelQFN.Text
        My.Settings.EMDelQSubj = tbEMDelQsSubj.Text
        My.Settings.EMDelQBody = EMDelQBody

        ' DelMgr - User Deleted Notification
        My.Settings.EMRemoved = ckbEMRemove.Checked
        My.Settings.EMRemFName = tbEMRemFN.Text
        My.Settings.EMRemSubj = tbEMRemoveSubj.Text
        My.Settings.EMRemBody = EMRemBody

        ' DelMgr - Account Disabled / Enabled
        My.Settings.EMDisabled = ckbEMDisabled.Checked
        My.Settings.EMEnabled = ckbEMEnabled.Checked

        ' Nothing assigned above is persisted until this Save. A close that was cancelled returned
        ' earlier and keeps none of these settings.
        My.Settings.Save()

    End Sub

    Private Function WarnReMissingVals() As Boolean

        Dim rc As DialogResult

        rc = MessageBox.Show("Some required values have not been provided. SSPR will not function properly unless all required values are specified. " +
                                   "Click Cancel to cancel navigation or Click OK to leave required values undefined. " +
                                   "Missing required value(s) are highlighted in red.",
                                   "Missing Required Value", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        ' Cancel, including closing the box with its X button, returns True and so cancels the
        ' navigation. The default button is Cancel.
        If rc = Windows.Forms.DialogResult.Cancel Then Return True
        Return False
    End Function


    Private Sub f1Maint_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The process exit code is whatever _exitCode holds when the form closes.
        Environment.ExitCode = _exitCode
        Trace.WriteLine("FormClosed with ExitCode=" + _exitCode.ToString)

    End Sub

    Private Function AskSave() As Boolean


        Dim rc As DialogResult

        rc = MessageBox.Show("WARNING - Unsaved changes will be discarded." + ControlChars.CrLf + ControlChars.CrLf + _
                             "Make your " + tc1.SelectedTab.Text + "-tab changes permanent by saving them to the database?",
            "Changes not yet saved", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

        ' True means cancel, and closing the box counts as Cancel. An exception from
        ' SaveChangesToDB on Yes propagates to the caller.
        If rc = Windows.Forms.DialogResult.Cancel Then Return True
        If rc = Windows.Forms.DialogResult.Yes Then SaveChangesToDB()
        Return False
    End Function

    Private Sub SetupGridColors(ByRef dgv As DataGridView)

        Dim s As My.MySettings = My.Settings

        dgv.DefaultCellStyle.BackColor = s.GridBackClr
        dgv.AlternatingRowsDefaultCellStyle.BackColor = s.GridBackClrAlt
    End Sub

    Private Sub SetupDGVsColumnOrder()
        Dim dgv As DataGridView
        dgv = dgvConfig
        With dgv
            'Preferred Order = Required,Export,Integrity,Disabled,DispOrder,Name,Value,Desc,DescUpdated,KeysInvcnt
            .Columns(1).DisplayIndex = 0    'Required
            .Columns(0).DisplayIndex = 1    'Export
            .Columns(2).DisplayIndex = 2    'Integrity
            .Columns(3).DisplayIndex = 3    'Disabled
            .Columns(7).DisplayIndex = 4    'Dispord
            .Columns(8).DisplayIndex = 5    'Name
            .Columns(9).DisplayIndex = 6    'Value
            .Columns(5).DisplayIndex = 7    'Desc
            .Columns(4).DisplayIndex = 8    'DescUpdated
            .Columns(6).DisplayIndex = 9    'KeysInvcnt
            .Columns(10).DisplayIndex = 10  'Keys Rotated
        End With

        dgv = dgvCQs
        With dgv
            'Preferred Order = Disabled,DispOrder,Question,Orig DispOrder,Orig Question,Id,IsNew,IsDeleted,DeleteTime
            .Columns(9).DisplayIndex = 0    'Disabled
            .Columns(1).DisplayIndex = 1    'DispOrder
            .Columns(2).DisplayIndex = 2    'Question
            .Columns(4).DisplayIndex = 3    'OrigDispOrder
            .Columns(5).DisplayIndex = 4    'OrigQuestion
            .Columns(7).DisplayIndex = 7    'IsNew
            .Columns(8).DisplayIndex = 8    'IsDeleted
            .Columns(6).DisplayIndex = 9    'DeleteTime
            .Columns(0).DisplayIndex = 6    'Id
            .Columns(3).DisplayIndex = 10   'DeleteTimeLiteral
            .Columns(10).DisplayIndex = 5   'DeleteTimeRel
        End With

        dgv = dgvDomAlias
        With dgv
            'Preferred Order = Disabled,DispOrder,AliasName,DID,DomainName,AID,IsNew,IsDeleted
            .Columns(2).DisplayIndex = 0    'Disabled
            .Columns(0).DisplayIndex = 1    'DispOrder
            .Columns(3).DisplayIndex = 2    'AliasName
            .Columns(4).DisplayIndex = 3    'DID
            .Columns(5).DisplayIndex = 4    'DomainName
            .Columns(1).DisplayIndex = 5    'AID
            .Columns(6).DisplayIndex = 6    'IsNew
            .Columns(7).DisplayIndex = 7    'IsDeleted
        End With

        dgv = dgvDoms
        With dgv
            'Predered Order = Disabled,DispOrder,NetBIOSNameFull,DomainName,Server,ContainerDN,Username,Pwd,IsNew,IsDeleted,ID,ContextOptions,ContextType
            .Columns(0).DisplayIndex = 0    'Disabled
            .Columns(1).DisplayIndex = 1    'DispOrder
            .Columns(2).DisplayIndex = 2    'NetBIOSNameFull
            .Columns(10).DisplayIndex = 3    'DomainName
            .Columns(3).DisplayIndex = 4    'Server
            .Columns(4).DisplayIndex = 5    'ContainerDN
            .Columns(5).DisplayIndex = 6    'Username
            .Columns(7).DisplayIndex = 7    'Pwd
            .Columns(6).DisplayIndex = 8    'IsNew
            .Columns(8).DisplayIndex = 9    'IsDeleted
            .Columns(9).DisplayIndex = 10    'ID
            .Columns(11).DisplayIndex = 11  'ContextOptions
            .Columns(12).DisplayIndex = 12  'ContextType
        End With

    End Sub

    Private Sub AddCfds()

        Dim tlp As TableLayoutPanel = Me.TableLayoutPanel1
        Dim cfdx As f1Maint.cfdData
        Dim cfd As CustomFileDisplay
        Dim tag As f1Maint.FilespecData
        Dim ctl As Control

        With tlp
            'If TableLayoutPanel1 was prevoiusly loaded, get rid of all the controls in it first...
            Do While .Controls.Count > 0
                .Controls(0).Dispose()
            Loop
            .Controls.Clear()
            .RowCount = 0

            For Each cfdx In cfds
                cfd = New CustomFileDisplay
                cfd.Name = cfdx.Name
                cfd.gb.Text = cfdx.GbName
                'Using a struct for the TAG means we avoid issues with nulls (vs class-objects)
                tag = New f1Maint.FilespecData
                tag.FilespecID = cfdx.ID
                tag.Md5ID = cfdx.Md5ID
                tag.SFName = cfdx.Fname
                tag.img = cfdx.img
                cfd.Tag = tag
                'The groupbox needs a reference to the CustomTab
                cfd.gb.Tag = cfd
                'The contained controls also need that reference
                For Each ctl In cfd.gb.Controls
                    ' Only direct children of gb are tagged. Controls nested deeper keep their own
                    ' Tag.
                    ctl.Tag = cfd
                Next

                AddHandler cfd.btnImport.Click, AddressOf btnImportFile_Click
                AddHandler cfd.btnPreview.Click, AddressOf btnPreviewFile_Click
                AddHandler cfd.btnRemove.Click, AddressOf btnRemove_Click

                ' One row is added for each display, before the display is placed.
                .RowCount += 1
                .Controls.Add(cfd)
            Next
        End With

    End Sub

    Private Sub tc1_Deselected(sender As Object, e As System.Windows.Forms.TabControlEventArgs) Handles tc1.Deselected
        ' Per-tab edit tracking is cleared so the next tab starts with no pending display-order or
        ' disabled-row change.
        cdo = 0
        ndo = 0

        displayOrderChanged = False

        'v3.2 If deselecting from config tab, re-init the original disable value in case the user wants to change it again after re-selecting it
        cid = 0
        disabledRow = False
    End Sub

    Private Sub tc1_Deselecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles tc1.Deselecting

        ' e.TabPageIndex is the tab being left, and setting e.Cancel keeps the user on it.
        If e.TabPageIndex = 0 Then  'Init WS Config tab

            If ReqdConfigValMissing() Then
                'There are missing required values, askuser if they are OK with this
                e.Cancel = WarnReMissingVals() 'Cancel if User responded that they wanted to Cancel
                If e.Cancel Then Exit Sub
            End If

            'Check for unsaved modifications
            If DirtyCfg() Then e.Cancel = AskSave()
        ElseIf e.TabPageIndex = 3 Then  'Init Canned Questions tab
            'Check for unsaved modifications
            If DirtyCQ() Then e.Cancel = AskSave()
        ElseIf e.TabPageIndex = 1 Then  'Init Domains tab
            'Check for unsaved modifications
            If DirtyDom() Then e.Cancel = AskSave()
        ElseIf e.TabPageIndex = 2 Then  'Init Domain Alias tab
            'Check for unsaved modifications
            If DirtyDA() Then e.Cancel = AskSave()
        End If

    End Sub

    Private Sub btnSaveChanges_Click(sender As System.Object, e As System.EventArgs) _
                                         Handles btnCQsSaveChanges.Click, btnCfgSave.Click, btnDomSave.Click


        SaveChangesToDB()

        ' SaveChangesToDB has already reloaded the grids. The canned-question button also
        ' refreshes the question list held by AppConfig.
        If sender Is btnCQsSaveChanges Then
            Call AppConfig.GetCQs(DB1Ents)
        End If

    End Sub
    Protected Friend Sub SaveChangesToDB()

        Dim cid As Integer
        Dim val As String
        Dim dv As domval    'DBcurDoms' Domain

        ' Validate commits the edit in the focused cell, so a value that was typed but whose cell
        ' was never left is still included.
        Me.Validate()   'Force a final validation regardless of focus

        Try
            Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)
            Crypto.GetAppKeys(Crypto.ak1, Crypto.ak2, "Application configuration inconsistency detected: check ConfigID.Count")

            Try
                Dim cfgs As BindingList(Of Config) = bsConfig.List
                Dim hc As cfgval
                ' Only rows whose bound value differs from the DBcurCfgs snapshot are encrypted
                ' and written. Unchanged rows are left alone.
                For Each cfgx In DBcurCfgs
                    hc = cfgx
                    val = hc.val
                    cid = hc.Iid
                    Dim cfg = cfgs.FirstOrDefault(Function(iid) iid.Iid = cid)
                    If cfg.StrValue <> val Then
                        'The field is configurable and has changed

                        'Now convert blank strings to empty strings - when we read the rows for encryption (later), the SP selects non-null rows and
                        '  we don't want blank strings appearing in prior rows as being encrypted (e.g. reporting blank is encrypted)
                        If String.IsNullOrWhiteSpace(cfg.StrValue) Then
                            cfg.StrValue = String.Empty
                        End If

                        'db do encryption
                        encryptCfg(DB1Ents, cfg)
                    End If
                Next
            Catch ex As Exception
                Dim ex2 As New ApplicationException("Error encrypting application configuration", ex)
                Gbl.EL1.WriteEntry(ex2.ToString, EventLogEntryType.Error)
                Throw ex2
            End Try

            Try
                Dim cfgs As BindingList(Of Config) = blDBConfigFull
                For Each v1 In DBcurIntegs
                    Dim hi As cfgval = v1
                    cid = hi.Iid
                    ' blDBConfigFull is indexed by position using the Iid. This works only while
                    ' each row's position equals its Iid.
                    Dim cfg = cfgs(cid)
                    If v1.val <> cfg.StrValue Then
                        'The field has changed

                        'Now convert blank strings to empty strings - when we read the rows for encryption (later), the SP selects non-null rows and
                        '  we don't want blank strings appearing in prior rows as being encrypted (e.g. reporting blank is encrypted)
                        If String.IsNullOrWhiteSpace(cfg.StrValue) Then
                            cfg.StrValue = String.Empty
                        End If

                        'db do encryption
                        encryptCfg(DB1Ents, cfg)
                    End If
                Next
            Catch ex As Exception
                Dim ex2 As New ApplicationException("Error encrypting application integrity", ex)
                Gbl.EL1.WriteEntry(ex2.ToString, EventLogEntryType.Error)
                Throw ex2
            End Try

            Try
                Dim FsBL As BindingList(Of Config) = bsFSpec.List

                For Each hs In DBcurFSpecs
                    Dim fs As cfgval = hs
                    cid = fs.Iid
                    Dim cfg = FsBL.FirstOrDefault(Function(i) i.Iid = cid)
                    ' File-spec values are encrypted as they stand, without the blank-to-empty
                    ' step used for the other settings.
                    If fs.val <> cfg.StrValue Then
                        'db do encryption
                        encryptCfg(DB1Ents, cfg)
                    End If
                Next
            Catch ex As Exception
                Dim ex2 As New ApplicationException("Error encrypting application customizations", ex)
                Gbl.EL1.WriteEntry(ex2.ToString, EventLogEntryType.Error)
                Throw ex2
            End Try

            Try
                Dim blDom As BindingList(Of Domain) = bsDomain.List
                For Each hd As Domain In blDom

                    dv = DBcurDoms.FirstOrDefault(Function(i) i.Iid = hd.Iid)
                    If CheckDom(dv, hd) Then

                        'The domain has changed - encrypt it and put it back in the DB
                        encryptDom(DB1Ents, hd)
                    End If
                Next
            Catch ex As Exception
                Dim ex2 As New ApplicationException("Error encrypting domain configuration", ex)
                Gbl.EL1.WriteEntry(ex2.ToString, EventLogEntryType.Error)
                Throw ex2
            End Try

        Catch ex As Exception
            ' The inner blocks have already logged and wrapped their error, so one failure gives
            ' two event log entries and a doubly wrapped exception.
            Dim ex2 As New ApplicationException("Error saving changes to DB", ex)
            Gbl.EL1.WriteEntry(ex2.ToString, EventLogEntryType.Error)
            Throw ex2
        Finally
            'Clear the keys from memory
            If Crypto.k1 IsNot Nothing Then For i As Integer = 0 To (Crypto.k1.Length - 1) Step 1 : Crypto.k1(i) = Nothing : Next
            If Crypto.k2 IsNot Nothing Then For i As Integer = 0 To (Crypto.k2.Length - 1) Step 1 : Crypto.k2(i) = Nothing : Next
            If Crypto.ak1 IsNot Nothing Then For i As Integer = 0 To (Crypto.ak1.Length - 1) Step 1 : Crypto.ak1(i) = Nothing : Next
            If Crypto.ak2 IsNot Nothing Then For i As Integer = 0 To (Crypto.ak2.Length - 1) Step 1 : Crypto.ak2(i) = Nothing : Next
        End Try

        'Save changes
        DB1EntsSaveChanges(DB1Ents)

        'Close the context once and for all, then reload the data
        DB1Ents.Dispose()
        DB1Ents = Nothing

        LoadDataCQs()       ' CannedQuestions
        LoadDataConfig()    ' CustomPages outside of the actual tabs, Filespecs, Config, Integrity
        LoadDataDoms()
        LoadDataDomAliases()

    End Sub

    Protected Friend Shared Sub DB1EntsSaveChanges(ByRef Dbes As Database1Entities)

        Try
            Dbes.SaveChanges()
        Catch ex As System.Data.Entity.Validation.DbEntityValidationException
            Gbl.EL1.WriteEntry("DbEntityValidationException in SaveChangesToDB - Details follow:", EventLogEntryType.Error)
            Dim msg As String
            For Each eve In ex.EntityValidationErrors
                msg = String.Format("Entity type={0} state={1} validation error:",
                                    eve.Entry.Entity.GetType().Name, eve.Entry.State)
                Gbl.EL1.WriteEntry(msg, EventLogEntryType.Error)
                For Each ve In eve.ValidationErrors
                    msg = String.Format("Property={0} Value={1} Error={2}", ve.PropertyName,
                                        eve.Entry.CurrentValues.GetValue(Of Object)(ve.PropertyName),
                                        ve.ErrorMessage)
                    Gbl.EL1.WriteEntry(msg, EventLogEntryType.Error)
                Next
            Next
            ' The new exception carries no inner exception, so the validation details exist only
            ' in the event log. Exceptions other than DbEntityValidationException pass through
            ' unchanged.
            Throw New ApplicationException("Error in DB1Ents.SaveChanges - See Eventlog")
        End Try

    End Sub

    Protected Friend Shared Sub encryptDom(ByRef dbes As Database1Entities, ByRef nd As Domain)
        Dim Log4 As ILog = mLog4.Log4
        Log4.Debug(String.Format("Doing encryptDom for nd.ID={0} CO={1}", nd.Iid.ToString, nd.ContextOptions.ToString))

        Dim bData() As Byte
        Dim Server() As Byte
        Dim ContainerDN() As Byte
        Dim Username() As Byte
        Dim Password() As Byte
        Dim j As Integer

        Dim FieldLen As Integer
        Dim OffsetPwd As Integer
        Dim DataLen As Integer
        Dim CDNLen As Integer
        Dim iDataLen As Integer
        Dim DataPos As Integer
        Dim mv As Integer

        Dim ObjectParameter As New System.Data.Entity.Core.Objects.ObjectParameter("RowsAffected", GetType(Integer))
        Dim Stat1 As Integer
        Dim retNewFlag As Boolean
        Dim retDomID As Integer

        retDomID = 0
        retNewFlag = False
        ObjectParameter.Value = 0

        '  Domain Configuration table

        If nd.Iid = Nothing Then  'This is a new domain, do the DB insert

            Log4.Debug("Doing udpDomainUpsert")
            'Make this single Insert call always happen in order to get a {key} to use for any enc data
            Dim dusrs As List(Of udpDomainUpsert_Result) = dbes.udpDomainUpsert(nd.DomainName, nd.Idisabled, nd.IdisplayOrder, nd.BData, ObjectParameter).ToList
            Log4.Debug("dusrs.Count=" + dusrs.Count.ToString + " ra=" + ObjectParameter.Value.ToString)
            If dusrs.Count > 0 Then
                With dusrs(0)
                    retDomID = .retDomID
                    retNewFlag = .retNewFlag <> 0
                    Stat1 = .retStsValue1
                End With
            End If

            Log4.Debug(String.Format("Added domain with NewFlag={0} Sts1={1} DomI={2}", retNewFlag.ToString, Stat1.ToString, retDomID.ToString))
            ' retDomID stays 0 when the upsert returns no rows, so an empty result also throws
            ' here.
            If (Stat1 <> 0) OrElse (retDomID <= 0) Then Throw New ApplicationException(String.Format("Error 1 adding domain NewFlag {0} Sts1 {1} DomID {2}", retNewFlag.ToString, Stat1.ToString, retDomID.ToString))
            ' The row exists now: the entity takes its ID and is no longer Added, so SaveChanges
            ' stores the BData below in that row instead of inserting the domain a second time.
            nd.Iid = retDomID
            dbes.Entry(nd).State = EntityState.Unchanged
        Else
            retDomID = nd.Iid
        End If

        Log4.Debug("Encode BData nd.Server=" + nd.Server)
        Server = Encoding.Unicode.GetBytes(nd.Server)
        Log4.Debug("Encode BData nd.ContainerDN=" + nd.ContainerDN)
        ContainerDN = Encoding.Unicode.GetBytes(nd.ContainerDN)
        Log4.Debug("Encode BData nd.Username=" + nd.Username)
        Username = Encoding.Unicode.GetBytes(nd.Username)
        ' The password is not written to the debug log, unlike the three fields above.
        Password = Encoding.Unicode.GetBytes(nd.Password)

        ' Record layout: byte 0 is ContextType, byte 1 is the ContextOptions index, bytes 2-5 are
        ' the byte lengths of server, container DN, username and password, bytes 6-7 are the port,
        ' and the four fields follow in that order from byte 8. Anything that decodes bData
        ' depends on this order.
        OffsetPwd = Username.Length
        FieldLen = Password.Length
        DataLen = Server.Length
        CDNLen = ContainerDN.Length
        iDataLen = OffsetPwd + FieldLen + DataLen + CDNLen + dlDom.Server
        Log4.Debug("Encode BData idatalen=" + iDataLen.ToString)

        ' ReDim takes the upper bound, so bData holds iDataLen + 1 bytes and the last one stays
        ' zero. Example: Server "dc1" (6 bytes), empty ContainerDN (0), Username "u" (2) and
        ' Password "pw" (4) give iDataLen = 2 + 4 + 6 + 0 + 8 = 20 and a 21-byte array.
        ReDim bData(iDataLen)

        'THE STATIC ID
        Log4.Debug("Encode BData ContextType=" + nd.ContextType.ToString)
        ' CByte throws if ContextType is outside 0 to 255.
        bData(dlDom.ContextType) = CByte(nd.ContextType)
        'THE GETCONTEXT OPTION
        Log4.Debug("Encode BData ContextOptions=" + nd.ContextOptions.ToString)
        mv = nd.ContextOptions

        'The ContextOptions value is stored as its index in COcvt, in a single byte
        '  if the value is not on the list, throw an exception
        j = Array.IndexOf(AppConfig.COcvt, mv)
        Log4.Debug(String.Format("Storing ContextOptions={0} as {1}", nd.ContextOptions.ToString, j.ToString))

        If j < 0 Then Throw New ArgumentException("Bad ContextOptions value=" + nd.ContextOptions.ToString)
        bData(dlDom.ContextOpt) = CByte(j)

        Log4.Debug("Encode BData LenServ")
        ' Each length is stored in one byte, so CByte throws OverflowException if any field
        ' encodes to more than 255 bytes, which is more than 127 UTF-16 characters.
        bData(dlDom.LenServer) = CByte(DataLen)
        bData(dlDom.LenCont) = CByte(CDNLen)
        bData(dlDom.LenUN) = CByte(OffsetPwd)
        ' Only the first two bytes from BitConverter are copied for the port. On a little-endian
        ' machine those are its low 16 bits.
        bData(dlDom.LenPW) = CByte(FieldLen)
        'THE PORT NUMBER
        Array.Copy(BitConverter.GetBytes(nd.Port), 0, bData, dlDom.Port, 2)

        'THE SERVER
        DataPos = dlDom.Server
        Array.Copy(Server, 0, bData, DataPos, DataLen)
        DataPos = DataPos + DataLen
        'THE CONTAINER DN
        Array.Copy(ContainerDN, 0, bData, DataPos, CDNLen)
        DataPos = DataPos + CDNLen
        'THE USER NAME
        Array.Copy(Username, 0, bData, DataPos, OffsetPwd)
        DataPos = DataPos + OffsetPwd
        'THE PASSWORD
        Array.Copy(Password, 0, bData, DataPos, FieldLen)

        Log4.Debug("Encode BData EncryptRecord")
        Crypto.EncryptRecord(retDomID, bData, Crypto.k1, Crypto.k2, nd.BData)

    End Sub

    ''' <summary>
    ''' Config rows 224 to 227 and 234 are encrypted with the app keys, all others with the master
    ''' keys: encryptCfg and LoadDataConfig both ask here.
    ''' </summary>
    Private Shared Function UsesAppKeys(id As Integer) As Boolean
        Return (id >= 224 AndAlso id <= 227) OrElse (id = 234)
    End Function

    Private Sub encryptCfg(ByRef DB1Ents As Database1Entities, cfg As Config)
        Dim id = cfg.Iid
        Dim fv = cfg.StrValue
        Dim bytes() As Byte
        Dim ba() As Byte
        Dim rs As ObjectResult(Of udpConfigSet_Result)

        'Encrypt the bytes
        bytes = Nothing

        ' InternalUse values hold Base64 text and are encrypted as the decoded bytes. Every other
        ' type is encrypted as UTF-16. Convert.FromBase64String throws FormatException on text
        ' that is not valid Base64.
        If cfg.DType <> ConfigIDs.DBDtypes.InternalUse.ToString Then
            ba = Encoding.Unicode.GetBytes(fv)
        Else
            ba = Convert.FromBase64String(fv)
        End If
        Dim ak As Boolean = UsesAppKeys(id)
        Crypto.EncryptRecord(id, ba, If(ak, Crypto.ak1, Crypto.k1), If(ak, Crypto.ak2, Crypto.k2), bytes)

        'Save the changes
        rs = DB1Ents.udpConfigSet(id, bytes)
        ' The empty loop reads the result through, because an ObjectResult can be enumerated only
        ' once.
        For Each r In rs
        Next
    End Sub


    Private Function DirtyCQ() As Boolean
        Dim cq As CannedQuestion

        Dim blCQs As BindingList(Of CannedQuestion) = bsCQs.List

        ' A different count means a question was added or removed, which is dirty without any
        ' field comparison.
        If DBcurCQvals.Count <> blCQs.Count Then Return True

        For Each cqv In DBcurCQvals
            ' Rows are matched by ID. A snapshot ID with no matching row in the list counts as dirty.
            cq = blCQs.FirstOrDefault(Function(i) i.Iid = cqv.iid)
            If IsNothing(cq) Then Return True
            With cqv
                If .Idisabled <> cq.Idisabled Then Return True
                If .IdisplayOrder <> cq.IdisplayOrder Then Return True
                If .val <> cq.Question Then Return True
                If .deltim <> cq.DeleteTime Then Return True
            End With
        Next

        Return False
    End Function

    Private Function DirtyDA() As Boolean
        Dim da As DomainAlias

        Dim blDAs As BindingList(Of DomainAlias) = bsDomAlias.List

        If DBcurDAs.Count <> blDAs.Count Then Return True

        For Each dav In DBcurDAs
            ' Aliases are matched by ID. A snapshot ID with no matching row in the list counts as
            ' dirty.
            da = blDAs.FirstOrDefault(Function(i) i.Iid = dav.Iid)
            If IsNothing(da) Then Return True
            With dav
                If .Idisabled <> da.Idisabled Then Return True
                If .IdisplayOrder <> da.IdisplayOrder Then Return True
                If .AliasName <> da.[Alias] Then Return True
                If .DID <> da.DomainID Then Return True
            End With
        Next

        Return False ' None are dirty
    End Function

End Class
