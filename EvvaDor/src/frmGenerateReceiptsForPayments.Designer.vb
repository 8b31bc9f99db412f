Partial Public Class frmGenerateReceiptsForPayments

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnOK As SharedLibrary.eButton
    Friend WithEvents btnCancel As SharedLibrary.eButton
    Friend WithEvents rdoGenerateForAllPayments As SharedLibrary.eRadioButton
    Friend WithEvents grpGenerationOptions As SharedLibrary.eGroupBox
    Friend WithEvents txtBankName As SharedLibrary.eTextBox
    Friend WithEvents grpPaymentType As SharedLibrary.eGroupBox
    Friend WithEvents rdoGenerateForUnreceiptedPayments As SharedLibrary.eRadioButton
    Friend WithEvents rdoCash As SharedLibrary.eRadioButton
    Friend WithEvents rdoChecks As SharedLibrary.eRadioButton
    Friend WithEvents txtFirstCheckNo As SharedLibrary.eTextBox
    Friend WithEvents lblFirstCheckNo As SharedLibrary.eControlLabel
    Friend WithEvents lblBankName As SharedLibrary.eControlLabel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.rdoGenerateForAllPayments = New SharedLibrary.eRadioButton
        Me.rdoGenerateForUnreceiptedPayments = New SharedLibrary.eRadioButton
        Me.grpGenerationOptions = New SharedLibrary.eGroupBox
        Me.grpPaymentType = New SharedLibrary.eGroupBox
        Me.lblFirstCheckNo = New SharedLibrary.eControlLabel
        Me.txtFirstCheckNo = New SharedLibrary.eTextBox
        Me.rdoCash = New SharedLibrary.eRadioButton
        Me.rdoChecks = New SharedLibrary.eRadioButton
        Me.txtBankName = New SharedLibrary.eTextBox
        Me.lblBankName = New SharedLibrary.eControlLabel
        Me.btnCancel = New SharedLibrary.eButton
        Me.btnOK = New SharedLibrary.eButton
        Me.grpGenerationOptions.SuspendLayout()
        Me.grpPaymentType.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoGenerateForAllPayments
        '
        Me.rdoGenerateForAllPayments.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توليد لكل الدفعات (استبدال الوصولات غير المدفوعة)", "Generate for all payments (replace unpaid receipts)")
        Me.rdoGenerateForAllPayments.CriteriaColumnName = Nothing
        Me.rdoGenerateForAllPayments.Location = New System.Drawing.Point(8, 16)
        Me.rdoGenerateForAllPayments.Name = "rdoGenerateForAllPayments"
        Me.rdoGenerateForAllPayments.OptionValue = 0
        Me.rdoGenerateForAllPayments.Size = New System.Drawing.Size(264, 24)
        Me.rdoGenerateForAllPayments.TabIndex = 0
        '
        'rdoGenerateForUnreceiptedPayments
        '
        Me.rdoGenerateForUnreceiptedPayments.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("فقط للدفعات التي ليس لها وصل", "Only for payments with no receipt")
        Me.rdoGenerateForUnreceiptedPayments.Checked = True
        Me.rdoGenerateForUnreceiptedPayments.CriteriaColumnName = Nothing
        Me.rdoGenerateForUnreceiptedPayments.Location = New System.Drawing.Point(24, 40)
        Me.rdoGenerateForUnreceiptedPayments.Name = "rdoGenerateForUnreceiptedPayments"
        Me.rdoGenerateForUnreceiptedPayments.OptionValue = 0
        Me.rdoGenerateForUnreceiptedPayments.Size = New System.Drawing.Size(248, 24)
        Me.rdoGenerateForUnreceiptedPayments.TabIndex = 1
        Me.rdoGenerateForUnreceiptedPayments.TabStop = True
        '
        'grpGenerationOptions
        '
        Me.grpGenerationOptions.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("خيارات التوليد", "Generation Options")
        Me.grpGenerationOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoGenerateForUnreceiptedPayments, Me.rdoGenerateForAllPayments})
        Me.grpGenerationOptions.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpGenerationOptions.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpGenerationOptions.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpGenerationOptions.Location = New System.Drawing.Point(8, 8)
        Me.grpGenerationOptions.Name = "grpGenerationOptions"
        Me.grpGenerationOptions.NoCriteriaValue = 100
        Me.grpGenerationOptions.Size = New System.Drawing.Size(280, 72)
        Me.grpGenerationOptions.TabIndex = 0
        Me.grpGenerationOptions.TabStop = False
        '
        'grpPaymentType
        '
        Me.grpPaymentType.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طريقة الدفع", "Payment Type")
        Me.grpPaymentType.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFirstCheckNo, Me.txtFirstCheckNo, Me.rdoCash, Me.rdoChecks, Me.txtBankName, Me.lblBankName})
        Me.grpPaymentType.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpPaymentType.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpPaymentType.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpPaymentType.Location = New System.Drawing.Point(8, 88)
        Me.grpPaymentType.Name = "grpPaymentType"
        Me.grpPaymentType.NoCriteriaValue = 100
        Me.grpPaymentType.Size = New System.Drawing.Size(280, 136)
        Me.grpPaymentType.TabIndex = 1
        Me.grpPaymentType.TabStop = False
        '
        'lblFirstCheckNo
        '
        Me.lblFirstCheckNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم أول شيك", "First check No.")
        Me.lblFirstCheckNo.Location = New System.Drawing.Point(152, 75)
        Me.lblFirstCheckNo.Name = "lblFirstCheckNo"
        Me.lblFirstCheckNo.Size = New System.Drawing.Size(80, 14)
        Me.lblFirstCheckNo.TabIndex = 2
        '
        'txtFirstCheckNo
        '
        Me.txtFirstCheckNo.Location = New System.Drawing.Point(48, 72)
        Me.txtFirstCheckNo.Name = "txtFirstCheckNo"
        Me.txtFirstCheckNo.TabIndex = 2
        Me.txtFirstCheckNo.Text = ""
        '
        'rdoCash
        '
        Me.rdoCash.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نقداً", "Cash")
        Me.rdoCash.CriteriaColumnName = Nothing
        Me.rdoCash.Location = New System.Drawing.Point(176, 24)
        Me.rdoCash.Name = "rdoCash"
        Me.rdoCash.OptionValue = 0
        Me.rdoCash.Size = New System.Drawing.Size(96, 24)
        Me.rdoCash.TabIndex = 0
        '
        'rdoChecks
        '
        Me.rdoChecks.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("شيكات", "Checks")
        Me.rdoChecks.Checked = True
        Me.rdoChecks.CriteriaColumnName = Nothing
        Me.rdoChecks.Location = New System.Drawing.Point(176, 48)
        Me.rdoChecks.Name = "rdoChecks"
        Me.rdoChecks.OptionValue = 0
        Me.rdoChecks.Size = New System.Drawing.Size(96, 24)
        Me.rdoChecks.TabIndex = 1
        Me.rdoChecks.TabStop = True
        '
        'txtBankName
        '
        Me.txtBankName.Location = New System.Drawing.Point(48, 104)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.TabIndex = 3
        Me.txtBankName.Text = ""
        '
        'lblBankName
        '
        Me.lblBankName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم البنك", "Bank name")
        Me.lblBankName.Location = New System.Drawing.Point(152, 106)
        Me.lblBankName.Name = "lblBankName"
        Me.lblBankName.Size = New System.Drawing.Size(80, 14)
        Me.lblBankName.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(8, 232)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(96, 232)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 2
        '
        'frmGenerateReceiptsForPayments
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توليد وصولات", "Generate Receipts")
        Me.ClientSize = New System.Drawing.Size(296, 270)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.grpPaymentType, Me.grpGenerationOptions, Me.btnOK})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGenerateReceiptsForPayments"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.grpGenerationOptions.ResumeLayout(False)
        Me.grpPaymentType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
