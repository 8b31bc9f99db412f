' The typed DataSets that ReportDataSets' adapters fill and the report classes (crp...) are bound to:
' one class per dataset, with the tables that its adapter's TableMappings name ("Table" where the
' adapter has no mapping of its own) and the columns that the adapter's SelectCommand returns, typed
' as the database gives them. A caller's own select statement may bring further columns; Fill adds
' those as they come. Tables and columns are reached by name, as typed members only where the code
' uses them.

''' <summary>
''' Base of the report datasets below.
''' </summary>
Public MustInherit Class ReportDataSetBase
    Inherits DataSet

    ''' <summary>
    ''' Adds the table to this dataset, with the columns listed (see AddColumns), and returns it.
    ''' </summary>
    Protected Function AddTable(Of T As DataTable)(ByVal pTable As T, ByVal ParamArray pColumns() As Object) As T
        ' The columns are added while the table is still detached, so the table reached through
        ' Tables already has its full schema. Tables.Add throws if this dataset already holds a
        ' table of that name.
        AddColumns(pTable, pColumns)
        Tables.Add(pTable)
        ' The table is returned as its own type T, so a field such as Q_Agents keeps the typed
        ' table and its column properties, not a plain DataTable.
        Return pTable
    End Function

    ''' <summary>
    ''' Adds columns in the order listed: each item is a column name, or a Type that the names after
    ''' it take (String until the first Type). Example: GetType(Guid), "ID", GetType(String), "NameA",
    ''' "Address" gives a Guid column and two String columns.
    ''' </summary>
    Friend Shared Sub AddColumns(ByVal pTable As DataTable, ByVal ParamArray pColumns() As Object)
        ' Names listed before any Type become String columns. A list made only of names therefore
        ' gives all-String columns.
        Dim lType As Type = GetType(String)

        ' Order matters. Each Type item applies to every name after it, up to the next Type, so
        ' moving an item can change the type of several columns.
        For Each lItem As Object In pColumns
            ' An item written as GetType(...) is a System.Type. Such an item switches the current
            ' type and adds no column.
            If TypeOf lItem Is Type Then
                lType = CType(lItem, Type)
            Else
                ' Columns.Add throws if the name is already in the table. For example,
                ' GetType(Double), "Debit", "Credit" adds two Double columns here, one after the
                ' other.
                pTable.Columns.Add(CStr(lItem), lType)
            End If
        Next
    End Sub
End Class

''' <summary>
''' The columns match the select in frmAccountStatment (Credit, Debit, Description, RCON0AGN_ID,
''' TransactionDate), which the viewer fills into this table.
''' </summary>
Public Class dsAccStatment
    Inherits ReportDataSetBase

    ''' <summary>
    ''' A field initializer runs when the object is built, so every new dsAccStatment already holds
    ''' this table. Debit and Credit both take Double, because Double stays in force until
    ''' GetType(String).
    ''' </summary>
    Public ReadOnly Q_AccStatment As DataTable = AddTable(New DataTable("Q_AccStatment"), _
        GetType(Guid), "RCON0AGN_ID", GetType(Date), "TransactionDate", GetType(Double), "Debit", "Credit", _
        GetType(String), "Description")
End Class

