Imports SharedLibrary
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmContracts
    Inherits MRForm

    ''' <summary>
    ''' These controls and components are declared WithEvents. Any handler in this class whose
    ''' Handles clause names one of these fields is attached to whatever object the field currently
    ''' holds. Assigning a new instance moves the handlers to it, and setting the field to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents gidID As SharedLibrary.eGUIDBox
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents btnCancel As EvvaDor.MRButton
    ''' <summary>
    ''' Private fields are reachable only inside this class, including its other partial
    ''' declarations. The Friend fields can be read and replaced by any code in the same assembly.
    ''' </summary>
    Private WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents btnOK As EvvaDor.MRButton
    Private WithEvents txtTheValue As SharedLibrary.eTextBox
    Private WithEvents txtContractNo As SharedLibrary.eTextBox
    ''' <summary>
    ''' ShowDialog on an OpenFileDialog blocks until the user closes it, and the chosen FileName is
    ''' meaningful only when the returned result is OK.
    ''' </summary>
    Friend WithEvents ofdContract As System.Windows.Forms.OpenFileDialog
    Private WithEvents cboRCON0AGN_ID As SharedLibrary.eComboBox
    Private WithEvents btnCloseContract As EvvaDor.MRButton
    Private WithEvents tpgContract As SharedLibrary.eTabPage
    Friend WithEvents txtRemarks As SharedLibrary.eTextBox
    Private WithEvents btnBrowseContractFile As EvvaDor.MRButton
    Friend WithEvents btnOpenReceive As EvvaDor.MRButton
    Friend WithEvents tpgPayments As SharedLibrary.eTabPage
    Private WithEvents btnOpenContractFile As EvvaDor.MRButton
    Friend WithEvents tcContracts As System.Windows.Forms.TabControl
    Friend WithEvents dbContracts As SharedLibrary.DataBinder
    Friend WithEvents dgPayments As SharedLibrary.eDataGrid
    Friend WithEvents rbMain As EvvaDor.RealtyBrowser
    Private WithEvents btnBuildContractFile As EvvaDor.MRButton
    Private WithEvents lblOwnerName As SharedLibrary.eControlLabel
    Private WithEvents rtbContract As EvvaDor.MRRichTextBox
    Friend WithEvents pnlAgentPicture As SharedLibrary.SLPictureViewer
    Private WithEvents txtPeriod As SharedLibrary.eTextBox
    Friend WithEvents btnPaymentsDistribution As EvvaDor.MRButton
    Friend WithEvents chkPrintChecks As SharedLibrary.eCheckBox
    Friend WithEvents btnPrintReceipt As EvvaDor.MRButton
    Friend WithEvents btnCommit As EvvaDor.MRButton
    Friend WithEvents pnlDialogButtons As System.Windows.Forms.Panel
    Friend WithEvents btnDeletePayments As EvvaDor.MRButton
    Friend WithEvents ilFile As System.Windows.Forms.ImageList
    Friend WithEvents chkIsClosed As SharedLibrary.eCheckBox
    Friend WithEvents btnCommit2 As EvvaDor.MRButton
    Friend WithEvents tpAgentPicture As SharedLibrary.eTabPage
    Friend WithEvents btnGenerateReceipts As EvvaDor.MRButton
    Friend WithEvents pvAgent As SharedLibrary.SLPictureViewer
    Friend WithEvents lblEmployee As SharedLibrary.eControlLabel
    Friend WithEvents picAgent As System.Windows.Forms.PictureBox
    Friend WithEvents cboEmployee As SharedLibrary.eComboBox
    Friend WithEvents gidRCON0BLD_ID As SharedLibrary.eGUIDBox
    Friend WithEvents lblDelegation As SharedLibrary.eControlLabel
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link area is clicked, which is separate from its
    ''' ordinary Click event.
    ''' </summary>
    Private WithEvents lblAgent As System.Windows.Forms.LinkLabel
    Friend WithEvents lblOwnershipType As SharedLibrary.eControlLabel
    Friend WithEvents txtDelegate As SharedLibrary.eTextBox
    Private WithEvents lblValue As SharedLibrary.eControlLabel
    Friend WithEvents pnlContractFile As System.Windows.Forms.Panel
    Friend WithEvents cboOwnerShipType As SharedLibrary.eComboBox
    Friend WithEvents pnlCloseSaveButtons As System.Windows.Forms.Panel
    Friend WithEvents lblUsage As SharedLibrary.eControlLabel
    Friend WithEvents cboUsage As EvvaDor.RealtyUsageComboBox
    Friend WithEvents lblMonthlyRent As System.Windows.Forms.Label
    Private WithEvents txtContractFilePath As SharedLibrary.eTextBox

    ''' <summary>
    ''' The Windows Forms designer puts its non-visual components in this container so they are
    ''' disposed along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The angle-bracketed name is part of the literal text, so anything that replaces it must
    ''' match this exact spelling, brackets included.
    ''' </summary>
    Private Const cBuildingFloorsPhrase As String = "المكونة من <BuildingFloorsCount>"
    ''' <summary>
    ''' These fields hold their type defaults until assigned: Nothing for the string and object
    ''' references, the zero member for both enumerations, and False for the Boolean.
    ''' </summary>
    Private gKeyword As String
    ''' <summary>
    ''' A DataGridTableStyle affects a DataGrid only after it is added to the grid's TableStyles
    ''' collection, and only while its MappingName matches the name of the list the grid is bound
    ''' to.
    ''' </summary>
    Private gGridTableStyle As DataGridTableStyle
    Private gOpenMode As OpenModesEnum
    Private gContractType As ContractTypesEnum
    Private gPaymentsTable As DataTable
    ''' <summary>
    ''' A DataView shows its underlying table's rows live through its own filter and sort, and edits
    ''' made through it are written back to that table.
    ''' </summary>
    Private gPaymentsView As DataView
    Private gCancelClose As Boolean

End Class
