' Builds a fixed-width ACH direct-deposit file for one bank account from a caller-supplied list of
' checks, writes it to a chosen folder, then optionally prints the matching checks and records
' them as printed. Load fills the form from shared extra-data settings. The Run handler then calls
' the header, batch and control-record builders in a fixed order while they accumulate shared
' totals: the entry hash, the debit and credit cents, and a line counter. The line counter drives
' both the block count and the trailing padding. Only a confirmed real print run persists batch,
' check-number, folder and file-modifier settings through UpdateExtraData.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Calendar
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Support


Public Class FrmCreateACHFile

#Region " Form Level Declarations "

    ''' <summary>
    ''' Mutated during a run: in offset mode each balancing record overwrites its
    ''' EmployerRoutingNumber and TraceNumber before it is serialized.
    ''' </summary>
    Private _bank As DirectDepositBankAccount
    ''' <summary>
    ''' Supplied by the caller and bound to the grid, so grid rows are these same objects; the Run
    ''' loop writes trace and routing values back onto them.
    ''' </summary>
    Private _checkList As List(Of BatchPrintCheck)

    Private _entryHash As Long 'Individual account routing number hash
    ''' <summary>
    ''' Cents held as Long, so a batch total fills the 12-digit control record fields past the
    ''' Integer limit of 2,147,483,647 cents (about 21.47 million dollars).
    ''' </summary>
    Private _totalCreditEntries As Long  'No penny total (amount * 100)
    Private _totalDebitEntries As Long   'No Penny Total (amount * 100)


    ''' <summary>
    ''' Milliseconds each progress stage blocks the UI thread.
    ''' </summary>
    Private Const DELAY As Integer = 200
    ''' <summary>
    ''' Thirty-six characters indexed by FileModifierID to pick the one-character file modifier;
    ''' index 0 gives "A" and 26 gives "0", and UpdateExtraData stops incrementing at 35 so the
    ''' index stays within the string.
    ''' </summary>
    Private Const MODIFIER_KEY_STRING As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"

    ''' <summary>
    ''' Set True only after a non-test run whose check printing the user confirmed.
    ''' </summary>
    Public _directDepositStatus As Boolean
    ''' <summary>
    ''' Holds the grid row index of the check being printed, so a printing exception can report how
    ''' far it got.
    ''' </summary>
    Private _checkCounter As Integer
    ''' <summary>
    ''' Counts records written so far; GetFileControlRecord adds one for itself, and PadFile pads
    ''' the file to a multiple of ten lines.
    ''' </summary>
    Private _lineCounter As Integer
    ''' <summary>
    ''' Cleared at the start of each run and filled by GetBatchHeader with the first eight routing
    ''' digits, so the header must be built before any entry record copies it.
    ''' </summary>
    Private _activeBankRoutingNumber As String

#End Region

#Region " Constructor "

    ''' <summary>
    ''' The title is shown only in the label; the bank and check list drive every record the form
    ''' builds.
    ''' </summary>
    Sub New(ByVal title As String, ByVal bank As DirectDepositBankAccount, _
            ByVal checkList As List(Of BatchPrintCheck))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        LblBank.Text = title
        _bank = bank
        _checkList = checkList
    End Sub

#End Region

#Region " Form State and Set Up Code "

    Private Sub FrmCreateACHFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor = Cursors.Default

            ' Grid styling is applied before binding so the bound rows pick up the white
            ' background and bold headers.
            GridSetup()
            GridControl1.DataSource = _checkList

            ' The earliest selectable settlement date is the next weekday after today, and it is
            ' also used as the calendar minimum.
            Dim startDate As DateTime = GetStartDate()
            DESettlementDate.DateTime = startDate
            DESettlementDate.Properties.MinValue = startDate

            DEDecsriptiveDate.DateTime = Now.Date

            ' Batch number is stored per company ID under "Batch_" plus the ID; it defaults to 1
            ' when no record exists yet.
            If SharedObjects.GeneralExtraDataDictionary.ContainsKey("Batch_" & _bank.CompanyIDNumber) Then
                TEBatchNumber.Text = SharedObjects.GeneralExtraDataDictionary("Batch_" & _bank.CompanyIDNumber).Data1
            Else
                TEBatchNumber.Text = "1"
            End If

            ' Next check number is stored per GL key; UpdateExtraData writes it back after a
            ' confirmed print.
            If SharedObjects.GeneralExtraDataDictionary.ContainsKey(_bank.GLKeyNumber & "NextCheckNumber") Then
                TECheckNumber.Text = SharedObjects.GeneralExtraDataDictionary(_bank.GLKeyNumber & "NextCheckNumber").Data1
            Else
                TECheckNumber.Text = 1
            End If

            If SharedObjects.GeneralExtraDataDictionary.ContainsKey("Folder") Then
                TEFolder.Text = SharedObjects.GeneralExtraDataDictionary("Folder").Data1
            Else
                TEFolder.Text = ""
                ' Without a saved folder the Run button starts disabled; SetBtnRunStatus
                ' re-enables it once a folder longer than two characters is entered.
                BtnRun.Enabled = False
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Unable to load Create ACH File.{0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
        End Try
    End Sub

    Private Sub FrmCreateACHFile_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Run availability is recomputed once the form is visible, because it can raise a GL
            ' date-limit prompt.
            SetBtnRunStatus()
            BtnNext.Focus()
        Catch ex As Exception
            Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Unable to load Create ACH File. {0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region " Controls Events Procedures "

    ''' <summary>
    ''' Toggles between the two tab pages, enabling only the button that leads to the other page.
    ''' </summary>
    Private Sub BtnNextBack_Click(sender As System.Object, e As EventArgs) Handles BtnNext.Click, BtnBack.Click
        If TabControl1.SelectedTabPageIndex = 0 Then
            TabControl1.SelectedTabPageIndex = 1
            BtnBack.Enabled = True
            BtnNext.Enabled = False
        Else
            TabControl1.SelectedTabPageIndex = 0
            BtnBack.Enabled = False
            BtnNext.Enabled = True
        End If
    End Sub

    Private Sub BtnRun_Click(sender As Object, e As EventArgs) Handles BtnRun.Click
        ' sentinelMsg is set to "print" only while PrintChecks runs, so the generic handler can
        ' tell a printing failure from any other error.
        Dim defaultMsg As String = "Unknown"
        Dim sentinelMsg As String = defaultMsg

        Try
            Cursor = Cursors.WaitCursor
            ' Reset here because GetBatchHeader refills it and the printing error message reads
            ' _checkCounter.
            _activeBankRoutingNumber = ""
            _checkCounter = 0

            Application.DoEvents()

            '---------------------------------------------------------------------------
            ' Validate Form has enough data to start creating the ACH File
            '---------------------------------------------------------------------------
            Dim reason As String = IsNotValidatePrintAndPostDates()

            ' An empty string from the validator means every row passed; any text is the full list
            ' of problems and stops the run before anything is written.
            If reason.Trim.Length > 0 Then
                MEProcessing.Text = reason
                XtraMessageBox.Show(reason, "Unable to continue", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '---------------------------------------------------------------------------
            ' Check User Intend with specific message
            '---------------------------------------------------------------------------
            If Not GetSpecificationMessage() Then
                Exit Sub
            End If

            '---------------------------------------------------------------------------
            MEProcessing.Text = ""
            ' Totals and counters are reset only after both confirmations pass, so a cancelled run
            ' leaves the previous values untouched.
            _entryHash = 0
            _totalCreditEntries = 0
            _totalDebitEntries = 0
            _lineCounter = 0

            ProgressBar.Visible = True
            LBLProgress.Visible = True

            ' Either test box marks the run as a test; test output goes to a TESTACH_ file name
            ' and is passed to each record's ToString.
            Dim isTestMode As Boolean = CkeTestNoPrint.Checked OrElse CkeTestWithPrint.Checked

            ' Capacity estimate: about 100 characters per line, each 94-character record plus a
            ' line break, for the checks and six fixed or padding lines.
            Dim sb As New StringBuilder(100 * (_checkList.Count + 6))

            MEProcessing.Text = "Gathering Information ....." & Environment.NewLine
            LBLProgress.Text = "Gathering Information ....."
            ProgressBar.Position = 0
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)

            MEProcessing.Text += "Building ACH File Header" & Environment.NewLine
            LBLProgress.Text = "Building ACH File Header"
            ProgressBar.Position = 10
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)
            ' Record order is fixed: file header, batch header, entries, batch control, file
            ' control, then padding.
            sb.AppendLine(GetACHFileHeader())
            _lineCounter += 1
            Application.DoEvents()

            MEProcessing.Text += "Building ACH Batch Header" & Environment.NewLine
            LBLProgress.Text = "Building ACH Batch Header"
            ProgressBar.Position = 15
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)
            ' GetBatchHeader must run before the entry loop because it sets
            ' _activeBankRoutingNumber, which each entry record copies.
            sb.AppendLine(GetBatchHeader())
            _lineCounter += 1
            Application.DoEvents()

            LBLProgress.Text = "Building ACH Payment Records"
            ProgressBar.Position = 20
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)

            ' Trace numbers run consecutively across all entry records, balancing records
            ' included; with offset on, check 1 gets trace 2 and its balancing record trace 1.
            Dim traceCounter As Integer = 1

            For Each printCheck As BatchPrintCheck In _checkList
                'Calculate the credit and debit totals

                If _bank.IsOffSetAccount Then 'Add a reversing record if in offset mode
                    ' The entry hash sums the first eight routing digits of every entry record;
                    ' the modulo keeps only the low ten digits, matching the ten-digit hash field
                    ' in the control records.
                    _entryHash += CInt(_bank.RoutingNumber.Substring(0, 8))
                    _entryHash = _entryHash Mod 10000000000
                    ' Amounts are stored as whole cents, so 12.34 adds 1234 to the debit total.
                    _totalDebitEntries += (printCheck.Amount * 100)
                    _bank.EmployerRoutingNumber = _activeBankRoutingNumber
                    _bank.TraceNumber = traceCounter
                    traceCounter += 1
                    ' The balancing record is the bank's own entry for the same amount, written
                    ' just before the check it offsets.
                    sb.AppendLine(_bank.ToString(isTestMode, printCheck.Amount))
                    MEProcessing.Text += "Building ACH Balancing Record for " & _bank.NameOnBankAccount & " in amount of " & printCheck.Amount & Environment.NewLine
                    _lineCounter += 1
                End If

                ' Each check adds its routing prefix to the hash, so 12345678 from a routing
                ' number 123456789 adds 12,345,678.
                _entryHash += CInt(printCheck.RoutingNumber.Substring(0, 8))
                _entryHash = _entryHash Mod 10000000000
                ' Checks count as credits; in offset mode the credit and debit totals therefore
                ' end up equal.
                _totalCreditEntries += (printCheck.Amount * 100)
                printCheck.EmployerRoutingNumber = _activeBankRoutingNumber
                printCheck.TraceNumber = traceCounter
                traceCounter += 1
                sb.AppendLine(printCheck.ToString(isTestMode))
                _lineCounter += 1

                MEProcessing.Text += "Building ACH Record for " & printCheck.PayableTo & " in amount of " & printCheck.Amount & Environment.NewLine
                MEProcessing.SelectionStart = MEProcessing.Text.Length
                MEProcessing.ScrollToCaret()
                Application.DoEvents()
            Next

            MEProcessing.Text += "Building ACH Batch Control Record" & Environment.NewLine
            LBLProgress.Text = "Building ACH Batch Control Record"
            ProgressBar.Position = 60
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)
            ' The batch control record reads the totals accumulated in the loop, so it must come
            ' after it.
            sb.AppendLine(GetBatchControlRecord())
            _lineCounter += 1
            MEProcessing.SelectionStart = MEProcessing.Text.Length
            MEProcessing.ScrollToCaret()
            Application.DoEvents()

            MEProcessing.Text += "Building ACH File Control Record" & Environment.NewLine
            LBLProgress.Text = "Building ACH File Control Record"
            ProgressBar.Position = 65
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)
            ' GetFileControlRecord increments _lineCounter itself, so the counter includes this
            ' record before PadFile runs.
            sb.AppendLine(GetFileControlRecord())
            MEProcessing.SelectionStart = MEProcessing.Text.Length
            MEProcessing.ScrollToCaret()

            ' Padding is appended after the file control record; for example seven records get
            ' three lines of nines to make ten.
            PadFile(sb)
            Application.DoEvents()

            ' The timestamp shown here is read again when the file is written.
            LBLProgress.Text = $"ACH File Created. Saving ACH File to:  {TEFolder.Text.Trim()}\ACH_{SharedObjects.School.Code}_{Now.ToString("yyyyMMddHHmmss")}.txt"
            ProgressBar.Position = 75
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)

            MEProcessing.Text += $"ACH File Created. Saving ACH File to:  {TEFolder.Text.Trim()}\ACH_{SharedObjects.School.Code}_{Now.ToString("yyyyMMddHHmmss")}.txt{Environment.NewLine}"
            Application.DoEvents()

            ' An IOException raised while writing is caught below and reported as a file-saving
            ' error.
            CreateDirectDepositFile(sb.ToString)

            MEProcessing.SelectionStart = MEProcessing.Text.Length
            MEProcessing.ScrollToCaret()
            Application.DoEvents()

            Dim doneProcessing As Boolean = False

            ' In test-without-print mode printing is skipped, so doneProcessing stays False and
            ' the test branch runs.
            If Not CkeTestNoPrint.Checked Then
                LBLProgress.Text = "Printing Checks"
                ProgressBar.Position = 90
                Application.DoEvents()
                System.Threading.Thread.Sleep(DELAY)
                sentinelMsg = "print"
                ' Returns True only for a non-test run the user confirmed printed correctly.
                doneProcessing = PrintChecks()
                sentinelMsg = defaultMsg
            End If

            '---------------------------------------------------------------------------
            '  Determine Completion Message and Actions
            '---------------------------------------------------------------------------
            If doneProcessing AndAlso Not CkeTestWithPrint.Checked Then 'Indicates print checks were successful and completed transactions must be recorded.

                '---------------------------------------------------------------------------
                ' Set - Completion message (completed transaction)
                '---------------------------------------------------------------------------
                GridControl1.DataSource = Nothing
                ' Round-trips the batch number through Integer, so "007" is saved as "7";
                ' non-numeric text throws and is reported as an unexpected error.
                TEBatchNumber.Text = CType(TEBatchNumber.Text.Trim(), Integer)
                _directDepositStatus = True

                '---------------------------------------------------------------------------
                ' Completed with print
                ' Update Extra Data with - Batch Number, Next Cek Number, Folder,
                ' File Modifier ID and File Creation Date for the given Bank Account
                '---------------------------------------------------------------------------
                UpdateExtraData()

                MEProcessing.Text += "Successfully executed Direct Deposit Batch " & TEBatchNumber.Text.Trim() & Environment.NewLine
                MEProcessing.SelectionStart = MEProcessing.Text.Length
                MEProcessing.ScrollToCaret()
                MEProcessing.Text += Environment.NewLine
                MEProcessing.SelectionStart = MEProcessing.Text.Length
                MEProcessing.ScrollToCaret()
                Application.DoEvents()

                DoLogEvent("Successfully executed Direct Deposit Batch " & TEBatchNumber.Text.Trim())

                ' The progress log is copied to the clipboard as a run report in both branches.
                SaveReportToClipboard()

                GCOptions.Enabled = False
                BtnExit.Focus()
                Cursor = Cursors.Default

            Else

                '---------------------------------------------------------------------------
                '  Do NOT Set Completion message (complete transaction)
                ' Test Modes - Report on resulting files
                ' Print Errors if print checks was selected
                '---------------------------------------------------------------------------

                Dim msg As String = "Test Mode: "

                ' With neither test box checked, reaching here means the user answered No to the
                ' print confirmation.
                If Not CkeTestNoPrint.Checked AndAlso Not CkeTestWithPrint.Checked Then

                    msg = "ACH file created but check printing failed for Direct Deposit Batch " & TEBatchNumber.Text.Trim() & "."

                ElseIf CkeTestNoPrint.Checked Then
                    msg = "Test Mode:  ACH file created for Direct Deposit Batch " & TEBatchNumber.Text.Trim() & "."
                    Cursor = Cursors.Default
                    XtraMessageBox.Show("Test ACH file created successfully for " & GridView1.RowCount & " checks", "Test Complete", MessageBoxButtons.OK, MessageBoxIcon.Question)

                ElseIf CkeTestWithPrint.Checked Then

                    Cursor = Cursors.Default

                    ' For test printing the user alone decides whether the printout was good;
                    ' nothing is recorded either way.
                    Dim result As DialogResult = XtraMessageBox.Show("Test ACH file created successfully.  Confirm that " & CStr(IIf(GridView1.RowCount = 1, "1 test check/stub", "all " & GridView1.RowCount & " test checks/stubs")) & " printed okay.", "Test Complete", _
                                                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                    If result = DialogResult.Yes Then
                        msg = "Test Mode:  ACH file created and check printing completed for Direct Deposit Batch " & TEBatchNumber.Text.Trim() & "."
                    Else
                        msg = "Test Mode:  ACH file created but check printing failed for Direct Deposit Batch " & TEBatchNumber.Text.Trim() & "."
                    End If


                End If

                MEProcessing.Text += msg
                MEProcessing.SelectionStart = MEProcessing.Text.Length
                MEProcessing.ScrollToCaret()

                ' The wait cursor covers logging and clipboard work; the Finally block restores
                ' the default.
                Cursor = Cursors.WaitCursor

                DoLogEvent(msg)

                SaveReportToClipboard()

            End If

            ' Reached on every path that does not throw, including test runs and unconfirmed
            ' prints.
            LBLProgress.Text = "Direct Deposit file successfully created "
            ProgressBar.Position = 100
            Application.DoEvents()
            System.Threading.Thread.Sleep(DELAY)
            Application.DoEvents()

        Catch ex As IOException
            Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Error Saving ACH File: {0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Cursor = Cursors.Default
            ' _checkCounter holds the row index of the check being printed, so the count shown is
            ' the number of rows before it.
            If sentinelMsg = "print" Then
                XtraMessageBox.Show(String.Format("Check printing failed after {0} checks: {1}{1}Error Message: {2}", _checkCounter, Environment.NewLine, ex.Message), "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                XtraMessageBox.Show(String.Format("Unexpected Error: {0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "Error Processing", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Appends 94-character lines of nines until _lineCounter is a multiple of ten; a count already
    ''' at ten or twenty adds nothing.
    ''' </summary>
    Private Sub PadFile(ByVal sb As StringBuilder)
        While (_lineCounter Mod 10 <> 0) 'Padd Lines
            sb.AppendLine(New String("9"c, 94))
            _lineCounter += 1
        End While
    End Sub

    Private Sub BtnExit_Click(sender As System.Object, e As EventArgs) Handles BtnExit.Click
        Close()
    End Sub

    Private Sub GridView1_CustomDrawFooterCell(sender As System.Object, e As FooterCellCustomDrawEventArgs) Handles GridView1.CustomDrawFooterCell
        ' The footer shows the size of the caller's list, not the number of grid rows currently
        ' visible.
        If e.Column.Name = colPayableTo.Name Then
            e.Appearance.TextOptions.HAlignment = HorzAlignment.Near
            e.Info.DisplayText = CStr(_checkList.Count) & " Direct Deposit Items"
        End If
    End Sub

    ''' <summary>
    ''' Shared by the check number, batch number and folder editors; any edit re-evaluates whether
    ''' Run is available.
    ''' </summary>
    Private Sub TECheckNumber_EditValueChanged(sender As System.Object, e As EventArgs) Handles TECheckNumber.EditValueChanged, TEBatchNumber.EditValueChanged, TEFolder.EditValueChanged
        SetBtnRunStatus()
    End Sub

    Private Sub CkeTestNoPrint_CheckedChanged(sender As System.Object, e As EventArgs) Handles CkeTestNoPrint.CheckedChanged
        ' The two test boxes exclude each other; both unchecked means a real run.
        If CkeTestNoPrint.Checked Then CkeTestWithPrint.Checked = False
    End Sub

    Private Sub CkeTestWithPrint_CheckedChanged(sender As System.Object, e As EventArgs) Handles CkeTestWithPrint.CheckedChanged
        If CkeTestWithPrint.Checked Then CkeTestNoPrint.Checked = False
    End Sub

    Private Sub BtnFolder_Click(sender As Object, e As EventArgs) Handles BtnFolder.Click
        Try
            Using ifp As New FolderBrowserDialog()
                ' Opens at the current folder when one is set, otherwise at the root of drive C.
                If TEFolder.Text.Trim().Length > 0 Then ifp.SelectedPath = TEFolder.Text.Trim() Else ifp.SelectedPath = "C:\"
                ifp.ShowNewFolderButton = True
                If ifp.ShowDialog() <> DialogResult.Cancel Then TEFolder.Text = ifp.SelectedPath
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("Unexpected Error:  {0}", ex.Message), "Folder Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DESettlementDate_DateTimeChanged(sender As Object, e As EventArgs) Handles DESettlementDate.DateTimeChanged
        ' Re-evaluation can show the GL date-limit prompt each time the settlement date changes.
        SetBtnRunStatus()
    End Sub

    Private Sub DESettlementDate_DrawItem(sender As Object, e As CustomDrawDayNumberCellEventArgs) Handles DESettlementDate.DrawItem
        If e.Date.DayOfWeek = DayOfWeek.Saturday OrElse e.Date.DayOfWeek = DayOfWeek.Sunday Then
            ' Marking weekend cells handled suppresses their default drawing in the calendar.
            e.Handled = True  'disables the default drawing routine
        End If
    End Sub

    Private Sub DESettlementDate_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles DESettlementDate.EditValueChanging
        ' Weekend dates are rejected outright by cancelling the change, before the distance check
        ' below.
        If DirectCast(e.NewValue, Date).DayOfWeek = DayOfWeek.Saturday OrElse DirectCast(e.NewValue, Date).DayOfWeek = DayOfWeek.Sunday Then
            XtraMessageBox.Show("Settlement day cannot be on a Saturday or Sunday.  Please select a different settlement date.", "Invalid Date Selection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        ' More than 14 calendar days ahead needs confirmation; today the 1st and a new value of
        ' the 16th gives 15 and prompts, with No as the default.
        If DateDiff(DateInterval.Day, Now.Date, CDate(e.NewValue)) > 14 Then
            If XtraMessageBox.Show("Settlement date is over two weeks in the future." & Environment.NewLine & Environment.NewLine & "Are you sure you want to continue?", "Settlement Date", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub


#End Region

#Region " Private methods "

    ''' <summary>
    ''' Saves four settings, each either updating an existing extra-data record or creating one and
    ''' adding it to the shared dictionary so later lookups find it.
    ''' </summary>
    Private Sub UpdateExtraData()

        Try
            If SharedObjects.GeneralExtraDataDictionary.ContainsKey("Batch_" & _bank.CompanyIDNumber) Then
                SharedObjects.GeneralExtraDataDictionary("Batch_" & _bank.CompanyIDNumber).Data1 = TEBatchNumber.Text.Trim()
                SharedObjects.GeneralExtraDataDictionary("Batch_" & _bank.CompanyIDNumber).Save()
            Else
                Dim eData As New ExtraData()

                ' New records take ExtraID 200, RecordType 3 and SchoolId -1. The same
                ' pattern repeats for each key below.
                eData.ExtraID = Support.Constants.EXTRA_ID
                eData.RecordType = SharedObjects.RecType.General
                eData.KeyValue = "Batch_" & _bank.CompanyIDNumber
                eData.Data1 = TEBatchNumber.Text.Trim()
                eData.Data2 = " "
                eData.SchoolId = -1
                eData.Save()
                SharedObjects.GeneralExtraDataDictionary.Add("Batch_" & _bank.CompanyIDNumber, eData)
            End If

            If SharedObjects.GeneralExtraDataDictionary.ContainsKey(_bank.GLKeyNumber & "NextCheckNumber") Then
                SharedObjects.GeneralExtraDataDictionary(_bank.GLKeyNumber & "NextCheckNumber").Data1 = TECheckNumber.Text.Trim()
                SharedObjects.GeneralExtraDataDictionary(_bank.GLKeyNumber & "NextCheckNumber").Save()
            Else
                Dim eData As New ExtraData()

                eData.ExtraID = Support.Constants.EXTRA_ID
                eData.RecordType = SharedObjects.RecType.General
                eData.KeyValue = _bank.GLKeyNumber & "NextCheckNumber"
                eData.Data1 = TECheckNumber.Text.Trim()
                eData.Data2 = " "
                eData.SchoolId = -1
                eData.Save()
                SharedObjects.GeneralExtraDataDictionary.Add(_bank.GLKeyNumber & "NextCheckNumber", eData)
            End If

            If SharedObjects.GeneralExtraDataDictionary.ContainsKey("Folder") Then
                SharedObjects.GeneralExtraDataDictionary("Folder").Data1 = TEFolder.Text.Trim()
                SharedObjects.GeneralExtraDataDictionary("Folder").Save()
            Else
                Dim eData As New ExtraData()

                eData.ExtraID = Support.Constants.EXTRA_ID
                eData.RecordType = SharedObjects.RecType.General
                eData.KeyValue = "Folder"
                eData.Data1 = TEFolder.Text.Trim()
                eData.Data2 = " "
                eData.SchoolId = -1
                eData.Save()
                SharedObjects.GeneralExtraDataDictionary.Add("Folder", eData)
            End If

            ' The modifier stays at 35 once reached, so further files reuse the last character of
            ' MODIFIER_KEY_STRING.
            If SharedObjects.FileModifierID < 35 Then
                SharedObjects.FileModifierID += 1
            End If

            'Do file creation data here
            If SharedObjects.GeneralExtraDataDictionary.ContainsKey("FMI_" & _bank.CompanyIDNumber) Then
                With SharedObjects.GeneralExtraDataDictionary("FMI_" & _bank.CompanyIDNumber)
                    .Data1 = Now.Date.ToString("dd MMM yyyy")
                End With
                SharedObjects.GeneralExtraDataDictionary("FMI_" & _bank.CompanyIDNumber).Data2 = CStr(SharedObjects.FileModifierID)
                SharedObjects.GeneralExtraDataDictionary("FMI_" & _bank.CompanyIDNumber).Save()
            Else
                Dim eData As New ExtraData()

                eData.ExtraID = Support.Constants.EXTRA_ID
                eData.RecordType = SharedObjects.RecType.General
                eData.KeyValue = "FMI_" & _bank.CompanyIDNumber

                With eData
                    .Data1 = Now.Date.ToString("dd MMM yyyy")
                End With
                eData.Data2 = CStr(SharedObjects.FileModifierID)
                eData.SchoolId = -1
                eData.Save()
                SharedObjects.GeneralExtraDataDictionary.Add("FMI_" & _bank.CompanyIDNumber, eData)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Function PrintChecks() As Boolean

        Try

            ' Check numbers start from the editor value and advance only for rows flagged to
            ' print; unflagged rows get no number.
            Dim checkNumber As Integer = CInt(TECheckNumber.Text)
            Dim generalLedgerPostingDetails As New List(Of BasicItem)
            Cursor = Cursors.WaitCursor
            For currentRow As Integer = 0 To GridView1.DataRowCount - 1
                ' Grid rows are read in view order, so the current sort decides which check number
                ' each row receives.
                Dim printCheck As BatchPrintCheck = CType(GridView1.GetRow(currentRow), BatchPrintCheck)
                If printCheck.PrintCheck Then
                    _checkCounter = currentRow
                    If Not CkeTestNoPrint.Checked Then
                        CheckPrinter.PrintCheck(printCheck.CheckSummaryID, checkNumber, DESettlementDate.DateTime, printCheck.AccountNumber)
                        MEProcessing.Text += String.Format("Check {0}  printed for {1}: Amount {2}{3}", checkNumber, printCheck.PayableTo, printCheck.Amount.ToString("C"), Environment.NewLine)
                        MEProcessing.SelectionStart = MEProcessing.Text.Length
                        MEProcessing.ScrollToCaret()
                        Application.DoEvents()
                    End If
                    'GL Checking
                    generalLedgerPostingDetails.Add(New BasicItem(DESettlementDate.DateTime.Date.ToLongDateString(), checkNumber, printCheck.CheckSummaryID))
                    checkNumber += 1
                End If
            Next

            Cursor = Cursors.Default
            ' Only a real run asks for confirmation; both test modes fall through and return
            ' False.
            If Not CkeTestNoPrint.Checked AndAlso Not CkeTestWithPrint.Checked Then
                Dim confirmationMsg As String = $"Did {CStr(IIf(GridView1.RowCount = 1, " the check/stub", "all " & GridView1.RowCount & " of checks/stubs"))} print okay? {Environment.NewLine}{Environment.NewLine}Yes: Record print date for all checks.  Remove them from the list of checks available for Direct Deposit.{Environment.NewLine}{Environment.NewLine}No: Do not record print date for any checks.  Keep them on list of checks available for Direct Deposit"
                Dim result As DialogResult = XtraMessageBox.Show(Me, confirmationMsg, "Print Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                Dim printConfirmed As Boolean = False
                If result = DialogResult.Yes Then
                    '-----------------------------------------------------------------------
                    ' Recording successful printed checks
                    '-----------------------------------------------------------------------
                    printConfirmed = True
                    Cursor = Cursors.WaitCursor
                    Application.DoEvents()

                    ' Print dates are recorded for every printed check only after the user
                    ' confirms, never one at a time during printing.
                    For Each item As BasicItem In generalLedgerPostingDetails
                        CheckPrinter.UpdatePrintDate(item.PrimaryKey, item.ItemID, DateTime.Parse(item.ItemText), CheckPrintingContext.PR_Payroll)
                    Next

                    ' Advances the editor to the first unused number; UpdateExtraData then
                    ' persists it.
                    TECheckNumber.Text = CStr(checkNumber)
                End If

                Return printConfirmed
            End If

            Return False

        Catch ex As Exception
            Throw
        Finally
            ' Leaves the wait cursor on; the caller resets the cursor afterward.
            Cursor = Cursors.WaitCursor
        End Try

    End Function

    Private Sub CreateDirectDepositFile(ByVal dataStr As String)
        Try
            ' File names carry the school code and a second-resolution timestamp; test runs use a
            ' TESTACH_ prefix.
            Dim filePath As String = $"{TEFolder.Text.Trim}\ACH_{SharedObjects.School.Code}_{Now.ToString("yyyyMMddHHmmss")}.txt"
            If CkeTestNoPrint.Checked OrElse CkeTestWithPrint.Checked Then filePath = $"{TEFolder.Text.Trim}\TESTACH_{SharedObjects.School.Code}_{Now.ToString("yyyyMMddHHmmss")}.txt"
            ' Passing False overwrites any existing file at the same path instead of appending.
            Using sw As New StreamWriter(filePath, False)
                sw.Write(dataStr)
            End Using
        Catch ex As IOException
            Throw
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Function GetACHFileHeader() As String

        Try
            Dim bankName As String = _bank.BankName.Trim
            Dim bankAccountName As String = _bank.NameOnBankAccount.Trim

            ' Both names are cut to 23 characters to fit their fixed-width fields in the header.
            If bankName.Length > 23 Then bankName = bankName.Substring(0, 23)
            If bankAccountName.Length > 23 Then bankAccountName = bankAccountName.Substring(0, 23)

            If SharedObjects.GeneralExtraDataDictionary.ContainsKey("FMI_" & _bank.CompanyIDNumber) Then
                ' Reloads the stored modifier for this company so the header character matches the
                ' value UpdateExtraData last saved.
                SharedObjects.FileModifierID = CInt(SharedObjects.GeneralExtraDataDictionary("FMI_" & _bank.CompanyIDNumber).Data2)
            Else
                SharedObjects.FileModifierID = 0
            End If

            ' Field widths total 94 characters: 3+10+10+6+4+1+6+23+23+8; the leading space pads a
            ' nine-digit routing number to ten.
            Return String.Format("101{0,10}{1,10}{2,6}{3,4}{4}094101{5,-23}{6,-23}{7,-8}",
                                 " " + _bank.RoutingNumber,
                                 _bank.CompanyIDNumber,
                                 Now.Date.ToString("yyMMdd"),
                                 Now.ToString("HHmm"),
                                 MODIFIER_KEY_STRING.Substring(SharedObjects.FileModifierID, 1),
                                 bankName.ToUpper,
                                 bankAccountName.ToUpper(),
                                 " ")

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function GetBatchHeader() As String
        Try

            Dim accountName As String = _bank.NameOnBankAccount.Trim()
            ' The name is cut to 16 characters to fit its field.
            If accountName.Length > 16 Then accountName = accountName.Substring(0, 16)

            ' Keeps the first eight routing digits for the entry records, which copy this value in
            ' the Run loop.
            _activeBankRoutingNumber = _bank.RoutingNumber.Substring(0, 8)

            ' Widths total 94: 1+3+16+20+10+3+10+6+6+3+1+8+7; the code is 200 in offset mode and
            ' 220 otherwise, matching the batch control record, and the batch number is
            ' zero-padded so 12 becomes 0000012.
            Return String.Format("5{0}{1,-16}{2,-20}{3,-10}PPD{4,-10}{5,6}{6,6}{7,3}1{8,8}{9:0000000}",
                                 IIf(_bank.IsOffSetAccount, "200", "220"),
                                 accountName.ToUpper(),
                                 TECompanyDiscData.Text.Trim().ToUpper(), _bank.CompanyIDNumber, "PAYROLL",
                                 DEDecsriptiveDate.DateTime.ToString("yyMMdd"),
                                 DESettlementDate.DateTime.ToString("yyMMdd"),
                                 " ",
                                 _bank.RoutingNumber.Substring(0, 8),
                                 CInt(TEBatchNumber.Text.Trim()))

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function GetBatchControlRecord() As String

        Try
            ' Offset mode writes one balancing record per check, so the entry count doubles.
            Dim totalRecordCount As Integer = IIf(_bank.IsOffSetAccount, _checkList.Count * 2, _checkList.Count)
            ' Widths total 94: 1+3+6+10+12+12+10+19+6+8+7; the hash and totals are zero-padded and
            ' the routing prefix and batch number repeat those in the batch header.
            Return String.Format("8{0}{1:000000}{2:0000000000}{3:000000000000}{4:000000000000}{5,10}{6,19}{7,6}{8,8}{9:0000000}",
                                 IIf(_bank.IsOffSetAccount, "200", "220"), totalRecordCount, _entryHash, _totalDebitEntries, _totalCreditEntries, _bank.CompanyIDNumber, " ", " ", _bank.RoutingNumber.Substring(0, 8), CInt(TEBatchNumber.Text.Trim()))

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function GetFileControlRecord() As String

        Try
            ' Counts this record before computing blocks, so seven lines give Math.Ceiling(0.7) =
            ' 1 and eleven give 2.
            _lineCounter += 1
            Dim blocks As Integer = Math.Ceiling(_lineCounter / 10)
            Dim recordCount As Integer = IIf(_bank.IsOffSetAccount, _checkList.Count * 2, _checkList.Count)
            ' Widths total 94: 1+6+6+8+10+12+12+39; the batch count is always 1 because only one
            ' batch is written.
            Return String.Format("9{0:000000}{1:000000}{2:00000000}{3:0000000000}{4:000000000000}{5:000000000000}{6,39}",
                                 1, blocks, recordCount, _entryHash, _totalDebitEntries, _totalCreditEntries, " ")

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Sub GridSetup()
        ' White backgrounds and black text in every row state keep focused and selected rows
        ' looking like the rest.
        GridView1.Appearance.Row.BackColor = Color.White
        GridView1.Appearance.FocusedRow.BackColor = Color.White
        GridView1.Appearance.HideSelectionRow.BackColor = Color.White
        GridView1.Appearance.FocusedCell.BackColor = Color.White

        GridView1.Appearance.Row.ForeColor = Color.Black
        GridView1.Appearance.FocusedRow.ForeColor = Color.Black
        GridView1.Appearance.SelectedRow.ForeColor = Color.Black
        GridView1.Appearance.FocusedCell.ForeColor = Color.Black
        GridView1.Appearance.HideSelectionRow.ForeColor = Color.Black

        For c As Integer = 0 To GridView1.Columns.Count - 1
            ' A bold copy is made from each column's header font.
            Dim f As Font = GridView1.Columns(c).AppearanceHeader.Font
            GridView1.Columns(c).AppearanceHeader.Font = New Font(f, FontStyle.Bold)
        Next
    End Sub

    Private Function GetStartDate() As DateTime
        ' Starts at tomorrow and skips the weekend, so a Friday gives the following Monday.
        Dim startDate As DateTime = DateAdd(DateInterval.Day, 1, Now.Date)

        While startDate.DayOfWeek = DayOfWeek.Saturday OrElse startDate.DayOfWeek = DayOfWeek.Sunday
            startDate = DateAdd(DateInterval.Day, 1, startDate)
        End While

        Return startDate

    End Function

    Private Function GetSpecificationMessage() As Boolean
        Dim msg As String
        Dim caption As String

        ' The caption and wording depend on the mode, pluralised from the grid row count.
        If CkeTestNoPrint.Checked OrElse CkeTestWithPrint.Checked Then
            If CkeTestNoPrint.Checked Then
                caption = "Test - Create ACH File"
                msg = $"A test ACH file for {GridView1.RowCount} check{CStr(IIf(GridView1.RowCount = 1, "", "s"))} will be created.{Environment.NewLine}{Environment.NewLine}"
            Else
                caption = "Test - Print and Create ACH File"
                msg = $"Make sure the printer is ready and has enough paper for {GridView1.RowCount} check{CStr(IIf(GridView1.RowCount = 1, "", "s"))}/stub{CStr(IIf(GridView1.RowCount = 1, "", "s"))}.{Environment.NewLine}{Environment.NewLine}"
            End If
        Else
            caption = "Print & Create ACH File"
            msg = $"Make sure the printer is ready and has enough paper for {GridView1.RowCount} check{CStr(IIf(GridView1.RowCount = 1, "", "s"))}/stub{CStr(IIf(GridView1.RowCount = 1, "", "s"))}.{Environment.NewLine}{Environment.NewLine}"
        End If

        msg += "Start process now?"

        ' No is the default button, so pressing Enter cancels the run.
        If XtraMessageBox.Show(msg, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Return True
        Else
            Return False

        End If

    End Function

    Private Sub SetBtnRunStatus()
        ' AndAlso places the GL date check last, so its prompt appears only when the folder
        ' (longer than two characters), batch and check fields are filled.
        If TEFolder.Text.Trim().Length > 2 AndAlso TEBatchNumber.Text.Trim().Length > 0 AndAlso TECheckNumber.Text.Trim().Length > 0 AndAlso IsDateWithinOfGLDateLimit() Then
            BtnRun.Enabled = True
        Else
            BtnRun.Enabled = False
        End If

    End Sub

    Private Function IsDateWithinOfGLDateLimit() As Boolean
        Dim msg As String = String.Empty
        ' The allowed window is centred on today; for "three months" a settlement date four months
        ' ahead falls outside it.
        If DESettlementDate.DateTime.Date < GLLimitMinDate() OrElse DESettlementDate.DateTime.Date > GLLimitMaxDate() Then
            msg += String.Format("The Print Date of {0} is outside of the GL Post Date Limit of '{1}'.{2}", DESettlementDate.DateTime.ToShortDateString, SharedObjects.GLLimit, Environment.NewLine)
        End If

        If msg.Trim.Length > 0 Then
            ' Going outside the limit is allowed if the user answers Yes; No is the default and
            ' disables Run.
            If XtraMessageBox.Show($"{msg}{Environment.NewLine}Are you sure you want to continue?", "Post Date Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Return True
            Else
                Return False
            End If
        End If

        Return True

    End Function

    Private Function GLLimitMinDate() As DateTime
        Try
            ' Unrecognised limit text falls back to one year, the same as "one year".
            Select Case SharedObjects.GLLimit.ToLower
                Case "three months" : Return Today.Date.AddMonths(-3)
                Case "one year" : Return Today.Date.AddMonths(-12)
                Case "ten years" : Return Today.Date.AddMonths(-120)
                Case Else
                    Return Today.Date.AddMonths(-12)
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GLLimitMaxDate() As DateTime
        Try
            Select Case SharedObjects.GLLimit.ToLower
                Case "three months" : Return Today.Date.AddMonths(3)
                Case "one year" : Return Today.Date.AddMonths(12)
                Case "ten years" : Return Today.Date.AddMonths(120)
                Case Else
                    Return Today.Date.AddMonths(12)
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Records an information entry tagged with the current user and school.
    ''' </summary>
    Private Sub DoLogEvent(ByVal msg As String)

        EventLog.RecordEvent(EventLogSeverity.Information, EventLogType.Application, EventLogComponent.Payroll, SharedObjects.ZalnevelUser.ZalneVelUserId, SharedObjects.School.SchoolId, msg)

    End Sub

    Private Function IsNotValidatePrintAndPostDates() As String
        Try
            Dim results As String = ""
            ' Checks every grid row against the settlement date and collects all problems instead
            ' of stopping at the first.
            For currentRow As Integer = 0 To GridView1.DataRowCount - 1
                Dim printCheck As BatchPrintCheck = CType(GridView1.GetRow(currentRow), BatchPrintCheck)
                ' This compares full date-time values, while the 365-day rule below compares dates
                ' only.
                If printCheck.PostDate > DESettlementDate.DateTime Then
                    results += "The Print Date cannot be before the Post Date:  " & printCheck.PayableTo & " has Post Date of " & printCheck.PostDate & Environment.NewLine
                End If
                ' Post date January 1 with a settlement date on January 3 of the next year gives
                ' 367 days and fails.
                If DateDiff(DateInterval.Day, printCheck.PostDate.Date, DESettlementDate.DateTime.Date) > 365 Then
                    results += "The Print Date cannot be more than 365 days from Post Date:  " & printCheck.PayableTo & " has Post Date of " & printCheck.PostDate & Environment.NewLine
                End If
            Next

            If results.Trim.Length > 0 Then
                results = "Unable to continue due to following issues:" & Environment.NewLine & results & Environment.NewLine & Environment.NewLine & "Please correct these issues in order to continue."
            End If
            ' Trimming makes an all-clear result an empty string, which the Run handler treats as
            ' valid.
            Return results.Trim()

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub SaveReportToClipboard()
        Try
            ' Clipboard failures are swallowed, so a busy clipboard never turns a finished run
            ' into an error.
            My.Computer.Clipboard.SetText(MEProcessing.Text)
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
