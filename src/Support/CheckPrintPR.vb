' Builds, from one pay check summary record, the values a printed pay check needs: payee and
' address, check number and amount, pay period, advances, year-to-date figures and four lists of
' stub lines. The constructor loads the summary, the employee and the confidential record, fills
' the scalar properties, then calls the four Load routines. Each stub line is one string whose
' fields are joined by Constants.char30, so whatever prints it splits on that character. Gross
' lines look up names in pay code and work area collections that LoadGrossSummary loads when
' either is still Nothing. UpdateCheckNumber writes a check number and print date back inside its
' own transaction.
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Data.Collections
Imports PayrollDirectDeposit.DataAccessLayer

Namespace Support


    Public NotInheritable Class CheckPrintPR
        Inherits CheckPrintBase


#Region "   Fields"

        ''' <summary>
        ''' Lookup collections filled by LoadPayCodesAndWorkAreas; GetPayCodeName and
        ''' GetWorkAreaName read them without checking for Nothing.
        ''' </summary>
        Private _pCodeColl As PayCodeCollection
        Private _wAreaColl As WorkAreaCollection

#End Region

#Region "   Properties"

        Public Property PayPeriodStart As Date

        Public Property PayPeriodEnd As Date
        Public Property EmployeeSSN As String
        Public Property EmployeeIDNumber As String
        Public Property OutstandingAdvance As Decimal
        Public Property CurrentAdvance As Decimal
        ''' <summary>
        ''' Running sum kept by LoadGrossSummary, which adds every gross line amount to it; it is
        ''' never reset.
        ''' </summary>
        Public Property PaycheckGross As Decimal

        ''' <summary>
        ''' YTD values are text with two decimals from ProcessYTDRequest; YTDEIC and EIC stay
        ''' Nothing unless a withholding group named fedeic, in any case, exists.
        ''' </summary>
        Public Property YTDGross As String
        Public Property YTDEIC As String
        Public Property EIC As String

        ''' <summary>
        ''' List of pay check Gross pay information.
        ''' </summary>
        ''' <remarks>
        ''' <para>Format:</para>
        ''' <para>Element 1: Pay Code / Work Area Name</para>
        ''' <para>Element 2: Pay Code / Work Area Description</para>
        ''' <para>Element 3: Pay Code / Work Area Value</para>
        ''' <para>Etc</para>
        ''' </remarks>
        Public Property PayCheckGrossCollection As List(Of String)
        ''' <summary>
        ''' Each entry is the trimmed expense comment and the amount, joined by char30.
        ''' </summary>
        Public Property MiscExpenseCollection As List(Of String)
        ''' <summary>
        ''' Each entry is the upper-cased group name, current amount and YTD amount, joined by
        ''' char30.
        ''' </summary>
        Public Property WithholdingCollection As List(Of String)
        ''' <summary>
        ''' Each entry is a pay code and its balance, joined by char30.
        ''' </summary>
        Public Property BenefitCollection As List(Of String)

        Public Property Memo As String

        ''' <summary>
        ''' PostDate removes the ambiguity of trying to determine the rules used
        ''' to determine CheckDate.  One of the potential problems was setting up Checks to be printed well before they were
        '''   actually distributed.  So the Check Date was purposely set to the Next Pay Day.  Then to add to the ambiguity,
        '''   when a Check is reversed the Reversal Detail has the PostDate for the Reversal.
        ''' </summary>
        Public Property PostDate As Date

#End Region

