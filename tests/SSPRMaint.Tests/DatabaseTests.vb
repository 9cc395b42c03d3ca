Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports SSPRMaint

''' <summary>
''' Both tests share the FreshCatalog fixture's catalog, so each one adds its own domain and users
''' under different names and reads rows back by the keys it created.
''' </summary>
Public Class DatabaseTests
    Implements IClassFixture(Of FreshCatalog)

    ''' <summary>
    ''' Two saves are needed: the first fills d.Iid from the database, and the alias takes that key
    ''' as its DomainID, which would still be unset if both rows were added before one save.
    ''' </summary>
    Private Shared Function NewDomain(db As Database1Entities, name As String, aliasName As String) As Domain
        Dim d As New Domain With {.DomainName = name, .IdisplayOrder = 1}
        db.Domains.Add(d)
        db.SaveChanges()
        db.DomainAliases.Add(New DomainAlias With {.Alias = aliasName, .DomainID = d.Iid, .IdisplayOrder = 1})
        db.SaveChanges()
        Return d
    End Function

    <Fact>
    Public Sub FreshCatalogIsAtVersion37AndEveryDbSetIsReadAndWritten()
        ' cq, dom and usr are declared outside the first context so that the second context can
        ' look up the keys the first one saved.
        Dim dom As Domain, cq As New CannedQuestion With {.Question = "First pet?", .IdisplayOrder = 1}, usr As User
        Using DB1Ents As New Database1Entities(Gbl.DB1EConnectionString)
            ' As f1Maint_Load checks the schema version on the context's own connection.
            Dim conn As IDbConnection = DB1Ents.Database.Connection
            ' The connection is opened by hand so that the command made from it can run;
            ' SettingsTableExists is given the command, not the connection.
            conn.Open()
            Using cmd As IDbCommand = conn.CreateCommand
                Assert.True(VersionManager.SettingsTableExists(cmd))
                cmd.CommandText = "SELECT Value FROM dbo.Settings WHERE Name = 'Version'"
                Assert.Equal("37", CStr(cmd.ExecuteScalar()))
            End Using
            ' LoadDataConfig and CfgCvt* read a Config by its list position, which must be its Iid.
            DB1Ents.Configs.Load()
            Dim cfgs As List(Of Config) = DB1Ents.Configs.Local.ToList
            ' Load order must match the keys, 0 to 255, so that cfgs(i) is the row whose Iid is i;
            ' cfgs(207) is the config with Iid 207.
            Assert.Equal(256, cfgs.Count)
            Assert.Equal(Enumerable.Range(0, 256), cfgs.Select(Function(c) c.Iid))
            Assert.Equal("Filespec", cfgs(ConfigIDs.ConfigID.MotdAU).DType)
            Assert.Equal("IntegCheck", cfgs(207).DType)

            dom = NewDomain(DB1Ents, "CORP", "corp.example")
            DB1Ents.CannedQuestions.Add(cq)
            usr = New User With {.UserName = "jdoe", .DomainID = dom.Iid, .Email = "jdoe@corp.example"}
            DB1Ents.Users.Add(usr)
            ' This changes a stored, tracked row, so the second context can show that updates
            ' reach the database as well as inserts.
            cfgs(6).IdisplayOrder = 40
            DB1Ents.SaveChanges()
            ' Keys and the times the database sets come back into the entities.
            Assert.True(cq.Iid > 0 AndAlso usr.Iid > 0)
            ' The test never sets CreateTime or ModifyTime, so values within the last five minutes
            ' show that the database filled them and the save read them back.
            Assert.True(cq.CreateTime > Date.Now.AddMinutes(-5) AndAlso usr.ModifyTime > Date.Now.AddMinutes(-5))
            ' These rows take usr.Iid, which exists only after the save above.
            DB1Ents.SecurityQuestions.Add(New SecurityQuestion With {.UserID = usr.Iid, .BData = {1, 2, 3}})
            DB1Ents.UserActivities.Add(New UserActivity With {.UserID = usr.Iid, .Code = 5, .Refnum = 9})
            ' As f2DelQ marks a canned question deleted.
            cq.Idisabled = True
            ' The second SaveChanges sends this as an update of the row that was just inserted.
            cq.DeleteTime = Date.Now
            DB1Ents.SaveChanges()
        End Using

        ' A new context reads from the database rather than from the entities the first context
        ' tracked.
        Using DB1Ents As New Database1Entities(Gbl.DB1EConnectionString)
            Assert.Equal(40, DB1Ents.Configs.Find(6).IdisplayOrder)
            Dim cq2 As CannedQuestion = DB1Ents.CannedQuestions.Single(Function(q) q.Iid = cq.Iid)
            Assert.True(cq2.Idisabled AndAlso cq2.DeleteTime.HasValue)
            Assert.True(cq2.ModDisab >= cq2.CreateTime)
            Assert.Equal("corp.example", DB1Ents.DomainAliases.Single(Function(a) a.DomainID = dom.Iid).Alias)
            Assert.Equal("jdoe@corp.example", DB1Ents.Users.Single(Function(u) u.Iid = usr.Iid).Email)
            Assert.Equal(New Byte() {1, 2, 3}, DB1Ents.SecurityQuestions.Single(Function(q) q.UserID = usr.Iid).BData)
            Assert.Equal(9, DB1Ents.UserActivities.Single(Function(a) a.UserID = usr.Iid).Refnum)
            ' The views join them as GetUQsFromDB and GetUAV read them.
            Dim qv As QView = DB1Ents.QViews.Single(Function(q) q.UID = usr.Iid)
            Assert.Equal({"CORP", "jdoe"}, {qv.DNam, qv.UNam})
            ' One activity was added for usr, with Code 5, so the view has a single row.
            Dim uav As BindingListView(Of UAV) = Gbl.GetUAV(DB1Ents, usr.Iid)
            Assert.Equal(5, uav.Single().Code)
            Assert.Equal(String.Empty, Gbl.GetSettingsEmails(DB1Ents))
        End Using
    End Sub

    <Fact>
    Public Sub QuestionsAndActivitiesAreRecordedAndDeletedWithTheUser()
        Using DB1Ents As New Database1Entities(Gbl.DB1EConnectionString)
            NewDomain(DB1Ents, "OPS", "ops.example")
            ' The V2 import adds users by domain name or alias and counts the new ones.
            Dim cnt As Integer = AppConfig.LicDBCnt
            Dim ur As DB.UserRec = Gbl.UserRecGetOrAddNoEmailNoActivity("OPS", "bjones")
            Assert.Equal(ur.UserID, Gbl.UserRecGetOrAddNoEmailNoActivity("ops.example", "BJONES").UserID)
            Assert.Equal(cnt + 1, AppConfig.LicDBCnt)
            ' A name that is neither a domain nor an alias gives Nothing, and no user is added.
            Assert.Null(Gbl.UserRecGetOrAddNoEmailNoActivity("nowhere.example", "bjones"))
            ' The procedure fills rowsAfftd as an output parameter; the new question's key is read
            ' from its single result row.
            Dim rowsAfftd As New ObjectParameter("rowsAfftd", GetType(Integer))
            Dim cqid As Integer = DB1Ents.udpCQInsert("Town of birth?", False, 1, rowsAfftd).Single.newID
            ' QInsert adds the encrypted answer in two udpQUpsert calls and counts its question.
            Dim q1, q2 As Integer
            Assert.Equal(String.Empty, Gbl.QInsert(ur, cqid, "Town of birth?", {1, 2, 3, 4}, "north", "WS2", q1))
            Assert.Equal(String.Empty, Gbl.QInsert(ur, cqid, "Town of birth?", {5, 6, 7, 8}, "south", "WS2", q2))
            ' AsNoTracking reads UsedCount from the database, not from an entity the context may
            ' already hold.
            Assert.Equal(2, DB1Ents.CannedQuestions.AsNoTracking.Single(Function(q) q.Iid = cqid).UsedCount)
            Dim check As New DB.UserRec With {.UserID = ur.UserID}
            Gbl.GetUQsFromDB(DB1Ents, check)
            Assert.Equal({"north", "south"}, check.UQs.OrderBy(Function(q) q.QID).Select(Function(q) q.QHint))
            Assert.Equal(2, DB1Ents.udpUsersEmailsQs(ur.UserID).Single.RetQCnt)

            Assert.Equal(String.Empty, Gbl.QDelete(q1, ur.UserID, cqid, DB1Ents, "WS2"))
            ' The second delete of q1 finds no answer and returns a non-empty message.
            Assert.NotEqual(String.Empty, Gbl.QDelete(q1, ur.UserID, cqid, DB1Ents, "WS2"))
            Assert.Equal(1, DB1Ents.CannedQuestions.AsNoTracking.Single(Function(q) q.Iid = cqid).UsedCount)
            Dim sqdr As New udpSQsDelete_Result
            ' Only q2 is left after QDelete, so one row is affected.
            Assert.Equal(String.Empty, Gbl.UserSQsDelete(ur.UserID, DB1Ents, sqdr, "WS2"))
            Assert.Equal(1, sqdr.RetRowAfftd1)
            Assert.False(DB1Ents.QViews.Any(Function(q) q.UID = ur.UserID))

            ' Each answer added then changed (two entries each), one deleted, then the rest: six activities.
            Dim acts As BindingListView(Of UAV) = Gbl.GetUAV(DB1Ents, ur.UserID)
            ' Two answers, each added then changed, give four entries; deleting q1 gives a fifth,
            ' and deleting the rest gives a sixth.
            Assert.Equal(6, acts.Count)
            Assert.All(acts, Sub(a) Assert.Equal("WS2", a.IPAddr))
            Dim udr As New udpUserDelete_Result
            Assert.Equal(String.Empty, Gbl.UserDelete(ur.UserID, DB1Ents, udr))
            ' The user's six activity rows are reported in RetRowAfftd2 when the user is deleted.
            Assert.Equal(6, udr.RetRowAfftd2)
            Assert.False(DB1Ents.Users.Any(Function(u) u.Iid = ur.UserID))
            Assert.Empty(Gbl.GetUAV(DB1Ents, ur.UserID))

            Dim other As DB.UserRec = Gbl.UserRecGetOrAddNoEmailNoActivity("OPS", "cwhite")
            ' Disabling the user records activity for cwhite, so UserActivityDelete has rows to
            ' clear while the user still exists.
            Gbl.UserDisable(other.UserID, DB1Ents, New udpUserDisable_Result, "WS2")
            Assert.Equal(String.Empty, Gbl.UserActivityDelete(other.UserID, DB1Ents))
            Assert.Empty(Gbl.GetUAV(DB1Ents, other.UserID))
        End Using
    End Sub

End Class