''' <summary>
''' Filled by daAgents (the agents report) and by daBadAgents, which adds Degree_Text.
''' </summary>
Public Class dsAgents
    Inherits ReportDataSetBase

    ''' <summary>
    ''' No column list is passed, so AddColumns loops over an empty array. All columns come from
    ''' Q_AgentsDataTable's own constructor.
    ''' </summary>
    Public ReadOnly Q_Agents As Q_AgentsDataTable = AddTable(New Q_AgentsDataTable)

    ''' <summary>
    ''' The ID column holds a Guid: the agents report looks each agent's contracts up by it.
    ''' </summary>
    Public Class Q_AgentsDataTable
        Inherits DataTable

        Public Sub New()
            ' The table name has to match the adapter's mapping, because Fill finds the target
            ' table by this name.
            MyBase.New("Q_Agents")
            ' Type runs in order: Code is Integer, NameA String, Degree Integer. Degree_Text,
            ' Nationality and Profession are String. RCON0IDT_ID is Guid, and every name after it
            ' is String.
            AddColumns(Me, GetType(Guid), "ID", GetType(Integer), "Code", GetType(String), "NameA", _
                GetType(Integer), "Degree", GetType(String), "Degree_Text", "Nationality", "Profession", _
                GetType(Guid), "RCON0IDT_ID", GetType(String), "Phone1", "Phone2", "Mobile", "SPN_Name", _
                "NationalIDNo", "ID_No", "PassportNo", "ResidencyNo", "AdditionalIDNo", "AdditionalIDName")
        End Sub

        ''' <summary>
        ''' Columns(name) returns Nothing when no column has that name. Each property below depends
        ''' on its name staying in the list above.
        ''' </summary>
        Public ReadOnly Property AdditionalIDNoColumn() As DataColumn
            Get
                Return Columns("AdditionalIDNo")
            End Get
        End Property

        Public ReadOnly Property ID_NoColumn() As DataColumn
            Get
                Return Columns("ID_No")
            End Get
        End Property

        Public ReadOnly Property NationalIDNoColumn() As DataColumn
            Get
                Return Columns("NationalIDNo")
            End Get
        End Property

        Public ReadOnly Property PassportNoColumn() As DataColumn
            Get
                Return Columns("PassportNo")
            End Get
        End Property

        ''' <summary>
        ''' This is the one Guid column among the properties here; RCON0IDT_ID is declared with
        ''' GetType(Guid) above.
        ''' </summary>
        Public ReadOnly Property RCON0IDT_IDColumn() As DataColumn
            Get
                Return Columns("RCON0IDT_ID")
            End Get
        End Property

        Public ReadOnly Property ResidencyNoColumn() As DataColumn
            Get
                Return Columns("ResidencyNo")
            End Get
        End Property
    End Class
End Class

Public Class dsAllReceives
    Inherits ReportDataSetBase

    ''' <summary>
    ''' The table is not kept in a field, so callers reach it through Tables("QR_AllReceive").
    ''' </summary>
    Public Sub New()
        ' IsPaid and IsRCV are both Boolean. BType is Integer, RCON0BLD_Building_ID is Guid, and
        ' the last three names switch back to String.
        AddTable(New DataTable("QR_AllReceive"), GetType(Integer), "BillNo", GetType(Date), "BillDate", _
            GetType(Double), "TheValue", GetType(String), "TheValueText", "FromAgentName", _
            GetType(Boolean), "IsPaid", "IsRCV", GetType(Guid), "RCON0BLD_ID", GetType(String), "RCON0BLD_CODE", _
            GetType(Integer), "BType", GetType(Guid), "RCON0BLD_Building_ID", _
            GetType(String), "RCON0BLD_Building_NameA", "RCON0BLD_NameA", "Description")
    End Sub
End Class

Public Class dsAllSpend
    Inherits ReportDataSetBase

    Public Sub New()
        ' VoucherNo shares String with BuildingName, VoucherDate is Date, and AgentName needs its
        ' own GetType(String) to switch back.
        AddTable(New DataTable("QR_AllSpend"), GetType(Integer), "BillNo", GetType(Date), "BillDate", _
            GetType(Double), "TheValue", GetType(String), "TheValueText", "Description", _
            GetType(Boolean), "IsPaid", GetType(String), "BuildingName", "VoucherNo", _
            GetType(Date), "VoucherDate", GetType(String), "AgentName")
    End Sub
End Class

Public Class dsBalanceCheck
    Inherits ReportDataSetBase

    Public Sub New()
        ' "Table" is the name Fill uses when no mapping applies. The final Guid covers AgentID,
        ' UnitID and BuildingID.
        AddTable(New DataTable("Table"), GetType(Integer), "BillNo", GetType(Date), "BillDate", _
            GetType(Double), "Debit", "Credit", GetType(Boolean), "IsPaid", _
            GetType(String), "AgentName", "BuildingName", "UnitName", "VoucherNo", GetType(Date), "VoucherDate", _
            GetType(String), "Description", GetType(Guid), "AgentID", "UnitID", "BuildingID")
    End Sub
End Class

''' <summary>
''' Buildings and lands; the table keeps the name its adapter mapping gives it.
''' </summary>
Public Class dsBuildings
    Inherits ReportDataSetBase

    ''' <summary>
    ''' Integer covers FloorNo and BState, and Double covers BValue and Area. ID and RCON0OWN_ID are
    ''' both Guid, and OwnerName closes the list as String.
    ''' </summary>
    Public ReadOnly RCON0AGN As DataTable = AddTable(New DataTable("RCON0AGN"), _
        GetType(String), "CODE", "NameA", GetType(Integer), "FloorNo", "BState", GetType(Double), "BValue", "Area", _
        GetType(String), "Address", "OwnContractNo", GetType(Date), "OwnContractDate", _
        GetType(Integer), "TheView", GetType(String), "Remarks", GetType(Boolean), "HasGroundFloor", _
        GetType(Integer), "UndergroundFloorNo", GetType(String), "ParkNo", GetType(Guid), "ID", "RCON0OWN_ID", _
        GetType(String), "OwnerName")
