' Lets a user enter, change or delete one employee's direct-deposit bank details. The details are
' held in the BatchPrintCheck passed to the constructor and mirrored in an ExtraData record cached
' in SharedObjects.EmployeeExtraDataDictionary under the employee's PersonID. Load fills the
' controls from the check object, Shown then resets the buttons, and edit events re-enable Save
' whenever IsValidateForm passes. Save copies the controls back into the check object and writes
' the encrypted routing number and CodeData2 to the cached record. Delete flags and saves that
' record, drops it from the cache and blanks the check object. The account number is shown masked,
' while the unmasked text is kept in a private field.
Imports DevExpress.XtraEditors
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Support

Public Class FrmEmployeeAccountSetup

    ''' <summary>
    ''' Set True after any successful save or delete and never reset here, so the caller can tell
    ''' after closing that at least one change was written.
    ''' </summary>
    Property HasChanged As Boolean

    ''' <summary>
    ''' Stays True until LoadScreen has filled every control, so EditValueChanged events raised by
    ''' loading neither mark the account number as edited nor change Save.
    ''' </summary>
    Private _isLoading As Boolean = True

    Private _employeeBatchPrintCheck As BatchPrintCheck
    ''' <summary>
    ''' Unmasked account number behind the masked box text. It is filled from AccountNumberHidden on
    ''' load and refreshed from the box on Leave and after Save; any box text containing an asterisk
    ''' is taken to be the mask rather than user input.
    ''' </summary>
    Private _teAccountNumberHidden As String
    ''' <summary>
    ''' True once the user changes the account number box after loading. Save uses it to reject a
    ''' partly edited mask, and closing uses it to keep the form open after a failed save.
    ''' </summary>
    Private _teAccountNumberEdited As Boolean = False

    ''' <summary>
    ''' InitializeComponent runs before the check object is stored, so edit events raised while the
    ''' designer sets up controls find _employeeBatchPrintCheck still Nothing and are skipped by the
    ''' handlers' null tests.
    ''' </summary>
    Public Sub New(ByRef employeeBatchPrintCheck As BatchPrintCheck)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _employeeBatchPrintCheck = employeeBatchPrintCheck
        Me.lblHeader.Text = _employeeBatchPrintCheck.PayableTo

    End Sub

    Private Sub FrmEmployeeAccountSetup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            ' An enabled Save means valid, unsaved edits. Yes runs the Save handler with no
            ' sender, which it never reads; No lets the form close and drops the edits; Cancel
            ' keeps it open.
            If BtnSave.Enabled Then
                Dim Results As DialogResult = XtraMessageBox.Show("You have unsaved changed." & Environment.NewLine & Environment.NewLine & "Save changes now?",
                                                                  "Unsaved Changes",
                                                                  MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If Results = DialogResult.Yes Then
                    BtnSave_Click(Nothing, Nothing)
                    ' A save stopped by a message or an error leaves the changes pending, so the
                    ' form stays open.
                    e.Cancel = BtnSave.Enabled OrElse _teAccountNumberEdited
                ElseIf Results = DialogResult.Cancel Then
                    e.Cancel = True
                End If
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub FrmEmployeeAccountSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Cursor = Cursors.WaitCursor

            Call LoadScreen()

            Cursor = Cursors.Default

        Catch ex As Exception
            ' Any load failure is reported and the form closed rather than left showing
            ' half-filled fields.
            Cursor = Cursors.Default
            XtraMessageBox.Show("Unable to load Employee Account Setup Screen. " & Environment.NewLine & Environment.NewLine & "Error Message: " & ex.Message, "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()

        End Try

    End Sub

    Private Sub FrmEmployeeAccountSetup_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Runs after Load. Setting the radio group in LoadScreen fires
        ' RadioGroup_EditValueChanged, which has no _isLoading test and may have enabled Save, so
        ' Save is reset here. Delete is offered only for a cached record with a positive
        ' ExtrasDataIdPk; a missing entry or an id of zero or less leaves it disabled.
        BtnSave.Enabled = False
        If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(_employeeBatchPrintCheck.PersonID) Then
            If SharedObjects.EmployeeExtraDataDictionary.Item(_employeeBatchPrintCheck.PersonID).ExtrasDataIdPk > 0 Then
                BtnDelete.Enabled = True
                Exit Sub
            End If
        End If

        BtnDelete.Enabled = False

    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click

        Me.Close()

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        Try
            ' An edited box that still holds an asterisk is a partly changed mask, since the
            ' KeyPress filter rejects a typed asterisk. Both the box and the stored copy are
            ' cleared, so the full number must be entered again.
            If _teAccountNumberEdited Then
                If TEAccountNumber.Text.Trim().Contains("*") Then
                    XtraMessageBox.Show("The account number field contains an invalid character or has been incorrectly entered.", "Account Number", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TEAccountNumber.Text = ""
                    _teAccountNumberHidden = ""
                    TEAccountNumber.Focus()
                    Exit Sub
                End If
            End If

            ' Routing validation is repeated here because Save can also be reached from the
            ' closing prompt; a failure leaves Save enabled.
            If Not RoutingNumber.ValidateRoutingNumber(TERoutingNumber.Text.Trim) Then
                XtraMessageBox.Show("The routing number field contains an invalid character or has been incorrectly entered.", "Routing Number", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TERoutingNumber.Focus()
                Exit Sub
            End If

            Dim employeeBatchPrintCheck = _employeeBatchPrintCheck
            employeeBatchPrintCheck.AccountType = RadioGroup1.SelectedIndex
            ' Unmasked text is a new number. Masked text means the number was not changed, so the
            ' stored unmasked copy is kept.
            If Not TEAccountNumber.Text.Contains("*") Then
                employeeBatchPrintCheck.AccountNumberHidden = TEAccountNumber.Text.Trim
            Else
                employeeBatchPrintCheck.AccountNumberHidden = _teAccountNumberHidden
            End If
            employeeBatchPrintCheck.AccountNumber = TEAccountNumber.Text.Trim
            employeeBatchPrintCheck.AccountHolderPhone = TEAcountHolderPhone.Text.Trim
            employeeBatchPrintCheck.BankName = TEBankName.Text.Trim
            employeeBatchPrintCheck.IndividualIdentification = TEIdentificationNumber.Text.Trim
            employeeBatchPrintCheck.NameOnBankAccount = TENameOnAccount.Text.Trim
            employeeBatchPrintCheck.RoutingNumber = TERoutingNumber.Text.Trim
            employeeBatchPrintCheck.SchoolID = -1

            ' For an existing cache entry, only the encrypted routing number and CodeData2 are
            ' rewritten. Otherwise a new EmployeeData record keyed by PersonID is built, and it
            ' joins the cache only after its Save returns, so a failing save adds nothing.
            If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(employeeBatchPrintCheck.PersonID) Then
                Dim employeeExtraData As ExtraData = SharedObjects.EmployeeExtraDataDictionary.Item(employeeBatchPrintCheck.PersonID)
                employeeExtraData.Data1 = ExtraData.Encrypt(employeeBatchPrintCheck.RoutingNumber, employeeBatchPrintCheck.PersonID)
                employeeExtraData.Data2 = employeeBatchPrintCheck.CodeData2
                employeeExtraData.Save()
            Else
                Dim employeeExtraData As ExtraData = New ExtraData
                employeeExtraData.ExtraID = Support.Constants.EXTRA_ID
                employeeExtraData.KeyValue = employeeBatchPrintCheck.PersonID
                employeeExtraData.SchoolId = -1
                employeeExtraData.RecordType = SharedObjects.RecType.EmployeeData
                employeeExtraData.Data1 = ExtraData.Encrypt(employeeBatchPrintCheck.RoutingNumber, employeeBatchPrintCheck.PersonID)
                employeeExtraData.Data2 = employeeBatchPrintCheck.CodeData2
                employeeExtraData.Save()
                SharedObjects.EmployeeExtraDataDictionary.Add(employeeBatchPrintCheck.PersonID, employeeExtraData)
            End If

            employeeBatchPrintCheck = Nothing

            ' The stored copy is refreshed before masking, so the box shows the mask of the saved
            ' number. Writing the mask marks the box as edited, so the flag is reset after it, and a
            ' later Save of the unchanged box then takes the stored copy.
            If Not TEAccountNumber.Text.Contains("*") Then _teAccountNumberHidden = TEAccountNumber.Text.Trim

            TEAccountNumber.Text = SharedObjects.MaskField(_teAccountNumberHidden)
            _teAccountNumberEdited = False

            Call EventLog.RecordEvent(EventLogSeverity.Information,
                                      EventLogType.Application,
                                      EventLogComponent.Payroll,
                                      SharedObjects.ZalnevelUser.ZalneVelUserId,
                                      SharedObjects.School.SchoolId,
                                      "User inserted or updated direct deposit information for " & lblHeader.Text)

            HasChanged = True

            XtraMessageBox.Show("Employee's Direct Deposit Information has been successfully saved.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Save is disabled only after success, so every early exit or error leaves it enabled
            ' and the closing prompt still appears. Delete becomes available because a record now
            ' exists.
            BtnSave.Enabled = False
            BtnDelete.Enabled = True

        Catch ex As Exception
            XtraMessageBox.Show("Unable to save Employee's Direct Deposit Information." & Environment.NewLine & Environment.NewLine & "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click

        Try
            ' The default button is No, so pressing Enter does not delete.
            Dim Results As DialogResult = XtraMessageBox.Show("Are you sure you want to delete this Employee's Direct Deposit Information? ", "Delete",
                                                       MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If Results = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' The cached record is flagged and saved before it is removed from the cache. If Save
            ' throws, the catch clears the flag and the entry stays cached. Without a cached
            ' entry, only the check object is blanked.
            If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(_employeeBatchPrintCheck.PersonID) Then
                Dim employeeExtraData As ExtraData = SharedObjects.EmployeeExtraDataDictionary.Item(_employeeBatchPrintCheck.PersonID)
                employeeExtraData.Delete = True
                employeeExtraData.Save()
                SharedObjects.EmployeeExtraDataDictionary.Remove(_employeeBatchPrintCheck.PersonID)
            End If

            Dim EmployeeBatchPrintCheck As BatchPrintCheck = _employeeBatchPrintCheck

            ' Clears the bank fields on the check object; PersonID and PayableTo are untouched.
            EmployeeBatchPrintCheck.AccountType = 0
            EmployeeBatchPrintCheck.AccountNumberHidden = ""
            EmployeeBatchPrintCheck.AccountNumber = ""
            EmployeeBatchPrintCheck.AccountHolderPhone = ""
            EmployeeBatchPrintCheck.BankName = ""
            EmployeeBatchPrintCheck.IndividualIdentification = ""
            EmployeeBatchPrintCheck.NameOnBankAccount = ""
            EmployeeBatchPrintCheck.RoutingNumber = ""

            EventLog.RecordEvent(EventLogSeverity.Information,
                  EventLogType.Application,
                  EventLogComponent.Payroll,
                  SharedObjects.ZalnevelUser.ZalneVelUserId,
                  SharedObjects.School.SchoolId,
                  "User deleted direct deposit information for " & lblHeader.Text)

            HasChanged = True

            XtraMessageBox.Show("Employee's Direct Deposit Information has been successfully deleted. ", "Delete", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Disabling Save first keeps the closing prompt from offering to save the deleted
            ' details.
            BtnSave.Enabled = False
            Me.Close()

        Catch ex As Exception
            If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(_employeeBatchPrintCheck.PersonID) Then
                SharedObjects.EmployeeExtraDataDictionary.Item(_employeeBatchPrintCheck.PersonID).Delete = False
            End If
            XtraMessageBox.Show("Unable to delete Employee's Direct Deposit Information. " & Environment.NewLine & Environment.NewLine & "Error Message: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub RadioGroup_EditValueChanged(sender As Object, e As EventArgs) Handles RadioGroup1.EditValueChanged

        ' The null tests skip events raised during InitializeComponent, before the button and the
        ' check object exist.
        If Not BtnSave Is Nothing AndAlso Not _employeeBatchPrintCheck Is Nothing Then
            BtnSave.Enabled = IsValidateForm()
        End If

    End Sub

    Private Sub Object_EditValueChanged(sender As Object, e As EventArgs) Handles TEAccountNumber.EditValueChanged, TEAcountHolderPhone.EditValueChanged, TEBankName.EditValueChanged, TEIdentificationNumber.EditValueChanged, TENameOnAccount.EditValueChanged, TERoutingNumber.EditValueChanged
        If Not _isLoading Then
            If Not BtnSave Is Nothing AndAlso Not _employeeBatchPrintCheck Is Nothing Then
                ' The sender's control name picks out the account number box, the only one that
                ' sets the edit flag. Every edit re-runs IsValidateForm to enable or disable Save.
                If DirectCast(sender, TextEdit).Name.Equals("TEAccountNumber") Then
                    If Not _isLoading Then
                        _teAccountNumberEdited = True
                    End If
                End If
                BtnSave.Enabled = IsValidateForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows letters, digits, space, hyphen and backspace. Setting Handled drops any other key,
    ''' including an asterisk, so typed text is never mistaken for the mask.
    ''' </summary>
    Private Sub TEAccountNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TEAccountNumber.KeyPress

        If Not e.KeyChar = Chr(8) Then
            e.Handled = Not Char.IsLetterOrDigit(e.KeyChar) AndAlso e.KeyChar <> " " AndAlso e.KeyChar <> "-"
        End If

    End Sub

    ''' <summary>
    ''' Digits and backspace only.
    ''' </summary>
    Private Sub TERoutingNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TERoutingNumber.KeyPress

        If Not e.KeyChar = Chr(8) Then
            e.Handled = Not Char.IsDigit(e.KeyChar)
        End If

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the routing box. Non-empty text of the wrong length, such as "12345",
    ''' gets the length message; any other text, empty included, goes to ValidateRoutingNumber. Both
    ''' messages are longer than ten characters, so the length test only means a message was set.
    ''' Yes returns focus to the box; No lets focus move on, while IsValidateForm keeps Save
    ''' disabled.
    ''' </summary>
    Private Sub TERoutingNumber_Validated(sender As Object, e As EventArgs) Handles TERoutingNumber.Validated

        Dim ErrMsg As String = ""

        If TERoutingNumber.Text.Trim.Length > 0 AndAlso TERoutingNumber.Text.Trim.Length <> 9 Then
            ErrMsg = "A valid nine digit Bank Routing Number is required."
        ElseIf Not RoutingNumber.ValidateRoutingNumber(TERoutingNumber.Text.Trim) Then
            ErrMsg = "The Bank Routing Number has been incorrectly enter or contains an invalid character."
        End If

        If ErrMsg.Trim.Length > 10 Then

            ErrMsg = ErrMsg & Environment.NewLine & "An employee's direct deposit configuration cannot be saved until the issue is corrected." _
                     & Environment.NewLine & Environment.NewLine & "Do you want to correct the routing number now?"

            Dim Results As DialogResult = XtraMessageBox.Show(ErrMsg.Trim, "Routing Number", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

            If Results = DialogResult.Yes Then
                TERoutingNumber.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Letters, digits, space and backspace, the same filter used for the bank name and
    ''' identification boxes.
    ''' </summary>
    Private Sub TENameOnAccount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TENameOnAccount.KeyPress

        If Not e.KeyChar = Chr(8) Then
            e.Handled = Not Char.IsLetterOrDigit(e.KeyChar) AndAlso e.KeyChar <> " "
        End If

    End Sub

    Private Sub TEBankName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TEBankName.KeyPress

        If Not e.KeyChar = Chr(8) Then
            e.Handled = Not Char.IsLetterOrDigit(e.KeyChar) AndAlso e.KeyChar <> " "
        End If

    End Sub

    Private Sub TEIdentificationNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TEIdentificationNumber.KeyPress

        If Not e.KeyChar = Chr(8) Then
            e.Handled = Not Char.IsLetterOrDigit(e.KeyChar) AndAlso e.KeyChar <> " "
        End If

    End Sub

    ''' <summary>
    ''' Copies the check object into the controls. The account box gets the mask of AccountNumber,
    ''' while the unmasked copy comes from AccountNumberHidden, and an empty AccountNumber leaves
    ''' the box as designed. _isLoading is cleared last so the assignments above do not count as
    ''' edits; an exception leaves it True and reaches the Load handler.
    ''' </summary>
    Private Sub LoadScreen()

        Try
            _teAccountNumberEdited = False

            Dim employeeBatchPrintCheck As BatchPrintCheck = _employeeBatchPrintCheck
            RadioGroup1.SelectedIndex = employeeBatchPrintCheck.AccountType
            TERoutingNumber.Text = employeeBatchPrintCheck.RoutingNumber
            _teAccountNumberHidden = employeeBatchPrintCheck.AccountNumberHidden
            If Not String.IsNullOrEmpty(employeeBatchPrintCheck.AccountNumber) Then
                TEAccountNumber.Text = SharedObjects.MaskField(employeeBatchPrintCheck.AccountNumber)
            End If
            TEAcountHolderPhone.Text = employeeBatchPrintCheck.AccountHolderPhone
            TEBankName.Text = employeeBatchPrintCheck.BankName
            TENameOnAccount.Text = employeeBatchPrintCheck.NameOnBankAccount
            TEIdentificationNumber.Text = employeeBatchPrintCheck.IndividualIdentification
            employeeBatchPrintCheck = Nothing

            _isLoading = False

        Catch ex As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns an Object holding the Boolean. A valid routing
    ''' number plus a non-empty name, bank name and account number are required; phone and
    ''' identification are optional, and masked account text counts as non-empty.
    ''' </summary>
    Public Function IsValidateForm()
        Return RoutingNumber.ValidateRoutingNumber(TERoutingNumber.Text.Trim) AndAlso
            TENameOnAccount.Text.Trim.Length > 0 AndAlso
            TEBankName.Text.Trim.Length > 0 AndAlso
            TEAccountNumber.Text.Trim.Length > 0

    End Function

    ''' <summary>
    ''' Keeps a newly typed number as the unmasked copy when focus leaves. Masked text is left
    ''' alone, so the stored number survives.
    ''' </summary>
    Private Sub TEAccountNumber_Leave(sender As Object, e As EventArgs) Handles TEAccountNumber.Leave
        If Not TEAccountNumber.Text.Contains("*") Then _teAccountNumberHidden = TEAccountNumber.Text.Trim
    End Sub

End Class
