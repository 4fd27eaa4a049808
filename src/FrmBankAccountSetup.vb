' Edits the direct-deposit bank account tied to one GL ID. The form reuses that account's shared
' object or creates a new one. Load copies the object's values into the editors, and Save
' validates the editors, copies them back and persists them. The real account number sits in a
' hidden field while the editor shows a masked copy, and a text containing "*" is treated as that
' mask. Edit handlers keep the Save button's enabled state equal to IsValidateForm, and
' FormClosing asks about a save whenever that button is still enabled.
Imports DevExpress.XtraEditors

Public Class FrmBankAccountSetup


    ''' <summary>
    ''' The account object being edited; it is shared with SharedObjects.DirectDepositBankAccounts
    ''' once it has been saved or found there.
    ''' </summary>
    Private _bankAccountInfo As Data.DirectDepositBankAccount
    ''' <summary>
    ''' True from construction until Load finishes, so change events raised while the editors are
    ''' filled are not treated as user edits.
    ''' </summary>
    Private _loading As Boolean
    ''' <summary>
    ''' The unmasked account number behind the masked text in TEAccountNumber; Save uses it whenever
    ''' the editor still shows the mask.
    ''' </summary>
    Private _teAccountNumberHidden As String
    ''' <summary>
    ''' Set only by user changes to the account number field after loading; FormClosing and Save
    ''' read it to tell a retyped number from the untouched mask.
    ''' </summary>
    Private _teAccountNumberEdited As Boolean = False
    Public Sub New(bankGLID As Integer, zalnevelBankName As String)

        ' This call is required by the designer.
        InitializeComponent()
        _loading = True
        ' Add any initialization after the InitializeComponent() call.
        If SharedObjects.DirectDepositBankAccounts.ContainsKey(bankGLID) Then
            ' Reusing the shared instance means a saved edit is visible to any other code holding
            ' the same dictionary entry.
            _bankAccountInfo = SharedObjects.DirectDepositBankAccounts.Item(bankGLID)
        Else
            _bankAccountInfo = New Data.DirectDepositBankAccount(bankGLID)
        End If

        LblHeader.Text = zalnevelBankName
    End Sub