End Class

Public Class dsContracts
    Inherits ReportDataSetBase

    ''' <summary>
    ''' FromDate and ToDate are both Date. Each Guid and String pair, such as Building_RCON0BLD_ID
    ''' then BuildingCode and BuildingName, sets its own type explicitly.
    ''' </summary>
    Public ReadOnly QR_Contracts As DataTable = AddTable(New DataTable("QR_Contracts"), _
        GetType(Guid), "RDAT0CNT_ID", GetType(String), "ContractNo", GetType(Double), "TheValue", _
        GetType(Date), "FromDate", "ToDate", GetType(String), "ContractFilePath", GetType(Guid), "RCON0AGN_ID", _
        GetType(String), "AgentName", GetType(Guid), "Unit_RCON0BLD_ID", GetType(String), "UnitCode", "UnitName", _
        GetType(Guid), "Building_RCON0BLD_ID", GetType(String), "BuildingCode", "BuildingName", _
        GetType(Boolean), "IsClosed", GetType(Integer), "ContractType", GetType(String), "Usage")
End Class

''' <summary>
''' Floor is the floor's name.
''' </summary>
Public Class dsFlats
    Inherits ReportDataSetBase

    ''' <summary>
    ''' One Integer run covers SeatsNo, BedRoomsNo, LivingRoomsNo, KitchensNo, BathsNo, TheView and
    ''' BalkonsNo. Remarks switches back to String.
    ''' </summary>
    Public ReadOnly Q_Flats As DataTable = AddTable(New DataTable("Q_Flats"), _
        GetType(Guid), "ID", GetType(String), "CODE", "NameA", GetType(Integer), "BState", _
        GetType(Double), "BValue", "Area", GetType(String), "OwnContractNo", GetType(Date), "OwnContractDate", _
        GetType(String), "Floor", GetType(Integer), "SeatsNo", "BedRoomsNo", "LivingRoomsNo", "KitchensNo", _
        "BathsNo", "TheView", "BalkonsNo", GetType(String), "Remarks", "BuildingName", "BuildingAddress", _
        GetType(Guid), "RCON0OWN_ID", GetType(String), "OwnerName")
End Class

Public Class dsOffices
    Inherits ReportDataSetBase

    ''' <summary>
    ''' Fill matches columns by name, so each name here must stay exactly as the select returns it.
    ''' BType and TheView are Integer and Area is Double.
    ''' </summary>
    Public ReadOnly Q_Offices As DataTable = AddTable(New DataTable("Q_Offices"), _
        GetType(Guid), "ID", GetType(String), "CODE", "NameA", GetType(Integer), "BState", _
        GetType(Double), "BValue", GetType(Integer), "BType", GetType(Double), "Area", _
        GetType(String), "OwnContractNo", GetType(Date), "OwnContractDate", GetType(String), "Floor", _
        GetType(Integer), "TheView", GetType(String), "Remarks", "BuidlingName", "BuildingAddress", _
        GetType(Guid), "RCON0OWN_ID", GetType(String), "OfficeStatus", "OwnerName")
End Class

Public Class dsOwners
    Inherits ReportDataSetBase

    ''' <summary>
    ''' Guid covers RCON0AGN_ID and then RCON0NAT_ID. IsOwner is the only Boolean, and Expr1 is
    ''' String.
    ''' </summary>
    Public ReadOnly QR_Owners As DataTable = AddTable(New DataTable("QR_Owners"), _
        GetType(Guid), "RCON0AGN_ID", GetType(Integer), "Code", GetType(String), "NameA", "ID_No", _
        GetType(Date), "ID_Date", GetType(String), "ID_Source", "POBox", "ZipCode", "City", "Address", _
        GetType(Guid), "RCON0NAT_ID", GetType(String), "RCON0NAT_NameA", "Phone1", "Phone2", "Fax", "Mobile", _
        "Remarks", GetType(Boolean), "IsOwner", GetType(String), "Expr1")
End Class

''' <summary>
''' daPaymentChecks has no table mapping, so Fill puts its rows in a table named "Table".
''' </summary>
Public Class dsPaymentChecks
    Inherits ReportDataSetBase

    Public Sub New()
        ' The table is unnamed on purpose, as the summary notes. PaymentType is Integer, and
        ' BankName and CheckNo are String.
        AddTable(New DataTable("Table"), GetType(Guid), "ID", GetType(Double), "TheValue", _
            GetType(Integer), "PaymentType", GetType(String), "BankName", "CheckNo", GetType(Date), "CheckDate")
    End Sub
