<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEmplyeeList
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
        Me.EmployeeListItemBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colEmployeeName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEmploymentStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEmploymentStatusDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEmployeeSchoolID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMiddleInitial = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDOB = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSchoolID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRoutingNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBankName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNameOnBankAccount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountHolderPhone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIndividualIdentification = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirectDepositAuthorized = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEmployeeAccountConfig = New DevExpress.XtraEditors.SimpleButton()
        Me.CkeShowAll = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmployeeListItemBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkeShowAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.DataSource = Me.EmployeeListItemBindingSource
        Me.GridControl1.Location = New System.Drawing.Point(12, 12)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(566, 470)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'EmployeeListItemBindingSource
        '
        Me.EmployeeListItemBindingSource.DataSource = GetType(Global.PayrollDirectDeposit.Data.EmployeeListItem)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colEmployeeName, Me.colEmploymentStatus, Me.colEmploymentStatusDate, Me.colEmployeeSchoolID, Me.colPersonId, Me.colFirstName, Me.colMiddleInitial, Me.colLastName, Me.colDOB, Me.colSchoolID, Me.colAccountType, Me.colRoutingNumber, Me.colAccountNumber, Me.colBankName, Me.colNameOnBankAccount, Me.colAccountHolderPhone, Me.colIndividualIdentification, Me.colIsDirectDepositAuthorized})
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colEmployeeName, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colEmploymentStatus, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colEmploymentStatusDate, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colEmployeeName
        '
        Me.colEmployeeName.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colEmployeeName.AppearanceCell.Options.UseFont = True
        Me.colEmployeeName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colEmployeeName.AppearanceHeader.Options.UseFont = True
        Me.colEmployeeName.Caption = "Employee Name"
        Me.colEmployeeName.FieldName = "EmployeeName"
        Me.colEmployeeName.Name = "colEmployeeName"
        Me.colEmployeeName.OptionsColumn.AllowEdit = False
        Me.colEmployeeName.OptionsColumn.AllowFocus = False
        Me.colEmployeeName.OptionsColumn.ReadOnly = True
        Me.colEmployeeName.OptionsFilter.AllowFilter = False
        Me.colEmployeeName.SummaryItem.DisplayFormat = "{0} Employees"
        Me.colEmployeeName.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        Me.colEmployeeName.Visible = True
        Me.colEmployeeName.VisibleIndex = 0
        Me.colEmployeeName.Width = 217
        '
        'colEmploymentStatus
        '
        Me.colEmploymentStatus.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colEmploymentStatus.AppearanceCell.Options.UseFont = True
        Me.colEmploymentStatus.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colEmploymentStatus.AppearanceHeader.Options.UseFont = True
        Me.colEmploymentStatus.Caption = "Employment Status"
        Me.colEmploymentStatus.FieldName = "EmploymentStatus"
        Me.colEmploymentStatus.Name = "colEmploymentStatus"
        Me.colEmploymentStatus.OptionsColumn.AllowEdit = False
        Me.colEmploymentStatus.OptionsColumn.AllowFocus = False
        Me.colEmploymentStatus.OptionsColumn.ReadOnly = True
        Me.colEmploymentStatus.OptionsFilter.AllowFilter = False
        Me.colEmploymentStatus.Visible = True
        Me.colEmploymentStatus.VisibleIndex = 1
        Me.colEmploymentStatus.Width = 221
        '
        'colEmploymentStatusDate
        '
        Me.colEmploymentStatusDate.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colEmploymentStatusDate.AppearanceCell.Options.UseFont = True
        Me.colEmploymentStatusDate.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colEmploymentStatusDate.AppearanceHeader.Options.UseFont = True
        Me.colEmploymentStatusDate.Caption = "Status Date"
        Me.colEmploymentStatusDate.FieldName = "EmploymentStatusDate"
        Me.colEmploymentStatusDate.Name = "colEmploymentStatusDate"
        Me.colEmploymentStatusDate.OptionsColumn.AllowEdit = False
        Me.colEmploymentStatusDate.OptionsColumn.AllowFocus = False
        Me.colEmploymentStatusDate.OptionsColumn.FixedWidth = True
        Me.colEmploymentStatusDate.OptionsColumn.ReadOnly = True
        Me.colEmploymentStatusDate.OptionsFilter.AllowFilter = False
        Me.colEmploymentStatusDate.Visible = True
        Me.colEmploymentStatusDate.VisibleIndex = 2
        Me.colEmploymentStatusDate.Width = 100
        '
        'colEmployeeSchoolID
        '
        Me.colEmployeeSchoolID.FieldName = "EmployeeSchoolID"
        Me.colEmployeeSchoolID.Name = "colEmployeeSchoolID"
        '
        'colPersonId
        '
        Me.colPersonId.FieldName = "PersonId"
        Me.colPersonId.Name = "colPersonId"
        '
        'colFirstName
        '
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        '
        'colMiddleInitial
        '
        Me.colMiddleInitial.FieldName = "MiddleInitial"
        Me.colMiddleInitial.Name = "colMiddleInitial"
        '
        'colLastName
        '
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        '
        'colDOB
        '
        Me.colDOB.FieldName = "DOB"
        Me.colDOB.Name = "colDOB"
        '
        'colSchoolID
        '
        Me.colSchoolID.FieldName = "SchoolID"
        Me.colSchoolID.Name = "colSchoolID"
        '
        'colAccountType
        '
        Me.colAccountType.FieldName = "AccountType"
        Me.colAccountType.Name = "colAccountType"
        '
        'colRoutingNumber
        '
        Me.colRoutingNumber.FieldName = "RoutingNumber"
        Me.colRoutingNumber.Name = "colRoutingNumber"
        '
        'colAccountNumber
        '
        Me.colAccountNumber.FieldName = "AccountNumber"
        Me.colAccountNumber.Name = "colAccountNumber"
        '
        'colBankName
        '
        Me.colBankName.FieldName = "BankName"
        Me.colBankName.Name = "colBankName"
        '
        'colNameOnBankAccount
        '
        Me.colNameOnBankAccount.FieldName = "NameOnBankAccount"
        Me.colNameOnBankAccount.Name = "colNameOnBankAccount"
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
        Me.BtnExit.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(520, 488)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 3
        Me.BtnExit.Text = "Exit"
        '
        'BtnEmployeeAccountConfig
        '
        Me.BtnEmployeeAccountConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnEmployeeAccountConfig.Appearance.Options.UseTextOptions = True
        Me.BtnEmployeeAccountConfig.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnEmployeeAccountConfig.Image = My.Resources.Resources.User3_24
        Me.BtnEmployeeAccountConfig.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnEmployeeAccountConfig.Location = New System.Drawing.Point(12, 488)
        Me.BtnEmployeeAccountConfig.Name = "BtnEmployeeAccountConfig"
        Me.BtnEmployeeAccountConfig.Size = New System.Drawing.Size(58, 62)
        Me.BtnEmployeeAccountConfig.TabIndex = 1
        Me.BtnEmployeeAccountConfig.Text = "Employee Account"
        Me.BtnEmployeeAccountConfig.ToolTip = "Employee Banking Account Configuration"
        '
        'CkeShowAll
        '
        Me.CkeShowAll.Location = New System.Drawing.Point(252, 509)
        Me.CkeShowAll.Name = "CkeShowAll"
        Me.CkeShowAll.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CkeShowAll.Properties.Appearance.Options.UseFont = True
        Me.CkeShowAll.Properties.Caption = "Show All"
        Me.CkeShowAll.Size = New System.Drawing.Size(86, 21)
        Me.CkeShowAll.TabIndex = 2
        '
        'FrmEmplyeeList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 562)
        Me.Controls.Add(Me.CkeShowAll)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.BtnEmployeeAccountConfig)
        Me.Controls.Add(Me.GridControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEmplyeeList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Employee List"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmployeeListItemBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkeShowAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnEmployeeAccountConfig As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CkeShowAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents EmployeeListItemBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colEmployeeName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEmploymentStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEmploymentStatusDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEmployeeSchoolID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMiddleInitial As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDOB As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSchoolID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRoutingNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBankName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNameOnBankAccount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAccountHolderPhone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIndividualIdentification As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirectDepositAuthorized As DevExpress.XtraGrid.Columns.GridColumn
End Class