#Region "Bank Accounts"
    '*********************************************************************************************
    '* If there are pending changes, prompt to save before exiting
    '*********************************************************************************************
    Private Sub FrmBankAccountSetup_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles Me.FormClosing

        Try
            ' Yes runs the save handler directly. If that handler stops on a validation message or
            ' an error, the changes are still pending and the close is cancelled.
            If BtnSave.Enabled = True Then
                Dim ans = XtraMessageBox.Show(
                    $"You have unsaved changed.{Environment.NewLine}{Environment.NewLine}" &
                    "Save changes now?", "Unsaved Changes",
                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)


                ' Choosing No skips this block, so the form closes and the edits are lost.
                If ans = Windows.Forms.DialogResult.Yes Then
                    BtnSave_Click(Nothing, Nothing)
                    e.Cancel = BtnSave.Enabled OrElse _teAccountNumberEdited
                ElseIf ans = Windows.Forms.DialogResult.Cancel Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*********************************************************************************************
    '* Load the current data
    '*********************************************************************************************
    Private Sub FrmBankAccountSetup_Load(sender As Object, e As EventArgs) _
        Handles Me.Load

        Dim ex As Exception

        Try
            ' Any exception from LoadScreen lands in the Catch, which restores the cursor, reports
            ' the message and closes the form with _loading still True.
            Me.Cursor = Cursors.WaitCursor

            LoadScreen()
            _loading = False

            Me.Cursor = Cursors.Default
        Catch ex
            Me.Cursor = Cursors.Default
            XtraMessageBox.Show($"Unable to load Bank Account Setup Screen. {Environment.NewLine}" &
                                $"{Environment.NewLine}" &
                                $"Error Message: {ex.Message}",
                                "Error Loading",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub FrmBankAccountSetup_Shown(sender As Object, e As EventArgs) _
       Handles Me.Shown

        ' Filling the editors in LoadScreen raises EditValueChanged, and that handler does not
        ' check _loading, so Save may already be enabled here; it is switched off so a freshly
        ' opened form counts as unchanged.
        BtnSave.Enabled = False
        ' Delete is offered only when the record already carries a positive ExtrasDataIdPk.
        BtnDelete.Enabled = _bankAccountInfo.ExtraDataItem.ExtrasDataIdPk > 0
        Me.Cursor = Cursors.Default
    End Sub

#Region "Save/Delete/Exit"
    '*********************************************************************************************
    '* Save the Bank Account Information
    '*********************************************************************************************
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) _
        Handles BtnSave.Click

        Try


            ' Keystrokes cannot enter "*", so a "*" left after an edit means the user changed part
            ' of the mask instead of retyping the number. Both the editor and the hidden value are
            ' cleared so the full number must be entered again. Clearing the text also leaves
            ' IsValidateForm false, which keeps Save disabled.
            If _teAccountNumberEdited AndAlso TEAccountNumber.Text.Trim.Contains("*") Then
                XtraMessageBox.Show("The account number field contains an invalid character or has been incorrectly entered.",
                                       "Account Number",
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information)
                TEAccountNumber.Text = ""
                _teAccountNumberHidden = ""
                TEAccountNumber.Focus()
                Exit Sub
            End If

            ' This repeats the check made on Validated, because that prompt can be dismissed and
            ' the user can still press Save.
            If Data.RoutingNumber.ValidateRoutingNumber(TERoutingNumber.Text.Trim) = False Then
                XtraMessageBox.Show("The routing number field contains an invalid character or has been incorrectly entered.",
                                       "Routing Number",
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information)

                TERoutingNumber.Focus()
                Exit Sub
            End If

            With _bankAccountInfo
                ' Plain text holds a newly typed number; masked text means the field was not
                ' changed, so the hidden value loaded from the record is kept.
                If Not TEAccountNumber.Text.Trim.Contains("*") Then
                    .BankAccountNumberHidden = TEAccountNumber.Text.Trim
                Else
                    .BankAccountNumberHidden = _teAccountNumberHidden
                End If
                .BankAccountNumber = .BankAccountNumberHidden
                .AccountType = RadioGroup1.SelectedIndex
                .BankName = TEBankName.Text.Trim
                .Comment = TEComment.Text.Trim
                .CompanyIDNumber = TECompanyID.Text.Trim
                .NameOnBankAccount = TENameOnAccount.Text.Trim
                .RoutingNumber = TERoutingNumber.Text.Trim
                .IsOffSetAccount = CkeIsOffsetAccount.Checked
                .SchoolID = -1
            End With
            _bankAccountInfo.Save()

            ' The hidden value is refreshed before masking, so the display at 144 reflects the
            ' number just saved rather than the one loaded earlier.
            If Not TEAccountNumber.Text.Trim.Contains("*") Then
                _teAccountNumberHidden = TEAccountNumber.Text.Trim
            End If

            TEAccountNumber.Text = SharedObjects.MaskField(_teAccountNumberHidden)
            ' Writing the mask back marks the field as edited, so the flag is reset after it.
            _teAccountNumberEdited = False

            EventLog.RecordEvent(Support.EventLogSeverity.Information, Support.EventLogType.Application,
                                 Support.EventLogComponent.SystemConfiguration, SharedObjects.ZalnevelUser.ZalneVelUserId,
                                 SharedObjects.School.SchoolId, $"User inserted or updated direct deposit information for {LblHeader.Text}")

            XtraMessageBox.Show("Bank Account information has been successfully saved.",
                                "Save",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)

            ' Adding the saved object to the shared dictionary lets later lookups in the
            ' constructor find it instead of building a new object.
            If Not SharedObjects.DirectDepositBankAccounts.ContainsKey(_bankAccountInfo.GLKeyNumber) Then
                SharedObjects.DirectDepositBankAccounts.Add(_bankAccountInfo.GLKeyNumber, _bankAccountInfo)
            End If
            ' A successful save leaves no pending changes, and the record can now be deleted.
            BtnSave.Enabled = False
            BtnDelete.Enabled = True

        Catch ex As Exception
            XtraMessageBox.Show($"Unable to save Bank Information {Environment.NewLine}" &
                                $"{Environment.NewLine}" &
                                $"Error Message: {ex.Message}",
                                "Error",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
        End Try
    End Sub

    '*********************************************************************************************
    '* Delete the Bank Account Information. 
    '*********************************************************************************************
    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) _
        Handles BtnDelete.Click

        Try
            Dim result As DialogResult = XtraMessageBox.Show(
                                "Are you sure you want to delete this bank information? ",
                                "Delete",
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Information)
            ' Only an explicit No stops here; Yes goes on to mark the record and save it.
            If result = DialogResult.No Then
                Exit Sub
            End If
            ' Deletion goes through the normal Save with the Delete flag set, so the flag must be
            ' set before Save is called.
            _bankAccountInfo.ExtraDataItem.Delete = True
            _bankAccountInfo.Save()
            If SharedObjects.DirectDepositBankAccounts.ContainsKey(_bankAccountInfo.GLKeyNumber) Then
                SharedObjects.DirectDepositBankAccounts.Remove(_bankAccountInfo.GLKeyNumber)
            End If

            EventLog.RecordEvent(Support.EventLogSeverity.Information, Support.EventLogType.Application,
                                 Support.EventLogComponent.Payroll, SharedObjects.ZalnevelUser.ZalneVelUserId,
                                 SharedObjects.School.SchoolId, $"User deleted the direct deposit information for {LblHeader.Text}")

            XtraMessageBox.Show($"Bank Information has been successfully deleted. ",
                           "Delete",
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Information)

            ' Disabling Save first keeps FormClosing from asking about unsaved changes on a record
            ' that no longer exists.
            BtnSave.Enabled = False
            Me.Close()
        Catch ex As Exception
            ' The flag is cleared when the delete fails, so a later Save updates the record
            ' instead of deleting it.
            _bankAccountInfo.ExtraDataItem.Delete = False
            XtraMessageBox.Show($"Unable to delete bank Information.{Environment.NewLine}" &
                                $"{Environment.NewLine}" &
                                $"Error Message: {ex.Message}",
                                "Error",
                                MessageBoxButtons.OK,
                               MessageBoxIcon.Error)
        End Try
    End Sub

    '*********************************************************************************************
    '* Exit the screen without saving changes
    '*********************************************************************************************
    Private Sub BtnExit_Click(sender As Object, e As EventArgs) _
        Handles BtnExit.Click

        Me.Close()
    End Sub

