' A window for choosing one of the school's checkbooks, listing that checkbook's pending checks in
' a grid, letting the user tick checks for direct deposit and passing the ticked ones to the ACH
' file form. Load runs Setup, then the splash dialog, then LoadCheckbooks. Picking a checkbook
' calls LoadChecks, which binds a fresh BatchPrintCheckList to the grid. Every selection change
' ends in RecalculateSelected and SetStatus, which share _selectedRecords and
' _maxSelectableRecords and decide whether Create File is enabled. Whether the grid is editable
' comes from looking up the checkbook's primary key in SharedObjects.DirectDepositBankAccounts and
' reading IsBankAccountAuthorized.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel
Imports System.Security.AccessControl
Imports LockScreenHelper

Public Class FrmDirectDepositMain

#Region " VARIABLE DECLARATIONS"
    ''' <summary>
    ''' Stays True until Load succeeds, and LueCheckBook_SelectedIndexChanged ignores events while
    ''' it is set, so a selection change raised while the combo is filled does not reload checks.
    ''' </summary>
    Private _isLoading As Boolean = True
    ''' <summary>
    ''' The grid's current data source, replaced by a new list on every LoadChecks call.
    ''' </summary>
    Private _batchPrintList As Data.Collections.BatchPrintCheckList
    ''' <summary>
    ''' The number of rows whose PrintCheck is True, recounted by RecalculateSelected; SetStatus
    ''' enables Create File only when it is above zero.
    ''' </summary>
    Private _selectedRecords As Integer
    ''' <summary>
    ''' The number of rows marked direct deposit authorized, which is how many rows can be ticked;
    ''' RecalculateSelected compares it with _selectedRecords to set the header check box.
    ''' </summary>
    Private _maxSelectableRecords As Integer

    ''' <summary>
    ''' Declared WithEvents so that GetActiveObjectInfo reaches the handler below; Setup attaches it
    ''' to the grid.
    ''' </summary>
    Private WithEvents _ttController As New DevExpress.Utils.ToolTipController
    ''' <summary>
    ''' Set by RecalculateSelected while it changes CECheckAll, so that CECheckAll_CheckedChanged
    ''' does not write that state back into every row.
    ''' </summary>
    Private _isResettingChecking As Boolean
#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim ver As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
        LblVersion.Text = "Direct Deposit Version: " & ver.Version.ToString
    End Sub

    ''' <summary>
    ''' The order of steps matters: LoadCheckbooks reads SharedObjects.AllSchoolBankAccounts, so it
    ''' runs only after the splash has returned with no StartupError. A SecurityException is shown
    ''' as a "Not Authorized" warning, any other exception as a load error, and both cases close the
    ''' form.
    ''' </summary>
    Private Sub FrmDirectDepositMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Cursor = Cursors.WaitCursor
            _isLoading = True
            ' Lets the wait cursor paint before the blocking work starts.
            Application.DoEvents()

            Setup()

            Using splash As New FrmSplash
                splash.ShowDialog()
                ' Thrown only after the dialog has returned, so that the catches below can show their message.
                If splash.StartupError IsNot Nothing Then Throw splash.StartupError
            End Using

            LoadCheckbooks()

            ' The access is logged only when every earlier step succeeded, because any exception
            ' jumps straight to the handlers.
            EventLog.RecordEvent(Support.EventLogSeverity.Information, Support.EventLogType.Application, Support.EventLogComponent.Payroll, SharedObjects.ZalnevelUser.ZalneVelUserId, SharedObjects.School.SchoolId,
                                 "User accessed the Direct Deposit Extra for school " & SharedObjects.School.Code)

            ' This is reached only on success, so after a failed load the flag stays True and the
            ' selection handler does nothing while the form closes.
            _isLoading = False

        Catch ex As System.Security.SecurityException
            ' The cursor is reset before the message box so the dialog is not shown under a wait
            ' cursor.
            Cursor = Cursors.Default
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Not Authorized", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Me.Close()
        Catch ex As Exception
            Cursor = Cursors.Default
            DevExpress.XtraEditors.XtraMessageBox.Show("Unable to load Zalnevel Direct Deposit. " & Environment.NewLine & Environment.NewLine &
                                                       "Error Message: " & ex.Message, "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        Finally
            ' This runs even when loading failed and the form is closing, when the school or the
            ' version may never have loaded.
            lblSchoolName.Text = SharedObjects.School?.SchoolName & " (" & SharedObjects.School?.Code & ")"
            lblDatabaseVersion.Text = "Zalnevel DB Version: " & SharedObjects.ZalnevelV10DatabaseVersion?.ToString
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Ticking or unticking the header box copies its state into PrintCheck on authorized rows
    ''' only, and only when the checkbook's account is authorized. For example, with 5 rows of which
    ''' 3 are authorized, ticking marks those 3; RecalculateSelected then counts 3 against a maximum
    ''' of 3 and leaves the box ticked. With no checkbook selected, the box is unticked again.
    ''' </summary>
    Private Sub CECheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles CECheckAll.CheckedChanged
        If Not _isResettingChecking Then
            If LueCheckBook Is Nothing Or LueCheckBook.SelectedIndex < 0 Then
                CECheckAll.Checked = False
                Exit Sub
            End If

            Dim cb As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)

            If SharedObjects.DirectDepositBankAccounts.ContainsKey(cb.PrimaryKey) AndAlso SharedObjects.DirectDepositBankAccounts(cb.PrimaryKey).IsBankAccountAuthorized Then
                For i As Integer = 0 To GridView1.RowCount - 1
                    If CType(GridView1.GetRowCellValue(i, colIsDirectDepositAuthorized), Boolean) Then
                        GridView1.SetRowCellValue(i, colPrintCheck, CECheckAll.CheckState)
                        GridView1.RefreshRow(i)
                    End If
                Next

                RecalculateSelected()
                SetStatus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exit Sub inside the Using block leaves the whole method, so the recount after the block runs
    ''' only when the employee list reports a change.
    ''' </summary>
    Private Sub BtnEmployeeList_Click(sender As Object, e As EventArgs) Handles BtnEmployeeList.Click
        Using form As New FrmEmplyeeList
            form.ShowDialog()

            If form.HasChanged = False Then Exit Sub

            If LueCheckBook.SelectedIndex >= 0 Then
                Dim cb As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)

                LoadChecks(cb.PrimaryKey)

                SetStatus()
            End If
        End Using
        RecalculateSelected()
    End Sub

    Private Sub FrmDirectDepositMain_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        Try
            ' The form's Name is placed into SharedObjects.BaseHelpSearchUriFormat to build the
            ' help address.
            Dim url As String = String.Format(SharedObjects.BaseHelpSearchUriFormat, Me.Name)
            ' Mono on Linux no longer hands a URL to the desktop's opener itself, so xdg-open gets it there.
            If Environment.OSVersion.Platform = PlatformID.Unix Then System.Diagnostics.Process.Start("xdg-open", url) Else System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("An unexpected error was encountered while launching the help link.", "Help", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub BtnExit_Click(sender As System.Object, e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the account editor for the focused check, then copies the result to every row with the
    ''' same PersonID, because one person can have several check rows. The bank fields come from
    ''' SharedObjects.EmployeeExtraDataDictionary, or are blanked when that person has no entry.
    ''' Afterwards the read-only state, the counts and the button state are all worked out again.
    ''' </summary>
    Private Sub BtnEmployeeAccountSetup_Click(sender As System.Object, e As System.EventArgs) Handles BtnEmployeeAccountConfig.Click
        Try
            Dim currentPerson As Data.BatchPrintCheck = DirectCast(GridView1.GetFocusedRow(), Data.BatchPrintCheck)

            Using form As New FrmEmployeeAccountSetup(currentPerson)
                form.ShowDialog()

                ' Exit Sub here skips the row updates and the recount as well.
                If form.HasChanged = False Then Exit Sub

                GridView1.RefreshRow(GridView1.FocusedRowHandle)

            End Using

            For i As Integer = 0 To GridView1.RowCount - 1
                Dim batchPrintCheck As Data.BatchPrintCheck = DirectCast(GridView1.GetRow(i), Data.BatchPrintCheck)

                If batchPrintCheck.PersonID = currentPerson.PersonID Then
                    If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(currentPerson.PersonID) Then
                        batchPrintCheck.UpdateExtraDataFields(SharedObjects.EmployeeExtraDataDictionary(currentPerson.PersonID))
                    Else
                        batchPrintCheck.AccountNumber = ""
                        batchPrintCheck.NameOnBankAccount = ""
                        batchPrintCheck.BankName = ""
                        batchPrintCheck.AccountHolderPhone = ""
                        batchPrintCheck.IndividualIdentification = ""
                        batchPrintCheck.AccountType = 0
                        batchPrintCheck.RoutingNumber = ""
                    End If

                    ' Highlight follows authorization, and a row that has lost authorization is
                    ' unticked so it cannot go into a file.
                    batchPrintCheck.Highlight = batchPrintCheck.IsDirectDepositAuthorized
                    If batchPrintCheck.Highlight = False AndAlso batchPrintCheck.PrintCheck = True Then
                        batchPrintCheck.PrintCheck = False
                    End If

                    GridView1.RefreshRow(i)
                End If
            Next

            GridView1.RefreshData()
            ' The focused row may have changed authorization, so its read-only state is set again.
            GridView1_FocusedRowChanged(Nothing, Nothing)
            RecalculateSelected()
            SetStatus()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error Opening Employee Account Information " & Environment.NewLine & Environment.NewLine &
                                                       "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Also called with Nothing arguments from LoadChecks. After the dialog closes, the account's
    ''' authorization is read again: an authorized account makes the grid editable; otherwise the
    ''' grid becomes read-only and every tick is cleared, so no row stays selected for an account
    ''' that cannot be used.
    ''' </summary>
    Private Sub BtnSchoolAccountsSetup_Click(sender As System.Object, e As System.EventArgs) Handles BtnBankAccountsConfig.Click
        Try
            Dim cb As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)

            Using form As New FrmBankAccountSetup(cb.PrimaryKey, cb.ItemText)
                form.ShowDialog()

                If SharedObjects.DirectDepositBankAccounts.ContainsKey(cb.PrimaryKey) AndAlso SharedObjects.DirectDepositBankAccounts(cb.PrimaryKey).IsBankAccountAuthorized Then
                    GridView1.OptionsBehavior.ReadOnly = False
                Else
                    GridView1.OptionsBehavior.ReadOnly = True
                    ClearAllChechedFields()
                End If

            End Using

            RecalculateSelected()
            SetStatus()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error Opening School Checking Accounts " & Environment.NewLine & Environment.NewLine &
                                                       "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LueCheckBook_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LueCheckBook.SelectedIndexChanged
        Try
            If _isLoading Then Exit Sub

            ' Zeroed before the reload so that SetStatus disables Create File until a selection is
            ' counted again.
            _selectedRecords = 0

            If LueCheckBook.SelectedIndex > -1 Then
                ' Bank account setup needs a checkbook to work on, so the button follows whether
                ' one is selected.
                BtnBankAccountsConfig.Enabled = True
            Else
                BtnBankAccountsConfig.Enabled = False
            End If

            Dim cb As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)

            LoadChecks(cb.PrimaryKey)

            MaxSelectableRecordCount()
            ' If the header box was ticked, unticking it raises CECheckAll_CheckedChanged, which
            ' for an authorized account writes the unticked state into every authorized row.
            CECheckAll.Checked = False

            SetStatus()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error Updating Checkbooks " & Environment.NewLine & Environment.NewLine &
                                                       "Error Message: " & ex.Message, "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnViewNACHAFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnViewNACHAFile.Click
        Using file As New FRMNACHAFileViewer
            file.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Gathers every data row with PrintCheck set and passes them, together with the checkbook's
    ''' bank account, to the ACH file form. If that form reports success, the checks are reloaded
    ''' from the data source for the same checkbook, and the count and the header box are reset.
    ''' </summary>
    Private Sub BtnCreateFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnCreateFile.Click
        Try
            Dim batchPrintCheckList As New List(Of Data.BatchPrintCheck)
            For rowHandle = 0 To GridView1.DataRowCount - 1
                Dim batchCheck As Data.BatchPrintCheck = DirectCast(GridView1.GetRow(rowHandle), Data.BatchPrintCheck)

                If batchCheck.PrintCheck = True Then batchPrintCheckList.Add(batchCheck)
            Next

            If batchPrintCheckList.Count = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("No checks selected for processing.", "Nothing To Process", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim cb As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)
            ' The indexer is used without ContainsKey because SetStatus enables this button only
            ' when the key exists and its account is authorized.
            Dim bankAccount As Data.DirectDepositBankAccount = SharedObjects.DirectDepositBankAccounts(cb.PrimaryKey)

            Using form As New FrmCreateACHFile(cb.ItemText, bankAccount, batchPrintCheckList)
                form.ShowDialog()

                If form._directDepositStatus = True Then
                    Dim b As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)
                    _selectedRecords = 0
                    LoadChecks(b.PrimaryKey)
                    CECheckAll.Checked = False
                    SetStatus()
                End If
            End Using

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error Printing Check: " & " " & Environment.NewLine & Environment.NewLine &
                                                        "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Works like ticking the header box, but always sets True, and only on authorized rows of an
    ''' authorized account.
    ''' </summary>
    Private Sub BtnCheckAll_Click(sender As System.Object, e As System.EventArgs) Handles BtnCheckAll.Click
        Dim b As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)

        If SharedObjects.DirectDepositBankAccounts.ContainsKey(b.PrimaryKey) AndAlso SharedObjects.DirectDepositBankAccounts(b.PrimaryKey).IsBankAccountAuthorized Then
            For i As Integer = 0 To GridView1.RowCount - 1
                If CType(GridView1.GetRowCellValue(i, colIsDirectDepositAuthorized), Boolean) Then
                    GridView1.SetRowCellValue(i, colPrintCheck, True)
                    GridView1.RefreshRow(i)
                End If
            Next

            RecalculateSelected()
            SetStatus()
        End If
    End Sub

    ''' <summary>
    ''' Offers every checkbook whose account is configured and authorized, whatever is selected in
    ''' the combo; when there are none, an information message is shown and the prenote form is not
    ''' opened.
    ''' </summary>
    Private Sub BtnPrenote_Click(sender As Object, e As EventArgs) Handles BtnPrenote.Click
        Try
            Dim checkbook As New List(Of Support.BasicItem)

            For Each item As Support.BasicItem In LueCheckBook.Properties.Items
                If SharedObjects.DirectDepositBankAccounts.ContainsKey(item.PrimaryKey) AndAlso SharedObjects.DirectDepositBankAccounts(item.PrimaryKey).IsBankAccountAuthorized Then
                    checkbook.Add(item)
                End If
            Next

            If checkbook.Count = 0 Then
                Me.Cursor = Cursors.Default
                DevExpress.XtraEditors.XtraMessageBox.Show("You do not have a checkbook currently configured for direct deposit." & Environment.NewLine &
                                    Environment.NewLine &
                                    "A checkbook must be configured for direct deposit before a Prenotification NACHA file can " &
                                    "be created. ",
                                    "Missing Bank Information",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                Exit Sub
            End If

            Using form As New FrmPrenote(checkbook)
                form.ShowDialog()

            End Using

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error attempting to run Prenote file. " & Environment.NewLine &
                                    Environment.NewLine &
                                    "Error Message: " & ex.Message,
                                    "Error",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a tip only over a data cell of an unauthorized row, using that row's ToolTipMessage.
    ''' Authorized rows and other parts of the grid get Nothing, so no tip appears there.
    ''' </summary>
    Private Sub _ttController_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles _ttController.GetActiveObjectInfo
        If e.SelectedControl Is GridControl1 Then
            Dim view As GridView = TryCast(GridControl1.GetViewAt(e.ControlMousePosition), GridView)
            If view IsNot Nothing Then
                Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = view.CalcHitInfo(e.ControlMousePosition)
                If info IsNot Nothing Then
                    Dim tooltipInfo As DevExpress.Utils.ToolTipControlInfo = Nothing

                    'Column Cell
                    If info.HitTest = DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.RowCell Then
                        ' Group rows have negative handles in the grid, so only data rows are
                        ' looked up.
                        If info.RowHandle > -1 Then
                            Dim batchPrintCheck As Data.BatchPrintCheck = DirectCast(GridView1.GetRow(info.RowHandle), Data.BatchPrintCheck)

                            If batchPrintCheck.IsDirectDepositAuthorized Then
                                tooltipInfo = Nothing
                            Else
                                ' The key joins the hit type and row handle, for example
                                ' "RowCell3", so moving to another row counts as a new object and
                                ' the tip is refreshed.
                                Dim tobj = info.HitTest.ToString & info.RowHandle.ToString
                                tooltipInfo = New DevExpress.Utils.ToolTipControlInfo(tobj, batchPrintCheck.ToolTipMessage)
                            End If
                        End If
                    End If
                    e.Info = tooltipInfo
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The check editor in the PrintCheck column writes straight into the focused record and posts
    ''' the row, so the count and Create File update on the click itself rather than when the row is
    ''' left.
    ''' </summary>
    Private Sub CE_PostFlag_CheckedChanged(sender As Object, e As EventArgs) Handles CE_PostFlag.CheckedChanged
        Dim check As DevExpress.XtraEditors.CheckEdit = DirectCast(sender, DevExpress.XtraEditors.CheckEdit)

        Dim record As Data.BatchPrintCheck = DirectCast(GridView1.GetRow(GridView1.FocusedRowHandle), Data.BatchPrintCheck)
        record.PrintCheck = check.Checked
        GridView1.UpdateCurrentRow()

        RecalculateSelected()
        SetStatus()

    End Sub

    ''' <summary>
    ''' The Amount footer shows the sum of ticked rows only; for example, ticked amounts of 100.00
    ''' and 250.50 with an unticked 75.00 show as 350.50, grouped according to the current culture.
    ''' The PayableTo footer recounts the selection on every repaint and shows the total rows beside
    ''' the ticked count.
    ''' </summary>
    Private Sub GridView1_CustomDrawFooterCell(sender As Object, e As FooterCellCustomDrawEventArgs) Handles GridView1.CustomDrawFooterCell

        If e.Column Is colAmount Then
            Dim total As Decimal
            For rowHandle = 0 To GridView1.DataRowCount - 1
                Dim pc As Data.BatchPrintCheck = DirectCast(GridView1.GetRow(rowHandle), Data.BatchPrintCheck)

                If pc.PrintCheck Then
                    total += pc.Amount
                End If
            Next
            e.Info.DisplayText = total.ToString("n")
        Else
            If e.Column Is colPayableTo Then
                RecalculateSelected()
                e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                e.Info.DisplayText = "Items " & GridView1.RowCount & " (Selected " & _selectedRecords.ToString & ")"
            End If
        End If
    End Sub

    Private Sub GridControl1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridControl1.MouseDoubleClick
        If GridView1 Is Nothing OrElse GridView1.RowCount = 0 Then Exit Sub
        'Check if Column Header has been clicked.
        Dim hi As GridHitInfo
        ' A double-click on a header or empty space has no column or a negative row handle and is
        ' ignored; only a data cell opens the employee editor.
        hi = GridView1.CalcHitInfo(e.Location)
        If hi.Column Is Nothing OrElse hi.RowHandle < 0 Then
            Exit Sub
        Else
            BtnEmployeeAccountSetup_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments after a reload or an account edit. The grid is
    ''' editable only when the checkbook's account is authorized and the focused row is highlighted,
    ''' meaning authorized. Any exception ends the handler silently and leaves the state as it was.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Try
            Dim record As Data.BatchPrintCheck = DirectCast(GridView1.GetFocusedRow(), Data.BatchPrintCheck)

            Dim cb As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)

            If SharedObjects.DirectDepositBankAccounts.ContainsKey(cb.PrimaryKey) AndAlso SharedObjects.DirectDepositBankAccounts(cb.PrimaryKey).IsBankAccountAuthorized Then
                GridView1.OptionsBehavior.ReadOnly = Not record.Highlight
            Else
                GridView1.OptionsBehavior.ReadOnly = True
            End If

            ' Sets the background color of the repository check edit to match the row it is in.
            Dim gridRow As GridDataRowInfo = TryCast(CType(GridView1.GetViewInfo, GridViewInfo).RowsInfo.FindRow(GridView1.FocusedRowHandle), GridDataRowInfo)
            If gridRow IsNot Nothing Then
                Application.DoEvents()
                ' For unauthorized rows this is the pink set by the format condition in Setup, so
                ' the check editor matches the row it sits in.
                Dim clr As Color = gridRow.Appearance.BackColor
                CE_PostFlag.Appearance.BackColor = clr
                Application.DoEvents()
            End If

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

