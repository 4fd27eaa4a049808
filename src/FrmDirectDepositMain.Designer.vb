<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDirectDepositMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDirectDepositMain))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.BatchPrintCheckBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrintCheck = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CE_PostFlag = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colPayableTo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCheckType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHighlight = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCheckSummaryID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirectDepositAuthorized = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LueCheckBook = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BtnEmployeeAccountConfig = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnBankAccountsConfig = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnCreateFile = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.LblSelected = New DevExpress.XtraEditors.LabelControl()
        Me.BtnViewNACHAFile = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnCheckAll = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEmployeeList = New DevExpress.XtraEditors.SimpleButton()
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.BtnPrenote = New DevExpress.XtraEditors.SimpleButton()
        Me.CECheckAll = New DevExpress.XtraEditors.CheckEdit()
        Me.lblDatabaseVersion = New System.Windows.Forms.Label()
        Me.lblSchoolName = New System.Windows.Forms.Label()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BatchPrintCheckBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_PostFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LueCheckBook.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CECheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.BatchPrintCheckBindingSource
        Me.GridControl1.Location = New System.Drawing.Point(9, 100)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.CE_PostFlag})
        Me.GridControl1.Size = New System.Drawing.Size(523, 373)
        Me.GridControl1.TabIndex = 2
        Me.GridControl1.TabStop = False
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'BatchPrintCheckBindingSource
        '
        Me.BatchPrintCheckBindingSource.DataSource = GetType(PayrollDirectDeposit.Data.BatchPrintCheck)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrintCheck, Me.colPayableTo, Me.colPostDate, Me.colAmount, Me.colCheckType, Me.colHighlight, Me.colCheckSummaryID, Me.colPersonID, Me.colIsDirectDepositAuthorized})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colPrintCheck
        '
        Me.colPrintCheck.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPrintCheck.AppearanceHeader.Options.UseFont = True
        Me.colPrintCheck.ColumnEdit = Me.CE_PostFlag
        Me.colPrintCheck.FieldName = "PrintCheck"
        Me.colPrintCheck.Name = "colPrintCheck"
        Me.colPrintCheck.OptionsColumn.AllowMove = False
        Me.colPrintCheck.OptionsColumn.AllowShowHide = False
        Me.colPrintCheck.OptionsColumn.FixedWidth = True
        Me.colPrintCheck.OptionsColumn.ShowCaption = False
        Me.colPrintCheck.Visible = True
        Me.colPrintCheck.VisibleIndex = 0
        Me.colPrintCheck.Width = 45
        '
        'CE_PostFlag
        '
        Me.CE_PostFlag.AutoHeight = False
        Me.CE_PostFlag.Name = "CE_PostFlag"
        '
        'colPayableTo
        '
        Me.colPayableTo.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPayableTo.AppearanceHeader.Options.UseFont = True
        Me.colPayableTo.FieldName = "PayableTo"
        Me.colPayableTo.Name = "colPayableTo"
        Me.colPayableTo.OptionsColumn.AllowEdit = False
        Me.colPayableTo.OptionsColumn.AllowFocus = False
        Me.colPayableTo.OptionsColumn.AllowMove = False
        Me.colPayableTo.OptionsColumn.AllowShowHide = False
        Me.colPayableTo.OptionsColumn.ReadOnly = True
        Me.colPayableTo.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, Nothing, "")})
        Me.colPayableTo.Visible = True
        Me.colPayableTo.VisibleIndex = 1
        Me.colPayableTo.Width = 274
        '
        'colPostDate
        '
        Me.colPostDate.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPostDate.AppearanceHeader.Options.UseFont = True
        Me.colPostDate.FieldName = "PostDate"
        Me.colPostDate.Name = "colPostDate"
        Me.colPostDate.OptionsColumn.AllowEdit = False
        Me.colPostDate.OptionsColumn.AllowFocus = False
        Me.colPostDate.OptionsColumn.AllowMove = False
        Me.colPostDate.OptionsColumn.AllowShowHide = False
        Me.colPostDate.OptionsColumn.FixedWidth = True
        Me.colPostDate.OptionsColumn.ReadOnly = True
        Me.colPostDate.Visible = True
        Me.colPostDate.VisibleIndex = 2
        Me.colPostDate.Width = 100
        '
        'colAmount
        '
        Me.colAmount.AppearanceCell.Options.UseTextOptions = True
        Me.colAmount.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colAmount.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAmount.AppearanceHeader.Options.UseFont = True
        Me.colAmount.AppearanceHeader.Options.UseTextOptions = True
        Me.colAmount.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colAmount.FieldName = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.OptionsColumn.AllowEdit = False
        Me.colAmount.OptionsColumn.AllowFocus = False
        Me.colAmount.OptionsColumn.AllowMove = False
        Me.colAmount.OptionsColumn.AllowShowHide = False
        Me.colAmount.OptionsColumn.FixedWidth = True
        Me.colAmount.OptionsColumn.ReadOnly = True
        Me.colAmount.OptionsFilter.AllowAutoFilter = False
        Me.colAmount.OptionsFilter.AllowFilter = False
        Me.colAmount.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, Nothing, "")})
        Me.colAmount.Visible = True
        Me.colAmount.VisibleIndex = 3
        Me.colAmount.Width = 100
        '
        'colCheckType
        '
        Me.colCheckType.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colCheckType.AppearanceHeader.Options.UseFont = True
        Me.colCheckType.FieldName = "CheckType"
        Me.colCheckType.Name = "colCheckType"
        '
        'colHighlight
        '
        Me.colHighlight.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colHighlight.AppearanceHeader.Options.UseFont = True
        Me.colHighlight.FieldName = "Highlight"
        Me.colHighlight.Name = "colHighlight"
        '
        'colCheckSummaryID
        '
        Me.colCheckSummaryID.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colCheckSummaryID.AppearanceHeader.Options.UseFont = True
        Me.colCheckSummaryID.FieldName = "CheckSummaryID"
        Me.colCheckSummaryID.Name = "colCheckSummaryID"
        '
        'colPersonID
        '
        Me.colPersonID.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPersonID.AppearanceHeader.Options.UseFont = True
        Me.colPersonID.Caption = "PersonID"
        Me.colPersonID.FieldName = "PersonID"
        Me.colPersonID.Name = "colPersonID"
        '
        'colIsDirectDepositAuthorized
        '
        Me.colIsDirectDepositAuthorized.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colIsDirectDepositAuthorized.AppearanceHeader.Options.UseFont = True
        Me.colIsDirectDepositAuthorized.Caption = "GridColumn2"
        Me.colIsDirectDepositAuthorized.FieldName = "IsDirectDepositAuthorized"
        Me.colIsDirectDepositAuthorized.Name = "colIsDirectDepositAuthorized"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(15, 57)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl2.TabIndex = 28
        Me.LabelControl2.Text = "Checkbooks"
        '
        'LueCheckBook
        '
        Me.LueCheckBook.EditValue = "Select Checkbook"
        Me.LueCheckBook.Location = New System.Drawing.Point(12, 73)
        Me.LueCheckBook.Name = "LueCheckBook"
        Me.LueCheckBook.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LueCheckBook.Properties.Appearance.Options.UseFont = True
        Me.LueCheckBook.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.LueCheckBook.Properties.AppearanceDropDown.Options.UseFont = True
        Me.LueCheckBook.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LueCheckBook.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.LueCheckBook.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.LueCheckBook.Size = New System.Drawing.Size(408, 20)
        Me.LueCheckBook.TabIndex = 0
        '
        'BtnEmployeeAccountConfig
        '
        Me.BtnEmployeeAccountConfig.Appearance.Options.UseTextOptions = True
        Me.BtnEmployeeAccountConfig.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnEmployeeAccountConfig.Enabled = False
        Me.BtnEmployeeAccountConfig.ImageOptions.Image = My.Resources.Resources.User3_24
        Me.BtnEmployeeAccountConfig.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnEmployeeAccountConfig.Location = New System.Drawing.Point(9, 480)
        Me.BtnEmployeeAccountConfig.Name = "BtnEmployeeAccountConfig"
        Me.BtnEmployeeAccountConfig.Size = New System.Drawing.Size(58, 62)
        Me.BtnEmployeeAccountConfig.TabIndex = 3
        Me.BtnEmployeeAccountConfig.Text = "Employee Account"
        Me.BtnEmployeeAccountConfig.ToolTip = "Employee Backing Account Configuration"
        '
        'BtnBankAccountsConfig
        '
        Me.BtnBankAccountsConfig.Appearance.Options.UseTextOptions = True
        Me.BtnBankAccountsConfig.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnBankAccountsConfig.Enabled = False
        Me.BtnBankAccountsConfig.ImageOptions.Image = My.Resources.Resources.School_24
        Me.BtnBankAccountsConfig.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnBankAccountsConfig.Location = New System.Drawing.Point(429, 58)
        Me.BtnBankAccountsConfig.Name = "BtnBankAccountsConfig"
        Me.BtnBankAccountsConfig.Size = New System.Drawing.Size(103, 36)
        Me.BtnBankAccountsConfig.TabIndex = 1
        Me.BtnBankAccountsConfig.Text = "Configure" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bank Account"
        Me.BtnBankAccountsConfig.ToolTip = "Bank Accounts Configuration"
        '
        'BtnCreateFile
        '
        Me.BtnCreateFile.Appearance.Options.UseTextOptions = True
        Me.BtnCreateFile.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnCreateFile.Enabled = False
        Me.BtnCreateFile.ImageOptions.Image = My.Resources.Resources.checks_batch24
        Me.BtnCreateFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnCreateFile.Location = New System.Drawing.Point(410, 480)
        Me.BtnCreateFile.Name = "BtnCreateFile"
        Me.BtnCreateFile.Size = New System.Drawing.Size(58, 62)
        Me.BtnCreateFile.TabIndex = 7
        Me.BtnCreateFile.Text = "Create ACH File"
        '
        'BtnExit
        '
        Me.BtnExit.Appearance.Options.UseTextOptions = True
        Me.BtnExit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnExit.Location = New System.Drawing.Point(474, 479)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 8
        Me.BtnExit.Text = "Exit"
        '
        'LblSelected
        '
        Me.LblSelected.Location = New System.Drawing.Point(87, 402)
        Me.LblSelected.Name = "LblSelected"
        Me.LblSelected.Size = New System.Drawing.Size(0, 13)
        Me.LblSelected.TabIndex = 31
        '
        'BtnViewNACHAFile
        '
        Me.BtnViewNACHAFile.Appearance.Options.UseTextOptions = True
        Me.BtnViewNACHAFile.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnViewNACHAFile.ImageOptions.Image = My.Resources.Resources.ViewDetails_24
        Me.BtnViewNACHAFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnViewNACHAFile.Location = New System.Drawing.Point(346, 480)
        Me.BtnViewNACHAFile.Name = "BtnViewNACHAFile"
        Me.BtnViewNACHAFile.Size = New System.Drawing.Size(58, 62)
        Me.BtnViewNACHAFile.TabIndex = 6
        Me.BtnViewNACHAFile.Text = "View    ACH File"
        Me.BtnViewNACHAFile.ToolTip = "Select and view a direct deposit NACHA file."
        '
        'BtnCheckAll
        '
        Me.BtnCheckAll.Location = New System.Drawing.Point(229, 800)
        Me.BtnCheckAll.Name = "BtnCheckAll"
        Me.BtnCheckAll.Size = New System.Drawing.Size(75, 23)
        Me.BtnCheckAll.TabIndex = 32
        Me.BtnCheckAll.TabStop = False
        Me.BtnCheckAll.Text = "Check &All"
        '
        'BtnEmployeeList
        '
        Me.BtnEmployeeList.Appearance.Options.UseTextOptions = True
        Me.BtnEmployeeList.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnEmployeeList.ImageOptions.Image = My.Resources.Resources.List_24
        Me.BtnEmployeeList.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnEmployeeList.Location = New System.Drawing.Point(73, 480)
        Me.BtnEmployeeList.Name = "BtnEmployeeList"
        Me.BtnEmployeeList.Size = New System.Drawing.Size(58, 62)
        Me.BtnEmployeeList.TabIndex = 4
        Me.BtnEmployeeList.Text = "Employee List"
        '
        'LblVersion
        '
        Me.LblVersion.Location = New System.Drawing.Point(208, 58)
        Me.LblVersion.Margin = New System.Windows.Forms.Padding(0)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(214, 13)
        Me.LblVersion.TabIndex = 33
        Me.LblVersion.Text = "Version"
        Me.LblVersion.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'BtnPrenote
        '
        Me.BtnPrenote.Appearance.Options.UseTextOptions = True
        Me.BtnPrenote.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnPrenote.ImageOptions.Image = My.Resources.Resources.TextDocumentExport_24
        Me.BtnPrenote.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnPrenote.Location = New System.Drawing.Point(137, 480)
        Me.BtnPrenote.Name = "BtnPrenote"
        Me.BtnPrenote.Size = New System.Drawing.Size(58, 62)
        Me.BtnPrenote.TabIndex = 5
        Me.BtnPrenote.Text = "Employee Prenote"
        '
        'CECheckAll
        '
        Me.CECheckAll.Location = New System.Drawing.Point(41, 36)
        Me.CECheckAll.Name = "CECheckAll"
        Me.CECheckAll.Properties.Caption = ""
        Me.CECheckAll.Size = New System.Drawing.Size(19, 20)
        Me.CECheckAll.TabIndex = 34
        '
        'lblDatabaseVersion
        '
        Me.lblDatabaseVersion.Location = New System.Drawing.Point(208, 41)
        Me.lblDatabaseVersion.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDatabaseVersion.Name = "lblDatabaseVersion"
        Me.lblDatabaseVersion.Size = New System.Drawing.Size(214, 13)
        Me.lblDatabaseVersion.TabIndex = 35
        Me.lblDatabaseVersion.Text = "Version"
        Me.lblDatabaseVersion.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblSchoolName
        '
        Me.lblSchoolName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSchoolName.Location = New System.Drawing.Point(12, 6)
        Me.lblSchoolName.Name = "lblSchoolName"
        Me.lblSchoolName.Size = New System.Drawing.Size(523, 27)
        Me.lblSchoolName.TabIndex = 36
        Me.lblSchoolName.Text = "School Name"
        Me.lblSchoolName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmDirectDepositMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 553)
        Me.Controls.Add(Me.lblSchoolName)
        Me.Controls.Add(Me.lblDatabaseVersion)
        Me.Controls.Add(Me.CECheckAll)
        Me.Controls.Add(Me.BtnPrenote)
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.BtnEmployeeList)
        Me.Controls.Add(Me.BtnCheckAll)
        Me.Controls.Add(Me.BtnViewNACHAFile)
        Me.Controls.Add(Me.LblSelected)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.BtnCreateFile)
        Me.Controls.Add(Me.BtnBankAccountsConfig)
        Me.Controls.Add(Me.BtnEmployeeAccountConfig)
        Me.Controls.Add(Me.LueCheckBook)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.GridControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDirectDepositMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Direct Deposit"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BatchPrintCheckBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PostFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LueCheckBook.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CECheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LueCheckBook As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BtnEmployeeAccountConfig As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnBankAccountsConfig As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCreateFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BatchPrintCheckBindingSource As BindingSource
    Friend WithEvents colPrintCheck As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPayableTo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPostDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAmount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCheckType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHighlight As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCheckSummaryID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CE_PostFlag As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents LblSelected As DevExpress.XtraEditors.LabelControl
    Friend WithEvents colPersonID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirectDepositAuthorized As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BtnViewNACHAFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCheckAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnEmployeeList As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents BtnPrenote As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CECheckAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblDatabaseVersion As Label
    Friend WithEvents lblSchoolName As Label
End Class
