' Builds and saves an ACH direct-deposit prenotification file for employees who are authorized for
' direct deposit. The form loads those employees into a grid where the user ticks rows, then picks
' a bank account, dates, batch number and output folder. On create, it writes five kinds of record
' in a fixed order: file header, batch header, one entry per ticked row, batch control and file
' control. Running totals kept in form fields (entry hash, credit total, entry count, line count)
' link the entry loop to the two control records. The text is padded to whole ten-line blocks and
' written to a time-stamped file.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Support

Public Class FrmPrenote

    ''' <summary>
    ''' Count of ticked rows, refreshed by RecalculateSelected; it sizes the StringBuilder and
    ''' drives enabling of the create button.
    ''' </summary>
    Private _selectedRecords As Integer
    ''' <summary>
    ''' Account chosen when the create button is clicked; every header and control record reads its
    ''' routing number, company ID and names.
    ''' </summary>
    Private _bank As DirectDepositBankAccount
    ''' <summary>
    ''' Sum of the first eight routing digits of each entry, kept to its ten rightmost digits, for
    ''' both control records.
    ''' </summary>
    Private _entryHash As Long
    ''' <summary>
    ''' Credit total in cents across entries; debits stay zero because the batch uses service class
    ''' 220, which carries credits only.
    ''' </summary>
    Private _totalCreditEntries As Integer
    Private _totalDebitEntries As Integer

    ''' <summary>
    ''' Pause in milliseconds between progress steps so each label is visible before the next one
    ''' replaces it.
    ''' </summary>
    Private Const DELAY As Integer = 200
    ''' <summary>
    ''' Lookup for the file ID modifier character: index 0 gives "A" and index 35 gives "9", so
    ''' FileModifierID must lie in 0 to 35 or Substring throws.
    ''' </summary>
    Private Const MODIFIER_KEY_STRING As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
    Public _directDepositStatus As Boolean
    Private _checkCounter As Integer   ' Counter for Employee Diect Deposit Records
    Private _lineCounter As Integer    ' Counter of Total Lines in File
    ''' <summary>
    ''' First eight digits of the account's routing number, set by GetBatchHeader and copied onto
    ''' every entry, so the batch header must be built before the entry loop.
    ''' </summary>
    Private _activeBankRoutingNumber As String
    ''' <summary>
    ''' Declared WithEvents so the handler's events can be wired to this form; it manages the
    ''' check-all header of the print column.
    ''' </summary>
    Private WithEvents _colHander As CheckBoxColumnHandler

    ''' <summary>
    ''' Setting SelectedIndex to 0 raises SelectedIndexChanged, which fills in the dates, batch
    ''' number and folder before the form is shown.
    ''' </summary>
    Public Sub New(ByVal banklist As List(Of BasicItem))
        InitializeComponent()
        LueCheckBook.Properties.Items.Clear()
        LueCheckBook.Properties.Items.AddRange(banklist)
        ' The drop-down shows at most ten rows and shrinks for shorter lists.
        LueCheckBook.Properties.DropDownRows = Math.Min(banklist.Count, 10)
        If banklist.Count > 0 Then
            LueCheckBook.SelectedIndex = 0
        Else
            LueCheckBook.Text = "No Direct Deposit Accounts defined"
        End If
        ' Width is 1000 on screens at least 1000 pixels wide and 750 otherwise; height is fixed.
        Size = New Drawing.Size(IIf(Screen.PrimaryScreen.Bounds.Width >= 1000, 1000, 750), 618)
    End Sub

    Private Sub frmPrenote_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' A load failure shows the message and closes the form, so no half-initialized grid is
            ' ever displayed.
            Cursor = Cursors.WaitCursor
            SetupScreen()
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Unable to load Employee Prenote List. {0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
        End Try
    End Sub

    '**   Work the Footer Calculations for the Grided Checks
    '**   ================================================================
    Private Sub GridView1_CustomDrawFooterCell(ByVal sender As Object, ByVal e As FooterCellCustomDrawEventArgs) Handles GridView1.CustomDrawFooterCell
        ' Recounted on every footer paint, so the selected count and the create button's enabled
        ' state follow any change in the grid.
        RecalculateSelected()
        e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        e.Info.DisplayText = "Items " & GridView1.RowCount & " (Selected " & _selectedRecords.ToString & ")"
    End Sub

    '**   Work the Checks Selecting Grided Rows to Print
    '**   ================================================================
    Private Sub CE_PostFlag_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CE_PostFlag.CheckedChanged
        ' Writes the tick straight to the focused row's object and commits it, so the entry loop,
        ' which reads the data source and not the editor, sees the change.
        Dim chkEdit As CheckEdit = CType(sender, CheckEdit)
        Dim row As BatchPrintCheck = CType(GridView1.GetRow(GridView1.FocusedRowHandle), BatchPrintCheck)
        row.PrintCheck = chkEdit.Checked
        GridView1.UpdateCurrentRow()
        RecalculateSelected()
    End Sub

    ' ** method to create direct deposit prenote file
    '**  final file needs to have the  number of lines (file length) in a multiple of 10
    Private Sub BtnCreatePrenote_Click(sender As Object, e As EventArgs) Handles BtnCreatePrenote.Click
        Try
            ' The account is resolved from the selected item's key each time, so a change in the
            ' combo between runs is picked up.
            _bank = SharedObjects.DirectDepositBankAccounts(CType(LueCheckBook.SelectedItem, BasicItem).PrimaryKey)
            Cursor = Cursors.WaitCursor
            ProgressBar.Visible = True
            LBLProgress.Visible = True
            _checkCounter = 0
            LBLProgress.Text = "Starting Prenote Process"
            ProgressBar.Position = 0
            Application.DoEvents()
            ' Validation runs before any totals are reset; on failure, Exit Sub still passes
            ' through Finally, which restores the cursor.
            Dim errorMsg As String = IsNotValidatePrintAndPostDates()
            If errorMsg.Trim.Length > 0 Then
                LBLProgress.Text = errorMsg
                XtraMessageBox.Show(errorMsg, "Unable to continue", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            LBLProgress.Text = ""
            ' Totals and counters are reset on every click so that a second run in the same
            ' session starts from zero.
            _entryHash = 0
            _totalCreditEntries = 0
            _totalDebitEntries = 0
            _lineCounter = 0
            _checkCounter = 0
            ' Capacity guess of 100 characters per line, for the ticked entries plus the fixed
            ' records and some spare; each ACH line is 94 characters plus a line break.
            Dim prenoteStr As New StringBuilder(100 * (_selectedRecords + 6))
            LBLProgress.Text = "Gathering Information ....."
            ProgressBar.Position = 10
            Application.DoEvents()
            Thread.Sleep(DELAY)
            LBLProgress.Text = "Building ACH File Header"
            ProgressBar.Position = 20
            Application.DoEvents()
            Thread.Sleep(DELAY)
            prenoteStr.AppendLine(GetACHFileHeader())
            _lineCounter += 1
            Application.DoEvents()
            Thread.Sleep(DELAY)
            LBLProgress.Text = "Building ACH Batch Header"
            ProgressBar.Position = 30
            Application.DoEvents()
            Thread.Sleep(DELAY)
            prenoteStr.AppendLine(GetBatchHeader())
            _lineCounter += 1
            Application.DoEvents()
            LBLProgress.Text = "Building ACH Employee Record "
            ProgressBar.Position = 40
            Application.DoEvents()
            Thread.Sleep(DELAY)
            ' Trace numbers restart at 1 in each file and rise by one per ticked entry.
            Dim traceNumber As Integer = 1

            _checkCounter = 0
            ' Only ticked rows become entries; each one adds to the count, hash, credit total and
            ' line count used by the control records.
            For Each rec As BatchPrintCheck In GridView1.DataSource
                If rec.PrintCheck Then
                    _checkCounter += 1
                    ' Example: routing numbers 123456780 and 876543210 add 12345678 and 87654321,
                    ' giving a hash of 99999999.
                    _entryHash += CInt(rec.RoutingNumber.Substring(0, 8))
                    ' Keeps the rightmost ten digits so the hash fits the ten-digit control
                    ' fields.
                    _entryHash = _entryHash Mod 10000000000
                    ' Dollars become cents here; for example, an amount of 12.34 adds 1234.
                    _totalCreditEntries += rec.Amount * 100
                    rec.EmployerRoutingNumber = _activeBankRoutingNumber
                    rec.TraceNumber = traceNumber
                    traceNumber += 1
                    prenoteStr.AppendLine(rec.PrenoteString)
                    _lineCounter += 1
                End If
            Next
            LBLProgress.Text = "Building ACH Batch Control Record"
            ProgressBar.Position = 60
            Application.DoEvents()
            Thread.Sleep(DELAY)
            ' Must follow the loop, because it reports the entry count, hash and credit total that
            ' the loop has just accumulated.
            prenoteStr.AppendLine(GetBatchControlRecord)
            _lineCounter += 1
            Application.DoEvents()
            LBLProgress.Text = "Building ACH File Control Record"
            ProgressBar.Position = 70
            Application.DoEvents()
            Thread.Sleep(DELAY)
            ' GetFileControlRecord counts its own line itself, so there is no increment here,
            ' unlike the records above.
            prenoteStr.AppendLine(GetFileControlRecord)

            ' Example: three entries make 1+1+3+1+1 = 7 lines, so three filler lines bring the
            ' file to ten.
            PadFile(prenoteStr)
            Application.DoEvents()
            LBLProgress.Text = String.Format("ACH File Created. Saving ACH File to:  {0}\ACH_{1}_{2}.txt{3}",
                                                TEFolder.Text.Trim(), SharedObjects.School.Code,
                                                (Now).ToString("yyyyMMddHHmmss"), Environment.NewLine)
            ProgressBar.Position = 80
            Application.DoEvents()
            Thread.Sleep(DELAY)
            ' CreateDirectDepositFile rethrows, so a write failure reaches the IOException handler
            ' below and the success log is skipped.
            CreateDirectDepositFile(prenoteStr.ToString)
            LBLProgress.Text = "Direct Deposit Prenotification file successfully created "
            ProgressBar.Position = 100
            Application.DoEvents()
            ' Logged only after the file has been written.
            DoLogEvent("Successfully created Direct Deposit Prenotification Batch " & TEBatchNumber.Text.Trim)
            BtnExit.Focus()
            Cursor = Cursors.Default
            Application.DoEvents()
        Catch ioe As IOException
            Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Error Saving ACH File: {0}{0}Error Message: {1}", Environment.NewLine, ioe.Message), "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Unexpected Error: {0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "Error Processing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        Close()
    End Sub

    Private Sub LueCheckBook_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LueCheckBook.SelectedIndexChanged
        ' Settlement date defaults to, and cannot be set before, the next weekday after today.
        Dim startDate As DateTime = GetStartDate()
        DESettlementDate.DateTime = startDate
        DESettlementDate.Properties.MinValue = startDate
        DEDecsriptiveDate.DateTime = Now.Date
        ' The batch number is the one the ACH run saved under "Batch_" plus the bank's company ID.
        ' It defaults to "1".
        Dim batchKey As String = "Batch_" & SharedObjects.DirectDepositBankAccounts(CType(LueCheckBook.SelectedItem, BasicItem).PrimaryKey).CompanyIDNumber
        If SharedObjects.GeneralExtraDataDictionary.ContainsKey(batchKey) Then
            TEBatchNumber.Text = SharedObjects.GeneralExtraDataDictionary.Item(batchKey).Data1
        Else
            TEBatchNumber.Text = "1"
        End If
        ' The output folder is shared by all accounts, unlike the per-company batch number.
        If SharedObjects.GeneralExtraDataDictionary.ContainsKey("Folder") Then
            TEFolder.Text = SharedObjects.GeneralExtraDataDictionary.Item("Folder").Data1
        Else
            TEFolder.Text = ""
        End If
    End Sub

    Private Sub BtnFolder_Click(sender As Object, e As EventArgs) Handles BtnFolder.Click
        Try
            Using fbd As New FolderBrowserDialog
                ' The dialog opens at the current folder, or at C:\ when none is set; cancelling
                ' leaves the text unchanged.
                If TEFolder.Text.Trim.Length > 0 Then
                    fbd.SelectedPath = TEFolder.Text.Trim
                Else
                    fbd.SelectedPath = "C:\"
                End If
                fbd.ShowNewFolderButton = True
                If fbd.ShowDialog = DialogResult.Cancel Then
                    Exit Sub
                End If
                TEFolder.Text = fbd.SelectedPath
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("Unexpected Error:  {0}", ex.Message), "Folder Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Helper Methods"

    ''' <summary>
    ''' Includes only employees who have an extra-data entry and whose data marks them as authorized
    ''' for direct deposit; each row's post date starts as today.
    ''' </summary>
    Private Function LoadEmployeesForPrenote() As BindingList(Of BatchPrintCheck)
        Dim result As New BindingList(Of BatchPrintCheck)
        Dim firstList As BindingList(Of EmployeeListItem) = Data.Collections.EmployeeList.LoadEmployListItems()
        For Each empItem As EmployeeListItem In firstList
            If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(empItem.PersonId) Then
                Dim newCheck As New BatchPrintCheck
                With newCheck
                    .PayableTo = empItem.EmployeeName
                    .PostDate = Now.Date
                    ' The authorization check on the next line depends on the fields loaded here,
                    ' so this call must come first.
                    .UpdateExtraDataFields(SharedObjects.EmployeeExtraDataDictionary(empItem.PersonId))
                    If .IsDirectDepositAuthorized Then
                        result.Add(newCheck)
                    End If
                End With
            End If
        Next
        Return result
    End Function

    Private Sub DoLogEvent(ByVal msg As String)
        ' Records an informational application event for the current user and school.
        EventLog.RecordEvent(EventLogSeverity.Information, EventLogType.Application, EventLogComponent.Payroll, SharedObjects.ZalnevelUser.ZalneVelUserId, SharedObjects.School.SchoolId, msg)
    End Sub

    ''' <summary>
    ''' Appends lines of 94 nines until the total line count, which already includes the file
    ''' control record, is a multiple of ten.
    ''' </summary>
    Private Sub PadFile(ByVal sb As StringBuilder)
        While _lineCounter Mod 10 <> 0
            sb.AppendLine(New String("9"c, 94))
            _lineCounter += 1
        End While
    End Sub


    ' ** method to test for emply result issue with PrintDate or error in Print dates
    Private Function IsNotValidatePrintAndPostDates() As String
        Try
            Dim results As String = ""
            For i As Integer = 0 To GridView1.DataRowCount - 1
                Dim check As BatchPrintCheck = CType(GridView1.GetRow(i), BatchPrintCheck)
                ' Flags any row whose post date is after the chosen settlement date.
                If check.PostDate > DESettlementDate.DateTime Then results &= "The Print Date cannot be before the Post Date:  " & check.PayableTo & " has Post Date of " & check.PostDate & Environment.NewLine
                ' Flags any row whose post date is more than 365 days before the settlement date.
                If DateDiff(DateInterval.Day, check.PostDate.Date, DESettlementDate.DateTime.Date) > 365 Then results &= "The Print Date cannot be more than 365 days from Post Date:  " & check.PayableTo & " has Post Date of " & check.PostDate & Environment.NewLine
            Next
            If results.Trim.Length > 0 Then
                results = "Unable to continue due to following issues:" & Environment.NewLine & results & Environment.NewLine & Environment.NewLine &
               "Please correct these issues in order to continue."
            End If
            Return results.Trim
        Catch ex As Exception
            Throw
        End Try
    End Function

    '**   ================================================================
    Private Sub SetupScreen()
        ' Focused and selected rows keep the normal white and black colours, so that focus does
        ' not hide which rows are ticked.
        GridView1.Appearance.Row.BackColor = Color.White
        GridView1.Appearance.FocusedRow.BackColor = Color.White
        GridView1.Appearance.HideSelectionRow.BackColor = Color.White
        GridView1.Appearance.FocusedCell.BackColor = Color.White
        GridView1.Appearance.Row.ForeColor = Color.Black
        GridView1.Appearance.FocusedRow.ForeColor = Color.Black
        GridView1.Appearance.SelectedRow.ForeColor = Color.Black
        GridView1.Appearance.FocusedCell.ForeColor = Color.Black
        GridView1.Appearance.HideSelectionRow.ForeColor = Color.Black
        _colHander = New CheckBoxColumnHandler(GridView1, colPrintCheck)

        For i As Integer = 0 To GridView1.Columns.Count - 1
            Dim currentFont As Font = GridView1.Columns(i).AppearanceHeader.Font
            GridView1.Columns(i).AppearanceHeader.Font = New Font(currentFont, FontStyle.Bold)
        Next
        ' Choices for the account-type lookup column: 0 is Checking and 1 is Savings.
        Dim types As New BindingList(Of AccountType)
        types.Add(New AccountType(0, "Checking"))
        types.Add(New AccountType(1, "Savings"))

        GridControl1.DataSource = LoadEmployeesForPrenote()
        RepositoryItemLookUpEditAccountType.DataSource = types
        ' With no eligible employees, the create button stays disabled and focus moves to Exit.
        If GridView1.RowCount = 0 Then
            BtnCreatePrenote.Enabled = False
            BtnExit.Focus()
            Exit Sub
        Else
            GridView1.Focus()
        End If

    End Sub

    Private Sub RecalculateSelected()
        ' On an empty grid, the count and button state are left as they were.
        If GridView1 Is Nothing OrElse GridView1.DataRowCount = 0 Then Exit Sub
        _selectedRecords = 0
        For i As Integer = 0 To GridView1.DataRowCount - 1
            Dim rec As BatchPrintCheck = CType(GridView1.GetRow(i), BatchPrintCheck)
            If rec.PrintCheck Then _selectedRecords += 1
        Next
        ' When every row is ticked, the column handler is refreshed so its check-all header agrees
        ' with the rows.
        If _selectedRecords = GridView1.RowCount Then _colHander.Refresh()
        ' The create button needs at least one ticked row, a folder at least three characters
        ' long, and a chosen account.
        If _selectedRecords > 0 AndAlso TEFolder.Text.Trim.Length >= 3 AndAlso LueCheckBook.SelectedIndex >= 0 Then
            BtnCreatePrenote.Enabled = True
        Else
            BtnCreatePrenote.Enabled = False
        End If
    End Sub

    Private Function GetStartDate() As Date
        ' Starts at tomorrow and skips weekends; for example, a Friday or a Saturday both give the
        ' following Monday.
        Dim startDate As DateTime = DateAdd(DateInterval.Day, 1, Now.Date)
        While startDate.DayOfWeek = DayOfWeek.Saturday OrElse startDate.DayOfWeek = DayOfWeek.Sunday
            startDate = DateAdd(DateInterval.Day, 1, startDate)
        End While
        Return startDate
    End Function

    ' ** method to create and save the ACH file to a user defined directory
    Private Sub CreateDirectDepositFile(ByVal dataStr As String)
        Try
            ' The name is folder\ACH_{school code}_{yyyyMMddHHmmss}.txt, and the False argument
            ' overwrites any file with the same name.
            Dim fileName As String = String.Format("{0}\ACH_{1}_{2}.txt", TEFolder.Text.Trim, SharedObjects.School.Code, (Now).ToString("yyyyMMddHHmmss"))
            Using writer As StreamWriter = New StreamWriter(fileName, False)
                writer.Write(dataStr)
            End Using
        Catch ioe As IOException
            Throw
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' ** determine the file ID modifier for the ACH file
    '          BuisnessBanking, CompanyIDNumber, FileModifierID, FileOriginator
    ' ** returns string with ACH file header data
    Private Function GetACHFileHeader() As String
        Dim result As String
        Try
            Dim bank As String = _bank.BankName.Trim
            Dim companyName As String = _bank.NameOnBankAccount.Trim

            ' Cut to 23 characters so that left-aligned padding cannot push the fields that follow
            ' out of place.
            If bank.Length > 23 Then bank = bank.Substring(0, 23)
            If companyName.Length > 23 Then companyName = companyName.Substring(0, 23)

            ' The modifier index for this company is read from Data2 of its "FMI_" entry, and
            ' defaults to 0 ("A") when there is no entry.
            If SharedObjects.GeneralExtraDataDictionary.ContainsKey("FMI_" & _bank.CompanyIDNumber) Then
                SharedObjects.FileModifierID = CInt(SharedObjects.GeneralExtraDataDictionary("FMI_" & _bank.CompanyIDNumber).Data2)
            Else
                SharedObjects.FileModifierID = 0
            End If
            ' Record type 1 and priority 01; destination is a space plus the routing number,
            ' right-aligned in 10 characters; origin is the company ID; then date, time and
            ' modifier; "094101" is record size 94, blocking factor 10 and format code 1; then the
            ' names padded to 23 characters and an 8-character reference.
            Dim template As String = "101{0,10}{1,10}{2,6}{3,4}{4}094101{5,-23}{6,-23}{7,-8}"
            Dim values(7) As Object
            values(0) = " " & _bank.RoutingNumber
            values(1) = _bank.CompanyIDNumber
            values(2) = Now.Date.ToString("yyMMdd")
            values(3) = Now.ToString("HHmm")
            values(4) = MODIFIER_KEY_STRING.Substring(SharedObjects.FileModifierID, 1)
            values(5) = bank.ToUpper
            values(6) = companyName.ToUpper
            values(7) = " "
            result = String.Format(template, values)
        Catch ex As Exception
            Throw
        End Try
        Return result
    End Function

    '
    '    The company discretionary data would be something to allow you to better identify the purpose of the batch. This information will also be displayed on the employee's bank statement. You may want a message such as PAYCHECK or PAYROLL.
    '        
    Private Function GetBatchHeader() As String
        Dim result As String
        Try
            Dim companyName As String = _bank.NameOnBankAccount.Trim

            If companyName.Length > 16 Then companyName = companyName.Substring(0, 16)

            ' Stored for the entry loop, which stamps every entry with it.
            _activeBankRoutingNumber = _bank.RoutingNumber.Substring(0, 8)
            ' Record type 5 with class 220, name in 16 characters, discretionary data in 20,
            ' company ID in 10, SEC code PPD, description in 10, two yyMMdd dates, 3 blank
            ' settlement characters, originator status 1, 8-digit ODFI and a 7-digit batch number;
            ' a non-numeric batch number makes CInt throw.
            result = String.Format("5{0}{1,-16}{2,-20}{3,-10}PPD{4,-10}{5,6}{6,6}{7,3}1{8,8}{9:0000000}",
                                   "220",     ' Service Code
                                   companyName.ToUpper, ' Company Name
                                   TECompanyDiscData.Text.Trim.ToUpper, ' Company Discretionary Data
                                   _bank.CompanyIDNumber, ' Company Identification
                                   "PAYROLL", ' Company Entry Description
                                   DEDecsriptiveDate.DateTime.ToString("yyMMdd"), ' Company Descriptive Date
                                   DESettlementDate.DateTime.ToString("yyMMdd"), ' Effective Entry Date
                                   " ", ' Settlement Date, not used, processors will fill this value in
                                   _bank.RoutingNumber.Substring(0, 8), ' Originating DFI Identification
                                   CInt(TEBatchNumber.Text.Trim)) ' Batch Number
        Catch ex As Exception
            Throw
        End Try
        Return result
    End Function

    Private Function GetBatchControlRecord() As String
        Dim result As String
        Try
            ' Record type 8 repeats class 220, then a 6-digit entry count, 10-digit hash, 12-digit
            ' debit and credit totals in cents, company ID, 19 and 6 blank fields, the ODFI and
            ' the same batch number as the header.
            result = String.Format("8{0}{1:000000}{2:0000000000}{3:000000000000}{4:000000000000}{5,10}{6,19}{7,6}{8,8}{9:0000000}",
                                                                  "220", _checkCounter, _entryHash, _totalDebitEntries,
                                                                  _totalCreditEntries, _bank.CompanyIDNumber,
                                                                  " ", " ", _bank.RoutingNumber.Substring(0, 8), CInt(TEBatchNumber.Text.Trim))
        Catch ex As Exception
            Throw
        End Try
        Return result
    End Function

    ' ** method to generate the file control record for output.  
    '      will use the BatchControlRecord Values and the Known.
    Private Function GetFileControlRecord() As String
        Dim result As String
        Try
            ' Example: seven lines including this one gives a block count of ceil(7/10) = 1, and
            ' PadFile later fills that block to ten lines.
            _lineCounter += 1 'account for this line
            Dim blockCount = CInt(Math.Ceiling(_lineCounter / 10))
            ' Record type 9 with one batch, the block count, the entry count, hash and totals, all
            ' zero-padded, then 39 blank characters.
            result = String.Format("9{0:000000}{1:000000}{2:00000000}{3:0000000000}{4:000000000000}{5:000000000000}{6,39}",
                                               1, ' Batch count. have to have at least 1
                                               blockCount, ' block count
                                               _checkCounter, ' entry and addenda count
                                               _entryHash, ' entry hash
                                               _totalDebitEntries, ' total debit
                                               _totalCreditEntries, ' total credit
                                               " ") ' filler
        Catch ex As Exception
            Throw
        End Try
        Return result
    End Function

#End Region

End Class