End Class

Public Class dsPayments
    Inherits ReportDataSetBase

    ''' <summary>
    ''' Guid covers RCON0AGN_ID and Unit_RCON0BLD_ID together. PayDate is Date, PayNo is Integer,
    ''' and FromDate and ToDate share Date.
    ''' </summary>
    Public ReadOnly QR_Payments As DataTable = AddTable(New DataTable("QR_Payments"), _
        GetType(Guid), "RDAT0CNT_ID", GetType(String), "ContractNo", "AgentName", GetType(Guid), "RCON0AGN_ID", _
        "Unit_RCON0BLD_ID", GetType(String), "UnitCode", GetType(Guid), "Building_RCON0BLD_ID", _
        GetType(String), "BuildingName", "ParentBuildingName", GetType(Date), "PayDate", GetType(Integer), "PayNo", _
        GetType(Double), "PayValue", GetType(Date), "FromDate", "ToDate", GetType(Boolean), "IsPaid")
End Class

Public Class dsReceive
    Inherits ReportDataSetBase

    Public Sub New()
        ' BillDate and CheckDate each set Date separately, because Integer and String come between
        ' them. RCON0AGN_ID and RDAT0PAY_ID share Guid.
        AddTable(New DataTable("QR_RDAT0RCV"), GetType(String), "AgentName", "BankName", _
            GetType(Date), "BillDate", GetType(Integer), "BillNo", GetType(Date), "CheckDate", _
            GetType(String), "CheckNo", "Description", GetType(Guid), "ID", GetType(String), "Note", _
            GetType(Integer), "PaymentType", GetType(Guid), "RCON0AGN_ID", "RDAT0PAY_ID", GetType(Double), "TheValue")
    End Sub
End Class

