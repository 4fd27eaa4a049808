Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Data.Collections
Imports PayrollDirectDeposit.DataAccessLayer

''' <summary>
''' The start-up loads, a checkbook's paycheck list and the bank set-up records, through the data
''' classes over SqlDataAccessLayer and the SQL Server stand-in.
''' </summary>
<TestFixture>
Public Class DatabaseTests

    ''' <summary>
    ''' Runs before every test, so each one starts from what LoadAsSplash leaves in SharedObjects.
    ''' </summary>
    <SetUp>
    Public Sub Connect()
        LoadAsSplash()
    End Sub

    <Test>
    Public Sub StartUpLoadsTheSchoolUserAndCheckbooks()
        Assert.That(DatabaseHelper.GetDatabaseVersion(), Iz.EqualTo(New Version("10.2.6117.0")))
        Assert.That(SharedObjects.School.Code, Iz.EqualTo("SLC01"))
        Assert.That(SharedObjects.ZalnevelUser.UserGroupTId, Iz.EqualTo(Security.GetSupervisorTID()))
        Assert.That(New Security().IsAuthorized(), Iz.True)
        Assert.That(SharedObjects.GLLimit, Iz.EqualTo("one year"))
        Assert.That(SharedObjects.GeneralExtraDataDictionary.ContainsKey("Folder"), Iz.True)

        ' Of the asset accounts, only those flagged as checkbooks count. The sample has three,
        ' with ids 10, 11 and 12, and EquivalentTo ignores their order.
        Dim checkbooks = New GLAccountReadOnlyList().GetListByGLAccountType(Support.GLAccountCategory.Asset, False).Where(Function(a) a.IsCheckBook)
        Assert.That(checkbooks.Select(Function(a) a.GLAccountId), Iz.EquivalentTo({10, 11, 12}))
    End Sub

    <Test>
    Public Sub GroupLimitsDecideWhoIsAuthorized()
        ' Loading again with 2 and then with 3 changes what IsAuthorized answers, so each
        ' assertion is made right after its own load.
        LoadAsSplash(2)
        Assert.That(New Security().IsAuthorized(), Iz.True, "a group without the denying limit")
        LoadAsSplash(3)
        Assert.That(New Security().IsAuthorized(), Iz.False, "a group with limit 30/10/46/0")
    End Sub

    <Test>
    Public Sub UnknownUserIdRaisesTheErrorTheSplashReports()
        Dim user As New ZalneVelUser With {.ZalneVelUserId = 999}
        ' No sample user has id 999, so Load raises DBConcurrencyException rather than returning
        ' an empty user.
        Assert.Throws(Of DBConcurrencyException)(Sub() user.Load())
    End Sub

    <Test>
    Public Sub CheckbookListsItsUnprintedPaychecksWithBankSetUps()
        ' This is checkbook 11 of the loaded school. Five of its paychecks are listed, and each
        ' comes with its bank fields.
        Dim checks As New BatchPrintCheckList(11, SharedObjects.School.SchoolId)

        Assert.That(checks.Select(Function(c) c.CheckSummaryID), Iz.EquivalentTo({2, 4, 5, 6, 7}))
        Dim maria As BatchPrintCheck = checks.Single(Function(c) c.PayableTo = "Maria Lopez")
        Assert.That(maria.RoutingNumber.Length, Iz.EqualTo(9))
        ' The account number comes back masked, beginning with an asterisk, while the routing
        ' number keeps all nine digits.
        Assert.That(maria.AccountNumber, Does.StartWith("*"))
        Assert.That(maria.IsDirectDepositAuthorized, Iz.True)
        Assert.That(checks.Single(Function(c) c.PayableTo = "Aisha Khan").IsDirectDepositAuthorized, Iz.False, "no bank set-up")
        ' Check 6 is refused for its age rather than for a lack of set-up, so
        ' IsDirectDepositAuthorized covers both cases.
        Assert.That(checks.Single(Function(c) c.CheckSummaryID = 6).IsDirectDepositAuthorized, Iz.False, "posted over a year ago")
    End Sub

    <Test>
    Public Sub ExtraDataIsInsertedUpdatedAndDeleted()
        Dim item As New ExtraData With {.ExtraID = 200, .RecordType = 3, .SchoolId = 1, .KeyValue = "TestKey", .Data1 = "one", .Data2 = ""}
        item.Save()
        ' A positive key after the first save shows that the row was inserted. The saves below act
        ' on this same object.
        Assert.That(item.ExtrasDataIdPk, Iz.GreaterThan(0))

        ' A failed update must give back the pool's one connection for the next save.
        DatabaseHelper.DatabaseConnection = ConnectionString & ";Max Pool Size=1;Connect Timeout=5"
        item.KeyValue = Nothing
        Assert.That(Sub() item.Save(), Throws.Exception, "no key")
        item.KeyValue = "TestKey"
        item.Data1 = "two"
        ' If the failed save had kept the only pooled connection, this save would wait for it and
        ' fail after the five-second connect timeout.
        item.Save()
        ' The records are reloaded before each check, so the dictionary shows what is stored
        ' rather than the in-memory item.
        Collections.ExtraDataCollections.GetExtrasDataRecords()
        Assert.That(SharedObjects.GeneralExtraDataDictionary("TestKey").Data1, Iz.EqualTo("two"))

        ' Delete is only a flag; the row goes away on the Save that follows.
        item.Delete = True
        item.Save()
        Collections.ExtraDataCollections.GetExtrasDataRecords()
        Assert.That(SharedObjects.GeneralExtraDataDictionary.ContainsKey("TestKey"), Iz.False)
    End Sub

End Class
