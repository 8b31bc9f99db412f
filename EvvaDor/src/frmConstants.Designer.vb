Partial Class frmConstants
    Inherits SharedLibrary.eForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnBrowseContractFilesPath As EvvaDor.MRButton
    Friend WithEvents txtNewDatabasesPath As SharedLibrary.eTextBox
    Friend WithEvents txtContractFilesPath As SharedLibrary.eTextBox
    Friend WithEvents txtDatabasesBackupPath As SharedLibrary.eTextBox
    Friend WithEvents btnBrowseNewDatabasesPath As EvvaDor.MRButton
    Friend WithEvents txtContractTemplateFile As SharedLibrary.eTextBox
    Friend WithEvents btnBrowseDatabasesBackupPath As EvvaDor.MRButton
    Friend WithEvents btnBrowseContractTemplateFile As EvvaDor.MRButton
    Friend WithEvents btnBrowseAlienationFilesPath As EvvaDor.MRButton
    Friend WithEvents btnBrowseAlienationTemplateFile As EvvaDor.MRButton
    Friend WithEvents txtAlienationFilesPath As SharedLibrary.eTextBox
    Friend WithEvents txtAlienationTemplateFile As SharedLibrary.eTextBox
    Friend WithEvents tpPathesAndTemplates As SharedLibrary.eTabPage
    Friend WithEvents GroupBox1 As SharedLibrary.eGroupBox
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents cboImageStorageType As SharedLibrary.eComboBox
    Friend WithEvents tpGeneral As SharedLibrary.eTabPage
    Friend WithEvents Label18 As SharedLibrary.eControlLabel
    Friend WithEvents btnOK As EvvaDor.MRButton
    Friend WithEvents cboCurrencyFractionsCount As SharedLibrary.eComboBox
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label20 As SharedLibrary.eControlLabel
    Friend WithEvents Label25 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label21 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label24 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents btnApplyBackgoundPicture As EvvaDor.MRButton
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents txtCurrencyFraction As SharedLibrary.eTextBox
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents txtReportPictureHeight As SharedLibrary.eTextBox
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtReportPictureWidth As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents Label5 As SharedLibrary.eControlLabel

    Friend WithEvents txtReportPictureTop As SharedLibrary.eTextBox
    Friend WithEvents Label28 As SharedLibrary.eControlLabel
    Friend WithEvents btnCancel As EvvaDor.MRButton
    Friend WithEvents EControlLabel6 As SharedLibrary.eControlLabel
    Friend WithEvents txtReportPictureLeft As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel8 As SharedLibrary.eControlLabel
    Friend WithEvents ofdContract As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnBrowseBackgroundImage As EvvaDor.MRButton
    Friend WithEvents grpReportPictureDimension As SharedLibrary.eGroupBox
    Friend WithEvents txtCurrencyName As SharedLibrary.eTextBox
    Friend WithEvents cboBackgroundImageStyle As SharedLibrary.eComboBox
    Friend WithEvents tpReportPicture As SharedLibrary.eTabPage
    Friend WithEvents gidReportPictureID As SharedLibrary.eGUIDBox
    Friend WithEvents dbReportPicture As SharedLibrary.DataBinder
    Friend WithEvents cboReportPictureViewMode As SharedLibrary.eComboBox
    Friend WithEvents cboReportPictureAlignment As SharedLibrary.eComboBox
    Friend WithEvents btnBrowseReportPicture As EvvaDor.MRButton
#End Region
End Class
