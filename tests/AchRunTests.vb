Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Data.Collections

''' <summary>
''' Create ACH File (FrmCreateACHFile) on checkbook 1020 of the sample school, opened as the main form opens it: the
''' NACHA file, the deposit notices printed to the cups-pdf stand-in (stubs/printer) and what a live run records.
''' </summary>
<TestFixture>
Public Class AchRunTests

    ''' <summary>
    ''' Folder the printed notices are read back from as PDF files; Pdfs treats a missing folder as
    ''' holding none, so the first run still gets an empty "before" list.
    ''' </summary>
    Private Shared ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
    ''' <summary>
    ''' A fresh temporary folder for each test, so AchLines sees only the files that test's own runs
    ''' wrote.
    ''' </summary>
    Private _folder As String
    ''' <summary>Set by a test that changes paychecks or settings other tests read.</summary>
    Private _changesSample As Boolean

    <SetUp>
    Public Sub MakeFolder()
        LoadAsSplash()
        ' The GUID in "N" format (32 hex digits, no dashes) gives every test its own folder name,
        ' even when tests repeat.
        _folder = Path.Combine(Path.GetTempPath(), "ach-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_folder)
    End Sub

    <TearDown>
    Public Sub DeleteFolder()
        ' Deletes recursively, files included. ReloadSample runs only when a test set the flag,
        ' and the flag is cleared so the next test starts unset.
        Directory.Delete(_folder, True)
        If _changesSample Then ReloadSample()
        _changesSample = False
    End Sub

    ''' <summary>As BtnCreateFile_Click: the ticked rows (here every authorized paycheck) on page 2, the folder typed in.</summary>
    Private Function OpenWizard() As FrmCreateACHFile
        ' Checkbook 11 is 1020 Payroll Checking. Only authorized rows are ticked, as the button
        ' passes them; in the sample that leaves the three paychecks the assertions count.
        Dim checks As List(Of BatchPrintCheck) = New BatchPrintCheckList(11, SharedObjects.School.SchoolId).Where(Function(c) c.IsDirectDepositAuthorized).ToList()
        checks.ForEach(Sub(c) c.PrintCheck = True)
        Dim form As New FrmCreateACHFile("1020 Payroll Checking", SharedObjects.DirectDepositBankAccounts(11), checks)
        form.Show()
        ' The folder must be typed before BtnNext moves to page 2, where BtnRun and the run
        ' options live.
        form.TEFolder.Text = _folder
        form.BtnNext.PerformClick()
        Return form
    End Function

    Private Function Run(form As FrmCreateACHFile, ParamArray answers As String()) As List(Of String)
        ' Answers go to the dialogs BtnRun raises, in the order given. The texts those dialogs
        ' showed come back for exact comparison.
        Using answerer As New DialogAnswerer(answers)
            form.BtnRun.PerformClick()
            Return answerer.Messages
        End Using
    End Function

    Private Function AchLines(prefix As String) As String()
        ' Single() fails the test when no file, or more than one, matches the prefix. That is why
        ' the test-run test deletes its first file before running again.
        Return File.ReadAllLines(Directory.GetFiles(_folder, prefix & "_SLC01_*.txt").Single())
    End Function

    Private Shared Function Tool(name As String, args As String) As String
        ' Standard output is read to the end before WaitForExit, so a tool with large output
        ' cannot stall on a full pipe.
        Using p As Process = Process.Start(New ProcessStartInfo(name, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    Private Shared Function Pdfs() As String()
        Return If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf"), New String() {})
    End Function

    ''' <summary>The notices cups-pdf wrote since before, once the print queue is empty; each must be one letter page. Their
    ''' text cannot be read back: under Mono the pages are blank (libgdiplus ignores Graphics.PageScale, see README).</summary>
    Private Shared Function NewNotices(before As String()) As String()
        Dim deadline As Date = Now.AddSeconds(60)
        ' Polls every 200 ms while lpstat -o still lists jobs, for at most 60 seconds, so the PDFs
        ' are finished before they are counted.
        Do While Now < deadline AndAlso Tool("lpstat", "-o").Trim() <> "" : Threading.Thread.Sleep(200) : Loop
        ' Only files absent from the earlier snapshot count as this run's notices.
        Dim notices As String() = Pdfs().Except(before).ToArray()
        For Each pdf As String In notices
            ' pdfinfo must report exactly one page of US letter: 612 x 792 points, which is 8.5 x
            ' 11 inches at 72 points per inch.
            Assert.That(Tool("pdfinfo", """" & pdf & """"), Does.Match("Pages: +1\n").And.Contain("612 x 792 pts (letter)"))
        Next
        Return notices
    End Function

    Private Shared Function Waiting() As IEnumerable(Of Integer)
        ' IDs of checkbook 11's paychecks that are still listed; printed paychecks with a recorded
        ' date drop out.
        Return New BatchPrintCheckList(11, SharedObjects.School.SchoolId).Select(Function(c) c.CheckSummaryID)
    End Function

    <Test>
    Public Sub LiveRunWritesTheFilePrintsNoticesAndRecordsThePrintDates()
        ' Set first, so TearDown reloads the sample even if an assertion below fails.
        _changesSample = True
        Dim before As String() = Pdfs()
        Dim form As FrmCreateACHFile = OpenWizard()
        Dim settlement As Date = form.DESettlementDate.DateTime
        ' The first Yes starts the run. The second confirms that every notice printed, which
        ' records the print dates.
        Dim messages = Run(form, "Yes", "Yes")
        form.Close()

        Assert.That(messages, Iz.EqualTo({"Make sure the printer is ready and has enough paper for 3 checks/stubs." & vbLf & vbLf & "Start process now?",
            "Did all 3 of checks/stubs print okay? " & vbLf & vbLf & "Yes: Record print date for all checks.  Remove them from the list of checks available for Direct Deposit." & vbLf & vbLf & "No: Do not record print date for any checks.  Keep them on list of checks available for Direct Deposit"}))
        Dim lines As String() = AchLines("ACH")
        ' Seven records (file header, batch header, three entries, batch control, file control)
        ' are padded with lines of nines to a multiple of ten, NACHA's blocking factor, so 7
        ' becomes 10.
        Assert.That(lines.Length, Iz.EqualTo(10))
        Assert.That(lines.All(Function(l) l.Length = 94), Iz.True)
        ' File header: record type 1, priority 01, a space and destination 021000021, origin
        ' 1234567890, then today's creation date.
        Assert.That(lines(0), Does.StartWith("101 0210000211234567890" & Now.ToString("yyMMdd")))
        ' From position 34: file ID modifier A, record size 094, blocking factor 10, format code
        ' 1, then the bank and company names cut or padded to 23 characters each, and an empty
        ' 8-character reference.
        Assert.That(lines(0).Substring(33), Iz.EqualTo("A094101" & "FIRST VALLEY BANK".PadRight(23) & "SUNSHINE LEARNING CENTE" & Space(8)))
        ' Batch header: service class 220 (credits only), the 16-character company name, company
        ' ID, PPD, the entry description, today as the descriptive date, settlement as the
        ' effective date, then ODFI 02100002 and batch number 4.
        Assert.That(lines(1), Iz.EqualTo("5220SUNSHINE LEARNIN" & "DIRECT DEPOSIT".PadRight(20) & "1234567890PPDPAYROLL   " & Now.ToString("yyMMdd") & settlement.ToString("yyMMdd") & "   1021000020000004"))
        ' Code 32 credits a savings account and 22 a checking account. Amounts are in cents
        ' (1782.30 gives 0000178230), and each trace number is 02100002 followed by a sequence
        ' number from 1 to 3.
        Assert.That(lines.Skip(2).Take(3), Iz.EqualTo({
            "632026009593" & "987654321".PadRight(17) & "0000178230" & "E1002".PadRight(15) & "JAMES T CARTER".PadRight(22) & "  0021000020000001",
            "622011000028" & "000123456789".PadRight(17) & "0000106234" & "E1001".PadRight(15) & "MARIA L LOPEZ".PadRight(22) & "  0021000020000002",
            "622322271627" & "55512-0034".PadRight(17) & "0000102392" & "E1004".PadRight(15) & "TOM NGUYEN".PadRight(22) & "  0021000020000003"}))
        ' The entry hash sums the three 8-digit routing prefixes: 02600959 + 01100002 + 32227162 =
        ' 35928123. Credits total 178230 + 106234 + 102392 = 386856 cents; debits are zero.
        Assert.That(lines(5), Iz.EqualTo("8220000003" & "0035928123" & "000000000000" & "000000386856" & "1234567890" & Space(25) & "021000020000004"))
        ' The file control repeats those totals, counting one batch, one block of ten lines and
        ' three entries.
        Assert.That(lines(6), Iz.EqualTo("9000001000001" & "00000003" & "0035928123" & "000000000000" & "000000386856" & Space(39)))
        Assert.That(lines.Skip(7), Iz.All.EqualTo(New String("9"c, 94)))
        ' One single-page notice for each paycheck in the file.
        Assert.That(NewNotices(before).Length, Iz.EqualTo(3))

        ' Before the run the list holds 2, 4, 5, 6 and 7, as the other tests assert; once the
        ' three printed ones leave, 5 and 6 remain.
        Assert.That(Waiting(), Iz.EquivalentTo({5, 6}), "the printed paychecks left the list")
        ' Summary 4 is James Carter's paycheck. As the first entry it takes check number 5003, and
        ' its print date is the settlement day.
        Dim james As New PayCheckSummary With {.PayCheckSummaryId = 4}
        james.Load()
        Assert.That(james.CheckNumber, Iz.EqualTo(5003))
        Assert.That(james.PrintDate, Iz.EqualTo(settlement.Date))
        LoadAsSplash()
        ' A second wizard shows what the run stored: 5003 to 5005 were used, so 5006 comes next;
        ' the typed folder is kept, and the file-ID modifier has moved on.
        Using again As FrmCreateACHFile = OpenWizard()
            Assert.That(again.TECheckNumber.Text, Iz.EqualTo("5006"), "the next voucher number")
            Assert.That(SharedObjects.GeneralExtraDataDictionary("Folder").Data1, Iz.EqualTo(_folder))
            Assert.That(SharedObjects.GeneralExtraDataDictionary("FMI_1234567890").Data2, Iz.EqualTo("1"), "the next file-ID modifier")
        End Using
    End Sub

    <Test>
    Public Sub TestRunsWriteAMaskedFileAndRecordNothing()
        Dim form As FrmCreateACHFile = OpenWizard()
        ' A test run without printing: the file is written with masked accounts, and no notices
        ' are printed.
        form.CkeTestNoPrint.Checked = True
        Dim messages = Run(form, "Yes", "OK")
        Assert.That(messages, Iz.EqualTo({"A test ACH file for 3 checks will be created." & vbLf & vbLf & "Start process now?", "Test ACH file created successfully for 3 checks"}))
        Dim lines As String() = AchLines("TESTACH")
        ' Each account number keeps its length and last four digits: 987654321 shows as five stars
        ' and 4321.
        Assert.That(lines.Skip(2).Take(3).Select(Function(l) l.Substring(12, 17).Trim()), Iz.EqualTo({"*****4321", "********6789", "******0034"}))
        ' Removed so that AchLines finds a single TESTACH file after the next run.
        File.Delete(Directory.GetFiles(_folder).Single())

        Dim before As String() = Pdfs()
        form.CkeTestWithPrint.Checked = True
        ' The two test options exclude each other.
        Assert.That(form.CkeTestNoPrint.Checked, Iz.False)
        messages = Run(form, "Yes", "Yes")
        form.Close()
        Assert.That(messages(1), Iz.EqualTo("Test ACH file created successfully.  Confirm that all 3 test checks/stubs printed okay."))
        Assert.That(AchLines("TESTACH").Skip(2).First(), Does.Contain("*****4321"))
        Assert.That(NewNotices(before).Length, Iz.EqualTo(3))

        ' Neither test run wrote a live ACH file.
        Assert.That(Directory.GetFiles(_folder, "ACH_*"), Iz.Empty)
        ' Test notices record nothing, so the waiting list is unchanged.
        Assert.That(Waiting(), Iz.EquivalentTo({2, 4, 5, 6, 7}), "no print date recorded")
        ' Re-reads the stored extras before checking them.
        Collections.ExtraDataCollections.GetExtrasDataRecords()
        ' The next check number, folder and file-ID modifier stay as the sample had them; the
        ' typed folder was not stored.
        Assert.That(SharedObjects.GeneralExtraDataDictionary("11NextCheckNumber").Data1, Iz.EqualTo("5003"))
        Assert.That(SharedObjects.GeneralExtraDataDictionary("Folder").Data1, Iz.EqualTo("/tmp"))
        Assert.That(SharedObjects.GeneralExtraDataDictionary.ContainsKey("FMI_1234567890"), Iz.False)
    End Sub

    <Test>
    Public Sub TotalsPastInt32CentsFitTheControlRecords()
        Dim form As FrmCreateACHFile = OpenWizard()
        form.CkeTestNoPrint.Checked = True
        ' The wizard's private list is reached by reflection. Its elements are the objects the run
        ' writes from, so changing one changes the file.
        Dim checks = DirectCast(GetType(FrmCreateACHFile).GetField("_checkList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), List(Of BatchPrintCheck))
        ' 30,000,000.00 is 3,000,000,000 cents, past Int32.MaxValue (2,147,483,647).
        checks(0).Amount = 30000000D
        Dim messages = Run(form, "Yes", "OK")
        form.Close()
        Assert.That(messages.Last(), Iz.EqualTo("Test ACH file created successfully for 3 checks"))
        ' The total in cents, padded to the 12-digit width of the credit total in the control
        ' records.
        Dim total As String = (checks.Sum(Function(c) c.Amount) * 100).ToString("000000000000")
        ' Only the batch control (8) and the file control (9) carry the total, so it must appear
        ' in exactly those two lines.
        Assert.That(AchLines("TESTACH").Where(Function(l) l.Contains(total)).Select(Function(l) l(0)), Iz.EqualTo({"8"c, "9"c}), "the batch and file control totals")
    End Sub

    <Test>
    Public Sub OffsetCheckbookGetsABalancedFile()
        _changesSample = True
        ' Makes checkbook 11 an offset account through the bank form; the flag makes TearDown
        ' reload the sample.
        Using setup As New FrmBankAccountSetup(11, "1020 Payroll Checking"), answers As New DialogAnswerer("Yes", "OK")
            setup.Show()
            setup.CkeIsOffsetAccount.Checked = True
            setup.BtnSave.PerformClick()
        End Using
        Dim form As FrmCreateACHFile = OpenWizard()
        ' No to the print question, so no print date is recorded, as the last assertion checks.
        Run(form, "Yes", "No")
        form.Close()

        Dim lines As String() = AchLines("ACH")
        ' Service class 200: the batch mixes debits and credits.
        Assert.That(lines(1), Does.StartWith("5200"))
        ' Ahead of each credit comes a 627 debit, for the same amount, to the checkbook's own
        ' account, with the company name cut to 22 characters.
        Assert.That(lines(2), Iz.EqualTo("627021000021" & "4455667788".PadRight(17) & "0000178230" & Space(15) & "SUNSHINE LEARNING CENT" & "  0021000020000001"))
        Assert.That(lines(3), Does.StartWith("632026009593"))
        Assert.That(lines.Where(Function(l) l.StartsWith("627")).Count(), Iz.EqualTo(3))
        ' With six entries the hash adds 02100002 three more times: 35928123 + 6300006 = 42228129.
        ' Debits equal credits at 386856 cents, so the file balances, and ten lines need no
        ' padding.
        Assert.That(lines(8), Iz.EqualTo("8200000006" & "0042228129" & "000000386856" & "000000386856" & "1234567890" & Space(25) & "021000020000004"))
        Assert.That(lines(9), Does.StartWith("9000001000001" & "00000006" & "0042228129" & "000000386856000000386856"))
        Assert.That(Waiting(), Iz.EquivalentTo({2, 4, 5, 6, 7}), "answered No: nothing recorded")
    End Sub

    <Test>
    Public Sub WeekendSettlementDateIsRefused()
        Using form As FrmCreateACHFile = OpenWizard(), answers As New DialogAnswerer("OK")
            Dim weekday As Date = form.DESettlementDate.DateTime
            ' Days forward to Saturday. For a Wednesday (3): (6 - 3 + 7) Mod 7 = 3. The +7 keeps
            ' the difference positive before Mod.
            Dim saturday As Date = weekday.AddDays((DayOfWeek.Saturday - weekday.DayOfWeek + 7) Mod 7)
            ' Typing the date alone raises the warning, after which the date falls back to the
            ' weekday.
            form.DESettlementDate.Text = saturday.ToShortDateString()
            Assert.That(answers.Messages, Iz.EqualTo({"Settlement day cannot be on a Saturday or Sunday.  Please select a different settlement date."}))
            Assert.That(form.DESettlementDate.DateTime, Iz.EqualTo(weekday))
        End Using
    End Sub

    <Test>
    Public Sub PaycheckPostedAfterThePrintDateStopsTheRun()
        Using form As FrmCreateACHFile = OpenWizard()
            ' Row 1 is Maria Lopez. A post date one day after the settlement date breaks the rule
            ' that printing may not come before posting.
            Dim maria As BatchPrintCheck = CType(form.GridView1.GetRow(1), BatchPrintCheck)
            maria.PostDate = form.DESettlementDate.DateTime.AddDays(1)
            ' One OK closes the issue list, and the run stops before any file is written.
            Dim messages = Run(form, "OK")
            Assert.That(messages, Iz.EqualTo({"Unable to continue due to following issues:" & vbLf & "The Print Date cannot be before the Post Date:  Maria Lopez has Post Date of " & CStr(maria.PostDate) &
                vbLf & vbLf & vbLf & "Please correct these issues in order to continue."}))
            Assert.That(Directory.GetFiles(_folder), Iz.Empty)
        End Using
    End Sub

End Class
