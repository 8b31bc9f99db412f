''' <summary>
''' Holds the report adapters and empty typed datasets; nothing in this class calls Fill.
''' </summary>
Public Class ReportDataSets
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    ''' <summary>
    ''' Builds every adapter, command and typed dataset through InitializeComponent, which sets each
    ''' dataset's name, locale and namespace between its BeginInit and EndInit calls. It only
    ''' assigns connection strings and queries; the connection is not opened here.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it using the code editor.
    Friend WithEvents daBuildings As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Select command of daBuildings: it reads every row of Q_Buildings, and Fill maps the result
    ''' into a table named RCON0AGN.
    ''' </summary>
    Friend WithEvents OleDbCommand2 As OleDb.OleDbCommand
    ''' <summary>
    ''' Every adapter's select command shares this one connection, which uses the Jet OLE DB
    ''' provider and so needs a 32-bit process.
    ''' </summary>
    Friend WithEvents cnnEvvaDor As OleDb.OleDbConnection
    ''' <summary>
    ''' Uses the ar-SY culture, like DsAccStatment1, DsReceive1 and DsSales1; most other datasets
    ''' here use ar-SA.
    ''' </summary>
    Friend WithEvents DsWarningCard1 As EvvaDor.dsWarningCard
    Friend WithEvents daShops As OleDb.OleDbDataAdapter
    Friend WithEvents daReceiveCard As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Fills Q_Offices from SELECT * FROM Q_Offices, with columns mapped one-to-one by name.
    ''' </summary>
    Friend WithEvents daOffices As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' The buildings and agents datasets use en-US while the rest use Arabic cultures, which
    ''' changes string sorting and comparison inside each dataset.
    ''' </summary>
    Friend WithEvents DsBuildings1 As EvvaDor.dsBuildings
    Friend WithEvents daWarningCard As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand2 As OleDb.OleDbCommand
    ''' <summary>
    ''' Uses the ar-SA culture for sorting and comparing strings in contract rows.
    ''' </summary>
    Friend WithEvents DsContracts1 As EvvaDor.dsContracts
    Friend WithEvents daOwners As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand7 As OleDb.OleDbCommand
    ''' <summary>
    ''' Its query also returns ContractType and Usage, which are not in its table mapping. Under the
    ''' default MissingMappingAction of Passthrough, Fill keeps those columns under their source
    ''' names.
    ''' </summary>
    Friend WithEvents daContracts As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand4 As OleDb.OleDbCommand
    Friend WithEvents daFlats As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbCommand3 As OleDb.OleDbCommand
    ''' <summary>
    ''' Reads QR_RDAT0RCV by an explicit column list and maps it into a table of the same name.
    ''' </summary>
    Friend WithEvents daReceive As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand11 As OleDb.OleDbCommand
    Friend WithEvents DsAccStatment1 As EvvaDor.dsAccStatment
    Friend WithEvents DsReceive1 As EvvaDor.dsReceive
    Friend WithEvents DsOwners1 As EvvaDor.dsOwners
    ''' <summary>
    ''' Select command of daAccStatment: it returns Debit, Credit, Description and TransactionDate
    ''' per RCON0AGN_ID from Q_AccStatment.
    ''' </summary>
    Friend WithEvents OleDbSelectCommand10 As OleDb.OleDbCommand
    Friend WithEvents daAccStatment As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Reads Q_Agents through OleDbSelectCommand1, which names its columns explicitly rather than
    ''' using SELECT *.
    ''' </summary>
    Friend WithEvents daAgents As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand1 As OleDb.OleDbCommand
    Friend WithEvents DsReceiveCard1 As EvvaDor.dsReceiveCard
    Friend WithEvents DsFlats1 As EvvaDor.dsFlats
    Friend WithEvents DsOffices1 As EvvaDor.dsOffices
    Friend WithEvents DsShops1 As EvvaDor.dsShops
    Friend WithEvents DsPayments1 As EvvaDor.dsPayments
    Friend WithEvents OleDbSelectCommand5 As OleDb.OleDbCommand
    Friend WithEvents daPayments As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand12 As OleDb.OleDbCommand
    ''' <summary>
    ''' Its query has no WHERE clause, so Fill returns every RCON0RHR row.
    ''' </summary>
    Friend WithEvents daReportPicture As OleDb.OleDbDataAdapter
    Friend WithEvents DsReportPicture1 As EvvaDor.dsReportPicture
    ''' <summary>
    ''' Maps RCON0RHT rows, each holding TextLine1 through TextLine5 and an RCON0THH_ID, into a
    ''' table named RCON0RHT.
    ''' </summary>
    Friend WithEvents daReportHeaderTexts As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand18 As OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand15 As OleDb.OleDbCommand
    Friend WithEvents DsReportHeaderTexts1 As EvvaDor.dsReportHeader
    ''' <summary>
    ''' Reads only RDAT0RCV rows with IsRCV = 0 and fills them into a table named RDAT0RCV rather
    ''' than a query name.
    ''' </summary>
    Friend WithEvents daSpendCard As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbCommand1 As OleDb.OleDbCommand
    ''' <summary>
    ''' Selects only rows with PaymentType = 2. With no table mapping, Fill puts them in a table
    ''' named "Table".
    ''' </summary>
    Friend WithEvents daPaymentChecks As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Reads QR_AllReceive; rows carry IsRCV, so both kinds of RDAT0RCV entries can appear.
    ''' </summary>
    Friend WithEvents daAllReceive As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand13 As OleDb.OleDbCommand
    Friend WithEvents DsAllReceives1 As EvvaDor.dsAllReceives
    Friend WithEvents dsPaymentChecks1 As EvvaDor.dsPaymentChecks
    Friend WithEvents DsSpendCard1 As EvvaDor.dsSpendCard
    ''' <summary>
    ''' Reads QR_AllSpend and maps it into a table of the same name.
    ''' </summary>
    Friend WithEvents daAllSpend As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand14 As OleDb.OleDbCommand
    Friend WithEvents DsAllSpend1 As EvvaDor.dsAllSpend
    Friend WithEvents DsSales1 As EvvaDor.dsSales
    ''' <summary>
    ''' Its mapping targets a table literally named "Table", so the dataset schema must keep that
    ''' name.
    ''' </summary>
    Friend WithEvents daBalanceCheck As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Select command of daBalanceCheck, taking every column of QR_Balance.
    ''' </summary>
    Friend WithEvents OleDbSelectCommand16 As OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand9 As OleDb.OleDbCommand
    Friend WithEvents DsBalanceCheck1 As EvvaDor.dsBalanceCheck
    ''' <summary>
    ''' This is the only adapter given insert, update and delete commands; every other adapter here
    ''' only reads.
    ''' </summary>
    Friend WithEvents daSales As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Reads QR_SpendDestinations, with every column mapped to the same name.
    ''' </summary>
    Friend WithEvents daSpendDestinations As OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand17 As OleDb.OleDbCommand
    Friend WithEvents DsSpendDestinations1 As EvvaDor.dsSpendDestinations
    Friend WithEvents OleDbSelectCommand6 As OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand8 As OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand3 As OleDb.OleDbCommand
    ''' <summary>
    ''' The insert, update and delete commands are set only on daSales.
    ''' </summary>
    Friend WithEvents OleDbInsertCommand1 As OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand1 As OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As OleDb.OleDbCommand
    ''' <summary>
    ''' Paired by name with daAgents, though nothing here links the two.
    ''' </summary>
    Friend WithEvents DsAgents1 As EvvaDor.dsAgents
    ''' <summary>
    ''' Selects only agents with Degree = 3 and builds Degree_Text in the query with nested IIF
    ''' calls.
    ''' </summary>
    Friend WithEvents daBadAgents As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Select command of daBadAgents. Because of WHERE Degree = 3, the first two IIF branches
    ''' (Degree 1 and 2) never match, so every row takes the last text.
    ''' </summary>
    Friend WithEvents OleDbCommand4 As OleDb.OleDbCommand

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.daBuildings = New OleDb.OleDbDataAdapter
        Me.OleDbCommand2 = New OleDb.OleDbCommand
        Me.cnnEvvaDor = New OleDb.OleDbConnection
        Me.DsWarningCard1 = New EvvaDor.dsWarningCard
        Me.daPayments = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand5 = New OleDb.OleDbCommand
        Me.daShops = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand9 = New OleDb.OleDbCommand
        Me.daReceiveCard = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand6 = New OleDb.OleDbCommand
        Me.daOffices = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand8 = New OleDb.OleDbCommand
        Me.DsBuildings1 = New EvvaDor.dsBuildings
        Me.daWarningCard = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand2 = New OleDb.OleDbCommand
        Me.DsContracts1 = New EvvaDor.dsContracts
        Me.daOwners = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand7 = New OleDb.OleDbCommand
        Me.daContracts = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand4 = New OleDb.OleDbCommand
        Me.daFlats = New OleDb.OleDbDataAdapter
        Me.OleDbCommand3 = New OleDb.OleDbCommand
        Me.daReceive = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand11 = New OleDb.OleDbCommand
        Me.DsAccStatment1 = New EvvaDor.dsAccStatment
        Me.DsReceive1 = New EvvaDor.dsReceive
        Me.DsOwners1 = New EvvaDor.dsOwners
        Me.OleDbSelectCommand10 = New OleDb.OleDbCommand
        Me.daAccStatment = New OleDb.OleDbDataAdapter
        Me.daAgents = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand1 = New OleDb.OleDbCommand
        Me.DsReceiveCard1 = New EvvaDor.dsReceiveCard
        Me.DsFlats1 = New EvvaDor.dsFlats
        Me.DsOffices1 = New EvvaDor.dsOffices
        Me.DsShops1 = New EvvaDor.dsShops
        Me.DsPayments1 = New EvvaDor.dsPayments
        Me.daReportPicture = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand12 = New OleDb.OleDbCommand
        Me.DsReportPicture1 = New EvvaDor.dsReportPicture
        Me.daReportHeaderTexts = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand15 = New OleDb.OleDbCommand
        Me.DsReportHeaderTexts1 = New EvvaDor.dsReportHeader
        Me.daSpendCard = New OleDb.OleDbDataAdapter
        Me.OleDbCommand1 = New OleDb.OleDbCommand
        Me.daAllReceive = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand13 = New OleDb.OleDbCommand
        Me.DsAllReceives1 = New EvvaDor.dsAllReceives
        Me.DsSpendCard1 = New EvvaDor.dsSpendCard
        Me.daAllSpend = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand14 = New OleDb.OleDbCommand
        Me.DsAllSpend1 = New EvvaDor.dsAllSpend
        Me.daBalanceCheck = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand16 = New OleDb.OleDbCommand
        Me.DsBalanceCheck1 = New EvvaDor.dsBalanceCheck
        Me.daSpendDestinations = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand17 = New OleDb.OleDbCommand
        Me.DsSpendDestinations1 = New EvvaDor.dsSpendDestinations
        Me.DsAgents1 = New EvvaDor.dsAgents
        Me.daBadAgents = New OleDb.OleDbDataAdapter
        Me.OleDbCommand4 = New OleDb.OleDbCommand
        Me.OleDbSelectCommand3 = New OleDb.OleDbCommand
        Me.OleDbInsertCommand1 = New OleDb.OleDbCommand
        Me.OleDbUpdateCommand1 = New OleDb.OleDbCommand
        Me.OleDbDeleteCommand1 = New OleDb.OleDbCommand
        Me.daSales = New OleDb.OleDbDataAdapter
        Me.DsSales1 = New EvvaDor.dsSales
        Me.daPaymentChecks = New OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand18 = New OleDb.OleDbCommand
        Me.dsPaymentChecks1 = New EvvaDor.dsPaymentChecks
        CType(Me.DsWarningCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBuildings1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsContracts1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAccStatment1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsReceive1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsOwners1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsReceiveCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsFlats1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsOffices1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsShops1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPayments1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsReportPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsReportHeaderTexts1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAllReceives1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsSpendCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAllSpend1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBalanceCheck1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsSpendDestinations1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAgents1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsSales1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsPaymentChecks1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'daBuildings
        '
        Me.daBuildings.SelectCommand = Me.OleDbCommand2
        Me.daBuildings.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "RCON0AGN", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("FloorNo", "FloorNo"), New System.Data.Common.DataColumnMapping("BState", "BState"), New System.Data.Common.DataColumnMapping("BValue", "BValue"), New System.Data.Common.DataColumnMapping("Area", "Area"), New System.Data.Common.DataColumnMapping("Address", "Address"), New System.Data.Common.DataColumnMapping("OwnContractNo", "OwnContractNo"), New System.Data.Common.DataColumnMapping("OwnContractDate", "OwnContractDate"), New System.Data.Common.DataColumnMapping("TheView", "TheView"), New System.Data.Common.DataColumnMapping("Remarks", "Remarks"), New System.Data.Common.DataColumnMapping("HasGroundFloor", "HasGroundFloor"), New System.Data.Common.DataColumnMapping("UndergroundFloorNo", "UndergroundFloorNo"), New System.Data.Common.DataColumnMapping("ParkNo", "ParkNo"), New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("RCON0OWN_ID", "RCON0OWN_ID"), New System.Data.Common.DataColumnMapping("OwnerName", "OwnerName")})})
        '
        'OleDbCommand2
        '
        Me.OleDbCommand2.CommandText = "SELECT Q_Buildings.* FROM Q_Buildings"
        Me.OleDbCommand2.Connection = Me.cnnEvvaDor
        '
        'cnnEvvaDor
        '
        Me.cnnEvvaDor.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Password="""";User ID=Admin;Data Source=D" & _
        ":\EvvaDor Files\Data\EvvaDor.mdb;Mode=Share Deny None;Extended Properties="""";J" & _
        "et OLEDB:System database="""";Jet OLEDB:Registry Path="""";Jet OLEDB:Database Pas" & _
        "sword=<database-password>;Jet OLEDB:Engine Type=5;Jet OLEDB:Database Locking Mode=1;Jet OLED" & _
        "B:Global Partial Bulk Ops=2;Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Da" & _
        "tabase Password="""";Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Dat" & _
        "abase=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Withou" & _
        "t Replica Repair=False;Jet OLEDB:SFP=False"
        '
        'DsWarningCard1
        '
        Me.DsWarningCard1.DataSetName = "dsWarningCard"
        Me.DsWarningCard1.Locale = New System.Globalization.CultureInfo("ar-SY")
        Me.DsWarningCard1.Namespace = "http://www.tempuri.org/dsWarningCard.xsd"
        '
        'daPayments
        '
        Me.daPayments.SelectCommand = Me.OleDbSelectCommand5
        Me.daPayments.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_Payments", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RDAT0CNT_ID", "RDAT0CNT_ID"), New System.Data.Common.DataColumnMapping("ContractNo", "ContractNo"), New System.Data.Common.DataColumnMapping("AgentName", "AgentName"), New System.Data.Common.DataColumnMapping("RCON0AGN_ID", "RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("Unit_RCON0BLD_ID", "Unit_RCON0BLD_ID"), New System.Data.Common.DataColumnMapping("UnitCode", "UnitCode"), New System.Data.Common.DataColumnMapping("Building_RCON0BLD_ID", "Building_RCON0BLD_ID"), New System.Data.Common.DataColumnMapping("BuildingName", "BuildingName"), New System.Data.Common.DataColumnMapping("PayDate", "PayDate"), New System.Data.Common.DataColumnMapping("PayNo", "PayNo"), New System.Data.Common.DataColumnMapping("PayValue", "PayValue"), New System.Data.Common.DataColumnMapping("FromDate", "FromDate"), New System.Data.Common.DataColumnMapping("ToDate", "ToDate"), New System.Data.Common.DataColumnMapping("IsPaid", "IsPaid")})})
        '
        'OleDbSelectCommand5
        '
        Me.OleDbSelectCommand5.CommandText = "SELECT AgentName, Building_RCON0BLD_ID, BuildingName, ContractNo, FromDate, IsPai" & _
        "d, PayDate, PayNo, PayValue, RCON0AGN_ID, RDAT0CNT_ID, ToDate, Unit_RCON0BLD_ID," & _
        " UnitCode, ParentBuildingName FROM QR_Payments"
        Me.OleDbSelectCommand5.Connection = Me.cnnEvvaDor
        '
        'daShops
        '
        Me.daShops.SelectCommand = Me.OleDbSelectCommand9
        Me.daShops.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Q_Shops", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("BState", "BState"), New System.Data.Common.DataColumnMapping("BValue", "BValue"), New System.Data.Common.DataColumnMapping("Area", "Area"), New System.Data.Common.DataColumnMapping("OwnContractNo", "OwnContractNo"), New System.Data.Common.DataColumnMapping("OwnContractDate", "OwnContractDate"), New System.Data.Common.DataColumnMapping("TheView", "TheView"), New System.Data.Common.DataColumnMapping("Remarks", "Remarks"), New System.Data.Common.DataColumnMapping("BuildingName", "BuildingName"), New System.Data.Common.DataColumnMapping("BuildingAddress", "BuildingAddress"), New System.Data.Common.DataColumnMapping("RCON0OWN_ID", "RCON0OWN_ID"), New System.Data.Common.DataColumnMapping("ShopStatus", "ShopStatus"), New System.Data.Common.DataColumnMapping("OwnerName", "OwnerName")})})
        '
        'OleDbSelectCommand9
        '
        Me.OleDbSelectCommand9.CommandText = "SELECT * FROM Q_Shops"
        Me.OleDbSelectCommand9.Connection = Me.cnnEvvaDor
        '
        'daReceiveCard
        '
        Me.daReceiveCard.SelectCommand = Me.OleDbSelectCommand6
        Me.daReceiveCard.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_RDAT0RCV_CARD", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("AgentName", "AgentName"), New System.Data.Common.DataColumnMapping("BuildingName", "BuildingName"), New System.Data.Common.DataColumnMapping("ContractNo", "ContractNo"), New System.Data.Common.DataColumnMapping("FlatCode", "FlatCode"), New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("OwnerName", "OwnerName"), New System.Data.Common.DataColumnMapping("PayNo", "PayNo"), New System.Data.Common.DataColumnMapping("ReceiveBankName", "ReceiveBankName"), New System.Data.Common.DataColumnMapping("ReceiveBillDate", "ReceiveBillDate"), New System.Data.Common.DataColumnMapping("ReceiveBillNo", "ReceiveBillNo"), New System.Data.Common.DataColumnMapping("ReceiveCheckDate", "ReceiveCheckDate"), New System.Data.Common.DataColumnMapping("ReceiveCheckNo", "ReceiveCheckNo"), New System.Data.Common.DataColumnMapping("ReceiveDescription", "ReceiveDescription"), New System.Data.Common.DataColumnMapping("ReceiveFromAgentName", "ReceiveFromAgentName"), New System.Data.Common.DataColumnMapping("ReceiveTheValue", "ReceiveTheValue"), New System.Data.Common.DataColumnMapping("ReceiveTheValueText", "ReceiveTheValueText"), New System.Data.Common.DataColumnMapping("ReceivePaymentType", "ReceivePaymentType")})})
        '
        'OleDbSelectCommand6
        '
        Me.OleDbSelectCommand6.CommandText = "SELECT * FROM QR_RDAT0RCV_CARD"
        Me.OleDbSelectCommand6.Connection = Me.cnnEvvaDor
        '
        'daOffices
        '
        Me.daOffices.SelectCommand = Me.OleDbSelectCommand8
        Me.daOffices.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Q_Offices", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("BState", "BState"), New System.Data.Common.DataColumnMapping("BValue", "BValue"), New System.Data.Common.DataColumnMapping("BType", "BType"), New System.Data.Common.DataColumnMapping("Area", "Area"), New System.Data.Common.DataColumnMapping("OwnContractNo", "OwnContractNo"), New System.Data.Common.DataColumnMapping("OwnContractDate", "OwnContractDate"), New System.Data.Common.DataColumnMapping("Floor", "Floor"), New System.Data.Common.DataColumnMapping("TheView", "TheView"), New System.Data.Common.DataColumnMapping("Remarks", "Remarks"), New System.Data.Common.DataColumnMapping("BuidlingName", "BuidlingName"), New System.Data.Common.DataColumnMapping("BuildingAddress", "BuildingAddress"), New System.Data.Common.DataColumnMapping("RCON0OWN_ID", "RCON0OWN_ID"), New System.Data.Common.DataColumnMapping("OfficeStatus", "OfficeStatus"), New System.Data.Common.DataColumnMapping("OwnerName", "OwnerName")})})
        '
        'OleDbSelectCommand8
        '
        Me.OleDbSelectCommand8.CommandText = "SELECT * FROM Q_Offices"
        Me.OleDbSelectCommand8.Connection = Me.cnnEvvaDor
        '
        'DsBuildings1
        '
        Me.DsBuildings1.DataSetName = "dsBuildings"
        Me.DsBuildings1.Locale = New System.Globalization.CultureInfo("en-US")
        Me.DsBuildings1.Namespace = "http://www.tempuri.org/dsBuildings.xsd"
        '
        'daWarningCard
        '
        Me.daWarningCard.SelectCommand = Me.OleDbSelectCommand2
        Me.daWarningCard.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_Warning_Card", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RDAT0WRN_ID", "RDAT0WRN_ID"), New System.Data.Common.DataColumnMapping("WDate", "WDate"), New System.Data.Common.DataColumnMapping("RCON0WRN_ID", "RCON0WRN_ID"), New System.Data.Common.DataColumnMapping("WarrentyType", "WarrentyType"), New System.Data.Common.DataColumnMapping("WarrentySubject", "WarrentySubject"), New System.Data.Common.DataColumnMapping("Agent_RCON0AGN_ID", "Agent_RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("AgentName", "AgentName"), New System.Data.Common.DataColumnMapping("Owner_RCON0AGN_ID", "Owner_RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("OwnerName", "OwnerName"), New System.Data.Common.DataColumnMapping("RDAT0CNT_ID", "RDAT0CNT_ID"), New System.Data.Common.DataColumnMapping("Unit_RCON0BLD_ID", "Unit_RCON0BLD_ID"), New System.Data.Common.DataColumnMapping("Building_RCON0BLD_ID", "Building_RCON0BLD_ID")})})
        '
        'OleDbSelectCommand2
        '
        Me.OleDbSelectCommand2.CommandText = "SELECT * FROM QR_Warning_Card"
        Me.OleDbSelectCommand2.Connection = Me.cnnEvvaDor
        '
        'DsContracts1
        '
        Me.DsContracts1.DataSetName = "dsContracts"
        Me.DsContracts1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsContracts1.Namespace = "http://www.tempuri.org/dsContracts.xsd"
        '
        'daOwners
        '
        Me.daOwners.SelectCommand = Me.OleDbSelectCommand7
        Me.daOwners.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_Owners", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RCON0AGN_ID", "RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("Code", "Code"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("ResidanceNo", "ResidanceNo"), New System.Data.Common.DataColumnMapping("ID_No", "ID_No"), New System.Data.Common.DataColumnMapping("ID_Date", "ID_Date"), New System.Data.Common.DataColumnMapping("ID_Source", "ID_Source"), New System.Data.Common.DataColumnMapping("POBox", "POBox"), New System.Data.Common.DataColumnMapping("ZipCode", "ZipCode"), New System.Data.Common.DataColumnMapping("City", "City"), New System.Data.Common.DataColumnMapping("Address", "Address"), New System.Data.Common.DataColumnMapping("RCON0NAT_ID", "RCON0NAT_ID"), New System.Data.Common.DataColumnMapping("RCON0NAT_NameA", "RCON0NAT_NameA"), New System.Data.Common.DataColumnMapping("Phone1", "Phone1"), New System.Data.Common.DataColumnMapping("Phone2", "Phone2"), New System.Data.Common.DataColumnMapping("Fax", "Fax"), New System.Data.Common.DataColumnMapping("Mobile", "Mobile"), New System.Data.Common.DataColumnMapping("Remarks", "Remarks"), New System.Data.Common.DataColumnMapping("IsOwner", "IsOwner")})})
        '
        'OleDbSelectCommand7
        '
        Me.OleDbSelectCommand7.CommandText = "SELECT Address, City, Code, Fax, ID_Date, ID_No, ID_Source, IsOwner, Mobile, Name" & _
        "A, Phone1, Phone2, POBox, RCON0AGN_ID, RCON0NAT_ID, RCON0NAT_NameA, Remarks, ZipC" & _
        "ode, RCON0NAT_NameA AS Expr1 FROM QR_Owners"
        Me.OleDbSelectCommand7.Connection = Me.cnnEvvaDor
        '
        'daContracts
        '
        Me.daContracts.SelectCommand = Me.OleDbSelectCommand4
        Me.daContracts.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_Contracts", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RDAT0CNT_ID", "RDAT0CNT_ID"), New System.Data.Common.DataColumnMapping("ContractNo", "ContractNo"), New System.Data.Common.DataColumnMapping("TheValue", "TheValue"), New System.Data.Common.DataColumnMapping("FromDate", "FromDate"), New System.Data.Common.DataColumnMapping("ToDate", "ToDate"), New System.Data.Common.DataColumnMapping("ContractFilePath", "ContractFilePath"), New System.Data.Common.DataColumnMapping("RCON0AGN_ID", "RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("AgentName", "AgentName"), New System.Data.Common.DataColumnMapping("Unit_RCON0BLD_ID", "Unit_RCON0BLD_ID"), New System.Data.Common.DataColumnMapping("UnitCode", "UnitCode"), New System.Data.Common.DataColumnMapping("UnitName", "UnitName"), New System.Data.Common.DataColumnMapping("Building_RCON0BLD_ID", "Building_RCON0BLD_ID"), New System.Data.Common.DataColumnMapping("BuildingCode", "BuildingCode"), New System.Data.Common.DataColumnMapping("BuildingName", "BuildingName"), New System.Data.Common.DataColumnMapping("IsClosed", "IsClosed")})})
        '
        'OleDbSelectCommand4
        '
        Me.OleDbSelectCommand4.CommandText = "SELECT AgentName, Building_RCON0BLD_ID, BuildingCode, BuildingName, ContractFileP" & _
        "ath, ContractNo, FromDate, IsClosed, RCON0AGN_ID, RDAT0CNT_ID, TheValue, ToDate," & _
        " Unit_RCON0BLD_ID, UnitCode, UnitName, ContractType, Usage FROM QR_Contracts"
        Me.OleDbSelectCommand4.Connection = Me.cnnEvvaDor
        '
        'daFlats
        '
        Me.daFlats.SelectCommand = Me.OleDbCommand3
        Me.daFlats.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Q_Flats", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("BState", "BState"), New System.Data.Common.DataColumnMapping("BValue", "BValue"), New System.Data.Common.DataColumnMapping("Area", "Area"), New System.Data.Common.DataColumnMapping("OwnContractNo", "OwnContractNo"), New System.Data.Common.DataColumnMapping("OwnContractDate", "OwnContractDate"), New System.Data.Common.DataColumnMapping("Floor", "Floor"), New System.Data.Common.DataColumnMapping("SeatsNo", "SeatsNo"), New System.Data.Common.DataColumnMapping("BedRoomsNo", "BedRoomsNo"), New System.Data.Common.DataColumnMapping("LivingRoomsNo", "LivingRoomsNo"), New System.Data.Common.DataColumnMapping("KitchensNo", "KitchensNo"), New System.Data.Common.DataColumnMapping("BathsNo", "BathsNo"), New System.Data.Common.DataColumnMapping("TheView", "TheView"), New System.Data.Common.DataColumnMapping("BalkonsNo", "BalkonsNo"), New System.Data.Common.DataColumnMapping("Remarks", "Remarks"), New System.Data.Common.DataColumnMapping("BuildingName", "BuildingName"), New System.Data.Common.DataColumnMapping("BuildingAddress", "BuildingAddress"), New System.Data.Common.DataColumnMapping("RCON0OWN_ID", "RCON0OWN_ID"), New System.Data.Common.DataColumnMapping("OwnerName", "OwnerName")})})
        '
        'OleDbCommand3
        '
        Me.OleDbCommand3.CommandText = "SELECT Q_Flats.* FROM Q_Flats"
        Me.OleDbCommand3.Connection = Me.cnnEvvaDor
        '
        'daReceive
        '
        Me.daReceive.SelectCommand = Me.OleDbSelectCommand11
        Me.daReceive.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_RDAT0RCV", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("AgentName", "AgentName"), New System.Data.Common.DataColumnMapping("BankName", "BankName"), New System.Data.Common.DataColumnMapping("BillDate", "BillDate"), New System.Data.Common.DataColumnMapping("BillNo", "BillNo"), New System.Data.Common.DataColumnMapping("CheckDate", "CheckDate"), New System.Data.Common.DataColumnMapping("CheckNo", "CheckNo"), New System.Data.Common.DataColumnMapping("Description", "Description"), New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("Note", "Note"), New System.Data.Common.DataColumnMapping("PaymentType", "PaymentType"), New System.Data.Common.DataColumnMapping("RCON0AGN_ID", "RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("RDAT0PAY_ID", "RDAT0PAY_ID"), New System.Data.Common.DataColumnMapping("TheValue", "TheValue")})})
        '
        'OleDbSelectCommand11
        '
        Me.OleDbSelectCommand11.CommandText = "SELECT AgentName, BankName, BillDate, BillNo, CheckDate, CheckNo, Description, ID" & _
        ", [Note], PaymentType, RCON0AGN_ID, RDAT0PAY_ID, TheValue FROM QR_RDAT0RCV"
        Me.OleDbSelectCommand11.Connection = Me.cnnEvvaDor
        '
        'DsAccStatment1
        '
        Me.DsAccStatment1.DataSetName = "dsAccStatment"
        Me.DsAccStatment1.Locale = New System.Globalization.CultureInfo("ar-SY")
        Me.DsAccStatment1.Namespace = "http://www.tempuri.org/dsAccStatment.xsd"
        '
        'DsReceive1
        '
        Me.DsReceive1.DataSetName = "dsReceive"
        Me.DsReceive1.Locale = New System.Globalization.CultureInfo("ar-SY")
        Me.DsReceive1.Namespace = "http://www.tempuri.org/dsReceive.xsd"
        '
        'DsOwners1
        '
        Me.DsOwners1.DataSetName = "dsOwners"
        Me.DsOwners1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsOwners1.Namespace = "http://www.tempuri.org/dsOwners.xsd"
        '
        'OleDbSelectCommand10
        '
        Me.OleDbSelectCommand10.CommandText = "SELECT Credit, Debit, Description, RCON0AGN_ID, TransactionDate FROM Q_AccStatment"
        Me.OleDbSelectCommand10.Connection = Me.cnnEvvaDor
        '
        'daAccStatment
        '
        Me.daAccStatment.SelectCommand = Me.OleDbSelectCommand10
        Me.daAccStatment.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Q_AccStatment", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RCON0AGN_ID", "RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("TransactionDate", "TransactionDate"), New System.Data.Common.DataColumnMapping("Debit", "Debit"), New System.Data.Common.DataColumnMapping("Credit", "Credit"), New System.Data.Common.DataColumnMapping("Description", "Description")})})
        '
        'daAgents
        '
        Me.daAgents.SelectCommand = Me.OleDbSelectCommand1
        Me.daAgents.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Q_Agents", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RCON0AGN_ID", "RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("ResidanceNo", "ResidanceNo"), New System.Data.Common.DataColumnMapping("ID_No", "ID_No"), New System.Data.Common.DataColumnMapping("Phone1", "Phone1"), New System.Data.Common.DataColumnMapping("Phone2", "Phone2"), New System.Data.Common.DataColumnMapping("Mobile", "Mobile"), New System.Data.Common.DataColumnMapping("SPN_Name", "SPN_Name"), New System.Data.Common.DataColumnMapping("NationalityName", "NationalityName")})})
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT ID, Code, NameA, Degree, Nationality, Profession, RCON0IDT_ID, Phone1, Pho" & _
        "ne2, Mobile, SPN_Name, NationalIDNo, ID_No, PassportNo, ResidencyNo, AdditionalI" & _
        "DNo, AdditionalIDName FROM Q_Agents"
        Me.OleDbSelectCommand1.Connection = Me.cnnEvvaDor
        '
        'DsReceiveCard1
        '
        Me.DsReceiveCard1.DataSetName = "dsReceiveCard"
        Me.DsReceiveCard1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsReceiveCard1.Namespace = "http://www.tempuri.org/dsReceiveCard.xsd"
        '
        'DsFlats1
        '
        Me.DsFlats1.DataSetName = "dsFlats"
        Me.DsFlats1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsFlats1.Namespace = "http://www.tempuri.org/dsFlats.xsd"
        '
        'DsOffices1
        '
        Me.DsOffices1.DataSetName = "dsOffices"
        Me.DsOffices1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsOffices1.Namespace = "http://www.tempuri.org/dsOffices.xsd"
        '
        'DsShops1
        '
        Me.DsShops1.DataSetName = "dsShops"
        Me.DsShops1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsShops1.Namespace = "http://www.tempuri.org/dsShops.xsd"
        '
        'DsPayments1
        '
        Me.DsPayments1.DataSetName = "dsPayments"
        Me.DsPayments1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsPayments1.Namespace = "http://www.tempuri.org/dsPayments.xsd"
        '
        'daReportPicture
        '
        Me.daReportPicture.SelectCommand = Me.OleDbSelectCommand12
        Me.daReportPicture.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "RCON0RHR", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("PictureData", "PictureData"), New System.Data.Common.DataColumnMapping("Mode", "Mode"), New System.Data.Common.DataColumnMapping("Width", "Width"), New System.Data.Common.DataColumnMapping("Height", "Height")})})
        '
        'OleDbSelectCommand12
        '
        Me.OleDbSelectCommand12.CommandText = "SELECT PictureData, PictureWidth, PictureHeight, ViewMode, Alignment, SpecificWidt" & _
        "h, SpecificHeight, SpecificLeft, SpecificTop FROM RCON0RHR"
        Me.OleDbSelectCommand12.Connection = Me.cnnEvvaDor
        '
        'DsReportPicture1
        '
        Me.DsReportPicture1.DataSetName = "dsReportPicture"
        Me.DsReportPicture1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsReportPicture1.Namespace = "http://www.tempuri.org/dsReportPicture.xsd"
        '
        'daReportHeaderTexts
        '
        Me.daReportHeaderTexts.SelectCommand = Me.OleDbSelectCommand15
        Me.daReportHeaderTexts.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "RCON0RHT", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("RCON0THH_ID", "RCON0THH_ID"), New System.Data.Common.DataColumnMapping("TextLine1", "TextLine1"), New System.Data.Common.DataColumnMapping("TextLine2", "TextLine2"), New System.Data.Common.DataColumnMapping("TextLine3", "TextLine3"), New System.Data.Common.DataColumnMapping("TextLine4", "TextLine4"), New System.Data.Common.DataColumnMapping("TextLine5", "TextLine5")})})
        '
        'OleDbSelectCommand15
        '
        Me.OleDbSelectCommand15.CommandText = "SELECT * FROM RCON0RHT"
        Me.OleDbSelectCommand15.Connection = Me.cnnEvvaDor
        '
        'DsReportHeaderTexts1
        '
        Me.DsReportHeaderTexts1.DataSetName = "dsReportHeader"
        Me.DsReportHeaderTexts1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsReportHeaderTexts1.Namespace = "http://www.tempuri.org/dsReportHeader.xsd"
        '
        'daSpendCard
        '
        Me.daSpendCard.SelectCommand = Me.OleDbCommand1
        Me.daSpendCard.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "RDAT0RCV", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("BankName", "BankName"), New System.Data.Common.DataColumnMapping("BillDate", "BillDate"), New System.Data.Common.DataColumnMapping("BillNo", "BillNo"), New System.Data.Common.DataColumnMapping("CheckDate", "CheckDate"), New System.Data.Common.DataColumnMapping("CheckNo", "CheckNo"), New System.Data.Common.DataColumnMapping("Description", "Description"), New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("IsPaid", "IsPaid"), New System.Data.Common.DataColumnMapping("IsRCV", "IsRCV"), New System.Data.Common.DataColumnMapping("PaymentType", "PaymentType"), New System.Data.Common.DataColumnMapping("TheValue", "TheValue"), New System.Data.Common.DataColumnMapping("TheValueText", "TheValueText")})})
        '
        'OleDbCommand1
        '
        Me.OleDbCommand1.CommandText = "SELECT BankName, BillDate, BillNo, CheckDate, CheckNo, Description, ID, IsPaid, I" & _
        "sRCV, PaymentType, TheValue, TheValueText, FromAgentName, RCON0BLD_ID, VoucherDa" & _
        "te, VoucherNo FROM RDAT0RCV WHERE (IsRCV = 0)"
        Me.OleDbCommand1.Connection = Me.cnnEvvaDor
        '
        'daAllReceive
        '
        Me.daAllReceive.SelectCommand = Me.OleDbSelectCommand13
        Me.daAllReceive.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_AllReceive", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("BillNo", "BillNo"), New System.Data.Common.DataColumnMapping("BillDate", "BillDate"), New System.Data.Common.DataColumnMapping("TheValue", "TheValue"), New System.Data.Common.DataColumnMapping("TheValueText", "TheValueText"), New System.Data.Common.DataColumnMapping("FromAgentName", "FromAgentName"), New System.Data.Common.DataColumnMapping("IsPaid", "IsPaid"), New System.Data.Common.DataColumnMapping("IsRCV", "IsRCV"), New System.Data.Common.DataColumnMapping("RCON0BLD_ID", "RCON0BLD_ID"), New System.Data.Common.DataColumnMapping("RCON0BLD_CODE", "RCON0BLD_CODE"), New System.Data.Common.DataColumnMapping("BType", "BType"), New System.Data.Common.DataColumnMapping("RCON0BLD_Building_ID", "RCON0BLD_Building_ID")})})
        '
        'OleDbSelectCommand13
        '
        Me.OleDbSelectCommand13.CommandText = "SELECT BillDate, BillNo, BType, FromAgentName, IsPaid, IsRCV, RCON0BLD_Building_I" & _
        "D, RCON0BLD_CODE, RCON0BLD_ID, TheValue, TheValueText, RCON0BLD_Building_NameA, " & _
        "RCON0BLD_NameA, Description FROM QR_AllReceive"
        Me.OleDbSelectCommand13.Connection = Me.cnnEvvaDor
        '
        'DsAllReceives1
        '
        Me.DsAllReceives1.DataSetName = "dsAllReceives"
        Me.DsAllReceives1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsAllReceives1.Namespace = "http://www.tempuri.org/dsAllReceives.xsd"
        '
        'DsSpendCard1
        '
        Me.DsSpendCard1.DataSetName = "dsSpendCard"
        Me.DsSpendCard1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsSpendCard1.Namespace = "http://www.tempuri.org/dsSpendCard.xsd"
        '
        'daAllSpend
        '
        Me.daAllSpend.SelectCommand = Me.OleDbSelectCommand14
        Me.daAllSpend.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_AllSpend", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("BillNo", "BillNo"), New System.Data.Common.DataColumnMapping("BillDate", "BillDate"), New System.Data.Common.DataColumnMapping("TheValue", "TheValue"), New System.Data.Common.DataColumnMapping("TheValueText", "TheValueText"), New System.Data.Common.DataColumnMapping("Description", "Description"), New System.Data.Common.DataColumnMapping("IsPaid", "IsPaid"), New System.Data.Common.DataColumnMapping("Note", "Note"), New System.Data.Common.DataColumnMapping("BuildingName", "BuildingName")})})
        '
        'OleDbSelectCommand14
        '
        Me.OleDbSelectCommand14.CommandText = "SELECT BillDate, BillNo, BuildingName, Description, IsPaid, TheValue, TheValueTex" & _
        "t, VoucherNo, VoucherDate, AgentName FROM QR_AllSpend"
        Me.OleDbSelectCommand14.Connection = Me.cnnEvvaDor
        '
        'DsAllSpend1
        '
        Me.DsAllSpend1.DataSetName = "dsAllSpend"
        Me.DsAllSpend1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsAllSpend1.Namespace = "http://www.tempuri.org/dsAllSpend.xsd"
        '
        'daBalanceCheck
        '
        Me.daBalanceCheck.SelectCommand = Me.OleDbSelectCommand16
        Me.daBalanceCheck.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Table", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("BillNo", "BillNo"), New System.Data.Common.DataColumnMapping("BillDate", "BillDate"), New System.Data.Common.DataColumnMapping("Debit", "Debit"), New System.Data.Common.DataColumnMapping("Credit", "Credit"), New System.Data.Common.DataColumnMapping("IsPaid", "IsPaid"), New System.Data.Common.DataColumnMapping("AgentName", "AgentName"), New System.Data.Common.DataColumnMapping("BuildingName", "BuildingName"), New System.Data.Common.DataColumnMapping("UnitName", "UnitName"), New System.Data.Common.DataColumnMapping("VoucherNo", "VoucherNo"), New System.Data.Common.DataColumnMapping("VoucherDate", "VoucherDate"), New System.Data.Common.DataColumnMapping("Description", "Description"), New System.Data.Common.DataColumnMapping("AgentID", "AgentID"), New System.Data.Common.DataColumnMapping("UnitID", "UnitID"), New System.Data.Common.DataColumnMapping("BuildingID", "BuildingID")})})
        '
        'OleDbSelectCommand16
        '
        Me.OleDbSelectCommand16.CommandText = "SELECT * FROM QR_Balance"
        Me.OleDbSelectCommand16.Connection = Me.cnnEvvaDor
        '
        'DsBalanceCheck1
        '
        Me.DsBalanceCheck1.DataSetName = "dsBalanceCheck"
        Me.DsBalanceCheck1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsBalanceCheck1.Namespace = "http://www.tempuri.org/dsBalanceCheck.xsd"
        '
        'daSpendDestinations
        '
        Me.daSpendDestinations.SelectCommand = Me.OleDbSelectCommand17
        Me.daSpendDestinations.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "QR_SpendDestinations", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("Code", "Code"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("NameE", "NameE"), New System.Data.Common.DataColumnMapping("ResidanceNo", "ResidanceNo"), New System.Data.Common.DataColumnMapping("Degree", "Degree"), New System.Data.Common.DataColumnMapping("ID_No", "ID_No"), New System.Data.Common.DataColumnMapping("ID_Date", "ID_Date"), New System.Data.Common.DataColumnMapping("ID_Source", "ID_Source"), New System.Data.Common.DataColumnMapping("POBox", "POBox"), New System.Data.Common.DataColumnMapping("ZipCode", "ZipCode"), New System.Data.Common.DataColumnMapping("City", "City"), New System.Data.Common.DataColumnMapping("Address", "Address"), New System.Data.Common.DataColumnMapping("RCON0NAT_ID", "RCON0NAT_ID"), New System.Data.Common.DataColumnMapping("Phone1", "Phone1"), New System.Data.Common.DataColumnMapping("Phone2", "Phone2"), New System.Data.Common.DataColumnMapping("Fax", "Fax"), New System.Data.Common.DataColumnMapping("Mobile", "Mobile"), New System.Data.Common.DataColumnMapping("IsOwner", "IsOwner"), New System.Data.Common.DataColumnMapping("Picture_ID", "Picture_ID"), New System.Data.Common.DataColumnMapping("SPN_Name", "SPN_Name"), New System.Data.Common.DataColumnMapping("SPN_ID_No", "SPN_ID_No"), New System.Data.Common.DataColumnMapping("SPN_ID_Date", "SPN_ID_Date"), New System.Data.Common.DataColumnMapping("SPN_ID_Source", "SPN_ID_Source"), New System.Data.Common.DataColumnMapping("SPN_RCON0NAT_ID", "SPN_RCON0NAT_ID"), New System.Data.Common.DataColumnMapping("SPN_Phone1", "SPN_Phone1"), New System.Data.Common.DataColumnMapping("SPN_Phone2", "SPN_Phone2"), New System.Data.Common.DataColumnMapping("SPN_Fax", "SPN_Fax"), New System.Data.Common.DataColumnMapping("SPN_Mobile", "SPN_Mobile"), New System.Data.Common.DataColumnMapping("SPN_Picture_ID", "SPN_Picture_ID"), New System.Data.Common.DataColumnMapping("Remarks", "Remarks"), New System.Data.Common.DataColumnMapping("IsSpendDestination", "IsSpendDestination"), New System.Data.Common.DataColumnMapping("IsDoubleUse", "IsDoubleUse"), New System.Data.Common.DataColumnMapping("Number1", "Number1"), New System.Data.Common.DataColumnMapping("Number2", "Number2"), New System.Data.Common.DataColumnMapping("Number3", "Number3"), New System.Data.Common.DataColumnMapping("String1", "String1"), New System.Data.Common.DataColumnMapping("String2", "String2"), New System.Data.Common.DataColumnMapping("Date1", "Date1"), New System.Data.Common.DataColumnMapping("Date2", "Date2")})})
        '
        'OleDbSelectCommand17
        '
        Me.OleDbSelectCommand17.CommandText = "SELECT Address, City, Code, Date1, Date2, Degree, Fax, ID, ID_Date, ID_No, ID_So" & _
        "urce, IsDoubleUse, IsOwner, IsSpendDestination, Mobile, NameA, NameE, Number1, N" & _
        "umber2, Number3, Phone1, Phone2, Picture_ID, POBox, RCON0NAT_ID, Remarks, SPN_Fa" & _
        "x, SPN_ID_Date, SPN_ID_No, SPN_ID_Source, SPN_Mobile, SPN_Name, SPN_Phone1, SPN_" & _
        "Phone2, SPN_Picture_ID, SPN_RCON0NAT_ID, String1, String2, ZipCode FROM QR_Spend" & _
        "Destinations"
        Me.OleDbSelectCommand17.Connection = Me.cnnEvvaDor
        '
        'DsSpendDestinations1
        '
        Me.DsSpendDestinations1.DataSetName = "dsSpendDestinations"
        Me.DsSpendDestinations1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.DsSpendDestinations1.Namespace = "http://www.tempuri.org/dsSpendDestinations.xsd"
        '
        'DsAgents1
        '
        Me.DsAgents1.DataSetName = "dsAgents"
        Me.DsAgents1.Locale = New System.Globalization.CultureInfo("en-US")
        Me.DsAgents1.Namespace = "http://www.tempuri.org/dsAgents.xsd"
        '
        'daBadAgents
        '
        Me.daBadAgents.SelectCommand = Me.OleDbCommand4
        Me.daBadAgents.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Q_Agents", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("RCON0AGN_ID", "RCON0AGN_ID"), New System.Data.Common.DataColumnMapping("NameA", "NameA"), New System.Data.Common.DataColumnMapping("ResidanceNo", "ResidanceNo"), New System.Data.Common.DataColumnMapping("ID_No", "ID_No"), New System.Data.Common.DataColumnMapping("Phone1", "Phone1"), New System.Data.Common.DataColumnMapping("Phone2", "Phone2"), New System.Data.Common.DataColumnMapping("Mobile", "Mobile"), New System.Data.Common.DataColumnMapping("SPN_Name", "SPN_Name"), New System.Data.Common.DataColumnMapping("NationalityName", "NationalityName")})})
        '
        'OleDbCommand4
        '
        Me.OleDbCommand4.CommandText = "SELECT Q_Agents.Degree, IIF(Degree = 1,""جيد"",IIF(Degree = 2, ""مقبول"", ""غير جيد""))  " & _
        "AS Degree_Text, Q_Agents.RCON0AGN_ID AS ID, Q_Agents.NameA, Q_Agents.ID_No, Q_Age" & _
        "nts.Phone1, Q_Agents.Phone2, Q_Agents.Mobile, Q_Agents.SPN_Name, RCON0NAT.NameA " & _
        "AS Nationality FROM Q_Agents LEFT OUTER JOIN RCON0NAT ON Q_Agents.RCON0NAT_ID = R" & _
        "CON0NAT.ID WHERE Degree = 3"
        Me.OleDbCommand4.Connection = Me.cnnEvvaDor
        '
        'OleDbSelectCommand3
        '
        Me.OleDbSelectCommand3.CommandText = "SELECT * FROM Q_Sales"
        Me.OleDbSelectCommand3.Connection = Me.cnnEvvaDor
        '
        'daSales
        '
        Me.daSales.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daSales.InsertCommand = Me.OleDbInsertCommand1
        Me.daSales.SelectCommand = Me.OleDbSelectCommand3
        Me.daSales.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'DsSales1
        '
        Me.DsSales1.DataSetName = "dsSales"
        Me.DsSales1.Locale = New System.Globalization.CultureInfo("ar-SY")
        Me.DsSales1.Namespace = "http://www.tempuri.org/dsSales.xsd"
        '
        'daPaymentChecks
        '
        Me.daPaymentChecks.SelectCommand = Me.OleDbSelectCommand18
        '
        'OleDbSelectCommand18
        '
        Me.OleDbSelectCommand18.CommandText = "SELECT ID, TheValue, PaymentType, BankName, CheckNo, CheckDate FROM RDAT0RCV WHER" & _
        "E PaymentType = 2"
        Me.OleDbSelectCommand18.Connection = Me.cnnEvvaDor
        '
        'dsPaymentChecks1
        '
        Me.dsPaymentChecks1.DataSetName = "dsPaymentChecks"
        Me.dsPaymentChecks1.Locale = New System.Globalization.CultureInfo("ar-SA")
        Me.dsPaymentChecks1.Namespace = "http://www.tempuri.org/dsPayments.xsd"
        CType(Me.DsWarningCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBuildings1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsContracts1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAccStatment1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsReceive1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsOwners1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsReceiveCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsFlats1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsOffices1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsShops1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPayments1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsReportPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsReportHeaderTexts1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAllReceives1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsSpendCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAllSpend1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBalanceCheck1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsSpendDestinations1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAgents1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsSales1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsPaymentChecks1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

End Class
