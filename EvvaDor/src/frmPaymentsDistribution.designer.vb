Partial Class frmPaymentsDistribution
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboDateUnit = New SharedLibrary.eComboBox
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.txtPaymentsInterval = New SharedLibrary.eTextBox
        Me.btnOK = New MRButton
        Me.btnCancel = New MRButton
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.grpPeriods = New SharedLibrary.eGroupBox
        Me.grpPaymentTypes = New SharedLibrary.eGroupBox
        Me.lblPeriodDaysOffset = New SharedLibrary.eControlLabel
        Me.txtPeriodDaysOffset = New SharedLibrary.eTextBox
        Me.rdoBeginOfPeriod = New SharedLibrary.eRadioButton
        Me.rdoEndOfPeriod = New SharedLibrary.eRadioButton
        Me.rdoBeforeBeginOfPeriod = New SharedLibrary.eRadioButton
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.rdoAfterBeginOfPeriod = New SharedLibrary.eRadioButton
        Me.rdoBeforeEndOfPeriod = New SharedLibrary.eRadioButton
        Me.rdoAfterEndOfPeriod = New SharedLibrary.eRadioButton
        Me.grpPeriods.SuspendLayout()
        Me.grpPaymentTypes.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboDateUnit
        '
        Me.cboDateUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateUnit.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboDateUnit.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("يوم", "Day")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("شهر", "Month")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("سنة", "Year"))})
        Me.cboDateUnit.Location = New System.Drawing.Point(16, 18)
        Me.cboDateUnit.Name = "cboDateUnit"
        Me.cboDateUnit.Size = New System.Drawing.Size(129, 21)
        Me.cboDateUnit.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("دفعة كل", "Payment every:")
        Me.Label2.Location = New System.Drawing.Point(194, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 1
        '
        'txtPaymentsInterval
        '
        Me.txtPaymentsInterval.AutoSize = False
        Me.txtPaymentsInterval.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPaymentsInterval.Location = New System.Drawing.Point(148, 18)
        Me.txtPaymentsInterval.Name = "txtPaymentsInterval"
        Me.txtPaymentsInterval.Size = New System.Drawing.Size(40, 21)
        Me.txtPaymentsInterval.TabIndex = 3
        Me.txtPaymentsInterval.Text = "1"
        Me.txtPaymentsInterval.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Integers
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(95, 294)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(10, 294)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label3.Location = New System.Drawing.Point(4, 286)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(270, 2)
        Me.Label3.TabIndex = 5
        '
        'grpPeriods
        '
        Me.grpPeriods.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("فترات الدفع", "Payment Period")
        Me.grpPeriods.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboDateUnit, Me.Label2, Me.txtPaymentsInterval})
        Me.grpPeriods.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpPeriods.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpPeriods.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpPeriods.Location = New System.Drawing.Point(14, 10)
        Me.grpPeriods.Name = "grpPeriods"
        Me.grpPeriods.NoCriteriaValue = 100
        Me.grpPeriods.Size = New System.Drawing.Size(249, 50)
        Me.grpPeriods.TabIndex = 6
        Me.grpPeriods.TabStop = False
        '
        'grpPaymentTypes
        '
        Me.grpPaymentTypes.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ استحقاق الدفعة", "Payment Due Date")
        Me.grpPaymentTypes.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPeriodDaysOffset, Me.txtPeriodDaysOffset, Me.rdoBeginOfPeriod, Me.rdoEndOfPeriod, Me.rdoBeforeBeginOfPeriod, Me.Label1, Me.rdoAfterBeginOfPeriod, Me.rdoBeforeEndOfPeriod, Me.rdoAfterEndOfPeriod})
        Me.grpPaymentTypes.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpPaymentTypes.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpPaymentTypes.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpPaymentTypes.Location = New System.Drawing.Point(14, 69)
        Me.grpPaymentTypes.Name = "grpPaymentTypes"
        Me.grpPaymentTypes.NoCriteriaValue = 100
        Me.grpPaymentTypes.Size = New System.Drawing.Size(249, 209)
        Me.grpPaymentTypes.TabIndex = 7
        Me.grpPaymentTypes.TabStop = False
        '
        'lblPeriodDaysOffset
        '
        Me.lblPeriodDaysOffset.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عدد الأيام", "Margin (days)")
        Me.lblPeriodDaysOffset.Enabled = False
        Me.lblPeriodDaysOffset.Location = New System.Drawing.Point(74, 180)
        Me.lblPeriodDaysOffset.Name = "lblPeriodDaysOffset"
        Me.lblPeriodDaysOffset.Size = New System.Drawing.Size(51, 18)
        Me.lblPeriodDaysOffset.TabIndex = 9
        '
        'txtPeriodDaysOffset
        '
        Me.txtPeriodDaysOffset.Enabled = False
        Me.txtPeriodDaysOffset.Location = New System.Drawing.Point(10, 178)
        Me.txtPeriodDaysOffset.Name = "txtPeriodDaysOffset"
        Me.txtPeriodDaysOffset.Size = New System.Drawing.Size(57, 20)
        Me.txtPeriodDaysOffset.TabIndex = 8
        Me.txtPeriodDaysOffset.Text = ""
        Me.txtPeriodDaysOffset.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Integers
        '
        'rdoBeginOfPeriod
        '
        Me.rdoBeginOfPeriod.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("في بداية فترة الدفع", "At the start of the period")
        Me.rdoBeginOfPeriod.Checked = True
        Me.rdoBeginOfPeriod.CriteriaColumnName = Nothing
        Me.rdoBeginOfPeriod.Location = New System.Drawing.Point(26, 20)
        Me.rdoBeginOfPeriod.Name = "rdoBeginOfPeriod"
        Me.rdoBeginOfPeriod.OptionValue = 0
        Me.rdoBeginOfPeriod.Size = New System.Drawing.Size(209, 21)
        Me.rdoBeginOfPeriod.TabIndex = 0
        Me.rdoBeginOfPeriod.TabStop = True
        '
        'rdoEndOfPeriod
        '
        Me.rdoEndOfPeriod.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("في نهاية فترة الدفع", "At the end of the period")
        Me.rdoEndOfPeriod.CriteriaColumnName = Nothing
        Me.rdoEndOfPeriod.Location = New System.Drawing.Point(25, 44)
        Me.rdoEndOfPeriod.Name = "rdoEndOfPeriod"
        Me.rdoEndOfPeriod.OptionValue = 0
        Me.rdoEndOfPeriod.Size = New System.Drawing.Size(210, 20)
        Me.rdoEndOfPeriod.TabIndex = 0
        '
        'rdoBeforeBeginOfPeriod
        '
        Me.rdoBeforeBeginOfPeriod.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قبل بداية فترة الدفع بأيام", "Before the start of the period")
        Me.rdoBeforeBeginOfPeriod.CriteriaColumnName = Nothing
        Me.rdoBeforeBeginOfPeriod.Location = New System.Drawing.Point(80, 78)
        Me.rdoBeforeBeginOfPeriod.Name = "rdoBeforeBeginOfPeriod"
        Me.rdoBeforeBeginOfPeriod.OptionValue = 0
        Me.rdoBeforeBeginOfPeriod.Size = New System.Drawing.Size(155, 20)
        Me.rdoBeforeBeginOfPeriod.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label1.Location = New System.Drawing.Point(-23, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 2)
        Me.Label1.TabIndex = 5
        '
        'rdoAfterBeginOfPeriod
        '
        Me.rdoAfterBeginOfPeriod.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("بعد بداية فترة الدفع بأيام", "Afterthe start of the period")
        Me.rdoAfterBeginOfPeriod.CriteriaColumnName = Nothing
        Me.rdoAfterBeginOfPeriod.Location = New System.Drawing.Point(80, 101)
        Me.rdoAfterBeginOfPeriod.Name = "rdoAfterBeginOfPeriod"
        Me.rdoAfterBeginOfPeriod.OptionValue = 0
        Me.rdoAfterBeginOfPeriod.Size = New System.Drawing.Size(155, 20)
        Me.rdoAfterBeginOfPeriod.TabIndex = 0
        '
        'rdoBeforeEndOfPeriod
        '
        Me.rdoBeforeEndOfPeriod.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قبل نهاية فترة الدفع بأيام", "Before the end of the period")
        Me.rdoBeforeEndOfPeriod.CriteriaColumnName = Nothing
        Me.rdoBeforeEndOfPeriod.Location = New System.Drawing.Point(80, 124)
        Me.rdoBeforeEndOfPeriod.Name = "rdoBeforeEndOfPeriod"
        Me.rdoBeforeEndOfPeriod.OptionValue = 0
        Me.rdoBeforeEndOfPeriod.Size = New System.Drawing.Size(155, 20)
        Me.rdoBeforeEndOfPeriod.TabIndex = 0
        '
        'rdoAfterEndOfPeriod
        '
        Me.rdoAfterEndOfPeriod.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("بعد نهاية فترة الدفع بأيام", "After the end of teh period")
        Me.rdoAfterEndOfPeriod.CriteriaColumnName = Nothing
        Me.rdoAfterEndOfPeriod.Location = New System.Drawing.Point(80, 147)
        Me.rdoAfterEndOfPeriod.Name = "rdoAfterEndOfPeriod"
        Me.rdoAfterEndOfPeriod.OptionValue = 0
        Me.rdoAfterEndOfPeriod.Size = New System.Drawing.Size(155, 20)
        Me.rdoAfterEndOfPeriod.TabIndex = 0
        '
        'frmPaymentsDistribution
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توزيع الدفعات", "Payments Distribution")
        Me.ClientSize = New System.Drawing.Size(278, 325)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpPaymentTypes, Me.Label3, Me.btnOK, Me.btnCancel, Me.grpPeriods})
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPaymentsDistribution"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.grpPeriods.ResumeLayout(False)
        Me.grpPaymentTypes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As MRButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents rdoAfterEndOfPeriod As SharedLibrary.eRadioButton
    Friend WithEvents rdoBeforeEndOfPeriod As SharedLibrary.eRadioButton
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents rdoAfterBeginOfPeriod As SharedLibrary.eRadioButton
    Friend WithEvents txtPaymentsInterval As SharedLibrary.eTextBox
    Friend WithEvents cboDateUnit As SharedLibrary.eComboBox
    Friend WithEvents grpPeriods As SharedLibrary.eGroupBox
    Friend WithEvents rdoBeforeBeginOfPeriod As SharedLibrary.eRadioButton
    Friend WithEvents grpPaymentTypes As SharedLibrary.eGroupBox
    Friend WithEvents rdoBeginOfPeriod As SharedLibrary.eRadioButton
    Friend WithEvents rdoEndOfPeriod As SharedLibrary.eRadioButton
    Friend WithEvents txtPeriodDaysOffset As SharedLibrary.eTextBox
    Friend WithEvents lblPeriodDaysOffset As SharedLibrary.eControlLabel
End Class