Public Class dsReceiveCard
    Inherits ReportDataSetBase

    Public Sub New()
        ' Integer is set twice: for PayNo, and after ReceiveTheValueText for ReceivePaymentType.
        ' Every other name between them follows its preceding Type.
        AddTable(New DataTable("QR_RDAT0RCV_CARD"), GetType(String), "AgentName", "BuildingName", "ContractNo", _
            "FlatCode", GetType(Guid), "ID", GetType(String), "OwnerName", GetType(Integer), "PayNo", _
            GetType(String), "ReceiveBankName", GetType(Date), "ReceiveBillDate", GetType(Integer), "ReceiveBillNo", _
            GetType(Date), "ReceiveCheckDate", GetType(String), "ReceiveCheckNo", "ReceiveDescription", _
            "ReceiveFromAgentName", GetType(Double), "ReceiveTheValue", GetType(String), "ReceiveTheValueText", _
            GetType(Integer), "ReceivePaymentType")
    End Sub
End Class

''' <summary>
''' The report header's text lines, TextLine1 to TextLine10 (frmEditReportHeader.cTextLinesCount).
''' </summary>
Public Class dsReportHeader
    Inherits ReportDataSetBase

    Public ReadOnly RCON0RHT As RCON0RHTDataTable = AddTable(New RCON0RHTDataTable)

    Public Class RCON0RHTDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("RCON0RHT")
            ' ID and RCON0THH_ID are both Guid. The text columns are added by the loop below, not
            ' by this list.
            AddColumns(Me, GetType(Guid), "ID", "RCON0THH_ID")

            ' Each pass adds one String column named from the index, so index 3 gives TextLine3. A
            ' count below 1 adds no text columns.
            For lIndex As Integer = 1 To frmEditReportHeader.cTextLinesCount
                Columns.Add("TextLine" & CStr(lIndex), GetType(String))
            Next
        End Sub

        ''' <summary>
        ''' Rows.Count also counts rows marked deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property
    End Class
End Class

Public Class dsReportPicture
    Inherits ReportDataSetBase

    ''' <summary>
    ''' PictureData holds the raw bytes as Byte(). The four Integer names and the four Specific
    ''' values in Double follow it.
    ''' </summary>
    Public ReadOnly RCON0RHR As DataTable = AddTable(New DataTable("RCON0RHR"), _
        GetType(Byte()), "PictureData", GetType(Integer), "PictureWidth", "PictureHeight", "ViewMode", "Alignment", _
        GetType(Double), "SpecificWidth", "SpecificHeight", "SpecificLeft", "SpecificTop")
End Class

''' <summary>
''' Sell contracts with what was paid and what remains (PrepareQ_SalesTable works on the table).
''' </summary>
Public Class dsSales
    Inherits ReportDataSetBase

    Public ReadOnly Q_Sales As Q_SalesDataTable = AddTable(New Q_SalesDataTable)

    Public Class Q_SalesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Q_Sales")
            ' PaidTotal and Remaining share the last Double. ContractFromDate and ContractToDate
            ' share Date, and AgentID and BuildingID each set Guid again.
            AddColumns(Me, GetType(Guid), "ID", GetType(String), "ContractNo", _
                GetType(Date), "ContractFromDate", "ContractToDate", GetType(Double), "ContractValue", _
                GetType(Integer), "OwnershipType", GetType(Guid), "AgentID", GetType(String), "AgentName", "EmpName", _
                GetType(Guid), "BuildingID", GetType(String), "BuildingName", "BuildingAddress", _
                GetType(Double), "BuildingArea", GetType(String), "BuildingRegCode", _
                GetType(Double), "PaidTotal", "Remaining")
        End Sub

        ''' <summary>
        ''' This is the same row count as Rows.Count, including rows marked deleted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property
    End Class
End Class

Public Class dsShops
    Inherits ReportDataSetBase

    ''' <summary>
    ''' TheView is the only Integer after BState. ShopStatus and OwnerName follow RCON0OWN_ID as
    ''' String.
    ''' </summary>
    Public ReadOnly Q_Shops As DataTable = AddTable(New DataTable("Q_Shops"), _
        GetType(Guid), "ID", GetType(String), "CODE", "NameA", GetType(Integer), "BState", _
        GetType(Double), "BValue", "Area", GetType(String), "OwnContractNo", GetType(Date), "OwnContractDate", _
        GetType(Integer), "TheView", GetType(String), "Remarks", "BuildingName", "BuildingAddress", _
        GetType(Guid), "RCON0OWN_ID", GetType(String), "ShopStatus", "OwnerName")
