Option Explicit On
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Text

Partial Public Class f1Maint
    Inherits Form

    Private Function DirtyDom() As Boolean
        Dim bldom As BindingList(Of Domain) = bsDomain.DataSource
        ' A count difference catches rows that were added or deleted before any per-row comparison
        ' is made.
        If DBcurDoms.Count <> bldom.Count Then Return True
        For Each dval In DBcurDoms
            Dim d As Domain = bldom.FirstOrDefault(Function(x) x.Iid = dval.Iid)
            If CheckDom(dval, d) Then Return True
        Next
        Return False
    End Function
    Private Function CheckDom(ByRef cval As domval, ByRef v As Domain) As Boolean
        ' A row missing on either side counts as a change.
        If IsNothing(v) Then Return True
        If IsNothing(cval) Then Return True
        If cval.dnam <> v.DomainName Then Return True
        If cval.ContainerDN <> v.ContainerDN Then Return True
        If cval.ContextOptions <> v.ContextOptions Then Return True
        If cval.ContextType <> v.ContextType Then Return True
        If cval.Idisabled <> v.Idisabled Then Return True
        If cval.IdisplayOrder <> v.IdisplayOrder Then Return True
        If cval.Password <> v.Password Then Return True
        If cval.Port <> v.Port Then Return True
        If cval.Server <> v.Server Then Return True
        If cval.Username <> v.Username Then Return True
        Return False ' no changes
    End Function
    Private Function DirtyCfg() As Boolean
        Dim blconfig As BindingList(Of Config) = bsConfig.List
        If DBcurCfgs.Count <> blconfig.Count Then Return True
        For Each cval In DBcurCfgs
            Dim c As Config = blconfig.FirstOrDefault(Function(x) x.Iid = cval.Iid)
            If IsNothing(c) Then Return True
            If cval.val <> c.StrValue Then Return True
            If cval.IdisplayOrder <> c.IdisplayOrder Then Return True
        Next
        Return False
    End Function
    Private Function ReqdConfigValMissing() As Boolean
        ' Required is only set during LoadDataConfig, so before the form has loaded nothing counts
        ' as missing.
        If formLoadedOK Then
            Dim blconfig As IList(Of Config) = bsConfig.List
            For Each cfg In blconfig
                If cfg.Required Then
                    If String.IsNullOrWhiteSpace(cfg.StrValue) Then Return True
                End If
            Next
        End If
        Return False
    End Function
    Private Sub LoadDataDoms()
        'configuration values are added manually to UI TB Guids, SvcAcctPass, configIds
        ' Table Domains is fully editable in UI.
        Dim blDom As BindingList(Of Domain) = Nothing
        Try 'load the entity data
            If (DB1Ents Is Nothing) Then DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
            DB1Ents.Domains.Load()
            ' load binding list
            blDom = DB1Ents.Domains.Local.ToBindingList()
        Catch ex As Exception
            MessageBox.Show($"Error loading Domains{vbCrLf}{ex.ToString()}", "Fatal error - application will exit")
            ' Returning here keeps a Nothing blDom from reaching the decrypt loop.
            Me.Close()
            Exit Sub
        End Try
        ' resolve values using the crypto master keys and update binding list records
        Dim keys() As Byte = Nothing
        ' First get the master keys, then for each domain record with encrypted data, decrypt it into the record's values
        Try
            Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)
            DBcurDoms.Clear()
            For inx As Integer = 0 To blDom.Count - 1
                Dim bld As Domain = blDom(inx)
                If Not IsNothing(bld.BData) Then
                    Try
                        ' Domains pass their Iid as the record id, as config rows do.
                        Crypto.DecryptRecord(bld.Iid, bld.BData, Crypto.k1, Crypto.k2, keys)
                        Dim UIDlen, PWlen, DNlen, Svrlen, indx As Integer
                        bld.ContextType = keys(dlDom.ContextType)
                        bld.ContextOptions = CUShort(AppConfig.COcvt(keys(dlDom.ContextOpt)))
                        ' Decrypted layout: byte 0 is ContextType, byte 1 is the options code,
                        ' bytes 2 to 5 are the byte lengths of Server, ContainerDN, Username and
                        ' Password, and bytes 6 and 7 are the port. The strings follow from offset
                        ' 8 as UTF-16, so each length is a byte count of at most 255 (127
                        ' characters).
                        Svrlen = keys(dlDom.LenServer) : DNlen = keys(dlDom.LenCont) : UIDlen = keys(dlDom.LenUN) : PWlen = keys(dlDom.LenPW)
                        bld.Port = BitConverter.ToUInt16(keys, dlDom.Port)
                        indx = dlDom.Server ' byteoffset into tmpdata
                        ' Each string starts where the previous one ended. For example, with
                        ' Svrlen=20 and DNlen=40, Server is bytes 8-27, ContainerDN is bytes 28-67
                        ' and Username starts at 68.
                        bld.Server = Encoding.Unicode.GetString(keys, indx, Svrlen) : indx += Svrlen
                        bld.ContainerDN = Encoding.Unicode.GetString(keys, indx, DNlen) : indx += DNlen
                        bld.Username = Encoding.Unicode.GetString(keys, indx, UIDlen) : indx += UIDlen
                        bld.Password = Encoding.Unicode.GetString(keys, indx, PWlen)
                        AddNewCDom(bld)

                    Catch ex As Exception
                        ' A record that fails to decrypt is skipped without being logged or
                        ' rethrown. It is also left out of DBcurDoms, as is any domain with no
                        ' BData, so DirtyDom will see a count mismatch for it.
                        Dim appex As New ApplicationException($"Exception decrypting domain id={bld.Iid}", ex)
                        Continue For ' next domain
                    End Try
                End If
            Next

        Catch ex As Exception
            Dim appEx As New ApplicationException($"Exception reading domains from database", ex)
            mLog4.Log4.Error(appEx.ToString, ex)
            Throw appEx
        Finally
            ' wipe crypto keydata
            If Not IsNothing(Crypto.k1) Then For i As Integer = 0 To Crypto.k1.Length - 1 : Crypto.k1(i) = 0 : Next
            If Not IsNothing(Crypto.k2) Then For i As Integer = 0 To Crypto.k2.Length - 1 : Crypto.k2(i) = 0 : Next
        End Try
        ' load Domain ext for winform
        bsDomain.DataSource = blDom
        bsDomain.ResetBindings(False)
        ' DomListFull is a copy taken at load time. Later additions must be appended to it
        ' separately.
        AppConfig.DomListFull = blDom.ToList
        AppConfig.GetActiveDoms()
    End Sub
    Private Sub AddNewCDom(ByRef dom As Domain)
        ' create a copy of the domain values, add to the list
        Dim newVal As New domval
        newVal.ContainerDN = dom.ContainerDN
        newVal.ContextOptions = dom.ContextOptions
        newVal.ContextType = dom.ContextType
        newVal.Idisabled = dom.Idisabled
        newVal.IdisplayOrder = dom.IdisplayOrder
        newVal.dnam = dom.DomainName
        newVal.Iid = dom.Iid
        newVal.Password = dom.Password
        newVal.Port = dom.Port
        newVal.Server = dom.Server
        newVal.Username = dom.Username
        DBcurDoms.Add(newVal)
    End Sub
    Private Sub LoadDataConfig()
        Dim strerr As String
        Dim blDBcurConfig As BindingList(Of Config) = Nothing
        Try 'load the entity data
            If DB1Ents Is Nothing Then DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
            DB1Ents.Configs.Load()
            ' load binding list
            blDBcurConfig = DB1Ents.Configs.Local.ToBindingList
            blDBConfigFull = blDBcurConfig
        Catch ex As Exception
            strerr = $"Exception loading Configs{vbCrLf}{ex.ToString()}"
            If Not IsNothing(ex.InnerException) Then
                strerr &= $"{vbCrLf}InnerException: {ex.InnerException.ToString()}"
            End If
            MessageBox.Show($"Error loading Configs{vbCrLf}{strerr}")
        End Try
        ' decrypt encrypted values; create Bindinglist of config, integrityChk, and filespec (encrypted columns)
        ' using IID, BValue, DType: Identify encrypted items and decrypt them using appkeys + master keys
        Dim keys() As Byte = Nothing
        Try
            Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)
            Crypto.GetAppKeys(Crypto.ak1, Crypto.ak2, "Application configuration inconsistency detected: check ConfigID.Count")
            DBcurCfgs.Clear()
            DBcurFSpecs.Clear()
            For inx As Integer = 0 To blDBcurConfig.Count - 1
                Dim cfg As Config = blDBcurConfig(inx) ' DBs
                If Not IsNothing(cfg.BValue) Then
                    Try
                        ' Rows 224 to 227 and 234 are decrypted with the app keys and all others
                        ' with the master keys. The record id is cfg.Iid, as encryptCfg uses.
                        If UsesAppKeys(cfg.Iid) Then ' encrypted with appkeys
                            Crypto.DecryptRecord(cfg.Iid, cfg.BValue, Crypto.ak1, Crypto.ak2, keys)
                        Else
                            Crypto.DecryptRecord(cfg.Iid, cfg.BValue, Crypto.k1, Crypto.k2, keys)
                        End If
                        If cfg.DType <> ConfigIDs.DBDtypes.InternalUse.ToString Then
                            cfg.StrValue = Encoding.Unicode.GetString(keys)
                        Else ' in start/stop method, the byte array contains milliseconds (long) so we want a byte by byte representation
                            cfg.StrValue = Convert.ToBase64String(keys)
                        End If
                    Catch ex As Exception
                        Dim ex2 As New ApplicationException("Exception reading application configuration ID=" & cfg.Iid.ToString & " from database", ex)
                        mLog4.Log4.Error(ex2.ToString, ex)
                        Throw ex2
                    End Try
                End If
                ' Every row gets a snapshot, encrypted or not. DirtyCfg compares only the
                ' DBcurCfgs snapshots, which cover the same DTypes that go into newcfg below, so
                ' the counts line up.
                Dim cval As New cfgval ' this is the edit val for config values
                cval.Iid = cfg.Iid : cval.val = cfg.StrValue : cval.IdisplayOrder = cfg.IdisplayOrder
                If cfg.DType = ConfigIDs.DBDtypes.IntegCheck.ToString Then
                    DBcurIntegs.Add(cval)
                ElseIf cfg.DType = ConfigIDs.DBDtypes.InternalUse.ToString OrElse cfg.DType = ConfigIDs.DBDtypes.Filespec.ToString Then
                    DBcurFSpecs.Add(cval)
                Else
                    DBcurCfgs.Add(cval)
                End If
            Next
        Catch ex As Exception
            Dim appEx As New ApplicationException("Exception reading application configuration from database", ex)
            mLog4.Log4.Error(appEx.ToString, ex)
            Throw appEx
        Finally
            ' wipe crypto keydata
            If Not IsNothing(Crypto.k1) Then For i As Integer = 0 To Crypto.k1.Length - 1 : Crypto.k1(i) = 0 : Next
            If Not IsNothing(Crypto.k2) Then For i As Integer = 0 To Crypto.k2.Length - 1 : Crypto.k2(i) = 0 : Next
            If Not IsNothing(Crypto.ak1) Then For i As Integer = 0 To Crypto.ak1.Length - 1 : Crypto.ak1(i) = 0 : Next
            If Not IsNothing(Crypto.ak2) Then For i As Integer = 0 To Crypto.ak2.Length - 1 : Crypto.ak2(i) = 0 : Next
        End Try
        ' bind the DBcurvals to bindinglist
        Dim newcfg As New BindingListView(Of Config)
        Dim fspecs As New BindingList(Of Config)
        ' separate cfg items and fspec items into separate lists
        ' add uidefaults and reqd flags to cfgs items
        For Each dbc As Config In blDBcurConfig
            If dbc.DType = ConfigIDs.DBDtypes.IntegCheck.ToString Then
                Continue For ' integritychecks are an array of enums, not directly maint
            ElseIf dbc.DType = ConfigIDs.DBDtypes.Filespec.ToString OrElse dbc.DType = ConfigIDs.DBDtypes.InternalUse.ToString Then
                fspecs.Add(dbc)
            Else
                ' cfgDflts needs an entry for every editable config Iid. DefaultValue and Required
                ' are not stored in the table and are filled in only here.
                Dim cdflt As ConfigDefault = cfgDflts(dbc.Iid) ' make sure to add a default setting for every config added (and handle new ID)
                dbc.DefaultValue = cdflt.val : dbc.Required = cdflt.reqd
                newcfg.Add(dbc)
            End If
        Next
        ' A display order above the row count is clamped to the count. With 12 rows, an order of
        ' 15 becomes 12, so two rows can end up sharing an order.
        Dim maxo = newcfg.Count
        For Each fc As Config In newcfg
            If fc.IdisplayOrder > maxo Then fc.IdisplayOrder = maxo
        Next
        ' Mono's grid fails to rebind while a refused value keeps its cell in edit: the edit goes.
        dgvConfig.CancelEdit()
        bsConfig.DataSource = newcfg
        bsConfig.ResetBindings(False)
        ' Under Mono a new data source drops the sort.
        UpdateSort(dgvConfig)
        bsFSpec.DataSource = fspecs
    End Sub
    Private Sub LoadDataCQs()
        Try 'load the entity data
            If (DB1Ents Is Nothing) Then DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
            DB1Ents.CannedQuestions.Load()
        Catch ex As Exception
            MessageBox.Show($"Error loading CannedQustions{vbCrLf}{ex.ToString()}")
        End Try
        ' load binding list
        Dim blCQs As BindingList(Of CannedQuestion) = DB1Ents.CannedQuestions.Local.ToBindingList()
        ' The snapshot is rebuilt on every load, so after a reload any comparison is made against
        ' the current database values.
        DBcurCQvals.Clear()
        For Each Q As CannedQuestion In blCQs
            Dim newq As New cqval
            newq.Iid = Q.Iid : newq.IdisplayOrder = Q.IdisplayOrder : newq.val = Q.Question : newq.Idisabled = Q.Idisabled : newq.deltim = Q.DeleteTime
            DBcurCQvals.Add(newq)
        Next
        bsCQs.DataSource = blCQs
        bsCQs.ResetBindings(False)
        ' Under Mono a new data source drops the sort.
        UpdateSort(dgvCQs)
    End Sub
    Private Sub LoadDataDomAliases()
        ' reload the Domain Aliases binding source.
        Dim dalist As BindingList(Of DomainAlias) = Nothing
        Try
            If (DB1Ents Is Nothing) Then DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
            DB1Ents.DomainAliases.Load()
            dalist = DB1Ents.DomainAliases.Local.ToBindingList
        Catch ex As Exception
            MessageBox.Show($"Error loading Domain Aliases{vbCrLf}{ex.ToString()}", "Fatal error - application will exit")
            Me.Close()
            Exit Sub
        End Try
        ' The snapshot is taken before binding so that it holds database values rather than edited
        ' ones.
        DBcurDAs.Clear()
        For Each da As DomainAlias In dalist
            Dim daval As New DAval
            daval.Iid = da.Iid : daval.AliasName = da.Alias : daval.DID = da.DomainID : daval.IdisplayOrder = da.IdisplayOrder : daval.Idisabled = da.Idisabled
            DBcurDAs.Add(daval)
        Next
        bsDomAlias.DataSource = dalist
        bsDomAlias.ResetBindings(False)
    End Sub
    Protected Friend Sub AddNewCQ2Grid(newcq As CannedQuestion)
        '        requires  ..just added as a new cq object
        '       ensures   newcq is in bsCQs
        '               and displayorder has been adjusted for matching rows

        Dim newdoindex As Integer = newcq.IdisplayOrder
        Dim bs As BindingSource = bsCQs
        Dim mcurmax As Integer = bs.Count
        ' The valid range is 1 to count+1, and count+1 appends with no shifting. With 5 rows and a
        ' new order of 3, rows 3, 4 and 5 become 4, 5 and 6.
        If newdoindex <= 0 OrElse newdoindex > mcurmax + 1 Then Throw New ArgumentException("Out-of-range ndo passed to AddNewQ2Grid")
        ' Validate commits any pending grid edit before display orders are shifted.
        Me.Validate()

        If newdoindex <= mcurmax Then ' not last row, push down every row as necessary
            For Each item As CannedQuestion In bs.List
                If item.IdisplayOrder >= newdoindex Then
                    item.IdisplayOrder += 1
                End If
            Next item
        End If
        ' has to go at the end of the list and then resort the grid
        DB1Ents.CannedQuestions.Add(newcq)
        UpdateSort(dgvCQs)
    End Sub
    Protected Friend Sub AddNewDom2Grid(nd As Domain)
        '        requires  ..just added as a new d object
        '       ensures   nd is in bsDomain
        '               and displayorder has been adjusted for matching rows

        Dim newdoindex As Integer = nd.IdisplayOrder
        Dim bs As BindingSource = bsDomain
        Dim mcurmax As Integer = bs.Count
        If newdoindex <= 0 OrElse newdoindex > mcurmax + 1 Then Throw New ArgumentException("Out-of-range ndo passed to AddNewDom2Grid")
        Me.Validate()

        If newdoindex <= mcurmax Then ' not last row, push down every row as necessary
            For Each item As Domain In bs.List
                If item.IdisplayOrder >= newdoindex Then
                    item.IdisplayOrder += 1
                End If
            Next item
        End If
        ' has to go at the end of the list and then resort the grid
        DB1Ents.Domains.Add(nd)
        ' DomListFull is a separate list from the binding source, so it has to be updated by hand
        ' and the active domains recalculated.
        AppConfig.DomListFull.Add(nd) ' add to full list
        AppConfig.GetActiveDoms()
        UpdateSort(dgvDoms)
    End Sub
    Public Sub AddNewDA2Grid(da As DomainAlias)
        '        requires  ..just added as a new da object
        '       ensures   da is in bsDomAlias
        '               and displayorder has been adjusted for matching rows

        Dim newdoindex As Integer = da.IdisplayOrder
        Dim bs As BindingSource = bsDomAlias
        Dim mcurmax As Integer = bs.Count
        If newdoindex <= 0 OrElse newdoindex > mcurmax + 1 Then Throw New ArgumentException("Out-of-range ndo passed to AddNewDA2Grid")
        Me.Validate()

        If newdoindex <= mcurmax Then ' not last row, push down every row as necessary
            For Each item As DomainAlias In bs.List
                If item.IdisplayOrder >= newdoindex Then
                    item.IdisplayOrder += 1
                End If
            Next item
        End If
        Dim sts As New Data.Entity.Core.Objects.ObjectParameter("RowsAffected", GetType(Integer))
        Dim mIDVal As Integer = 0
        Dim mNewFlag As Boolean = False, stsVal As Integer
        sts.Value = 0

        Try
            ' use the procedure to do all the work, then LoadDataDomAliases
            Dim retvals = DB1Ents.udpDomainAliasUpsert(da.DomainID, da.Alias, da.IdisplayOrder, da.Idisabled, sts)
            Dim v0 As udpDomainAliasUpsert_Result = retvals(0)
            mIDVal = v0.retIDVal
            mNewFlag = v0.retNewFlag
            stsVal = v0.retStsValue1
            ' A nonzero status or a non-positive id means the upsert failed, even if no exception
            ' was raised.
            If stsVal <> 0 OrElse mIDVal <= 0 Then
                Throw New ApplicationException(String.Format("Error 1 adding domain alias=|{3}| to database: NewFlag={0} Sts1={1} DomID={2}", mNewFlag.ToString, stsVal.ToString, da.DomainID.ToString, da.Alias))
            End If
        Catch ex As Exception
            ' This also wraps the ApplicationException thrown just above, so that message appears
            ' as the inner exception.
            Throw New ApplicationException(String.Format("Exception 1 adding domain alias=|{3}| to database: NewFlag={0} Sts1={1} DomID={2}", mNewFlag.ToString, stsVal.ToString, da.DomainID.ToString, da.Alias), ex)
        End Try
        LoadDataDomAliases()
        UpdateSort(dgvDomAlias)
    End Sub
    Private Sub UpdateSort(ByRef dgv As DataGridView)
        '        requires  dgv has binding source and columns have DataPropertyName
        '       ensures   sort is in place if colidx has a value
        Dim bs As BindingSource = CType(dgv.DataSource, BindingSource)
        ' With no column sorted in the grid (Mono sets none for a sort the binding source applies),
        ' the binding source's own sort is applied again.
        Dim dir = dgv.SortOrder, sort As String = If(dgv.SortedColumn?.DataPropertyName, bs.Sort)

        If dir <> SortOrder.None Then ' append either ASC or DESC to sort
            If dir = SortOrder.Ascending Then sort &= " ASC" Else sort &= " DESC"
        End If
        ' When the sort string is unchanged, clearing it first forces the list to re-sort so the
        ' new row moves to its display position.
        If bs.Sort = sort Then
            bs.SuspendBinding()
            bs.Sort = Nothing
        End If
        bs.Sort = sort
        bs.ResumeBinding()
    End Sub
    Private Sub UpdateDisplayOrder(ByRef bs As BindingSource, cdo As Integer, ndo As Integer)
        '        requires  0 <= ndo < bs.count
        '                and 1 <= cdo <= bs.count
        '       ensures   recval.displayorder has been adjusted for matching rows
        '                   recval   is RecID val, etc
        If cdo = ndo Then Exit Sub ' no need to update
        Dim mcurmax As Integer = bs.Count
        Dim mcid As Integer = cid

        ' An ndo past the end is clamped to the last position instead of being rejected.
        If ndo <= 0 Then
            Throw New ArgumentException("Out-of-range ndo passed to UpdateDisplayOrder")
        ElseIf ndo > mcurmax Then
            ndo = mcurmax
        End If
        If cdo <= 0 OrElse cdo > mcurmax Then
            Throw New ArgumentException("Out-of-range cdo passed to UpdateDisplayOrder")
        End If

        Dim lo = Math.Min(ndo, cdo)
        Dim hi = Math.Max(ndo, cdo)

        ' The edited row is found by Iid = cid, not by its order. Only rows whose order lies
        ' between lo and hi shift.
        For Each item As Ival In bs.List
            If item.Iid = mcid Then
                item.IdisplayOrder = ndo
            ElseIf item.IdisplayOrder <= hi AndAlso item.IdisplayOrder >= lo Then
                ' Moving up from 5 to 2: rows 2, 3 and 4 become 3, 4 and 5. Moving down from 2 to
                ' 5: rows 3, 4 and 5 become 2, 3 and 4.
                If ndo < cdo Then ' behind edit item
                    If item.IdisplayOrder >= ndo Then item.IdisplayOrder += 1
                Else ' ahead of edited item
                    If item.IdisplayOrder > cdo Then item.IdisplayOrder -= 1
                End If
            End If
        Next item
    End Sub
    ' Add objects
    Private Sub btnCQsAdd_Click(sender As Object, e As EventArgs) Handles btnCQsAdd.Click
        ' Only one add form exists at a time. A second click brings the existing form to the front
        ' instead of opening another.
        If IsNothing(f2AddQ) Then
            f2AddQ = New f2AddQ(Me)
            f2AddQ.Show()
        End If
        f2AddQ.BringToFront()
    End Sub
    Private Sub btnAddDA_Click(sender As Object, e As EventArgs) Handles btnAddDA.Click
        If IsNothing(f2AddDA) Then
            f2AddDA = New f2AddDA(Me)
            f2AddDA.Show()
        End If
        f2AddDA.BringToFront()
    End Sub
    Private Sub btnAddDom_Click(sender As Object, e As EventArgs) Handles btnAddDom.Click
        If IsNothing(f2AddD) Then
            f2AddD = New f2AddDomain(Me)
            f2AddD.Show()
        End If
        f2AddD.BringToFront()
    End Sub
    ' Discard changes - reload data from DB
    Private Sub btnDiscard_Click(sender As Object, e As EventArgs) Handles btnCQsDiscard.Click, btnCfgDiscard.Click, btnDomDiscard.Click
        ' Disposing the context drops unsaved edits on every tab, not just the tab whose button
        ' was clicked. LoadDataConfig runs first and creates the new context.
        DB1Ents.Dispose()
        DB1Ents = Nothing
        LoadDataConfig()
        LoadDataCQs()
        LoadDataDoms()
        LoadDataDomAliases()
    End Sub
    Private Sub IgnoreNonNumeric_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BindingNavigatorPositionItem.KeyPress, BindingNavigatorPositionItem1.KeyPress
        ' helper function to filter out non numeric chars while entering n in the Binding_Navigator items so the user can reposition the selected row.
        Dim numchars As String = "0123456789" & vbBack
        ' Only digits and backspace pass, so the position box accepts only a row number.
        If numchars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub
    Private Sub dgvCQs_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvCQs.CellBeginEdit
        Dim cq As CannedQuestion = CType(bsCQs(e.RowIndex), CannedQuestion)
        ' The row with Iid 0 cannot be edited in the grid.
        If cq.Iid = 0 Then
            MessageBox.Show("ID 0 is used internally and cannot be altered" & vbCrLf & vbCrLf _
                            & "Please use Config-tab option ID 2 ""AllowCustomQuestions"" to enable or disable users' own questions", "Unsupported operation")
            e.Cancel = True
        End If
    End Sub
    Private Sub dgvConfig_CellContextMenuStripNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs) Handles dgvConfig.CellContextMenuStripNeeded
        ' show ctx menu if these cells are selected: DefaultValue - enable reset to default option if
        ' neccessary, not selected otherwise
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If e.RowIndex >= 0 AndAlso dgv.GetCellCount(DataGridViewElementStates.Selected) > 0 Then
            Dim bs As BindingSource = CType(dgv.DataSource, BindingSource)
            ' Grid row indexes are used directly on bs.List, which holds only if the grid shows
            ' the binding source rows in the same sorted order.
            Dim sortedcfg As IList(Of Config) = bs.List
            Dim colidx As Integer = dgv.Columns("DefaultValue").Index
            For Each cell As DataGridViewCell In dgv.SelectedCells
                If cell.ColumnIndex = colidx Then
                    Dim cfg As Config = sortedcfg(cell.RowIndex)
                    ' The reset menu appears only when a selected DefaultValue cell belongs to a
                    ' row whose value differs from its default.
                    If cfg.StrValue <> cfg.DefaultValue Then
                        e.ContextMenuStrip = cmsConfigDefault
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub
End Class
