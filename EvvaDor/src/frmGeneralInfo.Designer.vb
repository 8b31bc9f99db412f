Partial Public Class frmGeneralInfo
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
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
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents txtApplicationFileName As SharedLibrary.eTextBox
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents btnClose As MRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtApplicationFileName = New SharedLibrary.eTextBox
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.btnClose = New MRButton
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.SuspendLayout()
        '
        'txtApplicationFileName
        '
        Me.txtApplicationFileName.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtApplicationFileName.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcString
        Me.txtApplicationFileName.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.txtApplicationFileName.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.txtApplicationFileName.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.ShortDate
        Me.txtApplicationFileName.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
        Me.txtApplicationFileName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtApplicationFileName.Location = New System.Drawing.Point(11, 20)
        Me.txtApplicationFileName.Name = "txtApplicationFileName"
        Me.txtApplicationFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtApplicationFileName.Size = New System.Drawing.Size(330, 21)
        Me.txtApplicationFileName.TabIndex = 0
        Me.txtApplicationFileName.Text = ""
        Me.txtApplicationFileName.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم ومسار البرنامج", "Application file name")
        Me.Label1.Location = New System.Drawing.Point(344, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 14)
        Me.Label1.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إغلاق", "Close")
        Me.btnClose.Location = New System.Drawing.Point(188, 68)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label2.Location = New System.Drawing.Point(8, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(435, 2)
        Me.Label2.TabIndex = 3
        '
        'frmGeneralInfo
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معلومات عامة", "General Information")
        Me.ClientSize = New System.Drawing.Size(449, 96)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.btnClose, Me.Label1, Me.txtApplicationFileName})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmGeneralInfo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub

End Class