#Region "   Constructor(s)"

        ''' <summary>
        ''' The summary must load first, because every later step reads its employee id, post date
        ''' or child collections.
        ''' </summary>
        Public Sub New(ByVal checkSummaryID As Integer)
            Dim pSummary As New PayCheckSummary()
            pSummary.PayCheckSummaryId = checkSummaryID
            pSummary.Load()

            Dim theEmployee As Employee = Employee.Load(pSummary.EmployeeSchoolId, True)

            PayTo = theEmployee.FullNameFirstLast
            Address1 = theEmployee.Address1
            Address2 = theEmployee.Address2
            City = theEmployee.City
            Region = theEmployee.Region
            PostalCode = theEmployee.PostalCode
            PrintDate = pSummary.PrintDate
            Me.CheckSummaryID = pSummary.PayCheckSummaryId
            GlAccountID = pSummary.GLAccountId
            CheckNumber = pSummary.CheckNumber.ToString()
            Total = pSummary.CheckAmount
            PayPeriodStart = pSummary.PayPeriodStartDate
            PayPeriodEnd = pSummary.PayPeriodEndDate
            EmployeeIDNumber = theEmployee.IdentificationNumber

            ' Advance payments still due up to the post date, plus the AdvanceForward carried on
            ' the employee's PayrollAdvance record.
            OutstandingAdvance = PayCheckSummaryCollection.GetAdvancePaymentsDueByEmployeeSchoolID_UpToDate(pSummary.EmployeeSchoolId, pSummary.PostDate)

            Dim payAdv As New PayrollAdvance()
            payAdv.EmployeeSchoolId = pSummary.EmployeeSchoolId
            payAdv.Load()

            OutstandingAdvance += payAdv.AdvanceForward

            ' Nets this check's advance against its repayment: Advance 100 with AdvanceRepay 40
            ' gives 60.
            CurrentAdvance = pSummary.Advance + (pSummary.AdvanceRepay * -1)

            ' Gross YTD uses the same stored procedure as withholdings, with "gross" passed as the
            ' group name.
            YTDGross = ProcessYTDRequest("gross", pSummary.EmployeeSchoolId, pSummary.PostDate)
            Memo = pSummary.Comment

            PostDate = pSummary.PostDate

            Dim confidential As PersonConfidential = PersonConfidential.Load(theEmployee.PersonID)
            EmployeeSSN = confidential.SSN
            confidential = Nothing

            LoadGrossSummary(pSummary)
            LoadMiscExpenseSummary(pSummary)
            LoadWithholdingSummary(pSummary)
            LoadBenefits(pSummary)
        End Sub

#End Region

