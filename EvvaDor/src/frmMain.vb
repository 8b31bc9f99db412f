' Declares the fields of the application's main form, which is built on the shared eForm base
' class. The form holds a classic MainMenu and a large set of MRMenuItem fields for records,
' reports, constants, spending, database upkeep and help. It also holds a components container,
' two private state fields, and the Windows message constants needed to recognise a close request
' from the system menu. Every menu field is declared WithEvents, so methods of this class can
' attach to their events with Handles clauses.
Imports SharedLibrary.GeneralRoutines
Imports SharedLibrary.eMessage
Imports SharedLibrary.ReadOnlyPermissions
Imports SharedLibrary.GeneralConstants
Imports SharedLibrary.eArgs
Imports SharedLibrary.eMath
Imports CrystalDecisions.Windows.Forms
Partial Public Class frmMain
    Inherits SharedLibrary.eForm
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' This is the standard Windows Forms component container. Components registered in it can be
    ''' disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' In Visual Basic, assigning a new object to a WithEvents field detaches Handles-bound methods
    ''' from the old item and attaches them to the new one. Friend access exposes these fields to
    ''' the whole assembly.
    ''' </summary>
    Friend WithEvents mnuNewFlat As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewShop As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewOffice As EvvaDor.MRMenuItem
    Friend WithEvents mnuReceiptFreeReceiveReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuHelpTemplateParamters As EvvaDor.MRMenuItem
    Friend WithEvents MenuItem3 As EvvaDor.MRMenuItem

    ''' <summary>
    ''' This is the older Windows Forms menu bar. The top-level MRMenuItem fields below are its
    ''' entries.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu

    Friend WithEvents mnuBuildings As EvvaDor.MRMenuItem
    Friend WithEvents mnuTree As EvvaDor.MRMenuItem
    Friend WithEvents mnuAgents As EvvaDor.MRMenuItem
    Friend WithEvents mnuOwners As EvvaDor.MRMenuItem
    Friend WithEvents mnuWindows As EvvaDor.MRMenuItem

    Friend WithEvents mnuReports As EvvaDor.MRMenuItem
    Friend WithEvents mnuAgentsReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuBadAgents As EvvaDor.MRMenuItem
    Friend WithEvents mnuBuildingReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuFlatsReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuOwnersReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuConstants As EvvaDor.MRMenuItem
    Friend WithEvents mnuGeneralConstants As EvvaDor.MRMenuItem
    Friend WithEvents mnuAccountStatmentReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuHelp As EvvaDor.MRMenuItem
    Friend WithEvents mnuAbout As EvvaDor.MRMenuItem
    Friend WithEvents mnuNationalities As EvvaDor.MRMenuItem
    Friend WithEvents mnuWarningTypes As EvvaDor.MRMenuItem
    Friend WithEvents mnuBuildingsForm As EvvaDor.MRMenuItem


#End Region
    ''' <summary>
    ''' This is kept as a plain 32-bit integer rather than an Image object.
    ''' </summary>
    Private ghBackgroundImage As Int32
    ''' <summary>
    ''' Dim at class level makes this field Private, like the field above.
    ''' </summary>
    Dim gIsMenuDirty As Boolean
    ''' <summary>
    ''' WM_SYSCOMMAND is the Windows message sent when the user picks a command from the window menu
    ''' or title-bar buttons.
    ''' </summary>
    Private Const WM_SYSCOMMAND As Integer = &H112
    ''' <summary>
    ''' SC_CLOSE is the wParam of WM_SYSCOMMAND for a close request. The system uses the low four
    ''' bits of that wParam, so it is compared against this value after masking with &amp;HF0.
    ''' </summary>
    Private Const SC_CLOSE As Integer = &HF060
    Friend WithEvents mnuFlatsForm As EvvaDor.MRMenuItem
    Friend WithEvents mnuShopsForm As EvvaDor.MRMenuItem
    Friend WithEvents mnuShopsReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuOfficesReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuContractsReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuBells As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewAgent As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllAgents As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewOwner As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllOwners As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewWarning As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllWarnings As EvvaDor.MRMenuItem
    Friend WithEvents mnuShowOfficesForm As EvvaDor.MRMenuItem
    Friend WithEvents mnuPaymentsReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewAlienation As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllAlienations As EvvaDor.MRMenuItem
    ''' <summary>
    ''' These entries cover switching, creating, backing up, restoring, compacting and repairing the
    ''' database.
    ''' </summary>
    Friend WithEvents mnuChangeDatabase As EvvaDor.MRMenuItem
    Friend WithEvents mnuCreateNewDatabase As EvvaDor.MRMenuItem
    Friend WithEvents mnuGeneralInfoSeparator As EvvaDor.MRMenuItem
    Friend WithEvents mnuBackupOnDiskettes As EvvaDor.MRMenuItem
    Friend WithEvents mnuRestoreFromDiskettes As EvvaDor.MRMenuItem
    Friend WithEvents mnuPapers As EvvaDor.MRMenuItem
    Friend WithEvents mnuSpendDestinations As EvvaDor.MRMenuItem
    Friend WithEvents mnuInformations As EvvaDor.MRMenuItem
    Friend WithEvents mnuBackUp As EvvaDor.MRMenuItem
    ''' <summary>
    ''' The separator entries are declared as MRMenuItem like any other item, so they carry the same
    ''' WithEvents wiring.
    ''' </summary>
    Friend WithEvents mnuSeparator1 As EvvaDor.MRMenuItem
    Friend WithEvents MenuItem9 As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator2 As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator3 As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator8 As EvvaDor.MRMenuItem
    Friend WithEvents mnuCurrentDatabase As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator9 As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator10 As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator11 As EvvaDor.MRMenuItem
    Friend WithEvents MenuItem7 As EvvaDor.MRMenuItem
    Friend WithEvents mnuBalanceReport As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator12 As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllSpendDestinations As EvvaDor.MRMenuItem
    Friend WithEvents MenuItem6 As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewSpendDestination As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator13 As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllSpendReport As EvvaDor.MRMenuItem
    Friend WithEvents MenuItem1 As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllSpend As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator14 As EvvaDor.MRMenuItem
    Friend WithEvents mnuAllSpendBills As EvvaDor.MRMenuItem
    Friend WithEvents mnuNewSpendBill As EvvaDor.MRMenuItem
    Friend WithEvents MenuItem2 As EvvaDor.MRMenuItem
    Friend WithEvents mnuSpend As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator15 As EvvaDor.MRMenuItem
    ''' <summary>
    ''' This field holds the entry for changing the password.
    ''' </summary>
    Friend WithEvents mnuChangePassword As EvvaDor.MRMenuItem
    Friend WithEvents mnuCompactAndRepairDatabase As EvvaDor.MRMenuItem
    Friend WithEvents mnuSeparator7 As EvvaDor.MRMenuItem

End Class