#Region "Private Procedures and Functions"

    ''' <summary>
    ''' Builds one item per school bank account, showing BankName and keyed by GLKeyNumber; that key
    ''' is what every other method uses to look up SharedObjects.DirectDepositBankAccounts.
    ''' </summary>
    Private Sub LoadCheckbooks()
        Dim list As New List(Of Support.BasicItem)

        For Each directDepositBankAccount As Data.DirectDepositBankAccount In SharedObjects.AllSchoolBankAccounts
            list.Add(New Support.BasicItem(directDepositBankAccount.BankName, 0, directDepositBankAccount.GLKeyNumber))
        Next

        'Halt processing because no accounts have been setup.
        If list.Count = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("You have no active checkbooks available.", "Direct Deposit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Application.Exit does not return from this method, so the Count > 0 test below keeps
            ' the combo untouched in that case.
            Application.Exit()
        End If

        If list.Count > 0 Then
            LueCheckBook.Properties.Items.Clear()
            LueCheckBook.Properties.Items.AddRange(list)
            ' The drop-down shows at most ten rows: 14 accounts give ten visible rows with
            ' scrolling, while 3 accounts give three.
            LueCheckBook.Properties.DropDownRows = Math.Min(list.Count, 10)
        End If

    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new list for the GL account and school, then sets the read-only state
    ''' through FocusedRowChanged. Employee setup and tabbing into the grid are allowed only when
    ''' rows exist. An account that is configured but not authorized, or not configured at all,
    ''' makes the grid read-only and offers to open bank account setup.
    ''' </summary>
    Private Sub LoadChecks(glAccountID As Integer)
        _batchPrintList = New Data.Collections.BatchPrintCheckList(glAccountID, SharedObjects.School.SchoolId)
        GridControl1.DataSource = _batchPrintList
        ' Lets the grid take in the new data source before the focused row is read.
        Application.DoEvents()


        GridView1_FocusedRowChanged(Nothing, Nothing)

        If _batchPrintList.Count > 0 Then
            BtnEmployeeAccountConfig.Enabled = True
            GridControl1.TabStop = True
        Else
            BtnEmployeeAccountConfig.Enabled = False
            GridControl1.TabStop = False
        End If

        ' For an authorized account neither branch runs, so the read-only state stays as
        ' FocusedRowChanged set it.
        If SharedObjects.DirectDepositBankAccounts.ContainsKey(glAccountID) AndAlso SharedObjects.DirectDepositBankAccounts(glAccountID).IsBankAccountAuthorized = False Then
            GridView1.OptionsBehavior.ReadOnly = True
            If DevExpress.XtraEditors.XtraMessageBox.Show("The direct deposit configuration for this Bank Account is incomplete." & Environment.NewLine &
                                                          "You must complete the configuration before you may selected checks for direct deposit." & Environment.NewLine &
                                                          Environment.NewLine &
                                                          "Complete Bank Account configuration now?",
                                                          "Bank Account Configuration",
                                                          MessageBoxButtons.YesNo,
                                                          MessageBoxIcon.Information) = DialogResult.Yes Then
                BtnSchoolAccountsSetup_Click(Nothing, Nothing)
            End If
        ElseIf SharedObjects.DirectDepositBankAccounts.ContainsKey(glAccountID) = False Then
            GridView1.OptionsBehavior.ReadOnly = True
            If DevExpress.XtraEditors.XtraMessageBox.Show("This Bank Account is not configured for direct deposit." & Environment.NewLine &
                                                          "You must complete the configuration before you may selected checks for direct deposit." & Environment.NewLine &
                                                          Environment.NewLine &
                                                          "Complete Bank Account configuration now?",
                                                          "Bank Account Configuration",
                                                          MessageBoxButtons.YesNo,
                                                          MessageBoxIcon.Information) = DialogResult.Yes Then
                BtnSchoolAccountsSetup_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives every row state the same white background and black text, so the only colored rows are
    ''' those caught by the format condition: unauthorized rows turn pink. HighPriority lets that
    ''' pink win over the focused-row appearance. Headers are bolded, and the tooltip controller is
    ''' attached.
    ''' </summary>
    Private Sub Setup()
        Try

            GridView1.Appearance.Row.BackColor = Color.White
            GridView1.Appearance.FocusedRow.BackColor = Color.White
            GridView1.Appearance.HideSelectionRow.BackColor = Color.White
            GridView1.Appearance.FocusedCell.BackColor = Color.White

            GridView1.Appearance.Row.ForeColor = Color.Black
            GridView1.Appearance.FocusedRow.ForeColor = Color.Black
            GridView1.Appearance.SelectedRow.ForeColor = Color.Black
            GridView1.Appearance.FocusedCell.ForeColor = Color.Black
            GridView1.Appearance.HideSelectionRow.ForeColor = Color.Black

            For i As Integer = 0 To GridView1.Columns.Count - 1
                Dim currentFont As Font = GridView1.Columns(i).AppearanceHeader.Font
                GridView1.Columns(i).AppearanceHeader.Font = New Font(currentFont, FontStyle.Bold)
            Next

            ' Add format condition for DD authorized column.
            Dim conditionDDAuth As New StyleFormatCondition()
            GridView1.FormatConditions.Add(conditionDDAuth)
            conditionDDAuth.Column = colIsDirectDepositAuthorized
            conditionDDAuth.Condition = FormatConditionEnum.Equal
            conditionDDAuth.Value1 = False
            conditionDDAuth.ApplyToRow = True
            conditionDDAuth.Appearance.BackColor = Color.LightPink
            conditionDDAuth.Appearance.ForeColor = Color.Black
            conditionDDAuth.Appearance.Options.HighPriority = True
            conditionDDAuth.Appearance.Options.UseBackColor = True

            'Set Tooltip type
            _ttController.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip

            'Assign ToolTipController to the GridControl
            GridControl1.ToolTipController = _ttController

            ' Places CECheckAll in the header of the PrintCheck column.
            ColumnHeaderCheckboxHelper.SetupCheckAllGridColumnHeader(CECheckAll, colPrintCheck, 2)

        Catch ex As Exception
            ' Rethrown so that Load's handlers show the message and close the form.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Create File is enabled only when the selected checkbook's account is authorized and at least
    ''' one row is ticked; in every other case it is disabled.
    ''' </summary>
    Private Sub SetStatus()
        Dim b As Support.BasicItem = DirectCast(LueCheckBook.SelectedItem, Support.BasicItem)
        If SharedObjects.DirectDepositBankAccounts.ContainsKey(b.PrimaryKey) AndAlso SharedObjects.DirectDepositBankAccounts(b.PrimaryKey).IsBankAccountAuthorized Then
            If _selectedRecords > 0 Then
                BtnCreateFile.Enabled = True
            Else
                BtnCreateFile.Enabled = False
            End If
        Else
            BtnCreateFile.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets PrintCheck straight on each bound object, then refreshes so the grid shows the cleared
    ''' boxes.
    ''' </summary>
    Private Sub ClearAllChechedFields()
        If GridView1 Is Nothing OrElse GridView1.DataRowCount = 0 Then Exit Sub

        For i As Integer = 0 To GridView1.DataRowCount - 1
            CType(GridView1.GetRow(i), Data.BatchPrintCheck).PrintCheck = False
            GridView1.RefreshRow(i)
        Next

        GridView1.RefreshData()

    End Sub

    ''' <summary>
    ''' Recounts the ticked rows and ticks the header box only when every authorized row is ticked
    ''' and at least one exists. With 4 authorized rows, 4 ticked gives a ticked box and 3 gives an
    ''' unticked one; with 0 authorized rows the box is always unticked. An empty grid leaves both
    ''' counters as they were.
    ''' </summary>
    Private Sub RecalculateSelected()
        If GridView1 Is Nothing OrElse GridView1.DataRowCount = 0 Then Exit Sub

        MaxSelectableRecordCount()

        _selectedRecords = 0

        For i As Integer = 0 To GridView1.DataRowCount - 1
            If CType(GridView1.GetRow(i), Data.BatchPrintCheck).PrintCheck = True Then
                _selectedRecords += 1
            End If
        Next

        ' The guard makes the header box change below display only, so it does not re-tick or
        ' untick rows.
        _isResettingChecking = True

        If _selectedRecords = _maxSelectableRecords AndAlso _maxSelectableRecords > 0 Then
            CECheckAll.Checked = True
        Else
            CECheckAll.Checked = False
        End If

        _isResettingChecking = False

    End Sub

    ''' <summary>
    ''' Counts the rows whose IsDirectDepositAuthorized cell is True, which is the ceiling that
    ''' RecalculateSelected compares against.
    ''' </summary>
    Private Sub MaxSelectableRecordCount()
        _maxSelectableRecords = 0

        For i As Integer = 0 To GridView1.RowCount - 1
            If CType(GridView1.GetRowCellValue(i, colIsDirectDepositAuthorized), Boolean) Then
                _maxSelectableRecords += 1
            End If
        Next

    End Sub

#End Region

#Region "Public Security Stuff"

    ''' <summary>
    ''' The size returned by RepositionOpenForms, passed to the lock screen when it is created.
    ''' </summary>
    Dim maxSize As Size = New Size()
    Dim lockScreen As LockScreenHelper.LockSplash = Nothing
    Dim _formLoop As LockScreenHelper.FormIterate

    ''' <summary>
    ''' Two message numbers are taken here and never passed to the base handler. The first moves the
    ''' open forms aside, through a FormIterate created on first use, and shows the lock screen. The
    ''' second closes the lock screen and puts the forms back. ShowDialog runs a nested message
    ''' loop, so the second message still reaches this method while the lock screen is up.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If (m.Msg = 33360) Then
            If _formLoop Is Nothing Then
                _formLoop = New FormIterate(Me.Name)
            End If
            maxSize = _formLoop.RepositionOpenForms()
            Me.Invoke(New MethodInvoker(AddressOf LockExtra))
        ElseIf (m.Msg = 34640) Then
            If lockScreen IsNot Nothing Then
                lockScreen.Close()
                lockScreen.Dispose()
                lockScreen = Nothing
                isLocked = False
            End If
            ' The null-conditional skips restoring when no lock message has ever created the
            ' iterator.
            _formLoop?.RestoreOpenFormPositions()
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Stops a repeated lock message from opening a second lock screen on top of the first; it is
    ''' cleared only when the unlock message closes the screen.
    ''' </summary>
    Dim isLocked As Boolean
    Private Sub LockExtra()
        If Not isLocked Then
            isLocked = True
            lockScreen = New LockSplash(Me, maxSize)
            lockScreen.ShowDialog(Me)
        End If
    End Sub

#End Region
End Class
