Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.DataAccessLayer

''' <summary>
''' The rules the paycheck list and the bank set-ups rest on: when a paycheck row may go by direct deposit,
''' when a checkbook's account is complete, and what the bank account form says about a bad entry.
''' </summary>
<TestFixture>
Public Class BankAccountRulesTests

    ''' <summary>
    ''' Every field that direct deposit needs is filled. The post date lies exactly 365 days back,
    ''' the last day still allowed, and a masked account number counts as present.
    ''' </summary>
    Private Shared Function CompleteRow() As BatchPrintCheck
        Return New BatchPrintCheck With {.PersonID = 103, .AccountNumber = "****3344", .RoutingNumber = "021000021",
            .BankName = "CHASE BANK", .NameOnBankAccount = "AISHA KHAN", .PostDate = Today.AddDays(-365)}
    End Function

    <Test>
    Public Sub RowIsAuthorizedOnlyWithACompleteSetUpPostedWithinAYear()
        Assert.That(CompleteRow().IsDirectDepositAuthorized, Iz.True)
        Assert.That(CompleteRow().ToolTipMessage, Iz.Empty)

        ' Each entry breaks one thing, and its key serves as the assertion message. An account
        ' number of blanks counts as missing, and 366 days is one day past the limit.
        Dim breaks As New Dictionary(Of String, Action(Of BatchPrintCheck)) From {
            {"no person", Sub(c) c.PersonID = 0}, {"no account number", Sub(c) c.AccountNumber = " "},
            {"eight-digit routing number", Sub(c) c.RoutingNumber = "02100002"}, {"no bank", Sub(c) c.BankName = ""},
            {"no name on the account", Sub(c) c.NameOnBankAccount = ""}, {"posted 366 days ago", Sub(c) c.PostDate = Today.AddDays(-366)}}
        For Each break In breaks
            ' A fresh row each time, so only one break applies at once.
            Dim row As BatchPrintCheck = CompleteRow()
            break.Value.Invoke(row)
            Assert.That(row.IsDirectDepositAuthorized, Iz.False, break.Key)
            ' A row that cannot go by direct deposit is not highlighted either.
            Assert.That(row.Highlight, Iz.False, break.Key)
        Next

        ' With only a person set, both problems are listed on separate lines, and the post date
        ' slot in the text is empty.
        Dim unset As New BatchPrintCheck With {.PersonID = 103}
        Assert.That(unset.ToolTipMessage, Iz.EqualTo("Employee Direct Deposit Configuration is not completed. " & Environment.NewLine & "The Post Date of is more then 365 day old."))
    End Sub

    <Test>
    Public Sub CheckbookAccountIsAuthorizedOnlyWithATenDigitCompanyId()
        ' The 11 passed in is the checkbook. A complete account needs the name, bank, routing
        ' number and a ten-digit company ID.
        Dim account As New DirectDepositBankAccount(11) With {.CompanyIDNumber = "1234567890", .NameOnBankAccount = "SUNSHINE LEARNING CENTER",
            .BankName = "FIRST VALLEY BANK", .RoutingNumber = "021000021"}
        Assert.That(account.IsBankAccountAuthorized, Iz.True)
        account.CompanyIDNumber = "123456789"
        Assert.That(account.IsBankAccountAuthorized, Iz.False, "nine digits, as checkbook 1030 has")
        account.CompanyIDNumber = "1234567890"
        ' With the checkbook key cleared, the account is refused even though every other field is
        ' valid.
        account.GLKeyNumber = 0
        Assert.That(account.IsBankAccountAuthorized, Iz.False, "no checkbook")
    End Sub

    <Test>
    Public Sub BankFormRefusesABadRoutingNumberAndAShortCompanyId()
        LoadAsSplash()
        ' Answers in order: No to each of the three correction prompts, OK to the refused save,
        ' Yes to saving at closing, and OK to the second refusal.
        Using answers As New DialogAnswerer("No", "No", "No", "OK", "Yes", "OK"), form As New FrmBankAccountSetup(10, "1010  Operating Checking")
            form.Show()
            form.TEBankName.Text = "FIRST NATIONAL"
            form.TEAccountNumber.Text = "987654321"
            form.TENameOnAccount.Text = "SUNSHINE LEARNING"
            form.TECompanyID.Text = "123456789"
            ' Validation is raised by calling the editors' OnValidated: once for the company ID,
            ' then once for each routing number.
            MainFormJobsTests.Run(form.TECompanyID, "OnValidated", EventArgs.Empty)
            ' 02100002 has only eight digits. 021000022 has nine but fails the ABA check digit:
            ' weights 3,7,1 give 0+14+1+0+0+0+0+14+2 = 31, not a multiple of ten, while 021000021
            ' gives 30.
            For Each routing As String In {"02100002", "021000022"}
                form.TERoutingNumber.Text = routing
                MainFormJobsTests.Run(form.TERoutingNumber, "OnValidated", EventArgs.Empty)
            Next
            Assert.That(answers.Messages, Iz.EqualTo({
                "The Company ID Number must have 10 digits." & Environment.NewLine & "A bank's direct deposit configuration cannot be saved until the issue is corrected." & Environment.NewLine & Environment.NewLine & "Do you want to correct the Company ID Number now?",
                "A valid nine digit Bank Routing Number is required." & Environment.NewLine & "A bank's direct deposit configuration cannot be saved until the issue is corrected." & Environment.NewLine & Environment.NewLine & "Do you want to correct the routing number now?",
                "The Bank Routing Number has been incorrectly enter or contains an invalid character." & Environment.NewLine & "A bank's direct deposit configuration cannot be saved until the issue is corrected." & Environment.NewLine & Environment.NewLine & "Do you want to correct the routing number now?"}))
            ' Any single open issue keeps Save disabled.
            Assert.That(form.BtnSave.Enabled, Iz.False)

            form.TECompanyID.Text = "1234567890"
            Assert.That(form.BtnSave.Enabled, Iz.False, "the routing number is still wrong")
            form.TERoutingNumber.Text = "021000021"
            Assert.That(form.BtnSave.Enabled, Iz.True)
            ' A masked number cannot be saved from this form: the save is refused and the box
            ' cleared.
            form.TEAccountNumber.Text = "*****4321"
            form.BtnSave.PerformClick()
            Assert.That(answers.Messages.Last(), Iz.EqualTo("The account number field contains an invalid character or has been incorrectly entered."))
            Assert.That(form.TEAccountNumber.Text, Iz.Empty, "a half-masked number must be typed again")

            form.TEAccountNumber.Text = "*****4321"
            form.Close()
            ' Messages five and six: closing with changes asks to save, Yes tries, and the masked
            ' number is refused again.
            Assert.That(answers.Messages.Skip(4), Iz.EqualTo({"You have unsaved changed." & Environment.NewLine & Environment.NewLine & "Save changes now?",
                "The account number field contains an invalid character or has been incorrectly entered."}))
            Assert.That(form.IsDisposed, Iz.False, "a refused save at closing keeps the form open")
        End Using
    End Sub

    <Test>
    Public Sub EmployeeFormTakesDigitsAndKeepsItsSetUpThroughASecondSaveAFailedDeleteAndARefusedClose()
        LoadAsSplash()
        ' Seven answers: OK to each of two save notices, Yes and OK for the delete and its
        ' failure, OK after the third save, then Yes and OK at closing.
        Using answers As New DialogAnswerer("OK", "OK", "Yes", "OK", "OK", "Yes", "OK"), form As New FrmEmployeeAccountSetup(New BatchPrintCheck With {.PersonID = 103, .PayableTo = "Aisha Khan"})
            form.Show()
            ' A paste is judged whole: one letter refuses all nine characters and leaves the box
            ' empty.
            form.TERoutingNumber.Paste("02100002A")
            Assert.That(form.TERoutingNumber.Text, Iz.Empty, "a pasted letter is refused")

            form.TERoutingNumber.Text = "021000021"
            form.TEAccountNumber.Text = "11223344"
            form.TEBankName.Text = "CHASE BANK"
            form.TENameOnAccount.Text = "AISHA KHAN"
            form.BtnSave.PerformClick()
            ' After the first save the account number shows masked, yet the second save must still
            ' succeed.
            form.TEAcountHolderPhone.Text = "5551234567"
            form.BtnSave.PerformClick()
            Assert.That(answers.Messages, Iz.EqualTo({"Employee's Direct Deposit Information has been successfully saved.", "Employee's Direct Deposit Information has been successfully saved."}),
                        "a second save of the masked account number")

            ' An unreachable connection makes the delete fail; the working one is restored before
            ' the next save.
            DatabaseHelper.DatabaseConnection = UnreachableConnectionString
            form.BtnDelete.PerformClick()
            Assert.That(answers.Messages.Last(), Does.StartWith("Unable to delete Employee's Direct Deposit Information."))
            DatabaseHelper.DatabaseConnection = ConnectionString
            form.TEAcountHolderPhone.Text = "5559876543"
            form.BtnSave.PerformClick()
            Collections.ExtraDataCollections.GetExtrasDataRecords()
            Assert.That(SharedObjects.EmployeeExtraDataDictionary.ContainsKey(103), Iz.True, "a save after a failed delete stores")

            ' A masked value showing only three digits is refused at closing, and the form stays
            ' open.
            form.TEAccountNumber.Text = "****334"
            form.Close()
            Assert.That(answers.Messages.Last(), Iz.EqualTo("The account number field contains an invalid character or has been incorrectly entered."))
            Assert.That(form.IsDisposed, Iz.False, "a refused save at closing keeps the form open")
        End Using
        ' Employee 103's set-up was stored, so the sample is reloaded for later tests.
        ReloadSample()
    End Sub

End Class
