<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrenote
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.BatchPrintCheckBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrintCheck = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CE_PostFlag = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colPayableTo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBankName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditAccountType = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.AccountTypeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.colRoutingNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountNumberHidden = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNameOnBankAccount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCheckSummaryID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSchoolID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountHolderPhone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIndividualIdentification = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colToolTipMessage = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHighlight = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirectDepositAuthorized = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnCreatePrenote = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.TEFolder = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TECompanyDiscData = New DevExpress.XtraEditors.TextEdit()
        Me.DEDecsriptiveDate = New DevExpress.XtraEditors.DateEdit()
        Me.TEBatchNumber = New DevExpress.XtraEditors.TextEdit()
        Me.DESettlementDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.ProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LBLProgress = New DevExpress.XtraEditors.LabelControl()
        Me.LueCheckBook = New DevExpress.XtraEditors.ComboBoxEdit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BatchPrintCheckBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_PostFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccountTypeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TECompanyDiscData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEDecsriptiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEDecsriptiveDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEBatchNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DESettlementDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DESettlementDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LueCheckBook.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridControl1.DataSource = Me.BatchPrintCheckBindingSource
        Me.GridControl1.Location = New System.Drawing.Point(12, 91)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEditAccountType, Me.CE_PostFlag})
        Me.GridControl1.Size = New System.Drawing.Size(710, 408)
        Me.GridControl1.TabIndex = 3
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'BatchPrintCheckBindingSource
        '
        Me.BatchPrintCheckBindingSource.DataSource = GetType(PayrollDirectDeposit.Data.BatchPrintCheck)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrintCheck, Me.colPayableTo, Me.colBankName, Me.colAccountType, Me.colRoutingNumber, Me.colAccountNumberHidden, Me.colAccountNumber, Me.colNameOnBankAccount, Me.colCheckSummaryID, Me.colPostDate, Me.colAmount, Me.colPersonID, Me.colSchoolID, Me.colAccountHolderPhone, Me.colIndividualIdentification, Me.colToolTipMessage, Me.colHighlight, Me.colIsDirectDepositAuthorized})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colPrintCheck
        '
        Me.colPrintCheck.ColumnEdit = Me.CE_PostFlag
        Me.colPrintCheck.FieldName = "PrintCheck"
        Me.colPrintCheck.Name = "colPrintCheck"
        Me.colPrintCheck.OptionsColumn.FixedWidth = True
        Me.colPrintCheck.OptionsColumn.ShowCaption = False
        Me.colPrintCheck.OptionsFilter.AllowAutoFilter = False
        Me.colPrintCheck.OptionsFilter.AllowFilter = False
        Me.colPrintCheck.Visible = True
        Me.colPrintCheck.VisibleIndex = 0
        Me.colPrintCheck.Width = 37
        '
        'CE_PostFlag
        '
        Me.CE_PostFlag.AutoHeight = False
        Me.CE_PostFlag.Name = "CE_PostFlag"
        '
        'colPayableTo
        '
        Me.colPayableTo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPayableTo.AppearanceHeader.Options.UseFont = True
        Me.colPayableTo.FieldName = "PayableTo"
        Me.colPayableTo.Name = "colPayableTo"
        Me.colPayableTo.OptionsColumn.AllowEdit = False
        Me.colPayableTo.OptionsColumn.AllowFocus = False
        Me.colPayableTo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colPayableTo.OptionsColumn.ReadOnly = True
        Me.colPayableTo.OptionsFilter.AllowAutoFilter = False
        Me.colPayableTo.OptionsFilter.AllowFilter = False
        Me.colPayableTo.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "PrintCheck", "")})
        Me.colPayableTo.Visible = True
        Me.colPayableTo.VisibleIndex = 1
        Me.colPayableTo.Width = 124
        '
        'colBankName
        '
        Me.colBankName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colBankName.AppearanceHeader.Options.UseFont = True
        Me.colBankName.FieldName = "BankName"
        Me.colBankName.Name = "colBankName"
        Me.colBankName.OptionsColumn.AllowEdit = False
        Me.colBankName.OptionsColumn.AllowFocus = False
        Me.colBankName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colBankName.OptionsColumn.ReadOnly = True
        Me.colBankName.OptionsFilter.AllowAutoFilter = False
        Me.colBankName.OptionsFilter.AllowFilter = False
        Me.colBankName.Visible = True
        Me.colBankName.VisibleIndex = 2
        Me.colBankName.Width = 107
        '
        'colAccountType
        '
        Me.colAccountType.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAccountType.AppearanceHeader.Options.UseFont = True
        Me.colAccountType.ColumnEdit = Me.RepositoryItemLookUpEditAccountType
        Me.colAccountType.FieldName = "AccountType"
        Me.colAccountType.Name = "colAccountType"
        Me.colAccountType.OptionsColumn.AllowEdit = False
        Me.colAccountType.OptionsColumn.AllowFocus = False
        Me.colAccountType.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colAccountType.OptionsColumn.FixedWidth = True
        Me.colAccountType.OptionsColumn.ReadOnly = True
        Me.colAccountType.OptionsFilter.AllowAutoFilter = False
        Me.colAccountType.OptionsFilter.AllowFilter = False
        Me.colAccountType.Visible = True
        Me.colAccountType.VisibleIndex = 3
        Me.colAccountType.Width = 100
        '
        'RepositoryItemLookUpEditAccountType
        '
        Me.RepositoryItemLookUpEditAccountType.AutoHeight = False
        Me.RepositoryItemLookUpEditAccountType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEditAccountType.DataSource = Me.AccountTypeBindingSource
        Me.RepositoryItemLookUpEditAccountType.DisplayMember = "Text"
        Me.RepositoryItemLookUpEditAccountType.Name = "RepositoryItemLookUpEditAccountType"
        Me.RepositoryItemLookUpEditAccountType.ValueMember = "Value"
        '
        'AccountTypeBindingSource
        '
        Me.AccountTypeBindingSource.DataSource = GetType(PayrollDirectDeposit.Support.AccountType)
        '
        'colRoutingNumber
        '
        Me.colRoutingNumber.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colRoutingNumber.AppearanceHeader.Options.UseFont = True
        Me.colRoutingNumber.FieldName = "RoutingNumber"
        Me.colRoutingNumber.Name = "colRoutingNumber"
        Me.colRoutingNumber.OptionsColumn.AllowEdit = False
        Me.colRoutingNumber.OptionsColumn.AllowFocus = False
        Me.colRoutingNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colRoutingNumber.OptionsColumn.FixedWidth = True
        Me.colRoutingNumber.OptionsColumn.ReadOnly = True
        Me.colRoutingNumber.OptionsFilter.AllowAutoFilter = False
        Me.colRoutingNumber.OptionsFilter.AllowFilter = False
        Me.colRoutingNumber.Visible = True
        Me.colRoutingNumber.VisibleIndex = 4
        Me.colRoutingNumber.Width = 110
        '
        'colAccountNumberHidden
        '
        Me.colAccountNumberHidden.Caption = "Account Number Hidden"
        Me.colAccountNumberHidden.FieldName = "AccountNumberHidden"
        Me.colAccountNumberHidden.Name = "colAccountNumberHidden"
        Me.colAccountNumberHidden.OptionsColumn.AllowEdit = False
        Me.colAccountNumberHidden.OptionsColumn.AllowFocus = False
        Me.colAccountNumberHidden.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colAccountNumberHidden.OptionsColumn.ReadOnly = True
        Me.colAccountNumberHidden.OptionsEditForm.Visible = DevExpress.Utils.DefaultBoolean.[True]
        Me.colAccountNumberHidden.OptionsFilter.AllowAutoFilter = False
        Me.colAccountNumberHidden.OptionsFilter.AllowFilter = False
        Me.colAccountNumberHidden.Width = 20
        '
        'colAccountNumber
        '
        Me.colAccountNumber.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAccountNumber.AppearanceHeader.Options.UseFont = True
        Me.colAccountNumber.FieldName = "AccountNumber"
        Me.colAccountNumber.Name = "colAccountNumber"
        Me.colAccountNumber.OptionsColumn.AllowEdit = False
        Me.colAccountNumber.OptionsColumn.AllowFocus = False
        Me.colAccountNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colAccountNumber.OptionsColumn.FixedWidth = True
        Me.colAccountNumber.OptionsColumn.ReadOnly = True
        Me.colAccountNumber.OptionsFilter.AllowAutoFilter = False
        Me.colAccountNumber.OptionsFilter.AllowFilter = False
        Me.colAccountNumber.Visible = True
        Me.colAccountNumber.VisibleIndex = 5
        Me.colAccountNumber.Width = 120
        '
        'colNameOnBankAccount
        '
        Me.colNameOnBankAccount.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colNameOnBankAccount.AppearanceHeader.Options.UseFont = True
        Me.colNameOnBankAccount.FieldName = "NameOnBankAccount"
        Me.colNameOnBankAccount.MinWidth = 120
        Me.colNameOnBankAccount.Name = "colNameOnBankAccount"
        Me.colNameOnBankAccount.OptionsColumn.AllowEdit = False
        Me.colNameOnBankAccount.OptionsColumn.AllowFocus = False
        Me.colNameOnBankAccount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colNameOnBankAccount.OptionsColumn.ReadOnly = True
        Me.colNameOnBankAccount.OptionsFilter.AllowAutoFilter = False
        Me.colNameOnBankAccount.OptionsFilter.AllowFilter = False
        Me.colNameOnBankAccount.Visible = True
        Me.colNameOnBankAccount.VisibleIndex = 6
        Me.colNameOnBankAccount.Width = 120
        '
        'colCheckSummaryID
        '
        Me.colCheckSummaryID.FieldName = "CheckSummaryID"
        Me.colCheckSummaryID.Name = "colCheckSummaryID"
        '
        'colPostDate
        '
        Me.colPostDate.FieldName = "PostDate"
        Me.colPostDate.Name = "colPostDate"
        '
        'colAmount
        '
        Me.colAmount.FieldName = "Amount"
        Me.colAmount.Name = "colAmount"
        '
        'colPersonID
        '
        Me.colPersonID.FieldName = "PersonID"
        Me.colPersonID.Name = "colPersonID"
        '
        'colSchoolID
        '
        Me.colSchoolID.FieldName = "SchoolID"
        Me.colSchoolID.Name = "colSchoolID"
        '
        'colAccountHolderPhone
        '
        Me.colAccountHolderPhone.FieldName = "AccountHolderPhone"
        Me.colAccountHolderPhone.Name = "colAccountHolderPhone"
        '
        'colIndividualIdentification
        '
        Me.colIndividualIdentification.FieldName = "IndividualIdentification"
        Me.colIndividualIdentification.Name = "colIndividualIdentification"
        '
        'colToolTipMessage
        '
        Me.colToolTipMessage.FieldName = "ToolTipMessage"
        Me.colToolTipMessage.Name = "colToolTipMessage"
        Me.colToolTipMessage.OptionsColumn.ReadOnly = True
        '
        'colHighlight
        '
        Me.colHighlight.FieldName = "Highlight"
        Me.colHighlight.Name = "colHighlight"
        '
        'colIsDirectDepositAuthorized
        '
        Me.colIsDirectDepositAuthorized.FieldName = "IsDirectDepositAuthorized"
        Me.colIsDirectDepositAuthorized.Name = "colIsDirectDepositAuthorized"
        Me.colIsDirectDepositAuthorized.OptionsColumn.ReadOnly = True
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.Appearance.Options.UseTextOptions = True
        Me.BtnExit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnExit.Location = New System.Drawing.Point(664, 506)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 5
        Me.BtnExit.Text = "Exit"
        '
        'BtnCreatePrenote
        '
        Me.BtnCreatePrenote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCreatePrenote.Appearance.Options.UseTextOptions = True
        Me.BtnCreatePrenote.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnCreatePrenote.Enabled = False
        Me.BtnCreatePrenote.ImageOptions.Image = My.Resources.Resources.TextDocumentExport_24
        Me.BtnCreatePrenote.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnCreatePrenote.Location = New System.Drawing.Point(13, 505)
        Me.BtnCreatePrenote.Name = "BtnCreatePrenote"
        Me.BtnCreatePrenote.Size = New System.Drawing.Size(58, 62)
        Me.BtnCreatePrenote.TabIndex = 4
        Me.BtnCreatePrenote.Text = "Create Prenote"
        Me.BtnCreatePrenote.ToolTip = "Create a NACHA File for Prenotification"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(15, 12)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(65, 13)
        Me.LabelControl2.TabIndex = 30
        Me.LabelControl2.Text = "Bank Account"
        '
        'BtnFolder
        '
        Me.BtnFolder.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BtnFolder.Appearance.Options.UseFont = True
        Me.BtnFolder.Location = New System.Drawing.Point(429, 62)
        Me.BtnFolder.Name = "BtnFolder"
        Me.BtnFolder.Size = New System.Drawing.Size(32, 23)
        Me.BtnFolder.TabIndex = 2
        Me.BtnFolder.Text = "..."
        Me.BtnFolder.ToolTip = "Browse for a Direct Deposit Folder"
        '
        'TEFolder
        '
        Me.TEFolder.Location = New System.Drawing.Point(12, 65)
        Me.TEFolder.Name = "TEFolder"
        Me.TEFolder.Size = New System.Drawing.Size(405, 20)
        Me.TEFolder.TabIndex = 1
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(15, 50)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(172, 13)
        Me.LabelControl4.TabIndex = 36
        Me.LabelControl4.Text = "Direct Deposit Prenotification Folder"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(602, 13)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(119, 13)
        Me.LabelControl7.TabIndex = 44
        Me.LabelControl7.Text = "Batch Discretionary Data"
        '
        'TECompanyDiscData
        '
        Me.TECompanyDiscData.EditValue = "DIRECT DEPOSIT"
        Me.TECompanyDiscData.Location = New System.Drawing.Point(599, 28)
        Me.TECompanyDiscData.Name = "TECompanyDiscData"
        Me.TECompanyDiscData.Properties.CharacterCasing = CharacterCasing.Upper
        Me.TECompanyDiscData.Properties.MaxLength = 20
        Me.TECompanyDiscData.Size = New System.Drawing.Size(120, 20)
        Me.TECompanyDiscData.TabIndex = 40
        Me.TECompanyDiscData.ToolTip = "Optional Batch Header Company Discretionary Data. This is a 20 character alphanu" &
    "meric field for your use.  Default is DIRECT DEPOSIT.  "
        '
        'DEDecsriptiveDate
        '
        Me.DEDecsriptiveDate.EditValue = Nothing
        Me.DEDecsriptiveDate.Location = New System.Drawing.Point(407, 28)
        Me.DEDecsriptiveDate.Name = "DEDecsriptiveDate"
        Me.DEDecsriptiveDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DEDecsriptiveDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DEDecsriptiveDate.Size = New System.Drawing.Size(100, 20)
        Me.DEDecsriptiveDate.TabIndex = 38
        Me.DEDecsriptiveDate.ToolTip = "A date meaningful to your employee, such as payroll period ending date.  "
        '
        'TEBatchNumber
        '
        Me.TEBatchNumber.Location = New System.Drawing.Point(514, 28)
        Me.TEBatchNumber.Name = "TEBatchNumber"
        Me.TEBatchNumber.Properties.Mask.EditMask = "[0-9]{1,7}"
        Me.TEBatchNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TEBatchNumber.Properties.MaxLength = 7
        Me.TEBatchNumber.Size = New System.Drawing.Size(78, 20)
        Me.TEBatchNumber.TabIndex = 39
        Me.TEBatchNumber.ToolTip = "Batch Number for ACH File"
        '
        'DESettlementDate
        '
        Me.DESettlementDate.EditValue = Nothing
        Me.DESettlementDate.Location = New System.Drawing.Point(298, 28)
        Me.DESettlementDate.Name = "DESettlementDate"
        Me.DESettlementDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DESettlementDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DESettlementDate.Properties.ShowToday = False
        Me.DESettlementDate.Size = New System.Drawing.Size(99, 20)
        Me.DESettlementDate.TabIndex = 37
        Me.DESettlementDate.ToolTip = "The date on which this transaction should post to the employee's bank account.  T" &
    "his also the print date for checks."
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(409, 13)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(84, 13)
        Me.LabelControl5.TabIndex = 43
        Me.LabelControl5.Text = "Pay Period Ended"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(302, 13)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(78, 13)
        Me.LabelControl3.TabIndex = 42
        Me.LabelControl3.Text = "Settlement Date"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(517, 13)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl1.TabIndex = 41
        Me.LabelControl1.Text = "Batch Number"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(130, 531)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Properties.ShowTitle = True
        Me.ProgressBar.Size = New System.Drawing.Size(474, 24)
        Me.ProgressBar.TabIndex = 46
        Me.ProgressBar.Visible = False
        '
        'LBLProgress
        '
        Me.LBLProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBLProgress.Appearance.Options.UseTextOptions = True
        Me.LBLProgress.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBLProgress.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LBLProgress.Location = New System.Drawing.Point(130, 508)
        Me.LBLProgress.Name = "LBLProgress"
        Me.LBLProgress.Size = New System.Drawing.Size(474, 20)
        Me.LBLProgress.TabIndex = 47
        Me.LBLProgress.Visible = False
        '
        'LueCheckBook
        '
        Me.LueCheckBook.EditValue = "Select Bank Account"
        Me.LueCheckBook.Location = New System.Drawing.Point(13, 27)
        Me.LueCheckBook.Name = "LueCheckBook"
        Me.LueCheckBook.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LueCheckBook.Properties.Appearance.Options.UseFont = True
        Me.LueCheckBook.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.LueCheckBook.Properties.AppearanceDropDown.Options.UseFont = True
        Me.LueCheckBook.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LueCheckBook.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.LueCheckBook.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.LueCheckBook.Size = New System.Drawing.Size(279, 20)
        Me.LueCheckBook.TabIndex = 0
        '
        'FrmPrenote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 580)
        Me.Controls.Add(Me.LBLProgress)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.TECompanyDiscData)
        Me.Controls.Add(Me.DEDecsriptiveDate)
        Me.Controls.Add(Me.TEBatchNumber)
        Me.Controls.Add(Me.DESettlementDate)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.BtnFolder)
        Me.Controls.Add(Me.TEFolder)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.LueCheckBook)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.BtnCreatePrenote)
        Me.Controls.Add(Me.GridControl1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(750, 618)
        Me.Name = "FrmPrenote"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Prenotification"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BatchPrintCheckBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PostFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountTypeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TECompanyDiscData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEDecsriptiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEDecsriptiveDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEBatchNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DESettlementDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DESettlementDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LueCheckBook.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCreatePrenote As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BatchPrintCheckBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colPayableTo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBankName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRoutingNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNameOnBankAccount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCheckSummaryID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPostDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAmount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrintCheck As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSchoolID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountHolderPhone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIndividualIdentification As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colToolTipMessage As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHighlight As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirectDepositAuthorized As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEditAccountType As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents AccountTypeBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CE_PostFlag As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnFolder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TEFolder As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TECompanyDiscData As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DEDecsriptiveDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TEBatchNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DESettlementDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LBLProgress As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LueCheckBook As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents colAccountNumberHidden As DevExpress.XtraGrid.Columns.GridColumn
End Class