#End Region


    Private Sub CkeIsOffsetAccount_CheckedChanged(sender As Object, e As EventArgs) _
        Handles CkeIsOffsetAccount.CheckedChanged
        'The Load event triggers a value changed event before the objects are set. 
        '      This if statement will validate that the objects are properly set before running the 
        '      method.
        If BtnSave IsNot Nothing AndAlso Not _bankAccountInfo Is Nothing AndAlso _loading = False Then

            ' The warning appears only when the box becomes checked, and its default button is No.
            ' Answering No unchecks the box, which raises this handler again; that second pass
            ' sees Checked = False and shows no prompt.
            If CkeIsOffsetAccount.Checked AndAlso XtraMessageBox.Show(
                $"This box indicates that you want to produce a Balanced Direct Deposit NACHA File. " &
                $"Most banks require a Unbalanced Direct Deposit NACHA File.{Environment.NewLine}" &
                $"{Environment.NewLine}" &
                $"You should check with your bank to confirm that they want a Balanced Direct Deposit " &
                $"NACHA File before checking this box.{Environment.NewLine}" &
                $"{Environment.NewLine}" &
                $"Are you sure you want to continue?",
                "Offset File Request",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question,
                MessageBoxDefaultButton.Button2) = DialogResult.No Then
                CkeIsOffsetAccount.Checked = False
            End If
            ' After the box changes, Save is enabled only if the rest of the form passes
            ' IsValidateForm.
            BtnSave.Enabled = IsValidateForm()
        End If
    End Sub
    Private Sub Object_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TEBankName.EditValueChanged,
                TENameOnAccount.EditValueChanged,
                TEAccountNumber.EditValueChanged,
                TERoutingNumber.EditValueChanged,
                TECompanyID.EditValueChanged,
                TEComment.EditValueChanged,
                RadioGroup1.EditValueChanged

        If BtnSave IsNot Nothing AndAlso Not _bankAccountInfo Is Nothing Then
            ' During loading, filling in the masked number does not count as an edit, so an
            ' untouched mask is later read from the hidden value.
            If DirectCast(sender, Control).Name.Equals("TEAccountNumber") _
            AndAlso _loading = False Then
                _teAccountNumberEdited = True
            End If

            BtnSave.Enabled = IsValidateForm()
        End If
    End Sub

    Private Sub TERoutingNumber_Validated(sender As Object, e As EventArgs) _
        Handles TERoutingNumber.Validated

        'Warn the user about an incorrect routing number
        Dim strMsg As String = ""
        ' A value that is not empty but is not nine characters gets the length message. An empty
        ' value, or a nine-character one, is left to ValidateRoutingNumber; for example, "12345"
        ' gets the length message.
        If TERoutingNumber.Text.Trim.Length > 0 AndAlso TERoutingNumber.Text.Trim.Length <> 9 Then
            strMsg = "A valid nine digit Bank Routing Number is required."
        ElseIf Data.RoutingNumber.ValidateRoutingNumber(TERoutingNumber.Text.Trim) = False Then
            strMsg = "The Bank Routing Number has been incorrectly enter or contains an invalid character."
        End If

        ' Both possible messages are longer than ten characters, so this test simply means that
        ' one of the checks above set a message.
        If strMsg.Trim.Length > 10 Then
            strMsg = strMsg & Environment.NewLine &
                     "A bank's direct deposit configuration cannot be saved until the issue is corrected." &
                     Environment.NewLine & Environment.NewLine &
                     "Do you want to correct the routing number now?"
            If XtraMessageBox.Show(strMsg.Trim,
                                   "Routing Number",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Information) = DialogResult.Yes Then
                TERoutingNumber.Focus()
            End If
        End If
    End Sub

    Private Sub TEBankName_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles TEBankName.KeyPress

        ' Backspace is always allowed. Any other key character is blocked unless it is a letter, a
        ' digit or a space.
        If Not e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = Not Char.IsLetterOrDigit(e.KeyChar) AndAlso Not e.KeyChar = " "
        End If
    End Sub

    Private Sub TENameOnAccount_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles TENameOnAccount.KeyPress

        If Not e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = Not Char.IsLetterOrDigit(e.KeyChar) AndAlso Not e.KeyChar = " "
        End If
    End Sub

    Private Sub TEAccountNumber_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles TEAccountNumber.KeyPress

        If Not e.KeyChar = ChrW(Keys.Back) Then
            ' Besides letters, digits and spaces, the dash is also accepted here. "*" is still
            ' rejected, which is what lets Save and Leave read a "*" as the mask.
            e.Handled = Not Char.IsLetterOrDigit(e.KeyChar) AndAlso Not e.KeyChar = " " AndAlso Not e.KeyChar = "-"
        End If
    End Sub

    Private Sub TECompanyID_Validated(sender As Object, e As EventArgs) _
        Handles TECompanyID.Validated

        ' Only the length is checked, so an empty value also triggers the prompt; for example,
        ' "123456789" (9 characters) does, and any 10 characters pass, even non-digits.
        If TECompanyID.Text.Trim.Length <> 10 Then
            If XtraMessageBox.Show("The Company ID Number must have 10 digits." & Environment.NewLine &
                     "A bank's direct deposit configuration cannot be saved until the issue is corrected." &
                     Environment.NewLine & Environment.NewLine &
                     "Do you want to correct the Company ID Number now?",
                     "Company ID",
                     MessageBoxButtons.YesNo,
                     MessageBoxIcon.Information) = DialogResult.Yes Then
                TECompanyID.Focus()
            End If
        End If
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Fills the editors from _bankAccountInfo while _loading is still True. It is called only from
    ''' the Load handler, which reports any exception rethrown here and then closes the form.
    ''' </summary>
    Private Sub LoadScreen()

        Try

            'Load the data from the Extras tbl
            _teAccountNumberEdited = False
            With _bankAccountInfo
                RadioGroup1.SelectedIndex = .AccountType
                TERoutingNumber.Text = .RoutingNumber
                TEBankName.Text = .BankName
                TECompanyID.Text = .CompanyIDNumber
                TENameOnAccount.Text = .NameOnBankAccount
                TEComment.Text = .Comment
                ' The hidden value is loaded separately, so a Save that leaves the mask untouched
                ' writes back the stored number.
                _teAccountNumberHidden = .BankAccountNumberHidden
                ' The mask is shown only when a number is stored; otherwise the account field is
                ' left as the designer set it.
                If Not String.IsNullOrEmpty(.BankAccountNumber) Then
                    TEAccountNumber.Text = SharedObjects.MaskField(.BankAccountNumber)
                End If
                CkeIsOffsetAccount.Checked = .IsOffSetAccount
            End With


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns a Boolean boxed as Object. This value drives the
    ''' Save button. A masked account number counts as non-empty. For example, a nine-character
    ''' company ID makes the result False whatever the other fields hold.
    ''' </summary>
    Public Function IsValidateForm()

        Return TECompanyID.Text.Trim.Length = 10 AndAlso
               TEAccountNumber.Text.Trim().Length > 0 AndAlso
               TEBankName.Text.Trim().Length > 0 AndAlso
               TENameOnAccount.Text.Trim().Length > 0 AndAlso
               Data.RoutingNumber.ValidateRoutingNumber(TERoutingNumber.Text.Trim())
    End Function
#End Region
    ''' <summary>
    ''' When the user leaves the account field holding a plain number, it becomes the hidden value;
    ''' a field still showing the mask keeps the earlier hidden value.
    ''' </summary>
    Private Sub TEAccountNumber_Leave(sender As Object, e As EventArgs) Handles TEAccountNumber.Leave
        If Not TEAccountNumber.Text.Trim.Contains("*") Then
            _teAccountNumberHidden = TEAccountNumber.Text.Trim
        End If
    End Sub
End Class
