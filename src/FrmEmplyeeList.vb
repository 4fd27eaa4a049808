' Shows the employee list in a grid, filtered at load to currently employed staff, and lets the
' user edit one employee's banking details. The button and a double-click on a data cell both lead
' to one handler, which builds a BatchPrintCheck from the focused row and the shared extra-data
' dictionary and opens FrmEmployeeAccountSetup with it. If the dialog reports a change, the
' banking fields are copied back onto the row and the form's HasChanged flag is raised. Rows whose
' direct deposit is not authorized are tinted pink.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports PayrollDirectDeposit.Data

Public Class FrmEmplyeeList

   ''' <summary>
   ''' Set to True whenever any account dialog reports a change, and never cleared here, so a caller
   ''' can read it after the form closes.
   ''' </summary>
   Public Property HasChanged As Boolean

#Region " Form Events "

   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

   End Sub

   ''' <summary>
   ''' If the grid cannot be set up, the error is shown and the form closes instead of opening
   ''' half-built.
   ''' </summary>
   Private Sub FrmEmplyeeList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Try
         Cursor = Cursors.WaitCursor

         SetupScreen()

         Cursor = Cursors.Default
      Catch ex As Exception
         Cursor = Cursors.Default
         XtraMessageBox.Show(String.Format("Unable to load Employee List Screen. {0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
         Close()
      End Try
   End Sub

   ''' <summary>
   ''' An empty ColumnFilterInfo drops the status filter so every employee appears. Unchecking
   ''' restores the same expression that SetupScreen applies.
   ''' </summary>
   Private Sub CkeShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles CkeShowAll.CheckedChanged

      If CkeShowAll.Checked Then
         colEmploymentStatus.FilterInfo = New ColumnFilterInfo
      Else
         colEmploymentStatus.FilterInfo = New ColumnFilterInfo("[EmploymentStatus] = 'Currently Employed'")
      End If

   End Sub

   Private Sub BtnEmployeeAccountConfig_Click(sender As Object, e As EventArgs) Handles BtnEmployeeAccountConfig.Click

      Try
         ' Works on the focused row object itself, so the values assigned below change the grid's
         ' own data item.
         Dim EmployeeItem = DirectCast(GridView1.GetFocusedRow, EmployeeListItem)
         Dim PayCheck As New BatchPrintCheck With {.PayableTo = EmployeeItem.EmployeeName, .PersonID = EmployeeItem.PersonId}

         ' Extra data is loaded into the check only when the dictionary has an entry for this
         ' person. Otherwise the dialog starts from just the name and ID.
         If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(EmployeeItem.PersonId) Then
            PayCheck.UpdateExtraDataFields(SharedObjects.EmployeeExtraDataDictionary(EmployeeItem.PersonId))
         End If

         Using FrmEmployeeBankingAccount = New FrmEmployeeAccountSetup(PayCheck)

            FrmEmployeeBankingAccount.ShowDialog()

            If FrmEmployeeBankingAccount.HasChanged Then
               HasChanged = True

               ' Reads the dictionary entry again after the dialog, so the copy below uses what is
               ' stored there now. With no entry, PayCheck keeps its earlier values.
               If SharedObjects.EmployeeExtraDataDictionary.ContainsKey(EmployeeItem.PersonId) Then
                  PayCheck.ParseData2(SharedObjects.EmployeeExtraDataDictionary(EmployeeItem.PersonId))
               End If

               EmployeeItem.AccountNumberHidden = PayCheck.AccountNumberHidden
               EmployeeItem.AccountNumber = PayCheck.AccountNumber
               EmployeeItem.RoutingNumber = PayCheck.RoutingNumber
               EmployeeItem.AccountType = PayCheck.AccountType
               EmployeeItem.BankName = PayCheck.BankName
               EmployeeItem.NameOnBankAccount = PayCheck.NameOnBankAccount

               ' Redraws only the focused row so it shows the copied values.
               GridView1.RefreshRow(GridView1.FocusedRowHandle)
            End If

         End Using
      Catch ex As Exception
         Cursor = Cursors.Default
         XtraMessageBox.Show(String.Format("Unable to Update Employee Account Information. {0}{0}Error Message: {1}", Environment.NewLine, ex.Message), "Error Loading", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try

   End Sub

   Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
      Close()
   End Sub

   ''' <summary>
   ''' Only a double-click on a real data cell opens the dialog. Clicks on headers, empty space or
   ''' rows with negative handles, such as group rows, are ignored.
   ''' </summary>
   Private Sub GridControl1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GridControl1.MouseDoubleClick

      If GridView1 Is Nothing Then Exit Sub
      If GridView1.RowCount = 0 Then Exit Sub

      Dim hip As GridHitInfo = GridView1.CalcHitInfo(e.Location)

      If hip.Column Is Nothing Then Exit Sub
      If hip.RowHandle < 0 Then Exit Sub

      ' Passing Nothing is harmless because the click handler never reads its arguments.
      BtnEmployeeAccountConfig_Click(Nothing, Nothing)

   End Sub

   Private Sub GridView1_CustomDrawFooterCell(sender As Object, e As FooterCellCustomDrawEventArgs) Handles GridView1.CustomDrawFooterCell
      ' Left-aligns every footer cell's text.
      e.Appearance.TextOptions.HAlignment = HorzAlignment.Near
   End Sub

#End Region

#Region " Methods "

   ''' <summary>
   ''' Every row state gets a white background and black text, so focus and selection add no
   ''' highlight and the pink rule stays the only row colouring.
   ''' </summary>
   Private Sub SetupScreen()

      GridView1.Appearance.Row.BackColor = Color.White
      GridView1.Appearance.FocusedRow.BackColor = Color.White
      GridView1.Appearance.HideSelectionRow.BackColor = Color.White
      GridView1.Appearance.FocusedCell.BackColor = Color.White
      GridView1.Appearance.Row.ForeColor = Color.Black
      GridView1.Appearance.FocusedRow.ForeColor = Color.Black
      GridView1.Appearance.SelectedRow.ForeColor = Color.Black
      GridView1.Appearance.FocusedCell.ForeColor = Color.Black
      GridView1.Appearance.HideSelectionRow.ForeColor = Color.Black

      For index As Integer = 0 To GridView1.Columns.Count - 1
         Dim head = GridView1.Columns(index).AppearanceHeader.Font
         GridView1.Columns(index).AppearanceHeader.Font = New Font(head, FontStyle.Bold)
      Next

      ' The condition is added before it is configured; the settings made afterwards apply to the
      ' object already in the collection.
      Dim cond As New DevExpress.XtraGrid.StyleFormatCondition
      GridView1.FormatConditions.Add(cond)
      cond.Column = colIsDirectDepositAuthorized
      cond.Condition = FormatConditionEnum.Equal
      cond.Value1 = False
      cond.ApplyToRow = True
      cond.Appearance.BackColor = Color.LightPink
      cond.Appearance.ForeColor = Color.Black
      ' HighPriority lets the pink row colour override the plain row appearances set above.
      cond.Appearance.Options.HighPriority = True
      cond.Appearance.Options.UseBackColor = True

      Dim EmployeeItems = Collections.EmployeeList.LoadEmployListItems()
      GridControl1.DataSource = EmployeeItems

      ' -- Set Filter
      colEmploymentStatus.FilterInfo = New ColumnFilterInfo("[EmploymentStatus] = 'Currently Employed'")

      ' RowCount is read after the filter is applied. If no currently employed staff exist, the
      ' edit button is disabled and focus moves to Exit.
      If Not GridView1.RowCount = 0 Then
         GridView1.Focus()
      Else
         BtnEmployeeAccountConfig.Enabled = False
         BtnExit.Focus()
      End If

   End Sub

#End Region

End Class
