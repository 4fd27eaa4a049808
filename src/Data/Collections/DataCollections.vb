' Loads payroll and general-ledger records from SQL Server stored procedures through
' SqlDataAccessLayer and maps each result row into a typed item. Each loader opens its own
' connection with DatabaseHelper.GetConnectionString. GLAccountReadOnlyList loads every account
' once in its constructor, then answers lookups in memory: public methods set private search
' fields, and one shared predicate reads them. ExtraDataCollections.GetExtrasDataRecords fills the
' shared SharedObjects dictionaries, and EmployeeList and BatchPrintCheckList read
' SharedObjects.EmployeeExtraDataDictionary to attach bank data, so they only get that data after
' the load has run. The remaining classes are shared loaders that build a new collection on each
' call.
Imports PayrollDirectDeposit.DataAccessLayer
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.Support.Base.Generics
Imports System.ComponentModel


Namespace Data.Collections

    ''' <summary>
    ''' Holds every row of G_GLAccount_GetInfo in result order. FindByPrimaryKey and all the Get
    ''' methods filter this in-memory copy, so database changes made after construction are not seen
    ''' until a new instance is built.
    ''' </summary>
    Public NotInheritable Class GLAccountReadOnlyList
        Inherits List(Of GLAccountReadOnly)
        ''' <summary>
        ''' The blank item is also added to the list itself, so filters can return it like any other
        ''' row.
        ''' </summary>
        Private _sysOwnedBlankItem As GLAccountReadOnly = Nothing
        ''' <summary>
        ''' Key read by FindByKey, set by FindByPrimaryKey just before List.Find runs.
        ''' </summary>
        Private _keyIDToFind As Integer
        ''' <summary>
        ''' Selects the Case branch in FilterList; a value with no matching Case makes every item
        ''' fail the filter.
        ''' </summary>
        Private _fieldNameToSearchBy As String = String.Empty
        ''' <summary>
        ''' First comparison value for FilterList; its meaning depends on _fieldNameToSearchBy, and
        ''' several branches never read it.
        ''' </summary>
        Private _keyValueToSearchBy As Integer
        ''' <summary>
        ''' Read only by the two branches that accept either of two GLAccountTypeID values; other
        ''' searches leave it holding whatever was last set.
        ''' </summary>
        Private _keyValueToSearchBy2 As Integer
        ''' <summary>
        ''' When False, FilterList rejects inactive items before any other test.
        ''' </summary>
        Private _includeInactive As Boolean

        ''' <summary>
        ''' Loading happens at once, so constructing the list opens a connection and can throw on a
        ''' query or cast failure.
        ''' </summary>
        Public Sub New()
            LoadAll()
        End Sub

        ''' <summary>
        ''' CInt, CStr and CBool throw InvalidCastException on a DBNull, and BankAcctSortOrder is
        ''' the only column checked for NULL, so every other column must hold a value.
        ''' </summary>
        Private Sub LoadAll()

            Using da As DataAccessLayer.SqlDataAccessLayer = New SqlDataAccessLayer()
                da.CreateConnection(DatabaseHelper.GetConnectionString(), Nothing)

                da.Query = "G_GLAccount_GetInfo"

                Using dt As DataTable = da.ExecuteDataTable

                    If dt IsNot Nothing Then
                        Dim item As GLAccountReadOnly

                        For i As Integer = 0 To dt.Rows.Count - 1
                            item = New GLAccountReadOnly()

                            item._gLAccountType = CInt(dt.Rows(i)("GLAccountType"))
                            item._gLAccountTypeID = CInt(dt.Rows(i)("GLAccountTypeID"))
                            item._gLAccountGroupID = CInt(dt.Rows(i)("GLAccountGroupID"))
                            item._sortOrder = CInt(dt.Rows(i)("SortOrder"))
                            item._gLAccountID = CInt(dt.Rows(i)("GLAccountID"))
                            item._gLAccountNumber = CStr(dt.Rows(i)("GLAccountNumber"))
                            item._description = CStr(dt.Rows(i)("Description"))
                            item._isBankAccount = CBool(dt.Rows(i)("IsBankAccount"))
                            item._isActive = CBool(dt.Rows(i)("IsActive"))
                            item._isCheckBook = CBool(dt.Rows(i)("IsCheckBook"))
                            item._isInUse = CBool(dt.Rows(i)("IsInUse"))

                            ' When BankAcctSortOrder is NULL, _checkBookSortOrder keeps the value
                            ' the item was constructed with.
                            If Not IsDBNull(dt.Rows(i)("BankAcctSortOrder")) Then
                                item._checkBookSortOrder = CInt(dt.Rows(i)("BankAcctSortOrder"))
                            End If

                            ' The row with GLAccountID -1 gets no full description and is kept as
                            ' the blank item below. If no such row exists, SysOwnedBlankItem stays
                            ' Nothing.
                            If item._gLAccountID <> -1 Then
                                ' Two spaces join the number and description, so number 1000 with
                                ' description Cash gives "1000  Cash".
                                item._fullDescription = item._gLAccountNumber + "  " + item._description
                            End If

                            ' Position in the result set, starting at 1, so the third row gets 3.
                            ' Any alphabetical order therefore comes from the stored procedure's
                            ' row order, not from sorting here.
                            item._alphaSortOrder = i + 1

                            ' Only inactive rows get a label; active rows keep the item's initial
                            ' inactive description.
                            If item._isActive = False Then
                                item._inactiveDescription = "Inactive"
                            End If

                            Me.Add(item)

                            ' If several rows carry -1, the last one read becomes the blank item.
                            If item.GLAccountId = -1 Then
                                _sysOwnedBlankItem = item
                            End If

                        Next

                    End If
                End Using
            End Using

        End Sub

        ''' <summary>
        ''' Returns the first item whose PrimaryKey equals keyID, or Nothing when none matches,
        ''' since List.Find yields the default of a reference type.
        ''' </summary>
        Public Function FindByPrimaryKey(ByVal keyID As Integer) As GLAccountReadOnly
            _keyIDToFind = keyID

            Return Me.Find(AddressOf FindByKey)
        End Function

        ''' <summary>
        ''' List.Find passes only the item to this predicate, so the key has to arrive through
        ''' _keyIDToFind.
        ''' </summary>
        Private Function FindByKey(ByVal item As GLAccountReadOnly) As Boolean
            Return item.PrimaryKey = _keyIDToFind
        End Function

        Public ReadOnly Property SysOwnedBlankItem() As GLAccountReadOnly
            Get
                Return _sysOwnedBlankItem
            End Get
        End Property

        ''' <summary>
        ''' Maps a category to a search mode. The three special categories use their own FilterList
        ''' branches, and any other value is compared directly with GLAccountTypeID. For example,
        ''' AssetAndLiability keeps accounts whose type ID is 1 or 2.
        ''' </summary>
        Public Function GetListByGLAccountType(ByVal glType As Support.GLAccountCategory, ByVal includeInactive As Boolean) As List(Of GLAccountReadOnly)

            If glType = PayrollDirectDeposit.Support.GLAccountCategory.AssetAndLiability Then
                _fieldNameToSearchBy = "glaccounttypeidspecial"
                _keyValueToSearchBy = 1
                _keyValueToSearchBy2 = 2
                _includeInactive = includeInactive
            ElseIf glType = PayrollDirectDeposit.Support.GLAccountCategory.PaymentCashReceipts Then
                _fieldNameToSearchBy = "cashreceipts"
                'need a special case where we set which gl accounts to allow for cash receipts rather than
                'do it at the gl account own
                _keyValueToSearchBy = -100 'gl_account key always positive, so we can just do a dummy one for the special list by account
                _includeInactive = includeInactive
            ElseIf glType = PayrollDirectDeposit.Support.GLAccountCategory.LiabilityAndRevenue Then
                _fieldNameToSearchBy = "liabilityandrevenue"
                ' LiabilityAndRevenue keeps accounts whose GLAccountTypeID is 2 or 4.
                _keyValueToSearchBy = 2
                _keyValueToSearchBy2 = 4
                _includeInactive = includeInactive
            Else
                _fieldNameToSearchBy = "glaccounttypeid"
                ' The enum's numeric value is used as the GLAccountTypeID to match.
                _keyValueToSearchBy = glType
                _includeInactive = includeInactive
            End If

            Return GetFilteredList()
        End Function

        ''' <summary>
        ''' Compares each item's GLAccountType with the numeric value of debitCredit, still subject
        ''' to the active check.
        ''' </summary>
        Public Function GetListByGlAccountDebitCredit(ByVal debitCredit As Support.GlAccountDebitCredit, ByVal includeInactive As Boolean) As List(Of GLAccountReadOnly)
            _fieldNameToSearchBy = "glaccounttype"
            _keyValueToSearchBy = debitCredit
            _includeInactive = includeInactive

            Return GetFilteredList()
        End Function

        Public Function GetListByIsCheckBook(ByVal includeInactive As Boolean) As List(Of GLAccountReadOnly)
            _fieldNameToSearchBy = "ischeckbook"
            ' The ischeckbook branch tests only IsCheckBook, so this value is not read.
            _keyValueToSearchBy = 1
            _includeInactive = includeInactive

            ' FindAll returns a new List that holds the same item objects as this collection, so
            ' the loop below also changes _alphaSortOrder on the items stored here. For example, a
            ' checkbook with BankAcctSortOrder 2 gets 102.
            Dim list As List(Of GLAccountReadOnly) = GetFilteredList()

            'in filtered list, alphaSortOrder is manually set due to primary sort order by how many accounts link to AP batch for same, very tedious/inefficient to have GetFilteredList() resort the returned list.
            For Each account As GLAccountReadOnly In list
                account._alphaSortOrder = account._checkBookSortOrder + 100 'see GLAccountReadOnly for how this value is comprised
            Next

            Return list

        End Function

        ''' <summary>
        ''' Keeps items whose IsBankAccount is True; the isbankaccount branch never reads the key
        ''' value of 0.
        ''' </summary>
        Public Function GetListByIsBankAccount(ByVal includeInactive As Boolean) As List(Of GLAccountReadOnly)
            _fieldNameToSearchBy = "isbankaccount"
            _keyValueToSearchBy = 0
            _includeInactive = includeInactive

            Return GetFilteredList()
        End Function

        ''' <summary>
        ''' Returns every item, or only the active ones when includeInactive is False; the blank
        ''' item is included if it passes the active test.
        ''' </summary>
        Public Function GetFullListByIsActive(ByVal includeInactive As Boolean) As List(Of GLAccountReadOnly)
            _fieldNameToSearchBy = "GetFullList"
            _keyValueToSearchBy = 0
            _includeInactive = includeInactive

            Return GetFilteredList()
        End Function


        ''' <summary>
        ''' Removes inactive items from the caller's list in place. Walking from the last index down
        ''' means RemoveAt never shifts an element that has not been checked yet. An empty list
        ''' skips the loop entirely.
        ''' </summary>
        Public Shared Sub RemoveInactiveItems(ByRef coll As List(Of GLAccountReadOnly))
            For i As Integer = coll.Count - 1 To 0 Step -1

                If coll.Item(i).IsActive = False Then
                    coll.RemoveAt(i)
                End If

            Next
        End Sub

        ''' <summary>
        ''' Runs FilterList over every item using whatever search fields the caller set. Each public
        ''' Get method sets its fields first, so a new search mode needs both a setter method and
        ''' its own Case in FilterList.
        ''' </summary>
        Private Function GetFilteredList() As List(Of GLAccountReadOnly)
            Return FindAll(AddressOf FilterList)
        End Function

        Private Function FilterList(ByVal item As GLAccountReadOnly) As Boolean


            ' The active check comes first, so an inactive item is rejected in every search mode
            ' unless _includeInactive is True.
            If (_includeInactive = True Or item.IsActive = True) Then

                Select Case _fieldNameToSearchBy

                    Case "primarykey"
                        Return item.PrimaryKey = _keyValueToSearchBy

                    Case "glaccounttypeid"
                        Return item.GLAccountTypeID = _keyValueToSearchBy

                    Case "glaccounttypeidspecial"
                        Return item.GLAccountTypeID = _keyValueToSearchBy Or item.GLAccountTypeID = _keyValueToSearchBy2

                    Case "liabilityandrevenue"
                        Return item.GLAccountTypeID = _keyValueToSearchBy Or item.GLAccountTypeID = _keyValueToSearchBy2

                    Case "glaccounttype"
                        Return item.GLAccountType = _keyValueToSearchBy

                    Case "glaccountgroupid"
                        Return item.GLAccountGroupId = _keyValueToSearchBy

                    Case "ischeckbook"
                        Return item.IsCheckBook = True

                    Case "isbankaccount"
                        Return item.IsBankAccount = True

                    Case "GetFullList"
                        Return True

                    ' Matches only an item whose GLAccountId equals the value
                    ' GetListByGLAccountType stores for cash receipts, which is -100.
                    Case "cashreceipts"
                        Return item.GLAccountId = _keyValueToSearchBy

                    ' Any mode not listed here gives an empty result.
                    Case Else
                        Return False
                End Select

            End If

            Return False
        End Function

    End Class

    ''' <summary>
    ''' Builds the employee list for the current school by joining two result sets in memory on
    ''' EmployeeSchoolID.
    ''' </summary>
    Public Class EmployeeList

        ''' <summary>
        ''' Runs two queries on one connection. First, work history as of today fills a lookup; then
        ''' the school's employees are read and matched against it. Each employee also picks up bank
        ''' data from SharedObjects.EmployeeExtraDataDictionary, keyed by PersonId.
        ''' </summary>
        Public Shared Function LoadEmployListItems() As BindingList(Of EmployeeListItem)

            Try

                Dim EmployeeListItems As New BindingList(Of EmployeeListItem)
                ' Keyed by EmployeeSchoolID; Dictionary.Add throws ArgumentException if the
                ' history query returns the same ID twice.
                Dim employeeJobHistoryInfoDict As New Dictionary(Of Integer, EmployeeJobHistoryItem)

                Using da As DataAccessLayer.SqlDataAccessLayer = New SqlDataAccessLayer
                    da.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
                    da.Query = "RPT_ED_WorkHistoryList"
                    da.AddParameter("@SchoolID", SharedObjects.School.SchoolId)
                    ' Now.Date drops the time of day, so history is taken as of the start of
                    ' today.
                    da.AddParameter("@AsOfDate", Now.Date)


                    Using dtEmployeeJobHistoryInfo As DataTable = da.ExecuteDataTable()
                        For i As Integer = 0 To dtEmployeeJobHistoryInfo.Rows.Count - 1
                            Dim item As New EmployeeJobHistoryItem

                            item.EmployeeSchoolID = CType(dtEmployeeJobHistoryInfo.Rows(i)("EmployeeSchoolID"), Integer)
                            item.Name = CType(dtEmployeeJobHistoryInfo.Rows(i)("FullName"), String)
                            item.CurrentStatus = CType(dtEmployeeJobHistoryInfo.Rows(i)("CurrentStatus"), String)
                            item.CurrentStatusDate = CType(dtEmployeeJobHistoryInfo.Rows(i)("CurrentStatusDate"), Date)
                            item.LengthOfTime = CType(dtEmployeeJobHistoryInfo.Rows(i)("LengthOfTime"), String)

                            employeeJobHistoryInfoDict.Add(item.EmployeeSchoolID, item)
                        Next
                    End Using

                    ' Clears the parameters added for the work-history query before the second
                    ' query adds its own @SchoolID on the same data-access object.
                    da.Parameters.Clear()
                    da.Query = "PR_EmployeeSchool_LoadBySchoolID"
                    da.AddParameter("@SchoolID", SharedObjects.School.SchoolId)

                    Using dt As DataTable = da.ExecuteDataTable

                        For i As Integer = 0 To dt.Rows.Count - 1
                            Dim item As New EmployeeListItem
                            item.PersonId = CType(dt.Rows(i)("PersonID"), Integer)
                            item.EmployeeSchoolID = CType(dt.Rows(i)("EmployeeSchoolID"), Integer)
                            ' Employees with no history row get status "Unknown" and a fixed early
                            ' date instead of a null date.
                            If employeeJobHistoryInfoDict.ContainsKey(item.EmployeeSchoolID) Then
                                item.EmploymentStatus = employeeJobHistoryInfoDict(item.EmployeeSchoolID).CurrentStatus
                                item.EmploymentStatusDate = employeeJobHistoryInfoDict(item.EmployeeSchoolID).CurrentStatusDate

                            Else
                                item.EmploymentStatus = "Unknown"
                                item.EmploymentStatusDate = New Date(1900, 1, 1)
                            End If

                            item.FirstName = CType(dt.Rows(i)("FirstName"), String)
                            item.MiddleInitial = CType(dt.Rows(i)("MiddleInit"), String)
                            item.LastName = CType(dt.Rows(i)("LastName"), String)
                            ' Names, middle initial and DOB are cast without DBNull checks, so a
                            ' NULL in any of them throws and ends the load.
                            item.DOB = CType(dt.Rows(i)("DOB"), Date)

                            If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(item.PersonId) Then
                                Dim exd As ExtraData = SharedObjects.EmployeeExtraDataDictionary.Item(item.PersonId)

                                'bank account info
                                Try
                                    ' If decryption throws for any reason, the routing number
                                    ' becomes empty and loading continues; ParseData still runs on
                                    ' the same extra-data record.
                                    item.RoutingNumber = ExtraData.Decrypt(exd.Data1, item.PersonId)
                                Catch ex As Exception
                                    item.RoutingNumber = ""
                                End Try
                                item.ParseData(exd)
                            End If

                            EmployeeListItems.Add(item)

                        Next
                    End Using
                End Using

                Return EmployeeListItems

            Catch ex As Exception
                Throw
            End Try

        End Function

    End Class

    ''' <summary>
    ''' Reads check summaries for one GL account and school with a forward-only SqlDataReader and
    ''' adds each row as it is read.
    ''' </summary>
    Public NotInheritable Class BatchPrintCheckList
        Inherits List(Of BatchPrintCheck)

        Public Sub New(ByVal glAccountID As Integer, ByVal schoolID As Integer)
            Using da As New SqlDataAccessLayer()
                da.CreateConnection(DatabaseHelper.GetConnectionString())

                da.Query = "PR_PayCheckSummary_GetInfoForBatchPrintForDirectDeposit"
                da.AddParameter("@GLAccountID", glAccountID)
                da.AddParameter("@SchoolID", schoolID)

                Dim item As BatchPrintCheck

                Using dr As SqlDataReader = da.ExecuteReader()

                    Do While dr.Read
                        item = New BatchPrintCheck()

                        item.PersonID = CType(dr("PersonID"), Integer)
                        item.CheckSummaryID = CType(dr("CheckSummaryID"), Integer)
                        item.PayableTo = CType(dr("PaidToName"), String)
                        item.PostDate = CType(dr("PostDate"), Date)
                        item.Amount = CType(dr("CheckAmount"), Decimal)

                        ' Only people with an extra-data record get SchoolID and bank details;
                        ' everyone else is still added, with those fields left as constructed.
                        If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(item.PersonID) Then

                            Dim exd As ExtraData = SharedObjects.EmployeeExtraDataDictionary.Item(item.PersonID)

                            ' This value comes from SharedObjects.School, not from the schoolID
                            ' argument passed to the constructor.
                            item.SchoolID = SharedObjects.School.SchoolId

                            'bank account info
                            Try
                                ' A decryption failure is handled as in EmployeeList: the routing
                                ' number is left empty and ParseData2 still fills the remaining
                                ' fields.
                                item.RoutingNumber = ExtraData.Decrypt(exd.Data1, item.PersonID)
                            Catch ex As Exception
                                item.RoutingNumber = ""
                            End Try

                            item.ParseData2(exd)

                        End If


                        Me.Add(item)
                    Loop
                End Using
            End Using
        End Sub

    End Class

    Public NotInheritable Class EmployeeBenefitEarnedCollection
        Inherits EditableCollection(Of EmployeeBenefitEarned)

        ''' <summary>
        ''' Returns every benefit-earned row for one employee-school record in query order; an empty
        ''' result or a Nothing table gives an empty collection.
        ''' </summary>
        Public Shared Function LoadByEmployeeSchoolID(ByVal employeeSchoolID As Integer) As EmployeeBenefitEarnedCollection
            Dim collection As New EmployeeBenefitEarnedCollection

            Using da As New SqlDataAccessLayer
                da.CreateConnection(DatabaseHelper.GetConnectionString)
                da.Query = "PR_EmployeeBenefitEarned_LoadByEmployeeSchoolID"
                da.AddParameter("@EmployeeSchoolID", employeeSchoolID)

                Using dt As DataTable = da.ExecuteDataTable

                    If dt IsNot Nothing Then

                        Dim benefitEarned As EmployeeBenefitEarned

                        For i As Integer = 0 To dt.Rows.Count - 1

                            benefitEarned = New EmployeeBenefitEarned
                            benefitEarned.EmployeeBenefitEarnedId = CType(dt.Rows(i)("EmployeeBenefitEarnedId"), Integer)
                            benefitEarned.EmployeeSchoolId = CType(dt.Rows(i)("EmployeeSchoolID"), Integer)
                            benefitEarned.EarnedDate = CType(dt.Rows(i)("EarnedDate"), Date)
                            benefitEarned.HoursEarned = CType(dt.Rows(i)("HoursEarned"), Decimal)
                            benefitEarned.PayCodeId = CType(dt.Rows(i)("PayCodeID"), Integer)
                            benefitEarned.Comment = CType(dt.Rows(i)("Comment"), String)

                            collection.Add(benefitEarned)
                        Next
                    End If
                End Using
            End Using

            Return collection

        End Function

        ''' <summary>
        ''' Calls the same procedure as LoadByEmployeeSchoolID and filters in memory, so every row
        ''' is still fetched. Both bounds are inclusive and compare the full Date value, time
        ''' included. If startDate and endDate are the same midnight, only rows earned exactly at
        ''' that midnight are kept.
        ''' </summary>
        Public Shared Function LoadByEmployeeSchoolIDDateRange(ByVal employeeSchoolID As Integer, ByVal startDate As Date, ByVal endDate As Date) As EmployeeBenefitEarnedCollection
            Dim collection As New EmployeeBenefitEarnedCollection

            Using da As New SqlDataAccessLayer
                da.CreateConnection(DatabaseHelper.GetConnectionString)
                da.Query = "PR_EmployeeBenefitEarned_LoadByEmployeeSchoolID"
                da.AddParameter("@EmployeeSchoolID", employeeSchoolID)

                Using dt As DataTable = da.ExecuteDataTable

                    If dt IsNot Nothing Then

                        Dim benefitEarned As EmployeeBenefitEarned

                        For i As Integer = 0 To dt.Rows.Count - 1

                            benefitEarned = New EmployeeBenefitEarned
                            benefitEarned.EmployeeBenefitEarnedId = CType(dt.Rows(i)("EmployeeBenefitEarnedId"), Integer)
                            benefitEarned.EmployeeSchoolId = CType(dt.Rows(i)("EmployeeSchoolID"), Integer)
                            benefitEarned.EarnedDate = CType(dt.Rows(i)("EarnedDate"), Date)
                            benefitEarned.HoursEarned = CType(dt.Rows(i)("HoursEarned"), Decimal)
                            benefitEarned.PayCodeId = CType(dt.Rows(i)("PayCodeID"), Integer)
                            benefitEarned.Comment = CType(dt.Rows(i)("Comment"), String)

                            If benefitEarned.EarnedDate >= startDate AndAlso benefitEarned.EarnedDate <= endDate Then
                                collection.Add(benefitEarned)
                            End If
                        Next
                    End If
                End Using
            End Using

            Return collection

        End Function

        ''' <summary>
        ''' Maps PR_BenefitSummary rows to BalanceDetails. The database supplies the forward,
        ''' earned, used and ending figures, and nothing is recalculated here. With checkStubOnly
        ''' True, rows whose CheckStub flag is False are dropped, so three rows with one False give
        ''' two results.
        ''' </summary>
        Public Shared Function LoadBalances(ByVal startDate As Date, ByVal endDate As Date, ByVal employeeSchoolID As Integer, Optional checkStubOnly As Boolean = False) As List(Of BalanceDetails)

            Dim balances As New List(Of BalanceDetails)

            Using da As New SqlDataAccessLayer
                da.CreateConnection(DatabaseHelper.GetConnectionString)
                da.Query = "PR_BenefitSummary"
                da.AddParameter("@EmployeeSchoolID", employeeSchoolID)
                da.AddParameter("@StartDate", startDate)
                da.AddParameter("@EndDate", endDate)

                Using dt As DataTable = da.ExecuteDataTable

                    If dt IsNot Nothing Then

                        Dim d As BalanceDetails

                        For i As Integer = 0 To dt.Rows.Count - 1

                            d = New BalanceDetails
                            d.PayCode = CType(dt.Rows(i)("PayCodeName"), String)
                            d.BeginningBalance = CType(dt.Rows(i)("BalanceForward"), Decimal)
                            d.Earned = CType(dt.Rows(i)("BenefitEarned"), Decimal)
                            d.Used = CType(dt.Rows(i)("BenefitUsed"), Decimal)
                            d.Balance = CType(dt.Rows(i)("BalanceEnding"), Decimal)
                            d.SortOrder = CType(dt.Rows(i)("SortOrder"), Integer)
                            d.CheckStub = CType(dt.Rows(i)("CheckStub"), Boolean)

                            If (checkStubOnly) Then
                                If (d.CheckStub) Then
                                    balances.Add(d)
                                End If
                            Else
                                balances.Add(d)
                            End If


                        Next

                    End If
                End Using
            End Using

            Return balances

        End Function

    End Class

    Public Class ExtraDataCollections

        ''' <summary>
        ''' Rebuilds the three shared dictionaries from one query, sorting each row by RecordType
        ''' into bank accounts, employee data or general records. Each call first replaces the
        ''' dictionaries with new empty ones, so earlier contents are dropped.
        ''' </summary>
        Friend Shared Sub GetExtrasDataRecords()
            ' these collections can be made at a later point, but this is good enuff for right now to get thru current 
            ' Extras tables conversion.
            SharedObjects.DirectDepositBankAccounts = New Dictionary(Of Integer, DirectDepositBankAccount)
            SharedObjects.EmployeeExtraDataDictionary = New Dictionary(Of Integer, ExtraData)
            SharedObjects.GeneralExtraDataDictionary = New Dictionary(Of String, ExtraData)

            Using da As New SqlDataAccessLayer()
                da.CreateConnection(DatabaseHelper.GetConnectionString(), Nothing)

                da.Query = "G_ExtrasData_GetInfoByExtraId"
                da.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)  ' dummy one 

                Using dt As DataTable = da.ExecuteDataTable
                    If (dt IsNot Nothing) Then
                        For row = 0 To dt.Rows.Count - 1
                            Dim item As New ExtraData
                            ' Every column is read through ToString, so a NULL column does not
                            ' throw here as a direct cast would; Data2 is also trimmed.
                            item.ExtrasDataIdPk = dt.Rows(row)("ExtraDataID").ToString
                            item.ExtraID = dt.Rows(row)("ExtraID").ToString
                            item.RecordType = dt.Rows(row)("RecordType").ToString
                            item.SchoolId = dt.Rows(row)("SchoolID").ToString
                            item.KeyValue = dt.Rows(row)("KeyValue").ToString
                            item.Data1 = dt.Rows(row)("Data1").ToString
                            item.Data2 = dt.Rows(row)("Data2").ToString.Trim()
                            ' Rows with any other RecordType are read but not stored.
                            If (item.RecordType = SharedObjects.RecType.AccountData) Then
                                ' The bank-account dictionary is keyed by Integer, so KeyValue is
                                ' converted and must hold a whole number; a repeated key throws
                                ' and stops the whole load.
                                Dim dba As New DirectDepositBankAccount(item)
                                ' not sure this is ever used though, or if it really is desired.
                                SharedObjects.DirectDepositBankAccounts.Add(item.KeyValue, dba)
                            ElseIf (item.RecordType = SharedObjects.RecType.EmployeeData) Then
                                ' The employee dictionary is also keyed by Integer, so the same
                                ' rules hold: KeyValue must convert to a whole number, and a
                                ' repeated key throws.
                                SharedObjects.EmployeeExtraDataDictionary.Add(item.KeyValue, item)
                            ElseIf (item.RecordType = SharedObjects.RecType.General) Then
                                ' For a general row whose key starts with FMI_, a Data1 that is
                                ' not today's date in "dd MMM yyyy" form resets Data1 to today and
                                ' Data2 to "0". The reset changes only the loaded object; nothing
                                ' here writes it back. Month names follow the current culture, so
                                ' the text matches only if it was written under the same culture.
                                If item.KeyValue.StartsWith("FMI_") Then
                                    Dim dataDate As String = Now.Date.ToString("dd MMM yyyy")
                                    If item.Data1 <> dataDate Then
                                        item.Data1 = Now.Date.ToString("dd MMM yyyy")
                                        item.Data2 = "0"
                                    End If
                                End If
                                SharedObjects.GeneralExtraDataDictionary.Add(item.KeyValue, item)
                            End If
                        Next
                    End If
                End Using
            End Using
        End Sub

    End Class

    Public NotInheritable Class MachineSpecificSettingCollection
        Inherits EditableCollection(Of MachineSpecificSetting)

        ''' <summary>
        ''' Returns one MachineSpecificSetting per row stored for the named machine; all four
        ''' columns are cast directly, so each must be non-NULL.
        ''' </summary>
        Public Shared Function LoadByMachineName(ByVal machineName As String) As MachineSpecificSettingCollection
            Dim collection As New MachineSpecificSettingCollection

            Using da As SqlDataAccessLayer = New SqlDataAccessLayer()
                da.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)

                da.Query = "G_MachineSpecificSetting_LoadByMachineName"
                da.AddParameter("@MachineName", machineName)

                Using dt As DataTable = da.ExecuteDataTable()
                    Dim setting As MachineSpecificSetting

                    For i As Integer = 0 To dt.Rows.Count - 1
                        setting = New MachineSpecificSetting()

                        setting.MachineSettingId = CType(dt.Rows(i)("MachineSettingId"), Integer)
                        setting.MachineName = CType(dt.Rows(i)("MachineName"), String)
                        setting.SettingKey = CType(dt.Rows(i)("SettingKey"), String)
                        setting.SettingValue = CType(dt.Rows(i)("SettingValue"), String)

                        collection.Add(setting)
                    Next

                End Using
            End Using

            Return collection
        End Function

        Public Shared Function LoadByTypeMachineName(ByVal machineName As String, ByVal type As String) As MachineSpecificSettingCollection

            ' Rejects any type other than the three listed names, compared without regard to case,
            ' before opening a connection. A Nothing type throws NullReferenceException from
            ' Equals instead.
            If (Not type.Equals("Zalnevel", StringComparison.OrdinalIgnoreCase) AndAlso _
                Not type.Equals("Checkin", StringComparison.OrdinalIgnoreCase) AndAlso
                Not type.Equals("Timeclock", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ArgumentException("Type must be 'Zalnevel', 'Checkin', or 'Timeclock'")
            End If

            Dim collection As New MachineSpecificSettingCollection

            Using da As SqlDataAccessLayer = New SqlDataAccessLayer()
                da.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)

                da.Query = "G_MachineSpecificSetting_LoadByTypeMachineName"
                da.AddParameter("@MachineName", machineName)
                ' The type goes to the procedure exactly as given, with its original casing.
                da.AddParameter("@Type", type)

                Using dt As DataTable = da.ExecuteDataTable()
                    Dim setting As MachineSpecificSetting

                    For i As Integer = 0 To dt.Rows.Count - 1
                        setting = New MachineSpecificSetting()

                        setting.MachineSettingId = CType(dt.Rows(i)("MachineSettingId"), Integer)
                        setting.MachineName = CType(dt.Rows(i)("MachineName"), String)
                        setting.SettingKey = CType(dt.Rows(i)("SettingKey"), String)
                        setting.SettingValue = CType(dt.Rows(i)("SettingValue"), String)

                        collection.Add(setting)
                    Next

                End Using
            End Using

            Return collection
        End Function

    End Class

    Public NotInheritable Class MiscExpensesCollection
        Inherits EditableCollection(Of MiscExpenses)

        ''' <summary>
        ''' Friend access limits callers to this assembly. Returns one MiscExpenses per row for the
        ''' pay check summary, or an empty collection when no rows come back.
        ''' </summary>
        Friend Shared Function LoadByPayCheckSummaryID(ByVal payCheckSummaryID As Integer) As MiscExpensesCollection

            Dim collection As New MiscExpensesCollection

            Using da As SqlDataAccessLayer = New SqlDataAccessLayer

                da.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)

                da.Query = "PR_MiscExpenses_ReadByPayCheckSummaryID"
                da.AddParameter("@PayCheckSummaryID", payCheckSummaryID)

                Dim expense As MiscExpenses

                Using dt As DataTable = da.ExecuteDataTable

                    For i As Integer = 0 To dt.Rows.Count - 1 Step 1
                        expense = New MiscExpenses

                        expense.MiscExpensesId = CType(dt.Rows(i)("MiscExpensesID"), Integer)
                        expense.PayCheckSummaryId = CType(dt.Rows(i)("PayCheckSummaryID"), Integer)
                        expense.GLAccountId = CType(dt.Rows(i)("GLAccountID"), Integer)
                        expense.Comment = CType(dt.Rows(i)("Comment"), String)
                        expense.Amount = CType(dt.Rows(i)("Amount"), Decimal)

                        collection.Add(expense)

                    Next

                End Using

            End Using

            Return collection

        End Function

    End Class

End Namespace