End Class

''' <summary>
''' Spend vouchers (RDAT0RCV rows with IsRCV = 0).
''' </summary>
Public Class dsSpendCard
    Inherits ReportDataSetBase

    ''' <summary>
    ''' IsPaid and IsRCV share Boolean. RCON0BLD_ID is the only Guid after ID, and VoucherNo ends
    ''' the list as String.
    ''' </summary>
    Public ReadOnly RDAT0RCV As DataTable = AddTable(New DataTable("RDAT0RCV"), _
        GetType(String), "BankName", GetType(Date), "BillDate", GetType(Integer), "BillNo", GetType(Date), "CheckDate", _
        GetType(String), "CheckNo", "Description", GetType(Guid), "ID", GetType(Boolean), "IsPaid", "IsRCV", _
        GetType(Integer), "PaymentType", GetType(Double), "TheValue", GetType(String), "TheValueText", "FromAgentName", _
        GetType(Guid), "RCON0BLD_ID", GetType(Date), "VoucherDate", GetType(String), "VoucherNo")
End Class

Public Class dsSpendDestinations
    Inherits ReportDataSetBase

    ''' <summary>
    ''' Field order follows the select. The SPN_ columns mirror the main identity and contact
    ''' columns, and Number1 to Number3, String1 and String2, and Date1 and Date2 each share one
    ''' Type.
    ''' </summary>
    Public ReadOnly QR_SpendDestinations As DataTable = AddTable(New DataTable("QR_SpendDestinations"), _
        GetType(Guid), "ID", GetType(Integer), "Code", GetType(String), "NameA", "NameE", GetType(Integer), "Degree", _
        GetType(String), "ID_No", GetType(Date), "ID_Date", GetType(String), "ID_Source", "POBox", "ZipCode", _
        "City", "Address", GetType(Guid), "RCON0NAT_ID", GetType(String), "Phone1", "Phone2", "Fax", "Mobile", _
        GetType(Boolean), "IsOwner", GetType(Guid), "Picture_ID", GetType(String), "SPN_Name", "SPN_ID_No", _
        GetType(Date), "SPN_ID_Date", GetType(String), "SPN_ID_Source", GetType(Guid), "SPN_RCON0NAT_ID", _
        GetType(String), "SPN_Phone1", "SPN_Phone2", "SPN_Fax", "SPN_Mobile", GetType(Guid), "SPN_Picture_ID", _
        GetType(String), "Remarks", GetType(Boolean), "IsSpendDestination", "IsDoubleUse", _
        GetType(Double), "Number1", "Number2", "Number3", GetType(String), "String1", "String2", _
        GetType(Date), "Date1", "Date2")
End Class

Public Class dsWarningCard
    Inherits ReportDataSetBase

    ''' <summary>
    ''' The final Guid covers RDAT0CNT_ID, Unit_RCON0BLD_ID and Building_RCON0BLD_ID. Agent and
    ''' owner each have a Guid ID column followed by a String name column.
    ''' </summary>
    Public ReadOnly QR_Warning_Card As DataTable = AddTable(New DataTable("QR_Warning_Card"), _
        GetType(Guid), "RDAT0WRN_ID", GetType(Date), "WDate", GetType(Guid), "RCON0WRN_ID", _
        GetType(String), "WarrentyType", "WarrentySubject", GetType(Guid), "Agent_RCON0AGN_ID", _
        GetType(String), "AgentName", GetType(Guid), "Owner_RCON0AGN_ID", GetType(String), "OwnerName", _
        GetType(Guid), "RDAT0CNT_ID", "Unit_RCON0BLD_ID", "Building_RCON0BLD_ID")
End Class
