<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEmployeeAccountSetup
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
        Me.lblHeader = New DevExpress.XtraEditors.LabelControl()
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
        Me.TERoutingNumber = New DevExpress.XtraEditors.TextEdit()
        Me.TEAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.TENameOnAccount = New DevExpress.XtraEditors.TextEdit()
        Me.TEBankName = New DevExpress.XtraEditors.TextEdit()
        Me.TEAcountHolderPhone = New DevExpress.XtraEditors.TextEdit()
        Me.BtnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.TEIdentificationNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERoutingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TENameOnAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEBankName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEAcountHolderPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEIdentificationNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.lblHeader.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Appearance.Options.UseBackColor = True
        Me.lblHeader.Appearance.Options.UseFont = True
        Me.lblHeader.Appearance.Options.UseTextOptions = True
        Me.lblHeader.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblHeader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblHeader.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblHeader.Location = New System.Drawing.Point(12, 12)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Padding = New System.Windows.Forms.Padding(3)
        Me.lblHeader.Size = New System.Drawing.Size(510, 26)
        Me.lblHeader.TabIndex = 10
        Me.lblHeader.UseMnemonic = False
        '
        'RadioGroup1
        '
        Me.RadioGroup1.EditValue = 0
        Me.RadioGroup1.Location = New System.Drawing.Point(13, 54)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioGroup1.Properties.Appearance.Options.UseFont = True
        Me.RadioGroup1.Properties.Columns = 2
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Checking"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Savings")})
        Me.RadioGroup1.Size = New System.Drawing.Size(179, 29)
        Me.RadioGroup1.TabIndex = 0
        '
        'TERoutingNumber
        '
        Me.TERoutingNumber.Location = New System.Drawing.Point(213, 63)
        Me.TERoutingNumber.Name = "TERoutingNumber"
        Me.TERoutingNumber.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TERoutingNumber.Properties.Mask.EditMask = "[0-9]{1,9}"
        Me.TERoutingNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TERoutingNumber.Properties.MaxLength = 9
        Me.TERoutingNumber.Size = New System.Drawing.Size(144, 20)
        Me.TERoutingNumber.TabIndex = 1
        '
        'TEAccountNumber
        '
        Me.TEAccountNumber.Location = New System.Drawing.Point(378, 63)
        Me.TEAccountNumber.Name = "TEAccountNumber"
        Me.TEAccountNumber.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TEAccountNumber.Properties.MaxLength = 17
        Me.TEAccountNumber.Size = New System.Drawing.Size(144, 20)
        Me.TEAccountNumber.TabIndex = 2
        '
        'TENameOnAccount
        '
        Me.TENameOnAccount.Location = New System.Drawing.Point(296, 104)
        Me.TENameOnAccount.Name = "TENameOnAccount"
        Me.TENameOnAccount.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TENameOnAccount.Properties.MaxLength = 31
        Me.TENameOnAccount.Size = New System.Drawing.Size(226, 20)
        Me.TENameOnAccount.TabIndex = 4
        '
        'TEBankName
        '
        Me.TEBankName.Location = New System.Drawing.Point(13, 104)
        Me.TEBankName.Name = "TEBankName"
        Me.TEBankName.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TEBankName.Properties.MaxLength = 50
        Me.TEBankName.Size = New System.Drawing.Size(264, 20)
        Me.TEBankName.TabIndex = 3
        '
        'TEAcountHolderPhone
        '
        Me.TEAcountHolderPhone.Location = New System.Drawing.Point(12, 145)
        Me.TEAcountHolderPhone.Name = "TEAcountHolderPhone"
        Me.TEAcountHolderPhone.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TEAcountHolderPhone.Properties.MaxLength = 20
        Me.TEAcountHolderPhone.Size = New System.Drawing.Size(135, 20)
        Me.TEAcountHolderPhone.TabIndex = 5
        '
        'BtnDelete
        '
        Me.BtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDelete.Appearance.Options.UseTextOptions = True
        Me.BtnDelete.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnDelete.ImageOptions.Image = My.Resources.Resources.RedDelete_24
        Me.BtnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnDelete.Location = New System.Drawing.Point(12, 171)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(58, 62)
        Me.BtnDelete.TabIndex = 7
        Me.BtnDelete.Text = "Delete"
        Me.BtnDelete.ToolTip = "Delete Direct Deposit information for this employee"
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Appearance.Options.UseTextOptions = True
        Me.BtnSave.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnSave.ImageOptions.Image = My.Resources.Resources.GreenCheckmark_24
        Me.BtnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnSave.Location = New System.Drawing.Point(400, 171)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(58, 62)
        Me.BtnSave.TabIndex = 8
        Me.BtnSave.Text = "Save"
        Me.BtnSave.ToolTip = "Save Direct Deposit information for this employee"
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.Appearance.Options.UseTextOptions = True
        Me.BtnExit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnExit.Location = New System.Drawing.Point(464, 171)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 9
        Me.BtnExit.Text = "Exit"
        Me.BtnExit.ToolTip = "Exit This Screen"
        '
        'TEIdentificationNumber
        '
        Me.TEIdentificationNumber.Location = New System.Drawing.Point(164, 145)
        Me.TEIdentificationNumber.Name = "TEIdentificationNumber"
        Me.TEIdentificationNumber.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TEIdentificationNumber.Properties.Mask.EditMask = "[a-zA-Z0-9]{0,15}"
        Me.TEIdentificationNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TEIdentificationNumber.Properties.MaxLength = 15
        Me.TEIdentificationNumber.Size = New System.Drawing.Size(161, 20)
        Me.TEIdentificationNumber.TabIndex = 6
        Me.TEIdentificationNumber.ToolTip = "Optional Employee Identification number. Only letters and numbers allowed"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(215, 48)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(103, 13)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "Bank Routing Number"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(14, 89)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(53, 13)
        Me.LabelControl2.TabIndex = 11
        Me.LabelControl2.Text = "Bank Name"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(166, 130)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(159, 13)
        Me.LabelControl3.TabIndex = 11
        Me.LabelControl3.Text = "Optional: Individual Identification"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(381, 47)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(105, 13)
        Me.LabelControl4.TabIndex = 11
        Me.LabelControl4.Text = "Bank Account Number"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(298, 89)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl5.TabIndex = 11
        Me.LabelControl5.Text = "Name on Bank Account"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(14, 130)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(106, 13)
        Me.LabelControl6.TabIndex = 11
        Me.LabelControl6.Text = "Account Holder Phone"
        '
        'FrmEmployeeAccountSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 246)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.TEIdentificationNumber)
        Me.Controls.Add(Me.TEAcountHolderPhone)
        Me.Controls.Add(Me.TEBankName)
        Me.Controls.Add(Me.TENameOnAccount)
        Me.Controls.Add(Me.TEAccountNumber)
        Me.Controls.Add(Me.TERoutingNumber)
        Me.Controls.Add(Me.RadioGroup1)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEmployeeAccountSetup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Employee Direct Deposit Configuration"
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERoutingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TENameOnAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEBankName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEAcountHolderPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEIdentificationNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblHeader As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents TERoutingNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TEAccountNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TENameOnAccount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TEBankName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TEAcountHolderPhone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BtnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TEIdentificationNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
End Class
