' Declares the controls of the partial form class frmConstants, which derives from eForm: text
' boxes and MRButton browse buttons for template files and paths, picture viewers, a report-header
' binder with its boxes, and private fields for background-image and binder state.
Imports SharedLibrary
Imports System.Drawing.Printing

Partial Public Class frmConstants
    Inherits eForm
    Friend WithEvents EControlLabel3 As SharedLibrary.eControlLabel
    ''' <summary>
    ''' Because the field is WithEvents, any Handles clause tied to it follows whatever object is
    ''' stored here, so assigning a new control rewires those handlers.
    ''' </summary>
    Friend WithEvents btnBrowseReceiptTemplateFile As MRButton
    Friend WithEvents txtReceiptTemplate As SharedLibrary.eTextBox
    Friend WithEvents btnBrowseSellReceiptTemplate As MRButton
    Friend WithEvents txtSellReceiptTemplate As SharedLibrary.eTextBox
    Friend WithEvents picPicture As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPicture As SharedLibrary.SLPictureViewer
    Friend WithEvents pvPicture As SharedLibrary.SLPictureViewer
    Friend WithEvents chkDisplayReportPicture As SharedLibrary.eCheckBox
    Friend WithEvents grpBackgroundImage As SharedLibrary.eGroupBox
    Friend WithEvents btnBrowseSellContractFilesPath As MRButton
    Friend WithEvents btnBrowseSellContractTemplateFile As MRButton
    Friend WithEvents btnBrowseImagesDefaultPath As MRButton
    Friend WithEvents grpDatabase As SharedLibrary.eGroupBox
    Friend WithEvents grpAlienatons As SharedLibrary.eGroupBox
    Friend WithEvents grpSellContracts As SharedLibrary.eGroupBox
    Friend WithEvents txtSellContractFilesPath As SharedLibrary.eTextBox
    Friend WithEvents txtSellContractTemplateFile As SharedLibrary.eTextBox
    Friend WithEvents lblReportHeader As SharedLibrary.eControlLabel
    Friend WithEvents grpLeases As SharedLibrary.eGroupBox
    Friend WithEvents gidReportHeaderID As SharedLibrary.eGUIDBox
    Friend WithEvents txtReportHeaderNameA As SharedLibrary.eTextBox
    Friend WithEvents btnEditReportHeaderText As MRButton
    ''' <summary>
    ''' The DataBinder sits next to gidReportHeaderID and txtReportHeaderNameA, which suggests the
    ''' report-header fields are edited through this binder rather than read directly.
    ''' </summary>
    Friend WithEvents dbReportHeader As SharedLibrary.DataBinder
    Friend WithEvents chkDisplayReportHeader As SharedLibrary.eCheckBox
    Friend WithEvents btnBrowseRentReceiptTemplate As MRButton
    Friend WithEvents txtRentReceiptTemplate As SharedLibrary.eTextBox
    Friend WithEvents txtImagesPath As SharedLibrary.eTextBox
    Friend WithEvents Label27 As SharedLibrary.eControlLabel
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Private components As System.ComponentModel.IContainer

#Region "Private members"
    ''' <summary>
    ''' Until assigned, Boolean fields start as False, so these flags report no change and no
    ''' initialization.
    ''' </summary>
    Private gBackgroundImageFileChanged As Boolean
    ''' <summary>
    ''' Until assigned, this enum field holds the zero value of BackgroundImageStylesEnum.
    ''' </summary>
    Private gOriginalBackgroundImageStyle As MRConstants.BackgroundImageStylesEnum
    ''' <summary>
    ''' Until assigned, this String field and gReportPictureCacheFileName hold Nothing, not an empty
    ''' string.
    ''' </summary>
    Private gBackgroundImageFileName As String
    Private gIsReportPictureDataBinderInitilized As Boolean
    Private gIsReportHeaderDataBinderInitilized As Boolean
    Private gReportPictureCacheFileName As String

#End Region

End Class
