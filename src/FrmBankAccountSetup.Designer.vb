<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBankAccountSetup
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
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TEComment = New DevExpress.XtraEditors.TextEdit()
        Me.TEBankName = New DevExpress.XtraEditors.TextEdit()
        Me.TENameOnAccount = New DevExpress.XtraEditors.TextEdit()
        Me.TERoutingNumber = New DevExpress.XtraEditors.TextEdit()
        Me.TECompanyID = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LblHeader = New DevExpress.XtraEditors.LabelControl()
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TEAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.CkeIsOffsetAccount = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.TEComment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEBankName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TENameOnAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERoutingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TECompanyID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkeIsOffsetAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.Appearance.Options.UseTextOptions = True
        Me.BtnExit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnExit.Location = New System.Drawing.Point(464, 173)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 10
        Me.BtnExit.Text = "Exit"
        Me.BtnExit.ToolTip = "Exit This Screen"
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Appearance.Options.UseTextOptions = True
        Me.BtnSave.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnSave.Enabled = False
        Me.BtnSave.ImageOptions.Image = My.Resources.Resources.GreenCheckmark_24
        Me.BtnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnSave.Location = New System.Drawing.Point(400, 173)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(58, 62)
        Me.BtnSave.TabIndex = 9
        Me.BtnSave.Text = "Save"
        Me.BtnSave.ToolTip = "Saves Direct Deposit Information for this Checkbook"
        '
        'BtnDelete
        '
        Me.BtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDelete.Appearance.Options.UseTextOptions = True
        Me.BtnDelete.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnDelete.Enabled = False
        Me.BtnDelete.ImageOptions.Image = My.Resources.Resources.RedDelete_24
        Me.BtnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnDelete.Location = New System.Drawing.Point(336, 173)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(58, 62)
        Me.BtnDelete.TabIndex = 8
        Me.BtnDelete.Text = "Delete"
        Me.BtnDelete.ToolTip = "Deletes Direct Deposit Information for this Checkbook"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(13, 131)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(45, 13)
        Me.LabelControl3.TabIndex = 40
        Me.LabelControl3.Text = "Comment"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(186, 48)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(53, 13)
        Me.LabelControl1.TabIndex = 41
        Me.LabelControl1.Text = "Bank Name"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(258, 89)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl5.TabIndex = 43
        Me.LabelControl5.Text = "Name on Bank Account"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(389, 48)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(77, 13)
        Me.LabelControl7.TabIndex = 44
        Me.LabelControl7.Text = "Routing Number"
        '
        'TEComment
        '
        Me.TEComment.Location = New System.Drawing.Point(11, 146)
        Me.TEComment.Name = "TEComment"
        Me.TEComment.Properties.MaxLength = 150
        Me.TEComment.Size = New System.Drawing.Size(510, 20)
        Me.TEComment.TabIndex = 6
        '
        'TEBankName
        '
        Me.TEBankName.Location = New System.Drawing.Point(182, 63)
        Me.TEBankName.Name = "TEBankName"
        Me.TEBankName.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TEBankName.Properties.MaxLength = 50
        Me.TEBankName.Size = New System.Drawing.Size(195, 20)
        Me.TEBankName.TabIndex = 1
        '
        'TENameOnAccount
        '
        Me.TENameOnAccount.Location = New System.Drawing.Point(255, 104)
        Me.TENameOnAccount.Name = "TENameOnAccount"
        Me.TENameOnAccount.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TENameOnAccount.Properties.MaxLength = 31
        Me.TENameOnAccount.Size = New System.Drawing.Size(264, 20)
        Me.TENameOnAccount.TabIndex = 5
        '
        'TERoutingNumber
        '
        Me.TERoutingNumber.Location = New System.Drawing.Point(386, 63)
        Me.TERoutingNumber.Name = "TERoutingNumber"
        Me.TERoutingNumber.Properties.Mask.EditMask = "[0-9]{1,9}"
        Me.TERoutingNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TERoutingNumber.Properties.MaxLength = 9
        Me.TERoutingNumber.Size = New System.Drawing.Size(136, 20)
        Me.TERoutingNumber.TabIndex = 2
        '
        'TECompanyID
        '
        Me.TECompanyID.EditValue = ""
        Me.TECompanyID.Location = New System.Drawing.Point(146, 104)
        Me.TECompanyID.Name = "TECompanyID"
        Me.TECompanyID.Properties.Mask.EditMask = "[0-9]{1,10}"
        Me.TECompanyID.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TECompanyID.Properties.MaxLength = 10
        Me.TECompanyID.Size = New System.Drawing.Size(103, 20)
        Me.TECompanyID.TabIndex = 4
        Me.TECompanyID.ToolTip = "10-digit Company ID Number assigned by bank."
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(149, 89)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(99, 13)
        Me.LabelControl8.TabIndex = 41
        Me.LabelControl8.Text = "Company ID Number"
        '
        'LblHeader
        '
        Me.LblHeader.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.LblHeader.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHeader.Appearance.Options.UseBackColor = True
        Me.LblHeader.Appearance.Options.UseFont = True
        Me.LblHeader.Appearance.Options.UseTextOptions = True
        Me.LblHeader.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LblHeader.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LblHeader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LblHeader.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.LblHeader.Location = New System.Drawing.Point(13, 12)
        Me.LblHeader.Name = "LblHeader"
        Me.LblHeader.Size = New System.Drawing.Size(509, 26)
        Me.LblHeader.TabIndex = 46
        '
        'RadioGroup1
        '
        Me.RadioGroup1.EditValue = 0
        Me.RadioGroup1.Location = New System.Drawing.Point(11, 54)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioGroup1.Properties.Appearance.Options.UseFont = True
        Me.RadioGroup1.Properties.Columns = 2
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Checking"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Savings")})
        Me.RadioGroup1.Size = New System.Drawing.Size(165, 29)
        Me.RadioGroup1.TabIndex = 0
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(13, 89)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(105, 13)
        Me.LabelControl4.TabIndex = 48
        Me.LabelControl4.Text = "Bank Account Number"
        '
        'TEAccountNumber
        '
        Me.TEAccountNumber.Location = New System.Drawing.Point(11, 104)
        Me.TEAccountNumber.Name = "TEAccountNumber"
        Me.TEAccountNumber.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TEAccountNumber.Properties.MaxLength = 17
        Me.TEAccountNumber.Size = New System.Drawing.Size(129, 20)
        Me.TEAccountNumber.TabIndex = 3
        '
        'CkeIsOffsetAccount
        '
        Me.CkeIsOffsetAccount.Location = New System.Drawing.Point(11, 173)
        Me.CkeIsOffsetAccount.Name = "CkeIsOffsetAccount"
        Me.CkeIsOffsetAccount.Properties.Caption = "Include As Offset Account"
        Me.CkeIsOffsetAccount.Size = New System.Drawing.Size(156, 20)
        Me.CkeIsOffsetAccount.TabIndex = 7
        Me.CkeIsOffsetAccount.ToolTip = "Default is unchecked for an unbalanced NACHA file.  If your bank requires a balan" &
    "ced NACHA file, check this box."
        '
        'FrmBankAccountSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 247)
        Me.Controls.Add(Me.CkeIsOffsetAccount)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.TEAccountNumber)
        Me.Controls.Add(Me.RadioGroup1)
        Me.Controls.Add(Me.LblHeader)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.TEComment)
        Me.Controls.Add(Me.TECompanyID)
        Me.Controls.Add(Me.TEBankName)
        Me.Controls.Add(Me.TENameOnAccount)
        Me.Controls.Add(Me.TERoutingNumber)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnDelete)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBankAccountSetup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bank Account Direct Deposit Configuration"
        CType(Me.TEComment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEBankName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TENameOnAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERoutingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TECompanyID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkeIsOffsetAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TEComment As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TEBankName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TENameOnAccount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TERoutingNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TECompanyID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblHeader As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TEAccountNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CkeIsOffsetAccount As DevExpress.XtraEditors.CheckEdit
End Class
