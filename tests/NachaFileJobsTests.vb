Imports System.Drawing
Imports System.Reflection
Imports PayrollDirectDeposit.Support

''' <summary>
''' The NACHA file jobs of the main form: Employee Prenote (J9), View ACH File (J10) and its Edit (J11), through
''' their forms as a person uses them.
''' </summary>
<TestFixture>
Public Class NachaFileJobsTests

    ''' <summary>
    ''' The Order(1) prenote test sets this and the Order(2) viewer test browses to it, so those two
    ''' depend on running in that order within one fixture instance.
    ''' </summary>
    Private _prenoteFile As String
    Private _folder As String

    <OneTimeSetUp>
    Public Sub MakeFolder()
        ' Each fixture run gets its own folder named with a new GUID, so files from other runs
        ' cannot match the ACH_SLC01_*.txt search.
        _folder = Path.Combine(Path.GetTempPath(), "nacha-jobs-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_folder)
    End Sub

    <OneTimeTearDown>
    Public Sub RemoveFolder()
        ' The recursive delete removes every file the tests wrote, including the folder that one
        ' test creates under a file's name.
        If Directory.Exists(_folder) Then Directory.Delete(_folder, True)
    End Sub

    ''' <summary>A mouse click at the middle of a cell (row -1: the column header) of a grid.</summary>
    Friend Shared Sub ClickCell(grid As DevExpress.XtraGrid.GridControl, column As Integer, row As Integer)
        ' Row -1 gives the column header's rectangle, and the click lands at the centre of the
        ' rectangle.
        Dim dgv As DataGridView = grid.Controls.OfType(Of DataGridView)().First()
        Dim r As Rectangle = dgv.GetCellDisplayRectangle(column, row, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        ' Down, up and click are raised in the order a real click raises them. The methods are
        ' looked up on DataGridView itself, so its protected members are found whatever subclass
        ' the grid uses.
        For Each name In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, {e})
        Next
    End Sub

    ''' <summary>Browse as a person does: the open-file dialog starts at the path in the box and is answered with Open.</summary>
    Private Shared Sub Browse(viewer As FRMNACHAFileViewer, file As String)
        Assert.That(IO.File.Exists(file), Iz.True, "the file to browse to")
        ' The path is set first because the open dialog starts from the path in the box.
        viewer.TEPath.Text = file
        ' The timer starts before Browse is clicked, because the dialog is modal and the click
        ' does not return until the timer has pressed Open.
        Using answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        ' The dialog is matched as a visible form other than the
                                        ' viewer whose title is Open. Its Open button may sit
                                        ' anywhere in the dialog's control tree, and any &
                                        ' mnemonic is removed from the button text before
                                        ' comparing.
                                        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f IsNot viewer AndAlso f.Text = "Open")
                                        If dialog Is Nothing Then Return
                                        answer.Stop()
                                        AllControls(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                    End Sub
            answer.Start()
            viewer.BtnBrowse.PerformClick()
        End Using
    End Sub

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Each control comes before its own descendants, depth first, so Last returns the last
        ' descendant of the last child.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>The texts of the entry grid's footer cells, as they are drawn.</summary>
    Private Shared Function EntryFooter(viewer As FRMNACHAFileViewer) As List(Of String)
        Dim texts As New List(Of String)
        ' Texts are collected in the order in which the footer cells are drawn.
        Dim grab As EventHandler(Of DevExpress.XtraGrid.Views.Grid.FooterCellCustomDrawEventArgs) = Sub(s, e) texts.Add(e.Info.DisplayText)
        AddHandler viewer.GridViewEntryDatailRecords.CustomDrawFooterCell, grab
        ' Refresh repaints the control at once, raising the footer draw events while the handler
        ' is attached. Removing the handler afterwards stops later calls from collecting the texts
        ' twice.
        AllControls(viewer.GridControlEntryDataRecords).Last().Refresh()
        RemoveHandler viewer.GridViewEntryDatailRecords.CustomDrawFooterCell, grab
        Return texts
    End Function

    Private Shared Function NextWeekday(d As Date) As Date
        Do
            d = d.AddDays(1)
        Loop While d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday
        Return d
    End Function

    <Test, Order(1)>
    Public Sub PrenoteWritesTheTickedEmployeesWithZeroAmounts()
        TestDatabase.LoadAsSplash()
        ' Only authorized bank set-ups are offered, each as a BasicItem carrying the bank name and
        ' the account key.
        Dim checkbooks As List(Of BasicItem) = SharedObjects.DirectDepositBankAccounts.Where(Function(a) a.Value.IsBankAccountAuthorized).
            Select(Function(a) New BasicItem(a.Value.BankName, 0, a.Key)).ToList()
        Using prenote As New FrmPrenote(checkbooks)
            prenote.Show()
            Application.DoEvents()
            ' The form opens with batch number 4. The test overwrites it with 17, which the batch
            ' records below end with.
            Assert.That(prenote.TEBatchNumber.Text, Iz.EqualTo("4"), "the batch number the ACH run saved")
            prenote.TEBatchNumber.Text = "17"
            prenote.TEFolder.Text = _folder
            ' The header click on column 0, followed by a click on Park's row, leaves exactly
            ' Carter, Lopez and Nguyen ticked, as the entry names below show.
            ClickCell(prenote.GridControl1, 0, -1)
            Dim park As Integer = Enumerable.Range(0, prenote.GridView1.RowCount).First(Function(i) prenote.GridView1.GetRow(i).PayableTo.StartsWith("Park"))
            ClickCell(prenote.GridControl1, 0, park)
            Application.DoEvents()

            prenote.BtnCreatePrenote.PerformClick()
        End Using

        ' Single requires exactly one ACH file for school code SLC01 in the fresh folder.
        _prenoteFile = Directory.GetFiles(_folder, "ACH_SLC01_*.txt").Single()
        Dim lines As String() = File.ReadAllLines(_prenoteFile)
        ' Seven records (file header, batch header, three entries, batch control and file control)
        ' are padded with three lines of nines to a block of ten, and every line is 94 characters
        ' long.
        Assert.That(lines, Has.Length.EqualTo(10).And.All.Length.EqualTo(94))
        Assert.That(lines(0), Does.StartWith("101 0210000211234567890"))
        ' The batch header has service class 220, credits only, and ends with batch number 17
        ' padded to seven digits.
        Assert.That(lines(1), Does.StartWith("5220").And.EndWith("0000017"))
        Dim entries As String() = lines.Where(Function(l) l.StartsWith("6")).ToArray()
        ' Code 33 is a savings prenote and 23 is a checking prenote. The amount field at offset 29
        ' is zero in all three entries.
        Assert.That(entries.Select(Function(l) l.Substring(1, 2)), Iz.EqualTo({"33", "23", "23"}))
        Assert.That(entries.Select(Function(l) l.Substring(29, 10)), Iz.All.EqualTo("0000000000"))
        ' Names are read from the 22-character field at offset 54, upper-cased and in first-name
        ' order.
        Assert.That(entries.Select(Function(l) l.Substring(54, 22).Trim()), Iz.EqualTo({"JAMES T CARTER", "MARIA L LOPEZ", "TOM NGUYEN"}))
        ' The batch control has class 220, three entries and entry hash 0035928123, and it also
        ' ends with batch 17.
        Assert.That(lines(5), Does.StartWith("82200000030035928123").And.EndWith("0000017"))
        ' The file control shows one batch, one block of ten lines, three entries, the same hash
        ' and zero totals.
        Assert.That(lines(6), Does.StartWith("900000100000100000003003592812300000000000000000000000"))
        Assert.That(lines.Skip(7), Iz.All.EqualTo(New String("9"c, 94)))
    End Sub

    <Test, Order(2)>
    Public Sub ViewerShowsTheRecordsOfAWrittenFile()
        Dim handWritten As String = Path.Combine(_folder, "hand.txt")
        ' Six lines: one record of each type from NachaTests, plus a line of nines.
        File.WriteAllLines(handWritten, {NachaTests.HeaderLine, NachaTests.BatchLine, NachaTests.EntryLine, NachaTests.BatchControlLine, NachaTests.FileControlLine, New String("9"c, 94)})
        Using viewer As New FRMNACHAFileViewer()
            viewer.Show()
            Browse(viewer, _prenoteFile)
            Assert.That(viewer.GridViewEntryDatailRecords.RowCount, Iz.EqualTo(3))
            ' The footer cells hold the entry count, the hash and the amount total. The hash is
            ' shown without its leading zeros, and the prenote amounts total 0.00.
            Assert.That(EntryFooter(viewer), Iz.EqualTo({"3", "35928123", "0.00"}))

            ' Browsing to a second file replaces what the grids showed.
            Browse(viewer, handWritten)
            Assert.That(viewer.GridViewFileHeaderRecord.GetRow(0).ImmediateOrigin, Iz.EqualTo(" 123456789"))
            Assert.That(viewer.GridViewBatchHeaderRecord.GetRow(0).CompanyName.Trim(), Iz.EqualTo("SAMPLE SCHOOL"))
            Assert.That(viewer.GridViewEntryDatailRecords.GetRow(0).IndividualName.Trim(), Iz.EqualTo("JANE DOE"))
            ' The amount is shown in dollars, 250.75, rather than in cents.
            Assert.That(viewer.GridViewBatchControlRecord.GetRow(0).TotalCreditEntryDollarAmount, Iz.EqualTo("250.75"))
            Assert.That(viewer.GridViewFileControlRecord.GetRow(0).EntryHash, Iz.EqualTo("0007100001"))
            ' Entry hash 0007100001 appears in the footer as 7100001, alongside one entry and a
            ' total of 250.75.
            Assert.That(EntryFooter(viewer), Iz.EqualTo({"1", "7100001", "250.75"}))
            Assert.That(viewer.BtnEdit.Visible, Iz.True)
        End Using
    End Sub

    ''' <summary>A balanced (service class 200) file: each credit follows its offset debit (code 27).</summary>
    Private Function WriteBalancedFile(name As String, effective As Date) As String
        Dim file As String = Path.Combine(_folder, name)
        ' Service class 200 replaces the batch header's first four characters, and the date 261218
        ' is replaced with the effective date in yyMMdd form.
        Dim batch As String = "5200" & NachaTests.BatchLine.Substring(4).Replace("261218", effective.ToString("yyMMdd"))
        ' The offset debit is the sample entry with code 27 put in place of its record type and
        ' code, so it shares that entry's routing number.
        Dim offset As String = "627" & NachaTests.EntryLine.Substring(3)
        ' The file has eight lines with no padding of nines. The entries run offset, Jane, offset,
        ' John, so grid rows 0 to 3 alternate between debit and credit.
        IO.File.WriteAllLines(file, {NachaTests.HeaderLine, batch, offset, NachaTests.EntryLine, offset, NachaTests.EntryLine.Replace("JANE DOE", "JOHN ROE"),
                                     "8200" & NachaTests.BatchControlLine.Substring(4), NachaTests.FileControlLine})
        Return file
    End Function

    <Test>
    Public Sub EditDeletesACreditWithItsOffsetAndRewritesTheFile()
        ' The effective date is the next weekday and the new settlement date is the weekday after
        ' it, so both lie in the future.
        Dim file As String = WriteBalancedFile("balanced.txt", NextWeekday(Today))
        Dim newDate As Date = NextWeekday(NextWeekday(Today))
        Using viewer As New FRMNACHAFileViewer(), answers As New DialogAnswerer("Yes", "Yes", "OK")
            viewer.Show()
            Browse(viewer, file)
            viewer.BtnEdit.PerformClick()
            Assert.That(viewer.ClientRectangle.Contains(viewer.BtnSave.Bounds) AndAlso viewer.ClientRectangle.Contains(viewer.BtnDelete.Bounds), "Delete and Save & Exit are on the form")
            viewer.GridViewEntryDatailRecords.FocusedRowHandle = 2
            ' Row 2 is an offset debit, so Delete is disabled there.
            Assert.That(viewer.BtnDelete.Enabled, Iz.False, "an offset debit cannot be deleted")
            viewer.GridViewEntryDatailRecords.FocusedRowHandle = 3
            ' Row 3 is John's credit. Deleting it also removes the offset before it, as the
            ' rewritten file shows.
            viewer.BtnDelete.PerformClick()
            viewer.DESettlementDate.Text = newDate.ToShortDateString()
            viewer.BtnSave.PerformClick()
            ' Exactly three messages are recorded, and the last of them is the saved notice.
            Assert.That(answers.Messages, Has.Count.EqualTo(3))
            Assert.That(answers.Messages.Last(), Does.StartWith("File has been saved"))
        End Using

        Dim lines As String() = IO.File.ReadAllLines(file)
        ' Six records are padded to ten lines of 94 characters each.
        Assert.That(lines, Has.Length.EqualTo(10).And.All.Length.EqualTo(94))
        Assert.That(lines(0), Iz.EqualTo(NachaTests.HeaderLine))
        ' The new effective date is written at characters 69 to 74 of the batch header.
        Assert.That(lines(1).Substring(69, 6), Iz.EqualTo(newDate.ToString("yyMMdd")))
        ' Trace numbers are renumbered in order after the eight-digit routing prefix: the
        ' remaining offset gets 0000001 and Jane's credit gets 0000002.
        Assert.That(lines(2), Does.StartWith("627").And.EndWith("071000010000001"))
        Assert.That(lines(3), Does.StartWith("622").And.Contain("JANE DOE").And.EndWith("071000010000002"))
        ' The batch control shows class 200, two entries, hash 14200002 (07100001 twice), and
        ' debit and credit totals of 25075 cents each, so the batch balances. The rest of the line
        ' is kept from the sample.
        Assert.That(lines(4), Iz.EqualTo("82000000020014200002000000025075000000025075" & NachaTests.BatchControlLine.Substring(44)))
        ' The file control shows one batch, one block, two entries, the same hash and totals,
        ' followed by 39 blank characters.
        Assert.That(lines(5), Iz.EqualTo("9000001000001000000020014200002000000025075000000025075" & Space(39)))
        Assert.That(lines.Skip(6), Iz.All.EqualTo(New String("9"c, 94)))
    End Sub

    <Test>
    Public Sub EditRefusesAPastSettlementDateAndReportsAFailedWrite()
        ' The effective date is today, which the save must refuse.
        Dim file As String = WriteBalancedFile("past.txt", Today)
        Using viewer As New FRMNACHAFileViewer(), answers As New DialogAnswerer("OK", "Yes", "OK", "Yes", "OK")
            viewer.Show()
            Browse(viewer, file)
            viewer.BtnEdit.PerformClick()
            ' Row 1 is Jane's credit.
            viewer.GridViewEntryDatailRecords.FocusedRowHandle = 1
            viewer.BtnDelete.PerformClick()
            viewer.BtnSave.PerformClick()
            ' The earliest date offered is tomorrow, whatever weekday that is, and the file on
            ' disk keeps its eight lines.
            Assert.That(answers.Messages.Last(), Iz.EqualTo("Your Current Settlement date is no longer valid. Earliest Valid Settlement Date is " & Today.AddDays(1).ToShortDateString() & "."))
            Assert.That(IO.File.ReadAllLines(file), Has.Length.EqualTo(8), "the file is left as it was")

            ' A valid date is set and the file is replaced by a folder of the same name, so the
            ' write itself fails and its error is reported.
            viewer.DESettlementDate.Text = NextWeekday(Today).ToShortDateString()
            IO.File.Delete(file)
            Directory.CreateDirectory(file)
            viewer.BtnSave.PerformClick()
            Assert.That(answers.Messages.Last(), Does.StartWith("Unable to save file."))
        End Using
    End Sub

    <Test>
    Public Sub ViewerReportsALineOfUnknownType()
        Dim bad As String = Path.Combine(_folder, "bad.txt")
        ' A header followed by a record of type 7, padded to 94 characters.
        File.WriteAllLines(bad, {NachaTests.HeaderLine, "7" & Space(93)})
        Using viewer As New FRMNACHAFileViewer(), answers As New DialogAnswerer("OK")
            viewer.Show()
            Browse(viewer, bad)
            ' A single error message names the record type that the reader does not handle.
            Assert.That(answers.Messages.Single(), Does.StartWith("Unable to load ACH file.").And.EndWith("The number 7 is not a valid NACHA record Type for this reader."))
            ' After the failure, the grids are left empty and the path box is cleared.
            Assert.That(viewer.GridViewFileHeaderRecord.RowCount, Iz.EqualTo(0))
            Assert.That(viewer.TEPath.Text, Iz.Empty)
        End Using
    End Sub

End Class
