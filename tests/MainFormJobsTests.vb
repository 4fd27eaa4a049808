Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports DevExpress.XtraGrid
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.DataAccessLayer

''' <summary>
''' The main form's jobs on the sample school, as a person does them: the paycheck list and its selection,
''' the checkbook's and the employees' bank set-ups, the employee list, help and exit.
''' </summary>
<TestFixture>
Public Class MainFormJobsTests

    ''' <summary>Calls a member the form or control keeps to itself (a handler, an On... raiser).</summary>
    Friend Shared Function Run(target As Object, name As String, ParamArray args As Object()) As Object
        ' The member is looked up on the object's runtime type. This also finds Protected and
        ' Friend members inherited from a base class, but not a base class's Private ones. An
        ' unknown name makes GetMethod return Nothing, so the call fails, and an exception thrown
        ' inside the member arrives wrapped in TargetInvocationException.
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>The main form as its Load leaves it for user 1 at school 1. Load's splash reads the program's
    ''' command line, so the test loads as the splash does and runs the rest of Load itself.</summary>
    Private Shared Function OpenMain() As FrmDirectDepositMain
        ' Loads the shared objects as the splash does for the sample user and school, before the
        ' form is created.
        LoadAsSplash()
        ' Builds AllSchoolBankAccounts from the checkbook asset accounts. Each entry takes the
        ' account's full description as BankName and its id as GLKeyNumber.
        SharedObjects.AllSchoolBankAccounts = New Collections.GLAccountReadOnlyList().GetListByGLAccountType(Support.GLAccountCategory.Asset, False).
            Where(Function(a) a.IsCheckBook).Select(Function(a) New DirectDepositBankAccount With {.BankName = a.FullDescription, .GLKeyNumber = a.GLAccountId}).ToList()
        Dim main As New FrmDirectDepositMain()
        ' A delegate for the same instance and private method compares equal to the one the form
        ' wired up. RemoveHandler therefore detaches the real Load handler, and Show below raises
        ' Load without running it.
        RemoveHandler main.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), main, "FrmDirectDepositMain_Load"), EventHandler)
        main.Show()
        ' Setup and then LoadCheckbooks run in that order after Show, once the form's handle and
        ' controls exist.
        Run(main, "Setup")
        Run(main, "LoadCheckbooks")
        ' Clears the private _isLoading field, so the form is out of its loading state before the
        ' test starts changing controls such as the checkbook box.
        GetType(FrmDirectDepositMain).GetField("_isLoading", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, False)
        Return main
    End Function

    ''' <summary>Runs what a person does in the next modal form of type T once it is open.</summary>
    Friend Shared Function WhenShown(Of T As Form)(action As Action(Of T)) As Timer
        ' A Windows Forms timer ticks on the UI thread through the message loop, and ShowDialog
        ' keeps that loop running. The action therefore runs inside the modal form while the
        ' caller is still blocked in the call that opened it.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Only a visible form of type T counts, so a form that exists
                                   ' but is not yet shown is left for a later tick.
                                   Dim form As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                   If form Is Nothing Then Return
                                   ' The timer stops before the action runs, because the action
                                   ' may show dialogs and pump messages. Otherwise further ticks
                                   ' would run it again on the same form.
                                   timer.Stop()
                                   action(form)
                               End Sub
        timer.Start()
        ' The timer is returned so the caller can hold it in a Using block, which disposes it when
        ' the step ends whether or not the form ever appeared.
        Return timer
    End Function

    Private Shared Function Surface(grid As GridControl) As DataGridView
        ' Single requires exactly one DataGridView inside the grid control and throws otherwise.
        Return grid.Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Shared Function Cell(grid As GridControl, row As Integer) As Rectangle
        ' With cutOverflow False, a partly visible cell still gives its full rectangle, so callers
        ' can aim at its edges.
        Return Surface(grid).GetCellDisplayRectangle(1, row, False)
    End Function

    ''' <summary>The colour the row is painted in, right of the name.</summary>
    Friend Shared Function RowColor(grid As GridControl, row As Integer) As Color
        Dim dgv As DataGridView = Surface(grid)
        ' Renders the grid into a bitmap the size of the control and reads one pixel from it. The
        ' Using disposes the bitmap after the colour value has been taken.
        Using bitmap As New Bitmap(dgv.Width, dgv.Height)
            dgv.DrawToBitmap(bitmap, New Rectangle(Point.Empty, dgv.Size))
            Dim r As Rectangle = Cell(grid, row)
            ' Samples 4 pixels in from the cell's right edge at half its height, away from the
            ' text that starts on the left. For a cell at X 40, width 120, Y 25 and height 22,
            ' that is pixel (156, 36).
            Return bitmap.GetPixel(r.Right - 4, r.Top + r.Height \ 2)
        End Using
    End Function

    Private Shared Sub ClickCheck(main As FrmDirectDepositMain, row As Integer)
        ' Focuses the row first, then raises a left click through the protected OnCellMouseClick,
        ' on column 0 of that row at cell-local position 2,2.
        main.GridView1.FocusedRowHandle = row
        Run(Surface(main.GridControl1), "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, row, 2, 2, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    Private Shared Function ToolTipAt(main As FrmDirectDepositMain, row As Integer) As String
        Dim text As String = Nothing
        Dim r As Rectangle = Cell(main.GridControl1, row)
        ' The handler keeps the text of whatever tooltip info the controller supplies. The text
        ' stays Nothing if the event is never raised.
        AddHandler main.GridControl1.ToolTipController.GetActiveObjectInfo, Sub(s, e) text = e.Info?.Text
        ' A mouse move 5 pixels inside the cell's top-left corner is what asks the controller for
        ' that row's tooltip.
        Run(Surface(main.GridControl1), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, r.X + 5, r.Y + 5, 0))
        Return text
    End Function

    Private Shared Function Footer(main As FrmDirectDepositMain) As String()
        Dim texts As New Dictionary(Of String, String)
        ' Footer cells give their text only while they are drawn. The dictionary keeps the last
        ' text drawn for each column name.
        AddHandler main.GridView1.CustomDrawFooterCell, Sub(s, e) texts(e.Column.Name) = e.Info.DisplayText
        ' Drawing each footer surface into a throwaway bitmap forces the paint that fills texts.
        ' The surfaces are found by type name.
        For Each part As Control In main.GridControl1.Controls.Cast(Of Control)().Where(Function(c) c.GetType().Name = "GridFooterSurface")
            part.DrawToBitmap(New Bitmap(part.Width, part.Height), New Rectangle(Point.Empty, part.Size))
        Next
        ' Only the name and amount footers are returned. A column whose footer was not drawn makes
        ' this lookup throw KeyNotFoundException.
        Return {texts("colPayableTo"), texts("colAmount")}
    End Function

    Private Shared Function Rows(main As FrmDirectDepositMain) As List(Of BatchPrintCheck)
        ' Reads the rows in display order, from 0 to RowCount - 1, so the indexes match those that
        ' ClickCheck, Cell and RowColor use.
        Return Enumerable.Range(0, main.GridView1.RowCount).Select(Function(r) DirectCast(main.GridView1.GetRow(r), BatchPrintCheck)).ToList()
    End Function

    Friend Shared Sub FillEmployeeSetUp(form As FrmEmployeeAccountSetup)
        ' 021000021 passes the ABA checksum: 2×7 + 1 + 2×7 + 1 = 30.
        form.TERoutingNumber.Text = "021000021"
        form.TEAccountNumber.Text = "11223344"
        form.TEBankName.Text = "CHASE BANK"
        form.TENameOnAccount.Text = "AISHA KHAN"
        ' Save and then Exit, so the modal set-up form closes and the code that opened it carries
        ' on.
        form.BtnSave.PerformClick()
        form.BtnExit.PerformClick()
    End Sub

    <Test>
    Public Sub CheckbookListsPaychecksAndSelectsOnlyAuthorizedRows()
        Using main As FrmDirectDepositMain = OpenMain()
            ' Index 1 selects the checkbook whose list holds the five paychecks counted below.
            main.LueCheckBook.SelectedIndex = 1
            Dim checks As List(Of BatchPrintCheck) = Rows(main)
            Dim aisha As Integer = checks.FindIndex(Function(c) c.PayableTo = "Aisha Khan")
            Dim maria As Integer = checks.FindIndex(Function(c) c.PayableTo = "Maria Lopez")
            Dim old As Integer = checks.FindIndex(Function(c) c.CheckSummaryID = 6)

            Assert.That(checks.Count, Iz.EqualTo(5))
            ' Aisha has no employee bank set-up, so her row is painted light pink, while Maria's
            ' stays white.
            Assert.That(RowColor(main.GridControl1, aisha).ToArgb(), Iz.EqualTo(Color.LightPink.ToArgb()))
            Assert.That(RowColor(main.GridControl1, maria).ToArgb(), Iz.EqualTo(Color.White.ToArgb()))
            Assert.That(ToolTipAt(main, aisha), Iz.EqualTo("Employee Direct Deposit Configuration is not completed."))
            ' Check 6 gets the age message instead. Both texts are compared exactly as the form
            ' writes them.
            Assert.That(ToolTipAt(main, old), Iz.EqualTo("The Post Date of is more then 365 day old."))
            ' Nothing is ticked yet, so the create-file button starts out disabled.
            Assert.That(main.BtnCreateFile.Enabled, Iz.False)

            ' Clicking the pink row first shows that it cannot be ticked. The click on Maria's row
            ' then ticks only hers.
            ClickCheck(main, aisha)
            ClickCheck(main, maria)
            Assert.That(checks.Where(Function(c) c.PrintCheck), Iz.EqualTo({checks(maria)}), "a pink row cannot be ticked")
            ' The footer counts all five items with one selected, and totals only the ticked
            ' amount, formatted with "n".
            Assert.That(Footer(main), Iz.EqualTo({"Items 5 (Selected 1)", checks(maria).Amount.ToString("n")}))
            Assert.That(main.BtnCreateFile.Enabled, Iz.True)

            ' Check all ticks only the authorized rows: five rows minus Aisha's and check 6's
            ' leaves three.
            main.CECheckAll.Checked = True
            Dim authorized = checks.Where(Function(c) c.PayableTo <> "Aisha Khan" AndAlso c.CheckSummaryID <> 6)
            Assert.That(checks.Where(Function(c) c.PrintCheck), Iz.EquivalentTo(authorized))
            Assert.That(Footer(main), Iz.EqualTo({"Items 5 (Selected 3)", authorized.Sum(Function(c) c.Amount).ToString("n")}))

            ' Unchecking clears every tick and disables file creation again.
            main.CECheckAll.Checked = False
            Assert.That(checks.Any(Function(c) c.PrintCheck), Iz.False)
            Assert.That(main.BtnCreateFile.Enabled, Iz.False)
        End Using
    End Sub

    <Test>
    Public Sub CheckbookBankAccountIsSetUpReopenedAndDeleted()
        ' The dialog answers and the set-up timer are both in place before the checkbook is
        ' chosen, because that choice is what brings up the messages and the set-up form.
        Using answers As New DialogAnswerer("Yes", "Yes", "OK"), main As FrmDirectDepositMain = OpenMain(),
              setUp As Timer = WhenShown(Of FrmBankAccountSetup)(Sub(form)
                                                                     form.TEBankName.Text = "FIRST NATIONAL"
                                                                     form.TERoutingNumber.Text = "021000021"
                                                                     form.TEAccountNumber.Text = "987654321"
                                                                     form.TECompanyID.Text = "1234567890"
                                                                     form.TENameOnAccount.Text = "SUNSHINE LEARNING"
                                                                     ' Index 1 of the radio group is savings, as the
                                                                     ' check after the reload confirms.
                                                                     form.RadioGroup1.SelectedIndex = 1
                                                                     form.CkeIsOffsetAccount.Checked = True
                                                                     form.BtnSave.PerformClick()
                                                                     ' After the first save, the account box holds the
                                                                     ' masked number. Saving again after a name change
                                                                     ' must still succeed, and it produces the second
                                                                     ' success message.
                                                                     form.TEBankName.Text = "FIRST NATIONAL BANK"
                                                                     form.BtnSave.PerformClick()
                                                                     form.BtnExit.PerformClick()
                                                                 End Sub)
            ' Index 0 is checkbook 10, which has no direct-deposit set-up yet. Choosing it asks
            ' whether to configure it and then opens the set-up form.
            main.LueCheckBook.SelectedIndex = 0
            Assert.That(answers.Messages(0), Does.StartWith("This Bank Account is not configured for direct deposit."))
            Assert.That(answers.Messages(1), Does.StartWith("This box indicates that you want to produce a Balanced Direct Deposit NACHA File."))
            Assert.That(answers.Messages.Skip(2), Iz.EqualTo({"Bank Account information has been successfully saved.", "Bank Account information has been successfully saved."}),
                        "a second save of the masked account number")
            ' Row 0 of checkbook 10's list can now be ticked, which enables file creation.
            ClickCheck(main, 0)
            Assert.That(main.BtnCreateFile.Enabled, Iz.True, "the checkbook's paycheck can now be selected")
        End Using

        LoadAsSplash()
        ' The form is opened directly for account 10 after a fresh load, so its fields come from
        ' what the first half stored.
        Using answers As New DialogAnswerer("OK", "Yes", "OK", "OK", "Yes", "OK"), form As New FrmBankAccountSetup(10, "1010  Operating Checking")
            form.Show()
            ' The bounds of each top-level control must lie inside the client area.
            Assert.That(form.Controls.Cast(Of Control)().Where(Function(c) Not form.ClientRectangle.Contains(c.Bounds)), Iz.Empty, "every field fits on the form")
            ' Of 987654321, only the last four digits are shown, behind five asterisks.
            Assert.That({form.TEBankName.Text, form.TERoutingNumber.Text, form.TEAccountNumber.Text, form.TECompanyID.Text, form.TENameOnAccount.Text},
                        Iz.EqualTo({"FIRST NATIONAL BANK", "021000021", "*****4321", "1234567890", "SUNSHINE LEARNING"}))
            Assert.That(form.RadioGroup1.SelectedIndex, Iz.EqualTo(1), "savings")
            Assert.That(form.CkeIsOffsetAccount.Checked, Iz.True)
            form.TEComment.Text = "PAYROLL ONLY"
            ' Changing only the comment must be enough to enable Save.
            Assert.That(form.BtnSave.Enabled, Iz.True, "a comment-only change can be saved")
            form.BtnSave.PerformClick()
            Collections.ExtraDataCollections.GetExtrasDataRecords()
            Assert.That(SharedObjects.DirectDepositBankAccounts(10).Comment, Iz.EqualTo("PAYROLL ONLY"), "stored")

            ' With the connection pointing nowhere, Delete fails and reports the failure. The
            ' connection is restored right afterwards so the next save can reach the database.
            DatabaseHelper.DatabaseConnection = UnreachableConnectionString
            form.BtnDelete.PerformClick()
            Assert.That(answers.Messages.Last(), Does.StartWith("Unable to delete bank Information."))
            DatabaseHelper.DatabaseConnection = ConnectionString
            form.TEComment.Text = "PAYROLL"
            form.BtnSave.PerformClick()
            Collections.ExtraDataCollections.GetExtrasDataRecords()
            ' A failed delete must leave the form able to save.
            Assert.That(SharedObjects.DirectDepositBankAccounts(10).Comment, Iz.EqualTo("PAYROLL"), "a save after a failed delete stores")
            form.BtnDelete.PerformClick()
            Assert.That(answers.Messages.Last(), Iz.EqualTo("Bank Information has been successfully deleted. "))
        End Using
        ' A fresh load no longer finds account 10, so the delete reached the database.
        LoadAsSplash()
        Assert.That(SharedObjects.DirectDepositBankAccounts.ContainsKey(10), Iz.False)
        ReloadSample()
    End Sub

    <Test>
    Public Sub EmployeeSetUpFromTheGridTurnsTheirRowsWhiteAndBackPink()
        Using main As FrmDirectDepositMain = OpenMain()
            main.LueCheckBook.SelectedIndex = 1
            Dim aisha As Integer = Rows(main).FindIndex(Function(c) c.PayableTo = "Aisha Khan")
            ' Focusing Aisha's row makes her the employee whose set-up the config button opens.
            main.GridView1.FocusedRowHandle = aisha
            ' The timer fills in and saves the employee form while the click's modal call is
            ' waiting.
            Using answers As New DialogAnswerer("OK"), setUp As Timer = WhenShown(Of FrmEmployeeAccountSetup)(AddressOf FillEmployeeSetUp)
                main.BtnEmployeeAccountConfig.PerformClick()
                Assert.That(answers.Messages, Iz.EqualTo({"Employee's Direct Deposit Information has been successfully saved."}))
            End Using
            ' Once she is saved, her row repaints white and can be ticked straight away.
            Assert.That(RowColor(main.GridControl1, aisha).ToArgb(), Iz.EqualTo(Color.White.ToArgb()))
            ClickCheck(main, aisha)
            Assert.That(Rows(main)(aisha).PrintCheck, Iz.True, "her row can be selected at once")
            ' 103 is the key her set-up is stored under, and a positive primary key shows that it
            ' reached the database.
            Assert.That(SharedObjects.EmployeeExtraDataDictionary(103).ExtrasDataIdPk, Iz.GreaterThan(0), "stored")

            Using answers As New DialogAnswerer("Yes", "OK"), delete As Timer = WhenShown(Of FrmEmployeeAccountSetup)(Sub(form) form.BtnDelete.PerformClick())
                Dim r As Rectangle = Cell(main.GridControl1, aisha)
                ' A double-click in her cell opens the same set-up form, where the timer clicks
                ' Delete. One message asks for confirmation and a second reports the result.
                Run(Surface(main.GridControl1), "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, r.X + 5, r.Y + 5, 0))
                Assert.That(answers.Messages.Last(), Iz.EqualTo("Employee's Direct Deposit Information has been successfully deleted. "))
            End Using
            Assert.That(RowColor(main.GridControl1, aisha).ToArgb(), Iz.EqualTo(Color.LightPink.ToArgb()))
            ' She was ticked before the delete, so the delete must also untick her, which disables
            ' file creation.
            Assert.That(main.BtnCreateFile.Enabled, Iz.False, "her selection was dropped")
            ClickCheck(main, aisha)
            Assert.That(Rows(main)(aisha).PrintCheck, Iz.False, "and she cannot be selected again")
        End Using
        LoadAsSplash()
        ' After a fresh load, her set-up is gone from the dictionary as well.
        Assert.That(SharedObjects.EmployeeExtraDataDictionary.ContainsKey(103), Iz.False)
    End Sub

    <Test>
    Public Sub EmployeeListShowsWhoIsSetUpAndOpensTheirBankSetUp()
        LoadAsSplash()
        Using list As New FrmEmplyeeList()
            list.Show()
            Assert.That(list.ClientRectangle.Contains(list.BtnEmployeeAccountConfig.Bounds), Iz.True, "the Employee Account button is on the form")
            ' This is a function rather than a list, so each call reads the grid as it is at that
            ' moment.
            Dim names = Function() Enumerable.Range(0, list.GridView1.RowCount).Select(Function(r) DirectCast(list.GridView1.GetRow(r), EmployeeListItem).EmployeeName).ToList()
            ' By default four employees are listed, sorted by last name.
            Assert.That(names(), Iz.EqualTo({"Carter, James T", "Khan, Aisha", "Lopez, Maria L", "Nguyen, Tom"}))
            list.CkeShowAll.Checked = True
            Assert.That(names(), Has.Member("Park, Linda R").And.Count.EqualTo(5))

            ' The index is looked up after the show-all change, because adding a row can shift
            ' indexes.
            Dim khan As Integer = names().IndexOf("Khan, Aisha")
            Assert.That(RowColor(list.GridControl1, khan).ToArgb(), Iz.EqualTo(Color.LightPink.ToArgb()), "not set up")
            Assert.That(RowColor(list.GridControl1, names().IndexOf("Lopez, Maria L")).ToArgb(), Iz.EqualTo(Color.White.ToArgb()))

            list.GridView1.FocusedRowHandle = khan
            Using answers As New DialogAnswerer("OK"), setUp As Timer = WhenShown(Of FrmEmployeeAccountSetup)(AddressOf FillEmployeeSetUp)
                list.BtnEmployeeAccountConfig.PerformClick()
            End Using
            ' The list records that a set-up was saved from it.
            Assert.That(list.HasChanged, Iz.True)
            Assert.That(RowColor(list.GridControl1, khan).ToArgb(), Iz.EqualTo(Color.White.ToArgb()))
        End Using
        ReloadSample()
    End Sub

    <Test>
    Public Sub HelpHandsItsLinkToTheUrlOpenerAndExitCloses()
        ' A unique temporary folder holds a shell script named xdg-open, which writes its first
        ' argument into the file named by opened.
        Dim bin As String = Path.Combine(Path.GetTempPath(), "payroll-help-" & Guid.NewGuid().ToString("N"))
        Dim opened As String = Path.Combine(bin, "opened")
        Directory.CreateDirectory(bin)
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        ' chmod +x makes the script runnable, and WaitForExit ensures that this is done before the
        ' form looks for an opener.
        Process.Start(New ProcessStartInfo("chmod", "+x " & Path.Combine(bin, "xdg-open")) With {.UseShellExecute = False}).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Putting the folder first on PATH, with the Unix ':' separator, makes a lookup of
        ' xdg-open find the script before any other.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searchPath)
        Try
            Using answers As New DialogAnswerer("OK"), main As FrmDirectDepositMain = OpenMain()
                ' Raises the form's help event directly, as pressing its help button does.
                Run(main, "OnHelpButtonClicked", New CancelEventArgs())
                Dim waited As Stopwatch = Stopwatch.StartNew()
                ' The opener runs as a separate process, so the test pumps messages until the file
                ' appears or five seconds have passed.
                While Not File.Exists(opened) AndAlso waited.ElapsedMilliseconds < 5000
                    Application.DoEvents()
                End While
                ' No message box appeared, so opening the link raised no error.
                Assert.That(answers.Messages, Iz.Empty)
                ' Trim removes the newline that echo adds before the link is compared.
                Assert.That(File.ReadAllText(opened).Trim(), Iz.EqualTo("https://help.example/desktop/en/search?query=FrmDirectDepositMain"))

                main.BtnExit.PerformClick()
                ' Exit closes the form, and closing a form shown without ShowDialog disposes it.
                Assert.That(main.IsDisposed, Iz.True)
            End Using
        Finally
            ' PATH is restored and the folder deleted even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", searchPath)
            Directory.Delete(bin, True)
        End Try
    End Sub

End Class
