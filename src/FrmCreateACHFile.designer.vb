<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCreateACHFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCreateACHFile))
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.TabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.GCChecksToProcess = New DevExpress.XtraEditors.GroupControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.BatchPrintCheckBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPayableTo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCheckSummaryID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrintCheck = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSchoolID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRoutingNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBankName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNameOnBankAccount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountHolderPhone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHighlight = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirectDepositAuthorized = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.MEProcessing = New DevExpress.XtraEditors.MemoEdit()
        Me.GCOptions = New DevExpress.XtraEditors.GroupControl()
        Me.CkeTestWithPrint = New DevExpress.XtraEditors.CheckEdit()
        Me.CkeTestNoPrint = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TECompanyDiscData = New DevExpress.XtraEditors.TextEdit()
        Me.DEDecsriptiveDate = New DevExpress.XtraEditors.DateEdit()
        Me.BtnFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.TEFolder = New DevExpress.XtraEditors.TextEdit()
        Me.BtnRun = New DevExpress.XtraEditors.SimpleButton()
        Me.TEBatchNumber = New DevExpress.XtraEditors.TextEdit()
        Me.DESettlementDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TECheckNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LblBank = New DevExpress.XtraEditors.LabelControl()
        Me.BtnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.LBLProgress = New DevExpress.XtraEditors.LabelControl()
        Me.ProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.GCTestMode = New DevExpress.XtraEditors.GroupControl()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.GCChecksToProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCChecksToProcess.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BatchPrintCheckBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.MEProcessing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCOptions.SuspendLayout()
        CType(Me.CkeTestWithPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkeTestNoPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TECompanyDiscData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEDecsriptiveDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEDecsriptiveDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEBatchNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DESettlementDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DESettlementDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TECheckNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCTestMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCTestMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControl1.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControl1.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabControl1.HeaderButtons = DevExpress.XtraTab.TabButtons.None
        Me.TabControl1.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.WhenNeeded
        Me.TabControl1.Location = New System.Drawing.Point(12, 42)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.TabPage1
        Me.TabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.TabControl1.Size = New System.Drawing.Size(628, 400)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2})
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GCChecksToProcess)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(621, 393)
        Me.TabPage1.Text = "TabPage1"
        '
        'GCChecksToProcess
        '
        Me.GCChecksToProcess.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCChecksToProcess.Appearance.Options.UseFont = True
        Me.GCChecksToProcess.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCChecksToProcess.AppearanceCaption.Options.UseFont = True
        Me.GCChecksToProcess.Controls.Add(Me.GridControl1)
        Me.GCChecksToProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GCChecksToProcess.Location = New System.Drawing.Point(0, 0)
        Me.GCChecksToProcess.Name = "GCChecksToProcess"
        Me.GCChecksToProcess.Size = New System.Drawing.Size(621, 393)
        Me.GCChecksToProcess.TabIndex = 0
        Me.GCChecksToProcess.Text = "Checks for Direct Deposit"
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.BatchPrintCheckBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 24)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(617, 367)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'BatchPrintCheckBindingSource
        '
        Me.BatchPrintCheckBindingSource.DataSource = GetType(PayrollDirectDeposit.Data.BatchPrintCheck)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPayableTo, Me.colPostDate, Me.colAmount, Me.colComment, Me.colCheckSummaryID, Me.colPrintCheck, Me.colPersonID, Me.colSchoolID, Me.colAccountType, Me.colRoutingNumber, Me.colAccountNumber, Me.colBankName, Me.colNameOnBankAccount, Me.colAccountHolderPhone, Me.colHighlight, Me.colIsDirectDepositAuthorized})
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colPayableTo
        '
        Me.colPayableTo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPayableTo.AppearanceHeader.Options.UseFont = True
        Me.colPayableTo.FieldName = "PayableTo"
        Me.colPayableTo.Name = "colPayableTo"
        Me.colPayableTo.OptionsColumn.AllowEdit = False
        Me.colPayableTo.OptionsColumn.AllowFocus = False
        Me.colPayableTo.OptionsColumn.FixedWidth = True
        Me.colPayableTo.OptionsColumn.ReadOnly = True
        Me.colPayableTo.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Custom
        Me.colPayableTo.Visible = True
        Me.colPayableTo.VisibleIndex = 0
        Me.colPayableTo.Width = 200
        '
        'colPostDate
        '
        Me.colPostDate.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPostDate.AppearanceHeader.Options.UseFont = True
        Me.colPostDate.FieldName = "PostDate"
        Me.colPostDate.Name = "colPostDate"
        Me.colPostDate.OptionsColumn.AllowEdit = False
        Me.colPostDate.OptionsColumn.AllowFocus = False
        Me.colPostDate.OptionsColumn.FixedWidth = True
        Me.colPostDate.OptionsColumn.ReadOnly = True
        Me.colPostDate.Visible = True
        Me.colPostDate.VisibleIndex = 1
        Me.colPostDate.Width = 80
        '
        'colAmount
        '
        Me.colAmount.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAmount.AppearanceHeader.Options.UseFont = True
        Me.colAmount.FieldName = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.OptionsColumn.AllowEdit = False
        Me.colAmount.OptionsColumn.AllowFocus = False
        Me.colAmount.OptionsColumn.FixedWidth = True
        Me.colAmount.OptionsColumn.ReadOnly = True
        Me.colAmount.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
        Me.colAmount.Visible = True
        Me.colAmount.VisibleIndex = 2
        Me.colAmount.Width = 80
        '
        'colComment
        '
        Me.colComment.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colComment.AppearanceHeader.Options.UseFont = True
        Me.colComment.Caption = "Optional Individual Identification"
        Me.colComment.FieldName = "IndividualIdentification"
        Me.colComment.Name = "colComment"
        Me.colComment.OptionsColumn.AllowEdit = False
        Me.colComment.OptionsColumn.AllowFocus = False
        Me.colComment.OptionsColumn.ReadOnly = True
        Me.colComment.Visible = True
        Me.colComment.VisibleIndex = 3
        Me.colComment.Width = 236
        '
        'colCheckSummaryID
        '
        Me.colCheckSummaryID.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colCheckSummaryID.AppearanceHeader.Options.UseFont = True
        Me.colCheckSummaryID.FieldName = "CheckSummaryID"
        Me.colCheckSummaryID.Name = "colCheckSummaryID"
        Me.colCheckSummaryID.OptionsColumn.AllowEdit = False
        Me.colCheckSummaryID.OptionsColumn.AllowFocus = False
        '
        'colPrintCheck
        '
        Me.colPrintCheck.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPrintCheck.AppearanceHeader.Options.UseFont = True
        Me.colPrintCheck.FieldName = "PrintCheck"
        Me.colPrintCheck.Name = "colPrintCheck"
        Me.colPrintCheck.OptionsColumn.AllowEdit = False
        Me.colPrintCheck.OptionsColumn.AllowFocus = False
        '
        'colPersonID
        '
        Me.colPersonID.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPersonID.AppearanceHeader.Options.UseFont = True
        Me.colPersonID.FieldName = "PersonID"
        Me.colPersonID.Name = "colPersonID"
        Me.colPersonID.OptionsColumn.AllowEdit = False
        Me.colPersonID.OptionsColumn.AllowFocus = False
        '
        'colSchoolID
        '
        Me.colSchoolID.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colSchoolID.AppearanceHeader.Options.UseFont = True
        Me.colSchoolID.FieldName = "SchoolID"
        Me.colSchoolID.Name = "colSchoolID"
        Me.colSchoolID.OptionsColumn.AllowEdit = False
        Me.colSchoolID.OptionsColumn.AllowFocus = False
        '
        'colAccountType
        '
        Me.colAccountType.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAccountType.AppearanceHeader.Options.UseFont = True
        Me.colAccountType.FieldName = "AccountType"
        Me.colAccountType.Name = "colAccountType"
        Me.colAccountType.OptionsColumn.AllowEdit = False
        Me.colAccountType.OptionsColumn.AllowFocus = False
        '
        'colRoutingNumber
        '
        Me.colRoutingNumber.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colRoutingNumber.AppearanceHeader.Options.UseFont = True
        Me.colRoutingNumber.FieldName = "RoutingNumber"
        Me.colRoutingNumber.Name = "colRoutingNumber"
        Me.colRoutingNumber.OptionsColumn.AllowEdit = False
        Me.colRoutingNumber.OptionsColumn.AllowFocus = False
        '
        'colAccountNumber
        '
        Me.colAccountNumber.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAccountNumber.AppearanceHeader.Options.UseFont = True
        Me.colAccountNumber.FieldName = "AccountNumber"
        Me.colAccountNumber.Name = "colAccountNumber"
        Me.colAccountNumber.OptionsColumn.AllowEdit = False
        Me.colAccountNumber.OptionsColumn.AllowFocus = False
        '
        'colBankName
        '
        Me.colBankName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colBankName.AppearanceHeader.Options.UseFont = True
        Me.colBankName.FieldName = "BankName"
        Me.colBankName.Name = "colBankName"
        Me.colBankName.OptionsColumn.AllowEdit = False
        Me.colBankName.OptionsColumn.AllowFocus = False
        '
        'colNameOnBankAccount
        '
        Me.colNameOnBankAccount.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colNameOnBankAccount.AppearanceHeader.Options.UseFont = True
        Me.colNameOnBankAccount.FieldName = "NameOnBankAccount"
        Me.colNameOnBankAccount.Name = "colNameOnBankAccount"
        Me.colNameOnBankAccount.OptionsColumn.AllowEdit = False
        Me.colNameOnBankAccount.OptionsColumn.AllowFocus = False
        '
        'colAccountHolderPhone
        '
        Me.colAccountHolderPhone.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAccountHolderPhone.AppearanceHeader.Options.UseFont = True
        Me.colAccountHolderPhone.FieldName = "AccountHolderPhone"
        Me.colAccountHolderPhone.Name = "colAccountHolderPhone"
        Me.colAccountHolderPhone.OptionsColumn.AllowEdit = False
        Me.colAccountHolderPhone.OptionsColumn.AllowFocus = False
        '
        'colHighlight
        '
        Me.colHighlight.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colHighlight.AppearanceHeader.Options.UseFont = True
        Me.colHighlight.FieldName = "Highlight"
        Me.colHighlight.Name = "colHighlight"
        Me.colHighlight.OptionsColumn.AllowEdit = False
        Me.colHighlight.OptionsColumn.AllowFocus = False
        '
        'colIsDirectDepositAuthorized
        '
        Me.colIsDirectDepositAuthorized.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colIsDirectDepositAuthorized.AppearanceHeader.Options.UseFont = True
        Me.colIsDirectDepositAuthorized.FieldName = "IsDirectDepositAuthorized"
        Me.colIsDirectDepositAuthorized.Name = "colIsDirectDepositAuthorized"
        Me.colIsDirectDepositAuthorized.OptionsColumn.AllowEdit = False
        Me.colIsDirectDepositAuthorized.OptionsColumn.AllowFocus = False
        Me.colIsDirectDepositAuthorized.OptionsColumn.ReadOnly = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.MEProcessing)
        Me.TabPage2.Controls.Add(Me.GCOptions)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(621, 393)
        Me.TabPage2.Text = "TabPage2"
        '
        'MEProcessing
        '
        Me.MEProcessing.Location = New System.Drawing.Point(5, 195)
        Me.MEProcessing.Name = "MEProcessing"
        Me.MEProcessing.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.MEProcessing.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MEProcessing.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.MEProcessing.Properties.Appearance.Options.UseBackColor = True
        Me.MEProcessing.Properties.Appearance.Options.UseFont = True
        Me.MEProcessing.Properties.Appearance.Options.UseForeColor = True
        Me.MEProcessing.Properties.AppearanceDisabled.BackColor = System.Drawing.Color.White
        Me.MEProcessing.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.MEProcessing.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.MEProcessing.Properties.AppearanceDisabled.Options.UseBackColor = True
        Me.MEProcessing.Properties.AppearanceDisabled.Options.UseFont = True
        Me.MEProcessing.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.MEProcessing.Properties.AppearanceFocused.BackColor = System.Drawing.Color.White
        Me.MEProcessing.Properties.AppearanceFocused.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.MEProcessing.Properties.AppearanceFocused.ForeColor = System.Drawing.Color.Black
        Me.MEProcessing.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.MEProcessing.Properties.AppearanceFocused.Options.UseFont = True
        Me.MEProcessing.Properties.AppearanceFocused.Options.UseForeColor = True
        Me.MEProcessing.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.MEProcessing.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.MEProcessing.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Black
        Me.MEProcessing.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.MEProcessing.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.MEProcessing.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.MEProcessing.Properties.ReadOnly = True
        Me.MEProcessing.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MEProcessing.Properties.WordWrap = False
        Me.MEProcessing.Size = New System.Drawing.Size(610, 184)
        Me.MEProcessing.TabIndex = 1
        '
        'GCOptions
        '
        Me.GCOptions.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCOptions.AppearanceCaption.Options.UseFont = True
        Me.GCOptions.Controls.Add(Me.GCTestMode)
        Me.GCOptions.Controls.Add(Me.LabelControl7)
        Me.GCOptions.Controls.Add(Me.TECompanyDiscData)
        Me.GCOptions.Controls.Add(Me.DEDecsriptiveDate)
        Me.GCOptions.Controls.Add(Me.BtnFolder)
        Me.GCOptions.Controls.Add(Me.TEFolder)
        Me.GCOptions.Controls.Add(Me.BtnRun)
        Me.GCOptions.Controls.Add(Me.TEBatchNumber)
        Me.GCOptions.Controls.Add(Me.DESettlementDate)
        Me.GCOptions.Controls.Add(Me.LabelControl1)
        Me.GCOptions.Controls.Add(Me.LabelControl4)
        Me.GCOptions.Controls.Add(Me.LabelControl5)
        Me.GCOptions.Controls.Add(Me.LabelControl3)
        Me.GCOptions.Controls.Add(Me.TECheckNumber)
        Me.GCOptions.Controls.Add(Me.LabelControl2)
        Me.GCOptions.Location = New System.Drawing.Point(5, 3)
        Me.GCOptions.Name = "GCOptions"
        Me.GCOptions.Size = New System.Drawing.Size(610, 186)
        Me.GCOptions.TabIndex = 0
        Me.GCOptions.Text = "Options"
        '
        'CkeTestWithPrint
        '
        Me.CkeTestWithPrint.Location = New System.Drawing.Point(12, 24)
        Me.CkeTestWithPrint.Name = "CkeTestWithPrint"
        Me.CkeTestWithPrint.Properties.AllowHtmlString = True
        Me.CkeTestWithPrint.Properties.Caption = "ACH file and printing"
        Me.CkeTestWithPrint.Size = New System.Drawing.Size(142, 19)
        Me.CkeTestWithPrint.TabIndex = 8
        '
        'CkeTestNoPrint
        '
        Me.CkeTestNoPrint.Location = New System.Drawing.Point(12, 42)
        Me.CkeTestNoPrint.Name = "CkeTestNoPrint"
        Me.CkeTestNoPrint.Properties.Caption = "ACH File Only"
        Me.CkeTestNoPrint.Size = New System.Drawing.Size(142, 19)
        Me.CkeTestNoPrint.TabIndex = 9
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(416, 30)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(119, 13)
        Me.LabelControl7.TabIndex = 35
        Me.LabelControl7.Text = "Batch Discretionary Data"
        '
        'TECompanyDiscData
        '
        Me.TECompanyDiscData.EditValue = "DIRECT DEPOSIT"
        Me.TECompanyDiscData.Location = New System.Drawing.Point(414, 45)
        Me.TECompanyDiscData.Name = "TECompanyDiscData"
        Me.TECompanyDiscData.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TECompanyDiscData.Properties.MaxLength = 20
        Me.TECompanyDiscData.Size = New System.Drawing.Size(184, 20)
        Me.TECompanyDiscData.TabIndex = 4
        Me.TECompanyDiscData.ToolTip = "Optional Batch Header Company Discretionary Data. This is a 20 character Alphanu" & _
    "meric field for your use.  Default is DIRECT DEPOSIT.  "
        '
        'DEDecsriptiveDate
        '
        Me.DEDecsriptiveDate.EditValue = Nothing
        Me.DEDecsriptiveDate.Location = New System.Drawing.Point(120, 45)
        Me.DEDecsriptiveDate.Name = "DEDecsriptiveDate"
        Me.DEDecsriptiveDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DEDecsriptiveDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DEDecsriptiveDate.Size = New System.Drawing.Size(100, 20)
        Me.DEDecsriptiveDate.TabIndex = 1
        Me.DEDecsriptiveDate.ToolTip = "A date meaningful to your employee, such as payroll period ending date.  "
        '
        'BtnFolder
        '
        Me.BtnFolder.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BtnFolder.Appearance.Options.UseFont = True
        Me.BtnFolder.Location = New System.Drawing.Point(566, 83)
        Me.BtnFolder.Name = "BtnFolder"
        Me.BtnFolder.Size = New System.Drawing.Size(32, 23)
        Me.BtnFolder.TabIndex = 6
        Me.BtnFolder.Text = "..."
        Me.BtnFolder.ToolTip = "Browse for a Direct Deposit Folder"
        '
        'TEFolder
        '
        Me.TEFolder.Location = New System.Drawing.Point(10, 86)
        Me.TEFolder.Name = "TEFolder"
        Me.TEFolder.Size = New System.Drawing.Size(546, 20)
        Me.TEFolder.TabIndex = 5
        '
        'BtnRun
        '
        Me.BtnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRun.Appearance.Options.UseTextOptions = True
        Me.BtnRun.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnRun.Enabled = False
        Me.BtnRun.Image = CType(resources.GetObject("BtnRun.Image"), System.Drawing.Image)
        Me.BtnRun.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnRun.Location = New System.Drawing.Point(542, 119)
        Me.BtnRun.Name = "BtnRun"
        Me.BtnRun.Size = New System.Drawing.Size(58, 62)
        Me.BtnRun.TabIndex = 10
        Me.BtnRun.Text = "Run"
        '
        'TEBatchNumber
        '
        Me.TEBatchNumber.Location = New System.Drawing.Point(325, 45)
        Me.TEBatchNumber.Name = "TEBatchNumber"
        Me.TEBatchNumber.Properties.Mask.EditMask = "[0-9]{1,7}"
        Me.TEBatchNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TEBatchNumber.Properties.MaxLength = 7
        Me.TEBatchNumber.Size = New System.Drawing.Size(78, 20)
        Me.TEBatchNumber.TabIndex = 3
        Me.TEBatchNumber.ToolTip = "Batch Number for ACH File"
        '
        'DESettlementDate
        '
        Me.DESettlementDate.EditValue = Nothing
        Me.DESettlementDate.Location = New System.Drawing.Point(10, 45)
        Me.DESettlementDate.Name = "DESettlementDate"
        Me.DESettlementDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DESettlementDate.Properties.ShowToday = False
        Me.DESettlementDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DESettlementDate.Size = New System.Drawing.Size(99, 20)
        Me.DESettlementDate.TabIndex = 0
        Me.DESettlementDate.ToolTip = "The date on which this transaction should post to the employee's bank account.  T" & _
    "his also the print date for checks."
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(232, 30)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl1.TabIndex = 32
        Me.LabelControl1.Text = "Starting Voucher#"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(10, 70)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl4.TabIndex = 33
        Me.LabelControl4.Text = "Direct Deposit Folder"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(123, 30)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(84, 13)
        Me.LabelControl5.TabIndex = 33
        Me.LabelControl5.Text = "Pay Period Ended"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(13, 30)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(78, 13)
        Me.LabelControl3.TabIndex = 33
        Me.LabelControl3.Text = "Settlement Date"
        '
        'TECheckNumber
        '
        Me.TECheckNumber.Location = New System.Drawing.Point(231, 45)
        Me.TECheckNumber.Name = "TECheckNumber"
        Me.TECheckNumber.Properties.Mask.EditMask = "[0-9]{1,6}"
        Me.TECheckNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TECheckNumber.Properties.MaxLength = 7
        Me.TECheckNumber.Size = New System.Drawing.Size(83, 20)
        Me.TECheckNumber.TabIndex = 2
        Me.TECheckNumber.ToolTip = "Starting check number for check printing"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(327, 30)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl2.TabIndex = 32
        Me.LabelControl2.Text = "Batch Number"
        '
        'LblBank
        '
        Me.LblBank.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.LblBank.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBank.Appearance.Options.UseBackColor = True
        Me.LblBank.Appearance.Options.UseFont = True
        Me.LblBank.Appearance.Options.UseTextOptions = True
        Me.LblBank.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LblBank.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LblBank.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblBank.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.LblBank.Location = New System.Drawing.Point(12, 7)
        Me.LblBank.Name = "LblBank"
        Me.LblBank.Size = New System.Drawing.Size(628, 26)
        Me.LblBank.TabIndex = 2
        '
        'BtnBack
        '
        Me.BtnBack.CausesValidation = False
        Me.BtnBack.Enabled = False
        Me.BtnBack.Image = CType(resources.GetObject("BtnBack.Image"), System.Drawing.Image)
        Me.BtnBack.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnBack.Location = New System.Drawing.Point(12, 448)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(58, 62)
        Me.BtnBack.TabIndex = 2
        Me.BtnBack.Text = "Back"
        '
        'BtnNext
        '
        Me.BtnNext.CausesValidation = False
        Me.BtnNext.Image = CType(resources.GetObject("BtnNext.Image"), System.Drawing.Image)
        Me.BtnNext.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnNext.Location = New System.Drawing.Point(517, 448)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(58, 62)
        Me.BtnNext.TabIndex = 3
        Me.BtnNext.Text = "Next"
        '
        'BtnExit
        '
        Me.BtnExit.CausesValidation = False
        Me.BtnExit.Image = CType(resources.GetObject("BtnExit.Image"), System.Drawing.Image)
        Me.BtnExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(581, 448)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 4
        Me.BtnExit.Text = "Exit"
        '
        'LBLProgress
        '
        Me.LBLProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBLProgress.Appearance.Options.UseTextOptions = True
        Me.LBLProgress.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBLProgress.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBLProgress.Location = New System.Drawing.Point(85, 459)
        Me.LBLProgress.Name = "LBLProgress"
        Me.LBLProgress.Size = New System.Drawing.Size(418, 20)
        Me.LBLProgress.TabIndex = 49
        Me.LBLProgress.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(85, 482)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Properties.ShowTitle = True
        Me.ProgressBar.Size = New System.Drawing.Size(418, 24)
        Me.ProgressBar.TabIndex = 48
        Me.ProgressBar.Visible = False
        '
        'GCTestMode
        '
        Me.GCTestMode.Controls.Add(Me.CkeTestWithPrint)
        Me.GCTestMode.Controls.Add(Me.CkeTestNoPrint)
        Me.GCTestMode.Location = New System.Drawing.Point(10, 114)
        Me.GCTestMode.Name = "GCTestMode"
        Me.GCTestMode.Size = New System.Drawing.Size(150, 64)
        Me.GCTestMode.TabIndex = 36
        Me.GCTestMode.Text = "Test Mode"
        '
        'FrmCreateACHFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(653, 522)
        Me.Controls.Add(Me.LBLProgress)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.LblBank)
        Me.Controls.Add(Me.BtnBack)
        Me.Controls.Add(Me.BtnNext)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCreateACHFile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create ACH File"
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.GCChecksToProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCChecksToProcess.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BatchPrintCheckBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.MEProcessing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCOptions.ResumeLayout(False)
        Me.GCOptions.PerformLayout()
        CType(Me.CkeTestWithPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkeTestNoPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TECompanyDiscData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEDecsriptiveDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEDecsriptiveDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEBatchNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DESettlementDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DESettlementDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TECheckNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCTestMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCTestMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BtnBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GCChecksToProcess As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BatchPrintCheckBindingSource As BindingSource
    Friend WithEvents colPayableTo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAmount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCheckSummaryID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPostDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrintCheck As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSchoolID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRoutingNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBankName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNameOnBankAccount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountHolderPhone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHighlight As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirectDepositAuthorized As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LblBank As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DESettlementDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TECheckNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CkeTestNoPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GCOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BtnRun As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MEProcessing As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents TEBatchNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CkeTestWithPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BtnFolder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TEFolder As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DEDecsriptiveDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TECompanyDiscData As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBLProgress As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents GCTestMode As DevExpress.XtraEditors.GroupControl
End Class