#Region "   Methods"

        ''' <summary>
        ''' Benefit balances for the summary's pay period; each balance adds one line.
        ''' </summary>
        Private Sub LoadBenefits(ByRef pSummary As PayCheckSummary)

            If BenefitCollection Is Nothing Then BenefitCollection = New List(Of String)

            Dim balances As List(Of BalanceDetails) = EmployeeBenefitEarnedCollection.LoadBalances(pSummary.PayPeriodStartDate, pSummary.PayPeriodEndDate, pSummary.EmployeeSchoolId, True)

            For Each balance As BalanceDetails In balances

                BenefitCollection.Add(String.Format("{1}{0}{2}", Constants.char30, balance.PayCode, balance.Balance.ToString("0.00")))

            Next

        End Sub

        Private Sub LoadWithholdingSummary(ByRef pSummary As PayCheckSummary)
            If WithholdingCollection Is Nothing Then WithholdingCollection = New List(Of String)

            Dim amount As String
            Dim ytdString As String

            ' Sorted by key, so withholdings come out in ascending SortOrder; keys must be unique,
            ' hence the loop below.
            Dim withholdingsBySortOrder As New SortedDictionary(Of Integer, PayCheckWithholding)

            Dim sortOrder As Integer
            For Each pWithholding As PayCheckWithholding In pSummary.PaycheckWithholdingCollection
                sortOrder = pWithholding.SortOrder
                ' A clash moves the key up by 100 until it is free: three withholdings with
                ' SortOrder 5 get keys 5, 105 and 205, so a moved one can print after an item with
                ' SortOrder 50.
                Do While withholdingsBySortOrder.ContainsKey(sortOrder)
                    sortOrder += 100
                Loop
                withholdingsBySortOrder.Add(sortOrder, pWithholding)
            Next

            For Each kvp As KeyValuePair(Of Integer, PayCheckWithholding) In withholdingsBySortOrder
                Dim pWithholding = kvp.Value
                ' The fedeic group never reaches the list; it is exposed only through EIC and
                ' YTDEIC.
                If pWithholding.GroupName.ToLower.Equals("fedeic") Then
                    EIC = pWithholding.Amount.ToString("0.00")
                    YTDEIC = ProcessYTDRequest(pWithholding.GroupName, pSummary.EmployeeSchoolId, pSummary.PostDate)
                Else
                    amount = pWithholding.Amount.ToString("0.00")
                    ytdString = ProcessYTDRequest(pWithholding.GroupName, pSummary.EmployeeSchoolId, pSummary.PostDate)

                    WithholdingCollection.Add(String.Format("{1}{0}{2}{0}{3}", Constants.char30, pWithholding.GroupName.ToUpper, amount, ytdString))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Runs a stored procedure for the group, employee and post date and returns the scalar as
        ''' text, e.g. 1234.5 becomes "1234.50". Any failure surfaces as a new Exception whose
        ''' message names only the group.
        ''' </summary>
        Private Function ProcessYTDRequest(ByVal withholdingGroupName As String, ByVal employeeSchoolID As Integer, ByVal postDate As Date) As String

            Dim ytdText As String
            Dim ytdAmount As Decimal = 0D

            Try

                Using da As New SqlDataAccessLayer()
                    da.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
                    da.Query = "PR_WithholdingsYTDByWithholdingGroupNameEmployeeSchoolID_UpToDate"
                    da.AddParameter("@WithholdingGroupName", withholdingGroupName)
                    da.AddParameter("@EmployeeSchoolID", employeeSchoolID)
                    da.AddParameter("@PostDate", postDate)
                    ' DirectCast needs a boxed Decimal; a null result or another type lands in the
                    ' Catch.
                    ytdAmount = DirectCast(da.ExecuteScalar, Decimal)
                End Using

                ' At least one integer digit and exactly two decimals: 0.5 gives "0.50".
                ytdText = ytdAmount.ToString("#####0.00")
            Catch ex As Exception
                Throw New Exception(String.Format("ProcessYTDRequest: Error attempting to obtain YTD[{0}] value from database.", withholdingGroupName))
            End Try

            Return ytdText

        End Function

        Private Sub LoadMiscExpenseSummary(ByVal pSummary As PayCheckSummary)
            If MiscExpenseCollection Is Nothing Then MiscExpenseCollection = New List(Of String)

            For Each misc As MiscExpenses In pSummary.MiscExpensesCollection
                ' Zero-amount expenses add no line.
                If misc.Amount = 0 Then Continue For

                Dim comment As String = misc.Comment.Trim()

                MiscExpenseCollection.Add(String.Format("{1}{0}{2}", Constants.char30, comment.Trim, misc.Amount.ToString("0.00")))
            Next
        End Sub

        ''' <summary>
        ''' Turns each gross pay record into one to three lines of four fields: name, hours text, a
        ''' second text field, amount. Salary records with hourly pay, salary-only records and
        ''' non-salary records each take their own branch, and every line amount is added to
        ''' PaycheckGross.
        ''' </summary>
        Private Sub LoadGrossSummary(ByVal pSummary As PayCheckSummary)
            If _pCodeColl Is Nothing OrElse _wAreaColl Is Nothing Then
                LoadPayCodesAndWorkAreas()
            End If
            If PayCheckGrossCollection Is Nothing Then PayCheckGrossCollection = New List(Of String)

            For Each chkGross As PayCheckGrossPay In pSummary.PaycheckGrossPayCollection
                Dim pCodeName As String
                Dim hours As String = String.Empty
                Dim tRate As String = String.Empty
                Dim lineAmountText As String
                Dim lineAmount As Decimal

                If chkGross.Salary <> 0 Then
                    ' Salary plus hourly work gives a salary line, then an hourly line, then an OP
                    ' line when OP hours are positive.
                    If chkGross.STHours * chkGross.STRate + chkGross.OPHours * chkGross.OPRate + chkGross.OTHours * chkGross.OTRate <> 0 Then 'Changes to this Section should also review the ELSE.IF Statement.
                        'Salary
                        'Create Salary Line
                        pCodeName = String.Format("Salary:{0}/{1}", GetPayCodeName(chkGross.PayCodeId), GetWorkAreaName(chkGross.WorkAreaId))
                        ' The salary line leaves its hours and second text fields blank.
                        lineAmount = chkGross.Salary
                        lineAmountText = lineAmount.ToString("0.00")
                        PaycheckGross += lineAmount
                        PayCheckGrossCollection.Add(String.Format("{1}{0}{2}{0}{3}{0}{4}", Constants.char30, pCodeName, hours, tRate, lineAmountText))
                        ' Cleared so the hourly line does not inherit text.
                        hours = String.Empty
                        tRate = String.Empty

                        'Add Hourly lines
                        pCodeName = String.Format("{0}/{1}", GetPayCodeName(chkGross.PayCodeId), GetWorkAreaName(chkGross.WorkAreaId))
                        '   Reg Time
                        If chkGross.STHours <> 0 Then hours = String.Format("{0} at {1}", chkGross.STHours, chkGross.STRate.ToString("0.00"))
                        '   Overtime
                        If chkGross.OTHours <> 0 Then tRate = String.Format("{0} at {1}", chkGross.OTHours, chkGross.OTRate.ToString("0.00"))

                        '   Total
                        lineAmount = Math.Round(chkGross.STHours * chkGross.STRate, 2, MidpointRounding.AwayFromZero) + Math.Round(chkGross.OTHours * chkGross.OTRate, 2, MidpointRounding.AwayFromZero)
                        ' Each product is rounded to cents before adding: 3 hours at 10.125 gives
                        ' 30.375, rounded away from zero to 30.38; 1.5 OT hours at 15 adds 22.50,
                        ' for 52.88.
                        lineAmountText = lineAmount.ToString("0.00")
                        PaycheckGross += lineAmount
                        PayCheckGrossCollection.Add(String.Format("{1}{0}{2}{0}{3}{0}{4}", Constants.char30, pCodeName, hours, tRate, lineAmountText))

                        ' Only positive OP hours give a line; zero or negative OP hours add
                        ' nothing to PaycheckGross here.
                        If chkGross.OPHours > 0 Then
                            pCodeName = String.Format("{0}/{1}", GetPayCodeName(chkGross.PayCodeId), GetWorkAreaName(chkGross.WorkAreaId))
                            hours = String.Empty
                            tRate = String.Format("{0} at {1}", chkGross.OPHours, chkGross.OPRate.ToString("0.00"))
                            lineAmount = Math.Round(chkGross.OPHours * chkGross.OPRate, 2, MidpointRounding.AwayFromZero)
                            lineAmountText = lineAmount.ToString("0.00")
                            PaycheckGross += lineAmount
                            PayCheckGrossCollection.Add(String.Format("{1}{0}{2}{0}{3}{0}{4}", Constants.char30, pCodeName, hours, tRate, lineAmountText))
                        End If
                    Else
                        '========================================================================
                        'Take from the Else.If application. Be careful when you add conditions!

                        pCodeName = String.Format("Salary:{0}/{1}", GetPayCodeName(chkGross.PayCodeId), GetWorkAreaName(chkGross.WorkAreaId))
                        ' Salary-only lines show hours without a rate and carry the salary alone:
                        ' 40 regular hours with a salary of 1500 gives "Salary:Code/Area", "40
                        ' Hrs", blank, "1500.00"; overtime hours go in the second text field.
                        If chkGross.STHours.Equals(0D) = False Then hours = String.Format("{0} Hrs", chkGross.STHours)

                        If chkGross.OTHours.Equals(0D) = False Then tRate = String.Format("{0} Hrs", chkGross.OTHours)

                        lineAmount = chkGross.Salary
                        lineAmountText = lineAmount.ToString("0.00")
                        PaycheckGross += lineAmount
                        PayCheckGrossCollection.Add(String.Format("{1}{0}{2}{0}{3}{0}{4}", Constants.char30, pCodeName, hours, tRate, lineAmountText))
                    End If
                Else

                    ' Non-salary records; overtime text goes in the second text field, as in the
                    ' salary branch.
                    pCodeName = String.Format("{0}/{1}", GetPayCodeName(chkGross.PayCodeId), GetWorkAreaName(chkGross.WorkAreaId))
                    '   Reg Time
                    If chkGross.STHours.Equals(0D) = False Then hours = String.Format("{0} at {1}", chkGross.STHours, chkGross.STRate.ToString("0.00"))
                    '   Overtime
                    If chkGross.OTHours.Equals(0D) = False Then tRate = String.Format("{0} at {1}", chkGross.OTHours, chkGross.OTRate.ToString("0.00"))

                    '   Total
                    lineAmount = Math.Round(chkGross.STHours * chkGross.STRate, 2, MidpointRounding.AwayFromZero) + Math.Round(chkGross.OTHours * chkGross.OTRate, 2, MidpointRounding.AwayFromZero) + chkGross.Salary
                    ' Salary is zero in this branch, so the total is the rounded regular plus
                    ' overtime pay.
                    lineAmountText = lineAmount.ToString("0.00")
                    PaycheckGross += lineAmount
                    PayCheckGrossCollection.Add(String.Format("{1}{0}{2}{0}{3}{0}{4}", Constants.char30, pCodeName, hours, tRate, lineAmountText))

                    ' Same OP line rule as the salary branch.
                    If chkGross.OPHours > 0 Then
                        pCodeName = String.Format("{0}/{1}", GetPayCodeName(chkGross.PayCodeId), GetWorkAreaName(chkGross.WorkAreaId))
                        hours = String.Empty
                        tRate = String.Format("{0} at {1}", chkGross.OPHours, chkGross.OPRate.ToString("0.00"))
                        lineAmount = Math.Round(chkGross.OPHours * chkGross.OPRate, 2, MidpointRounding.AwayFromZero)
                        lineAmountText = lineAmount.ToString("0.00")
                        PaycheckGross += lineAmount
                        PayCheckGrossCollection.Add(String.Format("{1}{0}{2}{0}{3}{0}{4}", Constants.char30, pCodeName, hours, tRate, lineAmountText))
                    End If
                    '========================================================================

                End If

            Next
        End Sub

        ''' <summary>
        ''' The lookup result is used directly, so the id must exist in the loaded collection.
        ''' </summary>
        Private Function GetWorkAreaName(wAreaId As Integer) As String
            Return _wAreaColl.FindItemByPrimaryKey(wAreaId).WorkAreaName.Trim
        End Function

        Private Function GetPayCodeName(pCodeId As Integer) As String
            Return _pCodeColl.FindItemByPrimaryKey(pCodeId).PayCodeName.Trim
        End Function

        ''' <summary>
        ''' Loads every work area and pay code once per instance, then reuses them for all records.
        ''' </summary>
        Private Sub LoadPayCodesAndWorkAreas()
            _wAreaColl = WorkAreaCollection.LoadAll
            _pCodeColl = PayCodeCollection.Load()
        End Sub

        ''' <summary>
        ''' This overload has an empty body and changes nothing.
        ''' </summary>
        Public Sub UpdateCheckNumber()

        End Sub

        ''' <summary>
        ''' Writes the check number and print date to the summary inside a transaction and rethrows
        ''' any failure unchanged; this instance's CheckNumber and PrintDate stay as they were.
        ''' </summary>
        Public Sub UpdateCheckNumber(ByVal summaryID As Integer, ByVal checkNumber As Integer, ByVal printDate As Date)
            Try
                Using da As New SqlDataAccessLayer()
                    da.CreateConnection(DatabaseHelper.GetConnectionString)
                    da.BeginTransaction()
                    da.Query = "PR_PayCheckSummary_UpdateCheckNumberPrintDate"
                    da.AddParameter("@CheckSummaryID", summaryID)
                    da.AddParameter("@CheckNumber", checkNumber)
                    da.AddParameter("@PrintDate", printDate)
                    da.ExecuteNonQuery()
                    da.CommitTransaction()
                End Using
            Catch ex As Exception
                'Failed to Update Check Information
                Throw
            End Try
        End Sub

#End Region

    End Class
End Namespace
