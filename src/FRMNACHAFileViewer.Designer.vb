<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRMNACHAFileViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMNACHAFileViewer))
        Me.BtnBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.TEPath = New DevExpress.XtraEditors.TextEdit()
        Me.GridControlBatchControlRecord = New DevExpress.XtraGrid.GridControl()
        Me.GridViewBatchControlRecord = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecordTypeCode3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceClassCode1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEntryAndAddendaCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEntryHash = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalDebitEntryDollarAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalCreditEntryDollarAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyIdentification1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMessageAuthenticationCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReserved = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOriginatingDFIIdentification1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBatchNumber1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlBatchHeaderRecord = New DevExpress.XtraGrid.GridControl()
        Me.GridViewBatchHeaderRecord = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecordTypeCode1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceClassCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyDiscretionayData = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyIdentification = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStanardEntryClassCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyEntryDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyDecsriptionDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEffectiveEntryDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSettlementDate_Julian = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOriginatorStatusCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOriginatingDFIIdentification = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBatchNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlEntryDataRecords = New DevExpress.XtraGrid.GridControl()
        Me.GridViewEntryDatailRecords = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecordTypeCode2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTransactionCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReceivingDFIIndentification = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDFIAccountNumberHidden = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDFIAccountNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIndividualIdenificationNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIndiividualName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDiscretionaryData = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddendaRecordIndicator = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTraceNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlFileControlRecord = New DevExpress.XtraGrid.GridControl()
        Me.GridViewFileControlRecord = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecordTypeCode4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBatchCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBlockCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEntryAndAddendaCount1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEntryHash1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalDebitEntryDollarAmountInFile = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalCreditEntryDollarAmountInFile = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReserved1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlFileHeaderRecord = New DevExpress.XtraGrid.GridControl()
        Me.GridViewFileHeaderRecord = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecordTypeCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPriorityCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImmediateDestination = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImmediateOrigin = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFileCreationDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFileCreationTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFileIDModifier = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRecordSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBlockingFactor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFormatCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImmediateDestinationName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colImmediateOriginName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReferenceCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.LblHeaderRecord = New DevExpress.XtraEditors.LabelControl()
        Me.LblBatchHeaderRecord = New DevExpress.XtraEditors.LabelControl()
        Me.LblDetailRecords = New DevExpress.XtraEditors.LabelControl()
        Me.LblBatchControlRecord = New DevExpress.XtraEditors.LabelControl()
        Me.LblFileControlReccord = New DevExpress.XtraEditors.LabelControl()
        Me.BtnEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.DESettlementDate = New DevExpress.XtraEditors.DateEdit()
        Me.LblSettlementDate = New DevExpress.XtraEditors.LabelControl()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDelete = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TEPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlBatchControlRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewBatchControlRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlBatchHeaderRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewBatchHeaderRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlEntryDataRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewEntryDatailRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlFileControlRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewFileControlRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlFileHeaderRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewFileHeaderRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DESettlementDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DESettlementDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBrowse.Appearance.Options.UseFont = True
        Me.BtnBrowse.Location = New System.Drawing.Point(330, 11)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(77, 23)
        Me.BtnBrowse.TabIndex = 1
        Me.BtnBrowse.Text = "Browse"
        '
        'TEPath
        '
        Me.TEPath.Location = New System.Drawing.Point(12, 12)
        Me.TEPath.Name = "TEPath"
        Me.TEPath.Size = New System.Drawing.Size(312, 20)
        Me.TEPath.TabIndex = 0
        '
        'GridControlBatchControlRecord
        '
        Me.GridControlBatchControlRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlBatchControlRecord.Location = New System.Drawing.Point(12, 353)
        Me.GridControlBatchControlRecord.MainView = Me.GridViewBatchControlRecord
        Me.GridControlBatchControlRecord.Name = "GridControlBatchControlRecord"
        Me.GridControlBatchControlRecord.Size = New System.Drawing.Size(866, 65)
        Me.GridControlBatchControlRecord.TabIndex = 7
        Me.GridControlBatchControlRecord.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewBatchControlRecord})
        '
        'GridViewBatchControlRecord
        '
        Me.GridViewBatchControlRecord.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecordTypeCode3, Me.colServiceClassCode1, Me.colEntryAndAddendaCount, Me.colEntryHash, Me.colTotalDebitEntryDollarAmount, Me.colTotalCreditEntryDollarAmount, Me.colCompanyIdentification1, Me.colMessageAuthenticationCode, Me.colReserved, Me.colOriginatingDFIIdentification1, Me.colBatchNumber1})
        Me.GridViewBatchControlRecord.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridViewBatchControlRecord.GridControl = Me.GridControlBatchControlRecord
        Me.GridViewBatchControlRecord.Name = "GridViewBatchControlRecord"
        Me.GridViewBatchControlRecord.OptionsBehavior.ReadOnly = True
        Me.GridViewBatchControlRecord.OptionsCustomization.AllowFilter = False
        Me.GridViewBatchControlRecord.OptionsCustomization.AllowSort = False
        Me.GridViewBatchControlRecord.OptionsFilter.AllowColumnMRUFilterList = False
        Me.GridViewBatchControlRecord.OptionsFilter.AllowFilterEditor = False
        Me.GridViewBatchControlRecord.OptionsFilter.AllowMRUFilterList = False
        Me.GridViewBatchControlRecord.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridViewBatchControlRecord.OptionsView.ColumnAutoWidth = False
        Me.GridViewBatchControlRecord.OptionsView.ShowGroupPanel = False
        '
        'colRecordTypeCode3
        '
        Me.colRecordTypeCode3.FieldName = "RecordTypeCode"
        Me.colRecordTypeCode3.Name = "colRecordTypeCode3"
        Me.colRecordTypeCode3.OptionsColumn.AllowEdit = False
        Me.colRecordTypeCode3.OptionsColumn.AllowFocus = False
        Me.colRecordTypeCode3.OptionsColumn.AllowSize = False
        Me.colRecordTypeCode3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRecordTypeCode3.OptionsColumn.ReadOnly = True
        Me.colRecordTypeCode3.OptionsFilter.AllowAutoFilter = False
        Me.colRecordTypeCode3.OptionsFilter.AllowFilter = False
        Me.colRecordTypeCode3.ToolTip = "The code identifying the Batch Control Record is 8.  Field Size 1"
        Me.colRecordTypeCode3.Visible = True
        Me.colRecordTypeCode3.VisibleIndex = 0
        Me.colRecordTypeCode3.Width = 110
        '
        'colServiceClassCode1
        '
        Me.colServiceClassCode1.FieldName = "ServiceClassCode"
        Me.colServiceClassCode1.Name = "colServiceClassCode1"
        Me.colServiceClassCode1.OptionsColumn.AllowEdit = False
        Me.colServiceClassCode1.OptionsColumn.AllowFocus = False
        Me.colServiceClassCode1.OptionsColumn.AllowSize = False
        Me.colServiceClassCode1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colServiceClassCode1.OptionsColumn.ReadOnly = True
        Me.colServiceClassCode1.OptionsFilter.AllowAutoFilter = False
        Me.colServiceClassCode1.OptionsFilter.AllowFilter = False
        Me.colServiceClassCode1.ToolTip = "Identifies the type of entries in the batch:  220 - ACH Credits Only.  Field Siz" &
    "e 3"
        Me.colServiceClassCode1.Visible = True
        Me.colServiceClassCode1.VisibleIndex = 1
        Me.colServiceClassCode1.Width = 120
        '
        'colEntryAndAddendaCount
        '
        Me.colEntryAndAddendaCount.FieldName = "EntryAndAddendaCount"
        Me.colEntryAndAddendaCount.Name = "colEntryAndAddendaCount"
        Me.colEntryAndAddendaCount.OptionsColumn.AllowEdit = False
        Me.colEntryAndAddendaCount.OptionsColumn.AllowFocus = False
        Me.colEntryAndAddendaCount.OptionsColumn.AllowSize = False
        Me.colEntryAndAddendaCount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colEntryAndAddendaCount.OptionsColumn.ReadOnly = True
        Me.colEntryAndAddendaCount.OptionsFilter.AllowAutoFilter = False
        Me.colEntryAndAddendaCount.OptionsFilter.AllowFilter = False
        Me.colEntryAndAddendaCount.ToolTip = "Total number of entry detail and addenda records processed within the batch.  Fie" &
    "ld Size 6"
        Me.colEntryAndAddendaCount.Visible = True
        Me.colEntryAndAddendaCount.VisibleIndex = 2
        Me.colEntryAndAddendaCount.Width = 150
        '
        'colEntryHash
        '
        Me.colEntryHash.FieldName = "EntryHash"
        Me.colEntryHash.Name = "colEntryHash"
        Me.colEntryHash.OptionsColumn.AllowEdit = False
        Me.colEntryHash.OptionsColumn.AllowFocus = False
        Me.colEntryHash.OptionsColumn.AllowSize = False
        Me.colEntryHash.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colEntryHash.OptionsColumn.ReadOnly = True
        Me.colEntryHash.OptionsFilter.AllowAutoFilter = False
        Me.colEntryHash.OptionsFilter.AllowFilter = False
        Me.colEntryHash.ToolTip = "Total of Receiving DFI Routing Numbers (without check digit) on each PDD Detail re" &
    "cord.  Only use the final 10 position in this field.  Field Size 10"
        Me.colEntryHash.Visible = True
        Me.colEntryHash.VisibleIndex = 3
        Me.colEntryHash.Width = 110
        '
        'colTotalDebitEntryDollarAmount
        '
        Me.colTotalDebitEntryDollarAmount.AppearanceCell.Options.UseTextOptions = True
        Me.colTotalDebitEntryDollarAmount.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colTotalDebitEntryDollarAmount.FieldName = "TotalDebitEntryDollarAmount"
        Me.colTotalDebitEntryDollarAmount.Name = "colTotalDebitEntryDollarAmount"
        Me.colTotalDebitEntryDollarAmount.OptionsColumn.AllowEdit = False
        Me.colTotalDebitEntryDollarAmount.OptionsColumn.AllowFocus = False
        Me.colTotalDebitEntryDollarAmount.OptionsColumn.AllowSize = False
        Me.colTotalDebitEntryDollarAmount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colTotalDebitEntryDollarAmount.OptionsColumn.FixedWidth = True
        Me.colTotalDebitEntryDollarAmount.OptionsColumn.ReadOnly = True
        Me.colTotalDebitEntryDollarAmount.OptionsFilter.AllowAutoFilter = False
        Me.colTotalDebitEntryDollarAmount.OptionsFilter.AllowFilter = False
        Me.colTotalDebitEntryDollarAmount.ToolTip = "Dollar total of the debit entries with in batch.  If none, then zeros fill the fie" &
    "lds.  Field Size 12"
        Me.colTotalDebitEntryDollarAmount.Visible = True
        Me.colTotalDebitEntryDollarAmount.VisibleIndex = 4
        Me.colTotalDebitEntryDollarAmount.Width = 180
        '
        'colTotalCreditEntryDollarAmount
        '
        Me.colTotalCreditEntryDollarAmount.AppearanceCell.Options.UseTextOptions = True
        Me.colTotalCreditEntryDollarAmount.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colTotalCreditEntryDollarAmount.FieldName = "TotalCreditEntryDollarAmount"
        Me.colTotalCreditEntryDollarAmount.Name = "colTotalCreditEntryDollarAmount"
        Me.colTotalCreditEntryDollarAmount.OptionsColumn.AllowEdit = False
        Me.colTotalCreditEntryDollarAmount.OptionsColumn.AllowFocus = False
        Me.colTotalCreditEntryDollarAmount.OptionsColumn.AllowSize = False
        Me.colTotalCreditEntryDollarAmount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colTotalCreditEntryDollarAmount.OptionsColumn.FixedWidth = True
        Me.colTotalCreditEntryDollarAmount.OptionsColumn.ReadOnly = True
        Me.colTotalCreditEntryDollarAmount.OptionsFilter.AllowAutoFilter = False
        Me.colTotalCreditEntryDollarAmount.OptionsFilter.AllowFilter = False
        Me.colTotalCreditEntryDollarAmount.ToolTip = "Dollar total of the credit entries with in batch.  If none, then zeros fill the fi" &
    "elds.  Field Size 12"
        Me.colTotalCreditEntryDollarAmount.Visible = True
        Me.colTotalCreditEntryDollarAmount.VisibleIndex = 5
        Me.colTotalCreditEntryDollarAmount.Width = 180
        '
        'colCompanyIdentification1
        '
        Me.colCompanyIdentification1.FieldName = "CompanyIdentification"
        Me.colCompanyIdentification1.Name = "colCompanyIdentification1"
        Me.colCompanyIdentification1.OptionsColumn.AllowEdit = False
        Me.colCompanyIdentification1.OptionsColumn.AllowFocus = False
        Me.colCompanyIdentification1.OptionsColumn.AllowSize = False
        Me.colCompanyIdentification1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCompanyIdentification1.OptionsColumn.ReadOnly = True
        Me.colCompanyIdentification1.OptionsFilter.AllowAutoFilter = False
        Me.colCompanyIdentification1.OptionsFilter.AllowFilter = False
        Me.colCompanyIdentification1.ToolTip = resources.GetString("colCompanyIdentification1.ToolTip")
        Me.colCompanyIdentification1.Visible = True
        Me.colCompanyIdentification1.VisibleIndex = 6
        Me.colCompanyIdentification1.Width = 150
        '
        'colMessageAuthenticationCode
        '
        Me.colMessageAuthenticationCode.FieldName = "MessageAuthenticationCode"
        Me.colMessageAuthenticationCode.Name = "colMessageAuthenticationCode"
        Me.colMessageAuthenticationCode.OptionsColumn.AllowEdit = False
        Me.colMessageAuthenticationCode.OptionsColumn.AllowFocus = False
        Me.colMessageAuthenticationCode.OptionsColumn.AllowSize = False
        Me.colMessageAuthenticationCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMessageAuthenticationCode.OptionsColumn.ReadOnly = True
        Me.colMessageAuthenticationCode.OptionsFilter.AllowAutoFilter = False
        Me.colMessageAuthenticationCode.OptionsFilter.AllowFilter = False
        Me.colMessageAuthenticationCode.ToolTip = "Not used.  Field Size 19"
        Me.colMessageAuthenticationCode.Visible = True
        Me.colMessageAuthenticationCode.VisibleIndex = 7
        Me.colMessageAuthenticationCode.Width = 170
        '
        'colReserved
        '
        Me.colReserved.FieldName = "Reserved"
        Me.colReserved.Name = "colReserved"
        Me.colReserved.OptionsColumn.AllowEdit = False
        Me.colReserved.OptionsColumn.AllowFocus = False
        Me.colReserved.OptionsColumn.AllowSize = False
        Me.colReserved.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colReserved.OptionsColumn.ReadOnly = True
        Me.colReserved.OptionsFilter.AllowAutoFilter = False
        Me.colReserved.OptionsFilter.AllowFilter = False
        Me.colReserved.ToolTip = "Left blank for bank use.  Field Size 6"
        Me.colReserved.Visible = True
        Me.colReserved.VisibleIndex = 8
        Me.colReserved.Width = 110
        '
        'colOriginatingDFIIdentification1
        '
        Me.colOriginatingDFIIdentification1.FieldName = "OriginatingDFIIdentification"
        Me.colOriginatingDFIIdentification1.Name = "colOriginatingDFIIdentification1"
        Me.colOriginatingDFIIdentification1.OptionsColumn.AllowEdit = False
        Me.colOriginatingDFIIdentification1.OptionsColumn.AllowFocus = False
        Me.colOriginatingDFIIdentification1.OptionsColumn.AllowSize = False
        Me.colOriginatingDFIIdentification1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colOriginatingDFIIdentification1.OptionsColumn.ReadOnly = True
        Me.colOriginatingDFIIdentification1.OptionsFilter.AllowAutoFilter = False
        Me.colOriginatingDFIIdentification1.OptionsFilter.AllowFilter = False
        Me.colOriginatingDFIIdentification1.ToolTip = "First eight digits of the bank's routing number.  Field Size 8 "
        Me.colOriginatingDFIIdentification1.Visible = True
        Me.colOriginatingDFIIdentification1.VisibleIndex = 9
        Me.colOriginatingDFIIdentification1.Width = 160
        '
        'colBatchNumber1
        '
        Me.colBatchNumber1.FieldName = "BatchNumber"
        Me.colBatchNumber1.Name = "colBatchNumber1"
        Me.colBatchNumber1.OptionsColumn.AllowEdit = False
        Me.colBatchNumber1.OptionsColumn.AllowFocus = False
        Me.colBatchNumber1.OptionsColumn.AllowSize = False
        Me.colBatchNumber1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colBatchNumber1.OptionsColumn.ReadOnly = True
        Me.colBatchNumber1.OptionsFilter.AllowAutoFilter = False
        Me.colBatchNumber1.OptionsFilter.AllowFilter = False
        Me.colBatchNumber1.ToolTip = "Number of the batch associated with this control record.  Field Size 7"
        Me.colBatchNumber1.Visible = True
        Me.colBatchNumber1.VisibleIndex = 10
        Me.colBatchNumber1.Width = 110
        '
        'GridControlBatchHeaderRecord
        '
        Me.GridControlBatchHeaderRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlBatchHeaderRecord.Location = New System.Drawing.Point(12, 140)
        Me.GridControlBatchHeaderRecord.MainView = Me.GridViewBatchHeaderRecord
        Me.GridControlBatchHeaderRecord.Name = "GridControlBatchHeaderRecord"
        Me.GridControlBatchHeaderRecord.Size = New System.Drawing.Size(866, 65)
        Me.GridControlBatchHeaderRecord.TabIndex = 5
        Me.GridControlBatchHeaderRecord.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewBatchHeaderRecord})
        '
        'GridViewBatchHeaderRecord
        '
        Me.GridViewBatchHeaderRecord.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecordTypeCode1, Me.colServiceClassCode, Me.colCompanyName, Me.colCompanyDiscretionayData, Me.colCompanyIdentification, Me.colStanardEntryClassCode, Me.colCompanyEntryDescription, Me.colCompanyDecsriptionDate, Me.colEffectiveEntryDate, Me.colSettlementDate_Julian, Me.colOriginatorStatusCode, Me.colOriginatingDFIIdentification, Me.colBatchNumber})
        Me.GridViewBatchHeaderRecord.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridViewBatchHeaderRecord.GridControl = Me.GridControlBatchHeaderRecord
        Me.GridViewBatchHeaderRecord.Name = "GridViewBatchHeaderRecord"
        Me.GridViewBatchHeaderRecord.OptionsBehavior.ReadOnly = True
        Me.GridViewBatchHeaderRecord.OptionsCustomization.AllowFilter = False
        Me.GridViewBatchHeaderRecord.OptionsCustomization.AllowSort = False
        Me.GridViewBatchHeaderRecord.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridViewBatchHeaderRecord.OptionsView.ColumnAutoWidth = False
        Me.GridViewBatchHeaderRecord.OptionsView.ShowGroupPanel = False
        '
        'colRecordTypeCode1
        '
        Me.colRecordTypeCode1.FieldName = "RecordTypeCode"
        Me.colRecordTypeCode1.Name = "colRecordTypeCode1"
        Me.colRecordTypeCode1.OptionsColumn.AllowEdit = False
        Me.colRecordTypeCode1.OptionsColumn.AllowFocus = False
        Me.colRecordTypeCode1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRecordTypeCode1.OptionsColumn.FixedWidth = True
        Me.colRecordTypeCode1.OptionsColumn.ReadOnly = True
        Me.colRecordTypeCode1.OptionsFilter.AllowAutoFilter = False
        Me.colRecordTypeCode1.OptionsFilter.AllowFilter = False
        Me.colRecordTypeCode1.ToolTip = "The code identifying the Batch Header record is 5.  Field Size  1"
        Me.colRecordTypeCode1.Visible = True
        Me.colRecordTypeCode1.VisibleIndex = 0
        Me.colRecordTypeCode1.Width = 110
        '
        'colServiceClassCode
        '
        Me.colServiceClassCode.FieldName = "ServiceClassCode"
        Me.colServiceClassCode.Name = "colServiceClassCode"
        Me.colServiceClassCode.OptionsColumn.AllowEdit = False
        Me.colServiceClassCode.OptionsColumn.AllowFocus = False
        Me.colServiceClassCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colServiceClassCode.OptionsColumn.FixedWidth = True
        Me.colServiceClassCode.OptionsColumn.ReadOnly = True
        Me.colServiceClassCode.OptionsFilter.AllowAutoFilter = False
        Me.colServiceClassCode.OptionsFilter.AllowFilter = False
        Me.colServiceClassCode.ToolTip = "Identifies the type of entries in the batch:  220 indicates ACH Credit Only.   F" &
    "ield Size 3"
        Me.colServiceClassCode.Visible = True
        Me.colServiceClassCode.VisibleIndex = 1
        Me.colServiceClassCode.Width = 130
        '
        'colCompanyName
        '
        Me.colCompanyName.FieldName = "CompanyName"
        Me.colCompanyName.Name = "colCompanyName"
        Me.colCompanyName.OptionsColumn.AllowEdit = False
        Me.colCompanyName.OptionsColumn.AllowFocus = False
        Me.colCompanyName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCompanyName.OptionsColumn.FixedWidth = True
        Me.colCompanyName.OptionsColumn.ReadOnly = True
        Me.colCompanyName.OptionsFilter.AllowAutoFilter = False
        Me.colCompanyName.OptionsFilter.AllowFilter = False
        Me.colCompanyName.ToolTip = "Your Company Name.  Field Size 16"
        Me.colCompanyName.Visible = True
        Me.colCompanyName.VisibleIndex = 2
        Me.colCompanyName.Width = 150
        '
        'colCompanyDiscretionayData
        '
        Me.colCompanyDiscretionayData.FieldName = "CompanyDiscretionayData"
        Me.colCompanyDiscretionayData.Name = "colCompanyDiscretionayData"
        Me.colCompanyDiscretionayData.OptionsColumn.AllowEdit = False
        Me.colCompanyDiscretionayData.OptionsColumn.AllowFocus = False
        Me.colCompanyDiscretionayData.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCompanyDiscretionayData.OptionsColumn.FixedWidth = True
        Me.colCompanyDiscretionayData.OptionsColumn.ReadOnly = True
        Me.colCompanyDiscretionayData.OptionsFilter.AllowAutoFilter = False
        Me.colCompanyDiscretionayData.OptionsFilter.AllowFilter = False
        Me.colCompanyDiscretionayData.ToolTip = "Words DIRECT DEPOSIT as Company Discretionary Data.  Field size 20"
        Me.colCompanyDiscretionayData.Visible = True
        Me.colCompanyDiscretionayData.VisibleIndex = 3
        Me.colCompanyDiscretionayData.Width = 170
        '
        'colCompanyIdentification
        '
        Me.colCompanyIdentification.FieldName = "CompanyIdentification"
        Me.colCompanyIdentification.Name = "colCompanyIdentification"
        Me.colCompanyIdentification.OptionsColumn.AllowEdit = False
        Me.colCompanyIdentification.OptionsColumn.AllowFocus = False
        Me.colCompanyIdentification.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCompanyIdentification.OptionsColumn.FixedWidth = True
        Me.colCompanyIdentification.OptionsColumn.ReadOnly = True
        Me.colCompanyIdentification.OptionsFilter.AllowAutoFilter = False
        Me.colCompanyIdentification.OptionsFilter.AllowFilter = False
        Me.colCompanyIdentification.ToolTip = resources.GetString("colCompanyIdentification.ToolTip")
        Me.colCompanyIdentification.Visible = True
        Me.colCompanyIdentification.VisibleIndex = 4
        Me.colCompanyIdentification.Width = 150
        '
        'colStanardEntryClassCode
        '
        Me.colStanardEntryClassCode.Caption = "Standard Entry Class Code"
        Me.colStanardEntryClassCode.FieldName = "StandardEntryClassCode"
        Me.colStanardEntryClassCode.Name = "colStanardEntryClassCode"
        Me.colStanardEntryClassCode.OptionsColumn.AllowEdit = False
        Me.colStanardEntryClassCode.OptionsColumn.AllowFocus = False
        Me.colStanardEntryClassCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colStanardEntryClassCode.OptionsColumn.FixedWidth = True
        Me.colStanardEntryClassCode.OptionsColumn.ReadOnly = True
        Me.colStanardEntryClassCode.OptionsFilter.AllowAutoFilter = False
        Me.colStanardEntryClassCode.OptionsFilter.AllowFilter = False
        Me.colStanardEntryClassCode.ToolTip = "Identifies the entries in the batch. Common standard for direct deposit is PPD (P" &
    "rearranged Payments and Deposit entries).  Field Size 3"
        Me.colStanardEntryClassCode.Visible = True
        Me.colStanardEntryClassCode.VisibleIndex = 5
        Me.colStanardEntryClassCode.Width = 150
        '
        'colCompanyEntryDescription
        '
        Me.colCompanyEntryDescription.FieldName = "CompanyEntryDescription"
        Me.colCompanyEntryDescription.Name = "colCompanyEntryDescription"
        Me.colCompanyEntryDescription.OptionsColumn.AllowEdit = False
        Me.colCompanyEntryDescription.OptionsColumn.AllowFocus = False
        Me.colCompanyEntryDescription.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCompanyEntryDescription.OptionsColumn.FixedWidth = True
        Me.colCompanyEntryDescription.OptionsColumn.ReadOnly = True
        Me.colCompanyEntryDescription.OptionsFilter.AllowAutoFilter = False
        Me.colCompanyEntryDescription.OptionsFilter.AllowFilter = False
        Me.colCompanyEntryDescription.ToolTip = "Description of the transaction.  For Direct Deposit - PAYROLL.   Field Size 10"
        Me.colCompanyEntryDescription.Visible = True
        Me.colCompanyEntryDescription.VisibleIndex = 6
        Me.colCompanyEntryDescription.Width = 170
        '
        'colCompanyDecsriptionDate
        '
        Me.colCompanyDecsriptionDate.FieldName = "CompanyDecsriptionDate"
        Me.colCompanyDecsriptionDate.Name = "colCompanyDecsriptionDate"
        Me.colCompanyDecsriptionDate.OptionsColumn.AllowEdit = False
        Me.colCompanyDecsriptionDate.OptionsColumn.AllowFocus = False
        Me.colCompanyDecsriptionDate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCompanyDecsriptionDate.OptionsColumn.FixedWidth = True
        Me.colCompanyDecsriptionDate.OptionsColumn.ReadOnly = True
        Me.colCompanyDecsriptionDate.OptionsFilter.AllowAutoFilter = False
        Me.colCompanyDecsriptionDate.OptionsFilter.AllowFilter = False
        Me.colCompanyDecsriptionDate.ToolTip = "The date you choose too identify the transaction, such as last day of pay period." &
    "  This date may be printed on the bank statement.  Field Size 6"
        Me.colCompanyDecsriptionDate.Visible = True
        Me.colCompanyDecsriptionDate.VisibleIndex = 7
        Me.colCompanyDecsriptionDate.Width = 170
        '
        'colEffectiveEntryDate
        '
        Me.colEffectiveEntryDate.FieldName = "EffectiveEntryDate"
        Me.colEffectiveEntryDate.Name = "colEffectiveEntryDate"
        Me.colEffectiveEntryDate.OptionsColumn.AllowEdit = False
        Me.colEffectiveEntryDate.OptionsColumn.AllowFocus = False
        Me.colEffectiveEntryDate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colEffectiveEntryDate.OptionsColumn.FixedWidth = True
        Me.colEffectiveEntryDate.OptionsColumn.ReadOnly = True
        Me.colEffectiveEntryDate.OptionsFilter.AllowAutoFilter = False
        Me.colEffectiveEntryDate.OptionsFilter.AllowFilter = False
        Me.colEffectiveEntryDate.ToolTip = "Date transaction is to be posted to the employee's account(Settlement Date).   F" &
    "ield Size 6"
        Me.colEffectiveEntryDate.Visible = True
        Me.colEffectiveEntryDate.VisibleIndex = 8
        Me.colEffectiveEntryDate.Width = 140
        '
        'colSettlementDate_Julian
        '
        Me.colSettlementDate_Julian.Caption = "Settlement Date Julian"
        Me.colSettlementDate_Julian.FieldName = "SettlementDate_Julian"
        Me.colSettlementDate_Julian.Name = "colSettlementDate_Julian"
        Me.colSettlementDate_Julian.OptionsColumn.AllowEdit = False
        Me.colSettlementDate_Julian.OptionsColumn.AllowFocus = False
        Me.colSettlementDate_Julian.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colSettlementDate_Julian.OptionsColumn.FixedWidth = True
        Me.colSettlementDate_Julian.OptionsColumn.ReadOnly = True
        Me.colSettlementDate_Julian.OptionsFilter.AllowAutoFilter = False
        Me.colSettlementDate_Julian.OptionsFilter.AllowFilter = False
        Me.colSettlementDate_Julian.ToolTip = "This field is left blank for use by bank.  Field Size 3"
        Me.colSettlementDate_Julian.Visible = True
        Me.colSettlementDate_Julian.VisibleIndex = 9
        Me.colSettlementDate_Julian.Width = 140
        '
        'colOriginatorStatusCode
        '
        Me.colOriginatorStatusCode.FieldName = "OriginatorStatusCode"
        Me.colOriginatorStatusCode.Name = "colOriginatorStatusCode"
        Me.colOriginatorStatusCode.OptionsColumn.AllowEdit = False
        Me.colOriginatorStatusCode.OptionsColumn.AllowFocus = False
        Me.colOriginatorStatusCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colOriginatorStatusCode.OptionsColumn.FixedWidth = True
        Me.colOriginatorStatusCode.OptionsColumn.ReadOnly = True
        Me.colOriginatorStatusCode.OptionsFilter.AllowAutoFilter = False
        Me.colOriginatorStatusCode.OptionsFilter.AllowFilter = False
        Me.colOriginatorStatusCode.ToolTip = "This field must contain a 1.  Field Size 1"
        Me.colOriginatorStatusCode.Visible = True
        Me.colOriginatorStatusCode.VisibleIndex = 10
        Me.colOriginatorStatusCode.Width = 140
        '
        'colOriginatingDFIIdentification
        '
        Me.colOriginatingDFIIdentification.FieldName = "OriginatingDFIIdentification"
        Me.colOriginatingDFIIdentification.Name = "colOriginatingDFIIdentification"
        Me.colOriginatingDFIIdentification.OptionsColumn.AllowEdit = False
        Me.colOriginatingDFIIdentification.OptionsColumn.AllowFocus = False
        Me.colOriginatingDFIIdentification.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colOriginatingDFIIdentification.OptionsColumn.FixedWidth = True
        Me.colOriginatingDFIIdentification.OptionsColumn.ReadOnly = True
        Me.colOriginatingDFIIdentification.OptionsFilter.AllowAutoFilter = False
        Me.colOriginatingDFIIdentification.OptionsFilter.AllowFilter = False
        Me.colOriginatingDFIIdentification.ToolTip = "Your bank's the transit routing number.  Field Size 9"
        Me.colOriginatingDFIIdentification.Visible = True
        Me.colOriginatingDFIIdentification.VisibleIndex = 11
        Me.colOriginatingDFIIdentification.Width = 170
        '
        'colBatchNumber
        '
        Me.colBatchNumber.FieldName = "BatchNumber"
        Me.colBatchNumber.Name = "colBatchNumber"
        Me.colBatchNumber.OptionsColumn.AllowEdit = False
        Me.colBatchNumber.OptionsColumn.AllowFocus = False
        Me.colBatchNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colBatchNumber.OptionsColumn.FixedWidth = True
        Me.colBatchNumber.OptionsColumn.ReadOnly = True
        Me.colBatchNumber.OptionsFilter.AllowAutoFilter = False
        Me.colBatchNumber.OptionsFilter.AllowFilter = False
        Me.colBatchNumber.ToolTip = "Batch Number.  Field Size 7"
        Me.colBatchNumber.Visible = True
        Me.colBatchNumber.VisibleIndex = 12
        Me.colBatchNumber.Width = 110
        '
        'GridControlEntryDataRecords
        '
        Me.GridControlEntryDataRecords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlEntryDataRecords.Location = New System.Drawing.Point(12, 227)
        Me.GridControlEntryDataRecords.MainView = Me.GridViewEntryDatailRecords
        Me.GridControlEntryDataRecords.Name = "GridControlEntryDataRecords"
        Me.GridControlEntryDataRecords.Size = New System.Drawing.Size(866, 104)
        Me.GridControlEntryDataRecords.TabIndex = 6
        Me.GridControlEntryDataRecords.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewEntryDatailRecords})
        '
        'GridViewEntryDatailRecords
        '
        Me.GridViewEntryDatailRecords.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecordTypeCode2, Me.colTransactionCode, Me.colReceivingDFIIndentification, Me.colDFIAccountNumberHidden, Me.colDFIAccountNumber, Me.colAmount, Me.colIndividualIdenificationNumber, Me.colIndiividualName, Me.colDiscretionaryData, Me.colAddendaRecordIndicator, Me.colTraceNumber})
        Me.GridViewEntryDatailRecords.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridViewEntryDatailRecords.GridControl = Me.GridControlEntryDataRecords
        Me.GridViewEntryDatailRecords.Name = "GridViewEntryDatailRecords"
        Me.GridViewEntryDatailRecords.OptionsCustomization.AllowFilter = False
        Me.GridViewEntryDatailRecords.OptionsFilter.AllowColumnMRUFilterList = False
        Me.GridViewEntryDatailRecords.OptionsFilter.AllowFilterEditor = False
        Me.GridViewEntryDatailRecords.OptionsFilter.AllowMRUFilterList = False
        Me.GridViewEntryDatailRecords.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridViewEntryDatailRecords.OptionsView.ColumnAutoWidth = False
        Me.GridViewEntryDatailRecords.OptionsView.ShowFooter = True
        Me.GridViewEntryDatailRecords.OptionsView.ShowGroupPanel = False
        '
        'colRecordTypeCode2
        '
        Me.colRecordTypeCode2.FieldName = "RecordTypeCode"
        Me.colRecordTypeCode2.Name = "colRecordTypeCode2"
        Me.colRecordTypeCode2.OptionsColumn.AllowFocus = False
        Me.colRecordTypeCode2.OptionsColumn.AllowSize = False
        Me.colRecordTypeCode2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRecordTypeCode2.OptionsColumn.FixedWidth = True
        Me.colRecordTypeCode2.OptionsColumn.ReadOnly = True
        Me.colRecordTypeCode2.OptionsFilter.AllowAutoFilter = False
        Me.colRecordTypeCode2.OptionsFilter.AllowFilter = False
        Me.colRecordTypeCode2.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count)})
        Me.colRecordTypeCode2.ToolTip = "The code identifying the PPD Entry Data Record is 6.  Field Size 1"
        Me.colRecordTypeCode2.Visible = True
        Me.colRecordTypeCode2.VisibleIndex = 0
        Me.colRecordTypeCode2.Width = 110
        '
        'colTransactionCode
        '
        Me.colTransactionCode.FieldName = "TransactionCode"
        Me.colTransactionCode.Name = "colTransactionCode"
        Me.colTransactionCode.OptionsColumn.AllowFocus = False
        Me.colTransactionCode.OptionsColumn.AllowSize = False
        Me.colTransactionCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colTransactionCode.OptionsColumn.FixedWidth = True
        Me.colTransactionCode.OptionsColumn.ReadOnly = True
        Me.colTransactionCode.OptionsFilter.AllowAutoFilter = False
        Me.colTransactionCode.OptionsFilter.AllowFilter = False
        Me.colTransactionCode.ToolTip = "Employee's Bank Account Type.  22 for Checking Account and 32 for Savings Accoun" &
    "t.  Field Size 2"
        Me.colTransactionCode.Visible = True
        Me.colTransactionCode.VisibleIndex = 1
        Me.colTransactionCode.Width = 110
        '
        'colReceivingDFIIndentification
        '
        Me.colReceivingDFIIndentification.Caption = "DFI Routing Number"
        Me.colReceivingDFIIndentification.FieldName = "ReceivingDFIIndentification"
        Me.colReceivingDFIIndentification.Name = "colReceivingDFIIndentification"
        Me.colReceivingDFIIndentification.OptionsColumn.AllowFocus = False
        Me.colReceivingDFIIndentification.OptionsColumn.AllowSize = False
        Me.colReceivingDFIIndentification.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colReceivingDFIIndentification.OptionsColumn.FixedWidth = True
        Me.colReceivingDFIIndentification.OptionsColumn.ReadOnly = True
        Me.colReceivingDFIIndentification.OptionsFilter.AllowAutoFilter = False
        Me.colReceivingDFIIndentification.OptionsFilter.AllowFilter = False
        Me.colReceivingDFIIndentification.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom)})
        Me.colReceivingDFIIndentification.ToolTip = "Transit Routing Number with check digit for employee's bank. Field Size 9"
        Me.colReceivingDFIIndentification.Visible = True
        Me.colReceivingDFIIndentification.VisibleIndex = 2
        Me.colReceivingDFIIndentification.Width = 170
        '
        'colDFIAccountNumberHidden
        '
        Me.colDFIAccountNumberHidden.Caption = "DFIAccountNumberHidden"
        Me.colDFIAccountNumberHidden.FieldName = "DFIAccountNumberHidden"
        Me.colDFIAccountNumberHidden.MaxWidth = 17
        Me.colDFIAccountNumberHidden.Name = "colDFIAccountNumberHidden"
        Me.colDFIAccountNumberHidden.ToolTip = "Hidden non-masked Employee account number.  Field Size 17"
        Me.colDFIAccountNumberHidden.Width = 20
        '
        'colDFIAccountNumber
        '
        Me.colDFIAccountNumber.FieldName = "DFIAccountNumber"
        Me.colDFIAccountNumber.Name = "colDFIAccountNumber"
        Me.colDFIAccountNumber.OptionsColumn.AllowFocus = False
        Me.colDFIAccountNumber.OptionsColumn.AllowSize = False
        Me.colDFIAccountNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDFIAccountNumber.OptionsColumn.FixedWidth = True
        Me.colDFIAccountNumber.OptionsColumn.ReadOnly = True
        Me.colDFIAccountNumber.OptionsFilter.AllowAutoFilter = False
        Me.colDFIAccountNumber.OptionsFilter.AllowFilter = False
        Me.colDFIAccountNumber.ToolTip = "Employee's account number.  Field Size 17"
        Me.colDFIAccountNumber.Visible = True
        Me.colDFIAccountNumber.VisibleIndex = 3
        Me.colDFIAccountNumber.Width = 130
        '
        'colAmount
        '
        Me.colAmount.AppearanceCell.Options.UseTextOptions = True
        Me.colAmount.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colAmount.FieldName = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.OptionsColumn.AllowFocus = False
        Me.colAmount.OptionsColumn.AllowSize = False
        Me.colAmount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colAmount.OptionsColumn.FixedWidth = True
        Me.colAmount.OptionsColumn.ReadOnly = True
        Me.colAmount.OptionsFilter.AllowAutoFilter = False
        Me.colAmount.OptionsFilter.AllowFilter = False
        Me.colAmount.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum)})
        Me.colAmount.ToolTip = "Amount of transaction.  Field Size 10"
        Me.colAmount.Visible = True
        Me.colAmount.VisibleIndex = 4
        Me.colAmount.Width = 110
        '
        'colIndividualIdenificationNumber
        '
        Me.colIndividualIdenificationNumber.Caption = "Individual Identification Number"
        Me.colIndividualIdenificationNumber.FieldName = "IndividualIdentificationNumber"
        Me.colIndividualIdenificationNumber.Name = "colIndividualIdenificationNumber"
        Me.colIndividualIdenificationNumber.OptionsColumn.AllowFocus = False
        Me.colIndividualIdenificationNumber.OptionsColumn.AllowSize = False
        Me.colIndividualIdenificationNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colIndividualIdenificationNumber.OptionsColumn.FixedWidth = True
        Me.colIndividualIdenificationNumber.OptionsColumn.ReadOnly = True
        Me.colIndividualIdenificationNumber.OptionsFilter.AllowAutoFilter = False
        Me.colIndividualIdenificationNumber.OptionsFilter.AllowFilter = False
        Me.colIndividualIdenificationNumber.ToolTip = "Optional Employee's identification number.  Letters and numbers only.  Field Size " &
    "15 "
        Me.colIndividualIdenificationNumber.Visible = True
        Me.colIndividualIdenificationNumber.VisibleIndex = 5
        Me.colIndividualIdenificationNumber.Width = 165
        '
        'colIndiividualName
        '
        Me.colIndiividualName.FieldName = "IndividualName"
        Me.colIndiividualName.Name = "colIndiividualName"
        Me.colIndiividualName.OptionsColumn.AllowFocus = False
        Me.colIndiividualName.OptionsColumn.AllowSize = False
        Me.colIndiividualName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colIndiividualName.OptionsColumn.FixedWidth = True
        Me.colIndiividualName.OptionsColumn.ReadOnly = True
        Me.colIndiividualName.OptionsFilter.AllowAutoFilter = False
        Me.colIndiividualName.OptionsFilter.AllowFilter = False
        Me.colIndiividualName.ToolTip = "Employee's name.  Field Size 22"
        Me.colIndiividualName.Visible = True
        Me.colIndiividualName.VisibleIndex = 6
        Me.colIndiividualName.Width = 150
        '
        'colDiscretionaryData
        '
        Me.colDiscretionaryData.FieldName = "DiscretionaryData"
        Me.colDiscretionaryData.Name = "colDiscretionaryData"
        Me.colDiscretionaryData.OptionsColumn.AllowFocus = False
        Me.colDiscretionaryData.OptionsColumn.AllowSize = False
        Me.colDiscretionaryData.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDiscretionaryData.OptionsColumn.FixedWidth = True
        Me.colDiscretionaryData.OptionsColumn.ReadOnly = True
        Me.colDiscretionaryData.OptionsFilter.AllowAutoFilter = False
        Me.colDiscretionaryData.OptionsFilter.AllowFilter = False
        Me.colDiscretionaryData.ToolTip = "Not used for this process.  Field Size 2"
        Me.colDiscretionaryData.Visible = True
        Me.colDiscretionaryData.VisibleIndex = 7
        Me.colDiscretionaryData.Width = 120
        '
        'colAddendaRecordIndicator
        '
        Me.colAddendaRecordIndicator.FieldName = "AddendaRecordIndicator"
        Me.colAddendaRecordIndicator.Name = "colAddendaRecordIndicator"
        Me.colAddendaRecordIndicator.OptionsColumn.AllowFocus = False
        Me.colAddendaRecordIndicator.OptionsColumn.AllowSize = False
        Me.colAddendaRecordIndicator.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAddendaRecordIndicator.OptionsColumn.FixedWidth = True
        Me.colAddendaRecordIndicator.OptionsColumn.ReadOnly = True
        Me.colAddendaRecordIndicator.OptionsFilter.AllowAutoFilter = False
        Me.colAddendaRecordIndicator.OptionsFilter.AllowFilter = False
        Me.colAddendaRecordIndicator.ToolTip = "This will always be 0 for this process.  Field Size 1"
        Me.colAddendaRecordIndicator.Visible = True
        Me.colAddendaRecordIndicator.VisibleIndex = 8
        Me.colAddendaRecordIndicator.Width = 150
        '
        'colTraceNumber
        '
        Me.colTraceNumber.FieldName = "TraceNumber"
        Me.colTraceNumber.Name = "colTraceNumber"
        Me.colTraceNumber.OptionsColumn.AllowFocus = False
        Me.colTraceNumber.OptionsColumn.AllowSize = False
        Me.colTraceNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colTraceNumber.OptionsColumn.FixedWidth = True
        Me.colTraceNumber.OptionsColumn.ReadOnly = True
        Me.colTraceNumber.OptionsFilter.AllowAutoFilter = False
        Me.colTraceNumber.OptionsFilter.AllowFilter = False
        Me.colTraceNumber.ToolTip = "For bank use only.   Field Size 15"
        Me.colTraceNumber.Visible = True
        Me.colTraceNumber.VisibleIndex = 9
        Me.colTraceNumber.Width = 120
        '
        'GridControlFileControlRecord
        '
        Me.GridControlFileControlRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlFileControlRecord.Location = New System.Drawing.Point(12, 440)
        Me.GridControlFileControlRecord.MainView = Me.GridViewFileControlRecord
        Me.GridControlFileControlRecord.Name = "GridControlFileControlRecord"
        Me.GridControlFileControlRecord.Size = New System.Drawing.Size(866, 65)
        Me.GridControlFileControlRecord.TabIndex = 8
        Me.GridControlFileControlRecord.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewFileControlRecord})
        '
        'GridViewFileControlRecord
        '
        Me.GridViewFileControlRecord.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecordTypeCode4, Me.colBatchCount, Me.colBlockCount, Me.colEntryAndAddendaCount1, Me.colEntryHash1, Me.colTotalDebitEntryDollarAmountInFile, Me.colTotalCreditEntryDollarAmountInFile, Me.colReserved1})
        Me.GridViewFileControlRecord.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridViewFileControlRecord.GridControl = Me.GridControlFileControlRecord
        Me.GridViewFileControlRecord.Name = "GridViewFileControlRecord"
        Me.GridViewFileControlRecord.OptionsBehavior.ReadOnly = True
        Me.GridViewFileControlRecord.OptionsCustomization.AllowFilter = False
        Me.GridViewFileControlRecord.OptionsCustomization.AllowSort = False
        Me.GridViewFileControlRecord.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridViewFileControlRecord.OptionsView.ColumnAutoWidth = False
        Me.GridViewFileControlRecord.OptionsView.ShowGroupPanel = False
        '
        'colRecordTypeCode4
        '
        Me.colRecordTypeCode4.FieldName = "RecordTypeCode"
        Me.colRecordTypeCode4.Name = "colRecordTypeCode4"
        Me.colRecordTypeCode4.OptionsColumn.AllowFocus = False
        Me.colRecordTypeCode4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRecordTypeCode4.OptionsColumn.FixedWidth = True
        Me.colRecordTypeCode4.OptionsColumn.ReadOnly = True
        Me.colRecordTypeCode4.OptionsFilter.AllowAutoFilter = False
        Me.colRecordTypeCode4.OptionsFilter.AllowFilter = False
        Me.colRecordTypeCode4.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colRecordTypeCode4.ToolTip = "The code identifying the File Control Record is 9.   Field Size 1"
        Me.colRecordTypeCode4.Visible = True
        Me.colRecordTypeCode4.VisibleIndex = 0
        Me.colRecordTypeCode4.Width = 110
        '
        'colBatchCount
        '
        Me.colBatchCount.FieldName = "BatchCount"
        Me.colBatchCount.Name = "colBatchCount"
        Me.colBatchCount.OptionsColumn.AllowFocus = False
        Me.colBatchCount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colBatchCount.OptionsColumn.FixedWidth = True
        Me.colBatchCount.OptionsColumn.ReadOnly = True
        Me.colBatchCount.OptionsFilter.AllowAutoFilter = False
        Me.colBatchCount.OptionsFilter.AllowFilter = False
        Me.colBatchCount.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colBatchCount.ToolTip = "Total number of batch headers in this file.  Field Size 6"
        Me.colBatchCount.Visible = True
        Me.colBatchCount.VisibleIndex = 1
        Me.colBatchCount.Width = 110
        '
        'colBlockCount
        '
        Me.colBlockCount.FieldName = "BlockCount"
        Me.colBlockCount.Name = "colBlockCount"
        Me.colBlockCount.OptionsColumn.AllowFocus = False
        Me.colBlockCount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colBlockCount.OptionsColumn.FixedWidth = True
        Me.colBlockCount.OptionsColumn.ReadOnly = True
        Me.colBlockCount.OptionsFilter.AllowAutoFilter = False
        Me.colBlockCount.OptionsFilter.AllowFilter = False
        Me.colBlockCount.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colBlockCount.ToolTip = "Total number of physical blocks in this file.  Field Size 6"
        Me.colBlockCount.Visible = True
        Me.colBlockCount.VisibleIndex = 2
        Me.colBlockCount.Width = 110
        '
        'colEntryAndAddendaCount1
        '
        Me.colEntryAndAddendaCount1.FieldName = "EntryAndAddendaCount"
        Me.colEntryAndAddendaCount1.Name = "colEntryAndAddendaCount1"
        Me.colEntryAndAddendaCount1.OptionsColumn.AllowFocus = False
        Me.colEntryAndAddendaCount1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colEntryAndAddendaCount1.OptionsColumn.FixedWidth = True
        Me.colEntryAndAddendaCount1.OptionsColumn.ReadOnly = True
        Me.colEntryAndAddendaCount1.OptionsFilter.AllowAutoFilter = False
        Me.colEntryAndAddendaCount1.OptionsFilter.AllowFilter = False
        Me.colEntryAndAddendaCount1.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colEntryAndAddendaCount1.ToolTip = "Total number of entry detail and addenda records in this file.  Field Size 8"
        Me.colEntryAndAddendaCount1.Visible = True
        Me.colEntryAndAddendaCount1.VisibleIndex = 3
        Me.colEntryAndAddendaCount1.Width = 150
        '
        'colEntryHash1
        '
        Me.colEntryHash1.FieldName = "EntryHash"
        Me.colEntryHash1.Name = "colEntryHash1"
        Me.colEntryHash1.OptionsColumn.AllowFocus = False
        Me.colEntryHash1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colEntryHash1.OptionsColumn.FixedWidth = True
        Me.colEntryHash1.OptionsColumn.ReadOnly = True
        Me.colEntryHash1.OptionsFilter.AllowAutoFilter = False
        Me.colEntryHash1.OptionsFilter.AllowFilter = False
        Me.colEntryHash1.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colEntryHash1.ToolTip = "Total of Receiving DFI Routing Numbers (without check digit) on each PDD Detail re" &
    "cord.  Only use the final 10 position in this field.  Field Size 10"
        Me.colEntryHash1.Visible = True
        Me.colEntryHash1.VisibleIndex = 4
        Me.colEntryHash1.Width = 110
        '
        'colTotalDebitEntryDollarAmountInFile
        '
        Me.colTotalDebitEntryDollarAmountInFile.AppearanceCell.Options.UseTextOptions = True
        Me.colTotalDebitEntryDollarAmountInFile.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colTotalDebitEntryDollarAmountInFile.Caption = "Total Debit Entry Dollar Amount"
        Me.colTotalDebitEntryDollarAmountInFile.FieldName = "TotalDebitEntryDollarAmountInFile"
        Me.colTotalDebitEntryDollarAmountInFile.Name = "colTotalDebitEntryDollarAmountInFile"
        Me.colTotalDebitEntryDollarAmountInFile.OptionsColumn.AllowFocus = False
        Me.colTotalDebitEntryDollarAmountInFile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colTotalDebitEntryDollarAmountInFile.OptionsColumn.FixedWidth = True
        Me.colTotalDebitEntryDollarAmountInFile.OptionsColumn.ReadOnly = True
        Me.colTotalDebitEntryDollarAmountInFile.OptionsFilter.AllowAutoFilter = False
        Me.colTotalDebitEntryDollarAmountInFile.OptionsFilter.AllowFilter = False
        Me.colTotalDebitEntryDollarAmountInFile.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colTotalDebitEntryDollarAmountInFile.ToolTip = "Dollar total of the debit entries with in batch.  If none, then zeros fill the fie" &
    "lds.  Field Size 12"
        Me.colTotalDebitEntryDollarAmountInFile.Visible = True
        Me.colTotalDebitEntryDollarAmountInFile.VisibleIndex = 5
        Me.colTotalDebitEntryDollarAmountInFile.Width = 180
        '
        'colTotalCreditEntryDollarAmountInFile
        '
        Me.colTotalCreditEntryDollarAmountInFile.AppearanceCell.Options.UseTextOptions = True
        Me.colTotalCreditEntryDollarAmountInFile.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colTotalCreditEntryDollarAmountInFile.Caption = "Total Credit Entry DollarAmount"
        Me.colTotalCreditEntryDollarAmountInFile.FieldName = "TotalCreditEntryDollarAmountInFile"
        Me.colTotalCreditEntryDollarAmountInFile.Name = "colTotalCreditEntryDollarAmountInFile"
        Me.colTotalCreditEntryDollarAmountInFile.OptionsColumn.AllowFocus = False
        Me.colTotalCreditEntryDollarAmountInFile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colTotalCreditEntryDollarAmountInFile.OptionsColumn.FixedWidth = True
        Me.colTotalCreditEntryDollarAmountInFile.OptionsColumn.ReadOnly = True
        Me.colTotalCreditEntryDollarAmountInFile.OptionsFilter.AllowAutoFilter = False
        Me.colTotalCreditEntryDollarAmountInFile.OptionsFilter.AllowFilter = False
        Me.colTotalCreditEntryDollarAmountInFile.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colTotalCreditEntryDollarAmountInFile.ToolTip = "Dollar total of the debit entries with in batch.  If none, then zeros fill the fie" &
    "lds.  Field Size 12"
        Me.colTotalCreditEntryDollarAmountInFile.Visible = True
        Me.colTotalCreditEntryDollarAmountInFile.VisibleIndex = 6
        Me.colTotalCreditEntryDollarAmountInFile.Width = 180
        '
        'colReserved1
        '
        Me.colReserved1.FieldName = "Reserved"
        Me.colReserved1.Name = "colReserved1"
        Me.colReserved1.OptionsColumn.AllowFocus = False
        Me.colReserved1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colReserved1.OptionsColumn.FixedWidth = True
        Me.colReserved1.OptionsColumn.ReadOnly = True
        Me.colReserved1.OptionsFilter.AllowAutoFilter = False
        Me.colReserved1.OptionsFilter.AllowFilter = False
        Me.colReserved1.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Me.colReserved1.ToolTip = "Left Blank during creation for bank use.  Field Size 39"
        Me.colReserved1.Visible = True
        Me.colReserved1.VisibleIndex = 7
        Me.colReserved1.Width = 200
        '
        'GridControlFileHeaderRecord
        '
        Me.GridControlFileHeaderRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlFileHeaderRecord.Location = New System.Drawing.Point(12, 53)
        Me.GridControlFileHeaderRecord.MainView = Me.GridViewFileHeaderRecord
        Me.GridControlFileHeaderRecord.Name = "GridControlFileHeaderRecord"
        Me.GridControlFileHeaderRecord.Size = New System.Drawing.Size(866, 65)
        Me.GridControlFileHeaderRecord.TabIndex = 4
        Me.GridControlFileHeaderRecord.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewFileHeaderRecord})
        '
        'GridViewFileHeaderRecord
        '
        Me.GridViewFileHeaderRecord.Appearance.ViewCaption.Options.UseTextOptions = True
        Me.GridViewFileHeaderRecord.Appearance.ViewCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridViewFileHeaderRecord.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecordTypeCode, Me.colPriorityCode, Me.colImmediateDestination, Me.colImmediateOrigin, Me.colFileCreationDate, Me.colFileCreationTime, Me.colFileIDModifier, Me.colRecordSize, Me.colBlockingFactor, Me.colFormatCode, Me.colImmediateDestinationName, Me.colImmediateOriginName, Me.colReferenceCode})
        Me.GridViewFileHeaderRecord.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridViewFileHeaderRecord.GridControl = Me.GridControlFileHeaderRecord
        Me.GridViewFileHeaderRecord.Name = "GridViewFileHeaderRecord"
        Me.GridViewFileHeaderRecord.OptionsBehavior.Editable = False
        Me.GridViewFileHeaderRecord.OptionsBehavior.ReadOnly = True
        Me.GridViewFileHeaderRecord.OptionsCustomization.AllowFilter = False
        Me.GridViewFileHeaderRecord.OptionsCustomization.AllowGroup = False
        Me.GridViewFileHeaderRecord.OptionsCustomization.AllowSort = False
        Me.GridViewFileHeaderRecord.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridViewFileHeaderRecord.OptionsView.ColumnAutoWidth = False
        Me.GridViewFileHeaderRecord.OptionsView.ShowGroupPanel = False
        '
        'colRecordTypeCode
        '
        Me.colRecordTypeCode.FieldName = "RecordTypeCode"
        Me.colRecordTypeCode.Name = "colRecordTypeCode"
        Me.colRecordTypeCode.OptionsColumn.AllowFocus = False
        Me.colRecordTypeCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRecordTypeCode.OptionsColumn.FixedWidth = True
        Me.colRecordTypeCode.OptionsColumn.ReadOnly = True
        Me.colRecordTypeCode.OptionsFilter.AllowAutoFilter = False
        Me.colRecordTypeCode.OptionsFilter.AllowFilter = False
        Me.colRecordTypeCode.ToolTip = "The code identifying the File Header Record is 1.  Field Size 1"
        Me.colRecordTypeCode.Visible = True
        Me.colRecordTypeCode.VisibleIndex = 0
        Me.colRecordTypeCode.Width = 110
        '
        'colPriorityCode
        '
        Me.colPriorityCode.FieldName = "PriorityCode"
        Me.colPriorityCode.Name = "colPriorityCode"
        Me.colPriorityCode.OptionsColumn.AllowFocus = False
        Me.colPriorityCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPriorityCode.OptionsColumn.FixedWidth = True
        Me.colPriorityCode.OptionsColumn.ReadOnly = True
        Me.colPriorityCode.OptionsFilter.AllowAutoFilter = False
        Me.colPriorityCode.OptionsFilter.AllowFilter = False
        Me.colPriorityCode.ToolTip = "The lower the number, the higher processing priority. Currently, only 01 is used." &
    "  Field Size 2"
        Me.colPriorityCode.Visible = True
        Me.colPriorityCode.VisibleIndex = 1
        Me.colPriorityCode.Width = 90
        '
        'colImmediateDestination
        '
        Me.colImmediateDestination.FieldName = "ImmediateDestination"
        Me.colImmediateDestination.Name = "colImmediateDestination"
        Me.colImmediateDestination.OptionsColumn.AllowFocus = False
        Me.colImmediateDestination.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colImmediateDestination.OptionsColumn.FixedWidth = True
        Me.colImmediateDestination.OptionsColumn.ReadOnly = True
        Me.colImmediateDestination.OptionsFilter.AllowAutoFilter = False
        Me.colImmediateDestination.OptionsFilter.AllowFilter = False
        Me.colImmediateDestination.ToolTip = "Your bank's transit routing number preceded by a blank.  Field Size 10"
        Me.colImmediateDestination.Visible = True
        Me.colImmediateDestination.VisibleIndex = 2
        Me.colImmediateDestination.Width = 130
        '
        'colImmediateOrigin
        '
        Me.colImmediateOrigin.FieldName = "ImmediateOrigin"
        Me.colImmediateOrigin.Name = "colImmediateOrigin"
        Me.colImmediateOrigin.OptionsColumn.AllowFocus = False
        Me.colImmediateOrigin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colImmediateOrigin.OptionsColumn.FixedWidth = True
        Me.colImmediateOrigin.OptionsColumn.ReadOnly = True
        Me.colImmediateOrigin.OptionsFilter.AllowAutoFilter = False
        Me.colImmediateOrigin.OptionsFilter.AllowFilter = False
        Me.colImmediateOrigin.ToolTip = resources.GetString("colImmediateOrigin.ToolTip")
        Me.colImmediateOrigin.Visible = True
        Me.colImmediateOrigin.VisibleIndex = 3
        Me.colImmediateOrigin.Width = 110
        '
        'colFileCreationDate
        '
        Me.colFileCreationDate.FieldName = "FileCreationDate"
        Me.colFileCreationDate.Name = "colFileCreationDate"
        Me.colFileCreationDate.OptionsColumn.AllowFocus = False
        Me.colFileCreationDate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFileCreationDate.OptionsColumn.FixedWidth = True
        Me.colFileCreationDate.OptionsColumn.ReadOnly = True
        Me.colFileCreationDate.OptionsFilter.AllowAutoFilter = False
        Me.colFileCreationDate.OptionsFilter.AllowFilter = False
        Me.colFileCreationDate.ToolTip = " Date the file is created. Field Size 6"
        Me.colFileCreationDate.Visible = True
        Me.colFileCreationDate.VisibleIndex = 4
        Me.colFileCreationDate.Width = 110
        '
        'colFileCreationTime
        '
        Me.colFileCreationTime.FieldName = "FileCreationTime"
        Me.colFileCreationTime.Name = "colFileCreationTime"
        Me.colFileCreationTime.OptionsColumn.AllowFocus = False
        Me.colFileCreationTime.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFileCreationTime.OptionsColumn.FixedWidth = True
        Me.colFileCreationTime.OptionsColumn.ReadOnly = True
        Me.colFileCreationTime.OptionsFilter.AllowAutoFilter = False
        Me.colFileCreationTime.OptionsFilter.AllowFilter = False
        Me.colFileCreationTime.ToolTip = "Time of day the file is created.  Field Size 4"
        Me.colFileCreationTime.Visible = True
        Me.colFileCreationTime.VisibleIndex = 5
        Me.colFileCreationTime.Width = 110
        '
        'colFileIDModifier
        '
        Me.colFileIDModifier.FieldName = "FileIDModifier"
        Me.colFileIDModifier.Name = "colFileIDModifier"
        Me.colFileIDModifier.OptionsColumn.AllowFocus = False
        Me.colFileIDModifier.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFileIDModifier.OptionsColumn.FixedWidth = True
        Me.colFileIDModifier.OptionsColumn.ReadOnly = True
        Me.colFileIDModifier.OptionsFilter.AllowAutoFilter = False
        Me.colFileIDModifier.OptionsFilter.AllowFilter = False
        Me.colFileIDModifier.ToolTip = "A 1-digit (A-Z or 0-9) used to distinguish multiple files prepared on the same da" &
    "y.  Field Size 1"
        Me.colFileIDModifier.Visible = True
        Me.colFileIDModifier.VisibleIndex = 6
        Me.colFileIDModifier.Width = 110
        '
        'colRecordSize
        '
        Me.colRecordSize.FieldName = "RecordSize"
        Me.colRecordSize.Name = "colRecordSize"
        Me.colRecordSize.OptionsColumn.AllowFocus = False
        Me.colRecordSize.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRecordSize.OptionsColumn.FixedWidth = True
        Me.colRecordSize.OptionsColumn.ReadOnly = True
        Me.colRecordSize.OptionsFilter.AllowAutoFilter = False
        Me.colRecordSize.OptionsFilter.AllowFilter = False
        Me.colRecordSize.ToolTip = "Record size will always be '094'.  Field Size 3"
        Me.colRecordSize.Visible = True
        Me.colRecordSize.VisibleIndex = 7
        Me.colRecordSize.Width = 100
        '
        'colBlockingFactor
        '
        Me.colBlockingFactor.FieldName = "BlockingFactor"
        Me.colBlockingFactor.Name = "colBlockingFactor"
        Me.colBlockingFactor.OptionsColumn.AllowFocus = False
        Me.colBlockingFactor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colBlockingFactor.OptionsColumn.FixedWidth = True
        Me.colBlockingFactor.OptionsColumn.ReadOnly = True
        Me.colBlockingFactor.OptionsFilter.AllowAutoFilter = False
        Me.colBlockingFactor.OptionsFilter.AllowFilter = False
        Me.colBlockingFactor.ToolTip = "Blocking factor will always be '10'.  Field Size 2"
        Me.colBlockingFactor.Visible = True
        Me.colBlockingFactor.VisibleIndex = 8
        Me.colBlockingFactor.Width = 100
        '
        'colFormatCode
        '
        Me.colFormatCode.FieldName = "FormatCode"
        Me.colFormatCode.Name = "colFormatCode"
        Me.colFormatCode.OptionsColumn.AllowFocus = False
        Me.colFormatCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFormatCode.OptionsColumn.FixedWidth = True
        Me.colFormatCode.OptionsColumn.ReadOnly = True
        Me.colFormatCode.OptionsFilter.AllowAutoFilter = False
        Me.colFormatCode.OptionsFilter.AllowFilter = False
        Me.colFormatCode.ToolTip = "Format code will always be '1'.  Field Size 1"
        Me.colFormatCode.Visible = True
        Me.colFormatCode.VisibleIndex = 9
        Me.colFormatCode.Width = 90
        '
        'colImmediateDestinationName
        '
        Me.colImmediateDestinationName.FieldName = "ImmediateDestinationName"
        Me.colImmediateDestinationName.Name = "colImmediateDestinationName"
        Me.colImmediateDestinationName.OptionsColumn.AllowFocus = False
        Me.colImmediateDestinationName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colImmediateDestinationName.OptionsColumn.FixedWidth = True
        Me.colImmediateDestinationName.OptionsColumn.ReadOnly = True
        Me.colImmediateDestinationName.OptionsFilter.AllowAutoFilter = False
        Me.colImmediateDestinationName.OptionsFilter.AllowFilter = False
        Me.colImmediateDestinationName.ToolTip = "Your bank's name.  Field Size 23"
        Me.colImmediateDestinationName.Visible = True
        Me.colImmediateDestinationName.VisibleIndex = 10
        Me.colImmediateDestinationName.Width = 180
        '
        'colImmediateOriginName
        '
        Me.colImmediateOriginName.FieldName = "ImmediateOriginName"
        Me.colImmediateOriginName.Name = "colImmediateOriginName"
        Me.colImmediateOriginName.OptionsColumn.AllowFocus = False
        Me.colImmediateOriginName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colImmediateOriginName.OptionsColumn.FixedWidth = True
        Me.colImmediateOriginName.OptionsColumn.ReadOnly = True
        Me.colImmediateOriginName.OptionsFilter.AllowAutoFilter = False
        Me.colImmediateOriginName.OptionsFilter.AllowFilter = False
        Me.colImmediateOriginName.ToolTip = "Your Campany Name.  Field Size 23"
        Me.colImmediateOriginName.Visible = True
        Me.colImmediateOriginName.VisibleIndex = 11
        Me.colImmediateOriginName.Width = 180
        '
        'colReferenceCode
        '
        Me.colReferenceCode.FieldName = "ReferenceCode"
        Me.colReferenceCode.Name = "colReferenceCode"
        Me.colReferenceCode.OptionsColumn.AllowFocus = False
        Me.colReferenceCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colReferenceCode.OptionsColumn.FixedWidth = True
        Me.colReferenceCode.OptionsColumn.ReadOnly = True
        Me.colReferenceCode.OptionsFilter.AllowAutoFilter = False
        Me.colReferenceCode.OptionsFilter.AllowFilter = False
        Me.colReferenceCode.ToolTip = "Blank Field.  Field Size 8"
        Me.colReferenceCode.Visible = True
        Me.colReferenceCode.VisibleIndex = 12
        Me.colReferenceCode.Width = 110
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.Appearance.Options.UseTextOptions = True
        Me.BtnExit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnExit.Location = New System.Drawing.Point(820, 511)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 11
        Me.BtnExit.Text = "Exit"
        '
        'LblHeaderRecord
        '
        Me.LblHeaderRecord.Location = New System.Drawing.Point(15, 37)
        Me.LblHeaderRecord.Name = "LblHeaderRecord"
        Me.LblHeaderRecord.Size = New System.Drawing.Size(91, 13)
        Me.LblHeaderRecord.TabIndex = 13
        Me.LblHeaderRecord.Text = "File Header Record"
        '
        'LblBatchHeaderRecord
        '
        Me.LblBatchHeaderRecord.Location = New System.Drawing.Point(15, 124)
        Me.LblBatchHeaderRecord.Name = "LblBatchHeaderRecord"
        Me.LblBatchHeaderRecord.Size = New System.Drawing.Size(102, 13)
        Me.LblBatchHeaderRecord.TabIndex = 13
        Me.LblBatchHeaderRecord.Text = "Batch Header Record"
        '
        'LblDetailRecords
        '
        Me.LblDetailRecords.Location = New System.Drawing.Point(15, 211)
        Me.LblDetailRecords.Name = "LblDetailRecords"
        Me.LblDetailRecords.Size = New System.Drawing.Size(101, 13)
        Me.LblDetailRecords.TabIndex = 13
        Me.LblDetailRecords.Text = "Entry Detail Records "
        '
        'LblBatchControlRecord
        '
        Me.LblBatchControlRecord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblBatchControlRecord.Location = New System.Drawing.Point(15, 337)
        Me.LblBatchControlRecord.Name = "LblBatchControlRecord"
        Me.LblBatchControlRecord.Size = New System.Drawing.Size(102, 13)
        Me.LblBatchControlRecord.TabIndex = 13
        Me.LblBatchControlRecord.Text = "Batch Control Record"
        '
        'LblFileControlReccord
        '
        Me.LblFileControlReccord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblFileControlReccord.Location = New System.Drawing.Point(15, 424)
        Me.LblFileControlReccord.Name = "LblFileControlReccord"
        Me.LblFileControlReccord.Size = New System.Drawing.Size(91, 13)
        Me.LblFileControlReccord.TabIndex = 13
        Me.LblFileControlReccord.Text = "File Control Record"
        '
        'BtnEdit
        '
        Me.BtnEdit.Location = New System.Drawing.Point(413, 11)
        Me.BtnEdit.Name = "BtnEdit"
        Me.BtnEdit.Size = New System.Drawing.Size(75, 23)
        Me.BtnEdit.TabIndex = 2
        Me.BtnEdit.Text = "Edit"
        Me.BtnEdit.Visible = False
        '
        'DESettlementDate
        '
        Me.DESettlementDate.EditValue = Nothing
        Me.DESettlementDate.Location = New System.Drawing.Point(95, 48)
        Me.DESettlementDate.Name = "DESettlementDate"
        Me.DESettlementDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DESettlementDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DESettlementDate.Size = New System.Drawing.Size(118, 20)
        Me.DESettlementDate.TabIndex = 3
        Me.DESettlementDate.Visible = False
        '
        'LblSettlementDate
        '
        Me.LblSettlementDate.Location = New System.Drawing.Point(14, 51)
        Me.LblSettlementDate.Name = "LblSettlementDate"
        Me.LblSettlementDate.Size = New System.Drawing.Size(75, 13)
        Me.LblSettlementDate.TabIndex = 16
        Me.LblSettlementDate.Text = "SettlementDate"
        Me.LblSettlementDate.Visible = False
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Appearance.Options.UseTextOptions = True
        Me.BtnSave.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnSave.Enabled = False
        Me.BtnSave.ImageOptions.Image = My.Resources.Resources.GreenCheckmark_24
        Me.BtnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnSave.Location = New System.Drawing.Point(756, 511)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(58, 62)
        Me.BtnSave.TabIndex = 10
        Me.BtnSave.Text = "Save && Exit"
        Me.BtnSave.ToolTip = "Save Direct Deposit information for this employee"
        Me.BtnSave.Visible = False
        '
        'BtnDelete
        '
        Me.BtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDelete.Appearance.Options.UseTextOptions = True
        Me.BtnDelete.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnDelete.Enabled = False
        Me.BtnDelete.ImageOptions.Image = My.Resources.Resources.RedDelete_24
        Me.BtnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnDelete.Location = New System.Drawing.Point(12, 511)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(58, 62)
        Me.BtnDelete.TabIndex = 9
        Me.BtnDelete.Text = "Delete"
        Me.BtnDelete.ToolTip = "Deletes Direct Deposit Infomration for this Checkbook"
        Me.BtnDelete.Visible = False
        '
        'FRMNACHAFileViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(890, 582)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.LblSettlementDate)
        Me.Controls.Add(Me.DESettlementDate)
        Me.Controls.Add(Me.BtnEdit)
        Me.Controls.Add(Me.LblFileControlReccord)
        Me.Controls.Add(Me.LblBatchControlRecord)
        Me.Controls.Add(Me.LblDetailRecords)
        Me.Controls.Add(Me.LblBatchHeaderRecord)
        Me.Controls.Add(Me.LblHeaderRecord)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.GridControlFileControlRecord)
        Me.Controls.Add(Me.GridControlEntryDataRecords)
        Me.Controls.Add(Me.GridControlBatchHeaderRecord)
        Me.Controls.Add(Me.GridControlFileHeaderRecord)
        Me.Controls.Add(Me.GridControlBatchControlRecord)
        Me.Controls.Add(Me.BtnBrowse)
        Me.Controls.Add(Me.TEPath)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 620)
        Me.Name = "FRMNACHAFileViewer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "NACHA File Viewer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TEPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlBatchControlRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewBatchControlRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlBatchHeaderRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewBatchHeaderRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlEntryDataRecords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewEntryDatailRecords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlFileControlRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewFileControlRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlFileHeaderRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewFileHeaderRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DESettlementDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DESettlementDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TEPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GridControlBatchControlRecord As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewBatchControlRecord As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControlBatchHeaderRecord As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewBatchHeaderRecord As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControlEntryDataRecords As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewEntryDatailRecords As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControlFileControlRecord As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewFileControlRecord As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControlFileHeaderRecord As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewFileHeaderRecord As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colRecordTypeCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPriorityCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImmediateDestination As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImmediateOrigin As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFileCreationDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFileCreationTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFileIDModifier As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRecordSize As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBlockingFactor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFormatCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImmediateDestinationName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImmediateOriginName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReferenceCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRecordTypeCode3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceClassCode1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEntryAndAddendaCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEntryHash As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalDebitEntryDollarAmount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalCreditEntryDollarAmount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCompanyIdentification1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMessageAuthenticationCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReserved As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOriginatingDFIIdentification1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBatchNumber1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRecordTypeCode1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceClassCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCompanyName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCompanyDiscretionayData As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCompanyIdentification As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colStanardEntryClassCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCompanyEntryDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCompanyDecsriptionDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEffectiveEntryDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSettlementDate_Julian As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOriginatorStatusCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOriginatingDFIIdentification As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBatchNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRecordTypeCode2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTransactionCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReceivingDFIIndentification As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDFIAccountNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAmount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIndividualIdenificationNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIndiividualName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDiscretionaryData As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddendaRecordIndicator As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTraceNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRecordTypeCode4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBatchCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBlockCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEntryAndAddendaCount1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEntryHash1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalDebitEntryDollarAmountInFile As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalCreditEntryDollarAmountInFile As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReserved1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LblHeaderRecord As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblBatchHeaderRecord As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblDetailRecords As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblBatchControlRecord As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblFileControlReccord As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DESettlementDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LblSettlementDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colDFIAccountNumberHidden As DevExpress.XtraGrid.Columns.GridColumn
End Class
