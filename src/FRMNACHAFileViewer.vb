' Shows an ACH file read by Support.Nacha.NachaReader in five grids: file header, batch header,
' entry details, batch control and file control. It then lets the user remove some credit entries
' and move the settlement date. Browse loads the grids and computes an entry hash. Edit hides
' every grid except the details and reads the service class code and effective entry date from the
' focused batch header row. Save rebuilds the file from row 0 of each single-row grid plus every
' remaining detail row, recomputing totals, entry hash, trace numbers and block count. It then
' overwrites the path shown in TEPath.
Imports System.IO
Imports System.Text
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

Public Class FRMNACHAFileViewer
    ''' <summary>
    ''' Set only by BtnEdit_Click and never cleared; while False, FocusedRowChanged leaves delete
    ''' permission untouched.
    ''' </summary>
    Private _isEditMode As Boolean = False
    ''' <summary>
    ''' Matched with String.Contains, both to decide whether a row may be deleted and, in
    ''' BtnSave_Click, to count its amount as credit; any code that does not match is totalled as
    ''' debit.
    ''' </summary>
    Private Const DELETABLE_CREDIT_TRANSACTION_CODES As String = "22,23,32,33"
    ''' <summary>
    ''' Copied from the batch header when Edit is pressed; the value "200" makes BtnDelete_Click
    ''' remove two rows instead of one.
    ''' </summary>
    Private _serviceCode As String
    Private _bankRouting As String
    ''' <summary>
    ''' Entry hash shared by LoadGrids, BtnSave_Click and the detail grid's custom summary, always
    ''' kept within ten digits by Mod 10000000000.
    ''' </summary>
    Private _entryHash As Long
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Size = _
         New System.Drawing.Size(600, 600)
    End Sub
    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        Try
            Using ofd As New OpenFileDialog
                ' Starts the dialog at the current path if one is typed, otherwise at the drive
                ' root.
                If TEPath.Text.Trim.Length > 0 Then
                    ofd.FileName = TEPath.Text.Trim
                Else
                    ofd.FileName = "C:\"
                End If

                Dim dlgResult As DialogResult = ofd.ShowDialog
                ' Any result other than Cancel loads the chosen file; Cancel goes to ClearGrids,
                ' which also empties the path.
                If dlgResult <> Windows.Forms.DialogResult.Cancel Then
                    Me.Cursor = Cursors.WaitCursor
                    TEPath.Text = ofd.FileName
                    ' Lets the new path and wait cursor paint before the load blocks the UI
                    ' thread.
                    Application.DoEvents()
                    LoadGrids()
                    Me.Cursor = Cursors.Default
                Else
                    ClearGrids()
                End If
            End Using
        Catch ex As Exception
            ' LoadGrids rethrows its errors, so a bad file lands here and leaves the form empty
            ' rather than partly filled.
            ClearGrids()
            Me.Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Unable to load ACH file. {1}{1}Error Message: {0}", ex.Message, Environment.NewLine), "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Close()
    End Sub
    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        Try
            If GridViewEntryDatailRecords.RowCount = 0 Then
                Exit Sub
            End If

            ' Highlights the focused row so the user can see which entry Delete will act on.
            GridViewEntryDatailRecords.OptionsSelection.EnableAppearanceFocusedRow = True
            _isEditMode = True
            LblSettlementDate.Visible = True
            DESettlementDate.Visible = True

            GridControlBatchControlRecord.Visible = False
            GridControlBatchHeaderRecord.Visible = False
            GridControlFileControlRecord.Visible = False
            GridControlFileHeaderRecord.Visible = False
            LblBatchControlRecord.Visible = False
            LblBatchHeaderRecord.Visible = False
            LblFileControlReccord.Visible = False
            LblHeaderRecord.Visible = False

            ' Places the detail label 10 px below the date editor and stretches the detail grid
            ' down to 10 px above the Exit button, using the space freed by the hidden grids.
            Dim controlTop As Integer = DESettlementDate.Location.Y + DESettlementDate.Height + 10

            LblDetailRecords.Location = New System.Drawing.Point(LblDetailRecords.Location.X, controlTop)
            Dim detailGridHeight As Integer = BtnExit.Location.Y - 10 - controlTop - LblDetailRecords.Height
            GridControlEntryDataRecords.Top = controlTop + LblDetailRecords.Height
            GridControlEntryDataRecords.Height = detailGridHeight

            ' Get Freshly Formated Settlement Date
            _serviceCode = GridViewBatchHeaderRecord.GetFocusedRowCellValue(colServiceClassCode)
            ' FocusedRowChanged only fires when focus moves, so it is called directly to set
            ' delete permission for the row already focused; this has to follow _isEditMode = True
            ' or the handler does nothing.
            GridViewEntryDatailRecords_FocusedRowChanged(Nothing, Nothing)

            Dim d As String = GridViewBatchHeaderRecord.GetFocusedRowCellValue(colEffectiveEntryDate)
            ' The effective entry date is stored as YYMMDD; the two-digit year is prefixed with
            ' "20" and the month and day come from the next two pairs of characters.
            DESettlementDate.DateTime = New Date(20 & d.Substring(0, 2), d.Substring(2, 2), d.Substring(4, 2))

            ' The settlement date can be moved later but never earlier than the date already in
            ' the file.
            DESettlementDate.Properties.MinValue = DESettlementDate.DateTime

            Dim nowDate As Date = Now.Date
            Dim targetDate As Date = DateAdd(DateInterval.Day, 1, nowDate)
            ' Valid dates start tomorrow; a date of today or earlier only warns here, and Save
            ' rechecks it.
            If DESettlementDate.DateTime.Date < targetDate.Date Then
                XtraMessageBox.Show("Your Current Settlement date is no longer valid.  You must reset the settlement date before the file can be saved.", "Settlement Date", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DESettlementDate.Focus()
            End If

            BtnEdit.Visible = False
            BtnBrowse.Visible = False
            BtnDelete.Visible = True
            BtnSave.Visible = True
            ' Save starts disabled even though setting DateTime above raised EditValueChanged and
            ' enabled it; it comes back only after a deletion or a date change.
            BtnSave.Enabled = False

        Catch ex As Exception
            XtraMessageBox.Show(String.Format("Unable to enter Edit Mode. {1}{1}Error Message: {0}", ex.Message, Environment.NewLine), "Edit Mode Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Capacity guess of about 100 characters for each detail line plus six fixed lines.
            Dim sbContent As New StringBuilder(100 * (GridViewEntryDatailRecords.RowCount + 6))
            Dim newDate As String = DESettlementDate.DateTime.ToString("yyMMdd")
            Dim nowDate As Date = Now.Date
            Dim targetDate As Date = DateAdd(DateInterval.Day, 1, nowDate)
            ' Rechecks the date because the user may save without ever changing it; Exit Try
            ' leaves before anything is written.
            If DESettlementDate.DateTime.Date < targetDate.Date Then
                XtraMessageBox.Show(String.Format("Your Current Settlement date is no longer valid. Earliest Valid Settlement Date is {0}.", targetDate.ToShortDateString), "Settlement Date", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DESettlementDate.Focus()
                Me.Cursor = Cursors.Default
                Exit Try
            End If
            If XtraMessageBox.Show(String.Format("Are your sure you want to save this file as {1}{0} ", TEPath.Text.Trim, Environment.NewLine), "Save", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' The new date is written into the batch header row before that row is serialized
            ' below.
            GridViewBatchHeaderRecord.SetFocusedRowCellValue(colEffectiveEntryDate, newDate)

            ' Only row 0 of each header and control grid is written, so the rebuilt file always
            ' holds a single batch.
            Dim fileHeader As Support.Nacha.FileHeaderRecord = GridViewFileHeaderRecord.GetRow(0)
            sbContent.AppendLine(fileHeader.ToString)
            Dim totalLines As Integer = 1

            Dim batchHeader As Support.Nacha.BatchHeaderRecord = GridViewBatchHeaderRecord.GetRow(0)
            _bankRouting = batchHeader.OriginatingDFIIdentification
            sbContent.AppendLine(batchHeader.ToString)
            totalLines += 1

            Dim detailRecord As Support.Nacha.PPDEntryDetailRecord
            Dim totalDebitAmount As Decimal
            Dim totalCreditAmount As Decimal
            Dim addendaCount As Integer
            ' Reset so the hash reflects only the rows left after deletions; the grid summary
            ' shows this new value.
            _entryHash = 0
            Dim traceCounter As Integer = 1
            For index As Integer = 0 To GridViewEntryDatailRecords.RowCount - 1
                detailRecord = GridViewEntryDatailRecords.GetRow(index)
                ' Adds each amount to the credit total if its transaction code is in the list,
                ' otherwise to the debit total.
                If DELETABLE_CREDIT_TRANSACTION_CODES.Contains(detailRecord.TransactionCode) Then
                    totalCreditAmount += detailRecord.Amount
                Else
                    totalDebitAmount += detailRecord.Amount
                End If

                ' Adds the first eight digits of the receiving routing number; for example rows
                ' 12345678 and 87654321 give 99999999, and the Mod keeps only the last ten digits
                ' if the sum grows longer.
                _entryHash += CInt(detailRecord.ReceivingDFIIndentification.Substring(0, 8))
                _entryHash = _entryHash Mod 10000000000
                'ACH Orignator is supposed to provide this.  We are modifying existing NACHA file.  So if ACH Origination used different process, we may conflict with original.  Oh well.
                detailRecord.TraceNumber = String.Format("{0}{1:0000000}", _bankRouting, traceCounter)
                ' Trace numbers are reissued in row order as the originating routing number
                ' followed by a seven-digit counter, so row 3 ends in 0000003 and gaps left by
                ' deleted rows close up.
                sbContent.AppendLine(detailRecord.ToString)
                ' Counts entry rows only; no addenda lines are written, so this equals the number
                ' of detail rows.
                addendaCount += 1
                traceCounter += 1
                totalLines += 1
            Next

            Dim batchControlRecord As Support.Nacha.BatchControlRecord = GridViewBatchControlRecord.GetRow(0)
            batchControlRecord.TotalCreditEntryDollarAmount = totalCreditAmount
            batchControlRecord.TotalDebitEntryDollarAmount = totalDebitAmount
            ' The batch and file control records get the same hash, count and totals because the
            ' file has one batch.
            batchControlRecord.EntryHash = _entryHash.ToString
            batchControlRecord.EntryAndAddendaCount = addendaCount
            sbContent.AppendLine(batchControlRecord.ToString)
            totalLines += 1

            Dim fileControlRecord As Support.Nacha.FileControlRecord = GridViewFileControlRecord.GetRow(0)
            ' Counts the file control line before it is appended, so the block count includes it.
            totalLines += 1
            ' Lines are grouped in blocks of ten; for example header, batch header, three entries,
            ' batch control and file control make 7 lines, and Ceiling(0.7) gives 1 block.
            Dim blockCount As Integer = Math.Ceiling(totalLines / 10)
            fileControlRecord.EntryHash = _entryHash.ToString
            fileControlRecord.EntryAndAddendaCount = addendaCount
            fileControlRecord.TotalCreditEntryDollarAmountInFile = totalCreditAmount
            fileControlRecord.TotalDebitEntryDollarAmountInFile = totalDebitAmount
            fileControlRecord.BlockCount = blockCount.ToString
            sbContent.AppendLine(fileControlRecord.ToString)

            ' Pads with 94-character lines of nines up to the next multiple of ten; in the 7-line
            ' example three padding lines are added.
            While totalLines Mod 10 <> 0
                sbContent.AppendLine(New String("9"c, 94))
                totalLines += 1
            End While

            ' False means overwrite, so the loaded file is replaced in place and not appended to.
            Using sw As New StreamWriter(TEPath.Text.Trim, False)
                sw.Write(sbContent.ToString)
            End Using

            XtraMessageBox.Show(String.Format("File has been saved  as{1}{0}.", TEPath.Text.Trim, Environment.NewLine), "Saved", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Cursor = Cursors.Default
            ' The form closes after saving; edit mode is never left any other way.
            Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            XtraMessageBox.Show(String.Format("Unable to save file. {1}{1}Error Message: {0}", ex.Message, Environment.NewLine), "Edit Mode Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub GridViewEntryDatailRecords_CustomSummaryCalculate(sender As Object, e As DevExpress.Data.CustomSummaryEventArgs) Handles GridViewEntryDatailRecords.CustomSummaryCalculate
        ' On the receiving routing number column the summary shows _entryHash directly instead of
        ' aggregating row values.
        If sender IsNot Nothing AndAlso e.FieldValue IsNot Nothing AndAlso CType(e.Item, DevExpress.XtraGrid.GridSummaryItem).FieldName = colReceivingDFIIndentification.FieldName Then
            e.TotalValue = _entryHash
        End If
    End Sub
    Private Sub GridViewEntryDatailRecords_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridViewEntryDatailRecords.FocusedRowChanged
        ' Outside edit mode, or with no rows, delete permission keeps whatever state it already
        ' has.
        If _isEditMode AndAlso GridViewEntryDatailRecords.RowCount <> 0 Then
            Dim rowTransactionCode As String = GridViewEntryDatailRecords.GetRowCellValue(GridViewEntryDatailRecords.FocusedRowHandle, colTransactionCode)
            If DELETABLE_CREDIT_TRANSACTION_CODES.Contains(rowTransactionCode) Then
                GridViewEntryDatailRecords.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.True
                BtnDelete.Enabled = True
            Else
                GridViewEntryDatailRecords.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
                BtnDelete.Enabled = False
            End If
        End If
    End Sub
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        Try
            If XtraMessageBox.Show("Are your sure you want to delete this employee's direct deposit record?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            ' With service class "200" two rows go: if the focused handle is 5, row 4 is deleted,
            ' the focused row moves up to 4 and is deleted as well. Only the focused row's code
            ' was checked.
            If _serviceCode = "200" Then
                Dim row As Integer = GridViewEntryDatailRecords.FocusedRowHandle
                GridViewEntryDatailRecords.DeleteRow(row - 1)
                GridViewEntryDatailRecords.DeleteRow(row - 1)
            Else
                GridViewEntryDatailRecords.DeleteRow(GridViewEntryDatailRecords.FocusedRowHandle)
            End If
            ' Any deletion allows saving even if the date is unchanged.
            BtnSave.Enabled = True

        Catch ex As Exception
            XtraMessageBox.Show(String.Format("Unable to delete record. {1}{1}Error Message: {0}", ex.Message, Environment.NewLine), "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub DESettlementDate_DrawItem(sender As Object, e As DevExpress.XtraEditors.Calendar.CustomDrawDayNumberCellEventArgs) Handles DESettlementDate.DrawItem
        ' Weekend cells are marked handled, so their default drawing is skipped.
        If e.Date.DayOfWeek = DayOfWeek.Saturday OrElse e.Date.DayOfWeek = DayOfWeek.Sunday Then
            e.Handled = True
        End If
    End Sub
    Private Sub DESettlementDate_EditValueChanged(sender As Object, e As EventArgs) Handles DESettlementDate.EditValueChanged
        ' Any accepted date change allows saving; the weekday and future checks in
        ' EditValueChanging have already run.
        BtnSave.Enabled = True
    End Sub
    Private Sub DESettlementDate_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles DESettlementDate.EditValueChanging
        ' Weekend dates are refused before the value changes.
        If CType(e.NewValue, Date).DayOfWeek = DayOfWeek.Saturday OrElse CType(e.NewValue, Date).DayOfWeek = DayOfWeek.Sunday Then
            XtraMessageBox.Show("Settlement day cannot be on a Saturday or Sunday.  Please select a different settlement date.", "Invalid Date Selection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        ' A date more than 14 days ahead needs confirmation, with No as the default button;
        ' answering No cancels the change.
        If DateDiff(DateInterval.Day, Now.Date, CType(e.NewValue, Date)) > 14 AndAlso XtraMessageBox.Show("Settlement date is over two weeks in the future." & Environment.NewLine & Environment.NewLine & "Are you sure you want to continue?", "Settlement Date", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            e.Cancel = True
        End If
    End Sub
    Private Sub LoadGrids()
        Try
            ' Reset before summing the loaded rows so the grid summary shows the hash of the file
            ' as read.
            _entryHash = 0
            Dim nacha As New Support.Nacha.NachaReader(TEPath.Text.Trim)
            GridControlFileHeaderRecord.DataSource = GetFileHeaderRecordDataSource(nacha)
            GridControlBatchHeaderRecord.DataSource = GetBatchHeaderRecordDataSource(nacha)
            For Each detailRecord As Support.Nacha.PPDEntryDetailRecord In nacha.PPDEntryDetailRecordList
                _entryHash += CInt(detailRecord.ReceivingDFIIndentification.Substring(0, 8))
                _entryHash = _entryHash Mod 10000000000
            Next
            GridControlEntryDataRecords.DataSource = nacha.PPDEntryDetailRecordList
            GridControlBatchControlRecord.DataSource = GetBatchControlRecordDataSource(nacha)
            GridControlFileControlRecord.DataSource = GetFileControlRecordDataSource(nacha)

            ' The row count is read after binding, so the label shows the number of entries
            ' actually loaded.
            LblDetailRecords.Text = "Entry Detail Records " & GridViewEntryDatailRecords.RowCount
            ' Edit is offered only when there are entry rows to work on.
            BtnEdit.Visible = GridViewEntryDatailRecords.RowCount > 0
            Application.DoEvents()
        Catch ex As Exception
            ' Rethrown so BtnBrowse_Click can clear the grids and report the error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each header and control record is wrapped in a one-item BindingList so it can bind to a
    ''' grid; BtnSave_Click later reads it back as row 0.
    ''' </summary>
    Private Function GetFileHeaderRecordDataSource(ByVal nachaReader As Support.Nacha.NachaReader) As ComponentModel.BindingList(Of Support.Nacha.FileHeaderRecord)
        Dim bl As New ComponentModel.BindingList(Of Support.Nacha.FileHeaderRecord)
        bl.Add(nachaReader.FileHeaderRecordItem)
        Return bl
    End Function
    Private Function GetBatchHeaderRecordDataSource(ByVal nachaReader As Support.Nacha.NachaReader) As ComponentModel.BindingList(Of Support.Nacha.BatchHeaderRecord)
        Dim bl As New ComponentModel.BindingList(Of Support.Nacha.BatchHeaderRecord)
        bl.Add(nachaReader.BatchHeaderRecordItem)
        Return bl
    End Function
    Private Function GetBatchControlRecordDataSource(ByVal nachaReader As Support.Nacha.NachaReader) As ComponentModel.BindingList(Of Support.Nacha.BatchControlRecord)
        Dim bl As New ComponentModel.BindingList(Of Support.Nacha.BatchControlRecord)
        bl.Add(nachaReader.BatchControlRecordItem)
        Return bl
    End Function
    Private Function GetFileControlRecordDataSource(ByVal nachaReader As Support.Nacha.NachaReader) As ComponentModel.BindingList(Of Support.Nacha.FileControlRecord)
        Dim bl As New ComponentModel.BindingList(Of Support.Nacha.FileControlRecord)
        bl.Add(nachaReader.FileControlRecordItem)
        Return bl
    End Function
    Private Sub ClearGrids()
        Try
            ' Unbinds all five grids and also clears the path, so a failed or cancelled browse
            ' leaves nothing to edit or save.
            GridControlFileHeaderRecord.DataSource = Nothing
            GridControlBatchHeaderRecord.DataSource = Nothing
            GridControlEntryDataRecords.DataSource = Nothing
            GridControlBatchControlRecord.DataSource = Nothing
            GridControlFileControlRecord.DataSource = Nothing
            LblDetailRecords.Text = "Entry Detail Records 0"
            TEPath.Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
