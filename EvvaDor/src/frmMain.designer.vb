Imports SharedLibrary

Partial Class frmMain
    Inherits SharedLibrary.eForm

    Friend WithEvents mnuGeneralInfo As MRMenuItem
    Friend WithEvents mnuSalesReport As MRMenuItem
    Friend WithEvents mnuOpenExceptionLogFile As MRMenuItem
    Friend WithEvents mnuOpenExceptionLogFileSeparator As MRMenuItem
    Friend WithEvents mnuChangeLanguage As MRMenuItem
    Friend WithEvents mnuBuildingSites As MRMenuItem
    Friend WithEvents MenuItem11 As MRMenuItem
    Friend WithEvents mnuBuildingStates As MRMenuItem
    Friend WithEvents mnuNewRentContract As MRMenuItem
    Friend WithEvents mnuAllRentContracts As MRMenuItem
    Friend WithEvents mnuIDTypes As MRMenuItem
    Friend WithEvents MenuItem5 As MRMenuItem
    Friend WithEvents mnuNewBuyContract As MRMenuItem
    Friend WithEvents mnuOpenedBuyContracts As MRMenuItem
    Friend WithEvents mnuDocumentTypes As MRMenuItem
    Friend WithEvents mnuClosedBuyContracts As MRMenuItem
    Friend WithEvents mnuAllBuyContracts As MRMenuItem
    Friend WithEvents mnuContracts As MRMenuItem
    Friend WithEvents mnuOpenedRentContracts As MRMenuItem
    Friend WithEvents mnuDefinedDocumentSeparator As MRMenuItem
    Friend WithEvents mnuClosedRentContracts As MRMenuItem
    Friend WithEvents mnuRentReceive As MRMenuItem
    Friend WithEvents mnuBuyReceive As MRMenuItem
    Friend WithEvents MenuItem8 As MRMenuItem
    Friend WithEvents mnuRentReceiveReport As MRMenuItem
    Friend WithEvents mnuGenerateRentReceive As MRMenuItem
    Friend WithEvents mnuAllRentReceiveBills As MRMenuItem
    Friend WithEvents mnuConstSeparator As MRMenuItem
    Friend WithEvents mnuNewRentReceiveBill As MRMenuItem
    Friend WithEvents MenuItem10 As MRMenuItem
    Friend WithEvents mnuNewBuyReceiveBill As MRMenuItem
    Friend WithEvents mnuAllBuyReceiveBills As MRMenuItem
    Friend WithEvents mnuEmployees As MRMenuItem
    Friend WithEvents mnuGenerateBuyReceive As MRMenuItem
    Friend WithEvents mnuBuyReceiveReport As MRMenuItem
    Friend WithEvents mnuRepairDatabase As MRMenuItem
    Friend WithEvents mnuLandReport As MRMenuItem
    Friend WithEvents mnuRealtyUsage As MRMenuItem
    Friend WithEvents mnuNewFreeReceive As MRMenuItem
    Friend WithEvents mnuAllReceives As MRMenuItem
    Friend WithEvents MenuItem15 As MRMenuItem
    Friend WithEvents mnuFreeReceiveReport As MRMenuItem
    Friend WithEvents MenuItem4 As MRMenuItem
    Friend WithEvents mnuUsersAccounts As MRMenuItem
    Friend WithEvents MenuItem12 As MRMenuItem
    Friend WithEvents mnuLands As MRMenuItem
    Friend WithEvents MenuItem14 As MRMenuItem
    Friend WithEvents MenuItem17 As MRMenuItem
    Friend WithEvents mnuNewBuilding As MRMenuItem
    Friend WithEvents mnuNewLand As MRMenuItem
End Class
