-- Empty EvvaDor database ("Database Template", copied on first start and by Create New Database).
-- SQLite; stored forms: GUID '{lower-case}' text, YESNO -1/0, DATETIME 'yyyy-MM-dd HH:mm:ss' text.
-- Yes/No columns turn a NULL into their default, as Jet does (binders insert unset columns as NULL).
-- Foreign keys only where the code shows a "used elsewhere" message on delete, and only towards
-- tables that frmDatabase copies earlier. Built by DatabaseTemplate.targets.

-- Schema version, compared with MRConstants.DatabaseVersion (mdlShared, frmAbout*).
CREATE TABLE RCON0VER (Version TEXT(255));

-- Users and their rights per form (frmUsers, MRForm, mdlDatabaseUpgrade, login).
CREATE TABLE RCON0USR (
    ID GUID NOT NULL PRIMARY KEY,
    UserName TEXT(255) COLLATE NOCASE,
    UserPassword OLEOBJECT,
    IsAdmin YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0);
CREATE TABLE RCON0PRV (
    ID GUID NOT NULL PRIMARY KEY DEFAULT (lower('{' || hex(randomblob(4)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(6)) || '}')),
    RCON0USR_ID GUID,
    Form LONG,
    ShowAllowed YESNO NOT NULL ON CONFLICT REPLACE DEFAULT -1,
    DeleteAllowed YESNO NOT NULL ON CONFLICT REPLACE DEFAULT -1,
    AdditionAllowed YESNO NOT NULL ON CONFLICT REPLACE DEFAULT -1,
    UpdateAllowed YESNO NOT NULL ON CONFLICT REPLACE DEFAULT -1);

-- Name lists edited in frmEntry ("duplicate" message: unique name).
CREATE TABLE RCON0NAT (ID GUID NOT NULL PRIMARY KEY, NameA TEXT(255) COLLATE NOCASE UNIQUE);
CREATE TABLE RCON0BST (ID GUID NOT NULL PRIMARY KEY, NameA TEXT(255) COLLATE NOCASE UNIQUE);
CREATE TABLE RCON0SIT (ID GUID NOT NULL PRIMARY KEY, NameA TEXT(255) COLLATE NOCASE UNIQUE);
CREATE TABLE RCON0USE (ID GUID NOT NULL PRIMARY KEY, NameA TEXT(255) COLLATE NOCASE UNIQUE);
CREATE TABLE RCON0EMP (ID GUID NOT NULL PRIMARY KEY, NameA TEXT(255) COLLATE NOCASE UNIQUE);
CREATE TABLE RCON0IDT (ID GUID NOT NULL PRIMARY KEY, NameA TEXT(255) COLLATE NOCASE UNIQUE, Type LONG);

-- Warning types (frmWarningTypes, frmWarnings).
CREATE TABLE RCON0WRN (ID GUID NOT NULL PRIMARY KEY, NameA TEXT(255) COLLATE NOCASE UNIQUE, Subject LONGTEXT);

-- Document types (frmDocumentTypes, frmDocuments reads FieldCaption1..10 in this order, frmMain.MenuHandlers).
CREATE TABLE RCON0DTP (
    ID GUID NOT NULL PRIMARY KEY,
    NameA TEXT(255) COLLATE NOCASE UNIQUE,
    TemplateFileName TEXT(255),
    Path TEXT(255),
    FieldCaption1 TEXT(255), FieldCaption2 TEXT(255), FieldCaption3 TEXT(255), FieldCaption4 TEXT(255),
    FieldCaption5 TEXT(255), FieldCaption6 TEXT(255), FieldCaption7 TEXT(255), FieldCaption8 TEXT(255),
    FieldCaption9 TEXT(255), FieldCaption10 TEXT(255));

-- Named only in frmDatabase's import list, which needs the table and its shared columns.
CREATE TABLE RCON0BIG (ID GUID NOT NULL PRIMARY KEY);

-- Pictures and attachments of agents and realties (PictureManager, frmContracts_OtherCode).
CREATE TABLE RCON0PPR (
    ID GUID NOT NULL PRIMARY KEY,
    PictureData OLEOBJECT,
    PicturePath TEXT(255),
    PictureStorageType LONG,
    ViewMode LONG);

-- Report picture, header boxes and lines, header texts (frmConstants, frmEditReportHeader, frmReportViewer).
CREATE TABLE RCON0RHR (
    ID GUID NOT NULL PRIMARY KEY,
    NameA TEXT(255),
    IsActive YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    PictureData OLEOBJECT,
    PictureWidth LONG,
    PictureHeight LONG,
    ViewMode LONG,
    Alignment LONG,
    SpecificWidth DOUBLE,
    SpecificHeight DOUBLE,
    SpecificLeft DOUBLE,
    SpecificTop DOUBLE);
CREATE TABLE RCON0THH (
    ID GUID NOT NULL PRIMARY KEY,
    NameA TEXT(255),
    IsActive YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    LeftLine YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    TopLine YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    BottomLine YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    RightLine YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0);
CREATE TABLE RCON0THL (
    ID GUID NOT NULL PRIMARY KEY,
    RCON0THH_ID GUID,
    LineIndex LONG,
    TextValue TEXT(255),
    TextAlignment LONG,
    ForeColor LONG,
    FontName TEXT(255),
    FontSize SINGLE,
    FontBold YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    FontItalic YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    FontUnderline YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0);
CREATE TABLE RCON0RHT (
    ID GUID NOT NULL PRIMARY KEY,
    RCON0THH_ID GUID,
    TextLine1 TEXT(255), TextLine2 TEXT(255), TextLine3 TEXT(255), TextLine4 TEXT(255), TextLine5 TEXT(255),
    TextLine6 TEXT(255), TextLine7 TEXT(255), TextLine8 TEXT(255), TextLine9 TEXT(255), TextLine10 TEXT(255));

-- Floors of a building (frmBuildings, frmBuildingsTree, frmDatabase insert rows without an ID).
CREATE TABLE RCON0LVL (
    ID GUID NOT NULL PRIMARY KEY DEFAULT (lower('{' || hex(randomblob(4)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(6)) || '}')),
    RCON0BLD_ID GUID,
    Lvl LONG,
    NameA TEXT(255) COLLATE NOCASE,
    NameE TEXT(255));

-- Agents, landlords (IsOwner) and spend destinations (IsSpendDestination): frmAgents, frmOwners,
-- frmSpendDestinations. Codes are numbered per kind; duplicate message names code and name.
CREATE TABLE RCON0AGN (
    ID GUID NOT NULL PRIMARY KEY,
    Code LONG,
    NameA TEXT(255) COLLATE NOCASE,
    IsOwner YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    IsSpendDestination YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Degree LONG,
    RCON0NAT_ID GUID REFERENCES RCON0NAT (ID),
    Profession TEXT(255),
    ID_No TEXT(255),
    ID_Date DATETIME,
    ID_Source TEXT(255),
    RCON0IDT_ID GUID,
    AdditionalIDNo TEXT(255),
    ResidencyNo TEXT(255),
    ResidencyIssueDate DATETIME,
    PassportNo TEXT(255),
    PassportIssueDate DATETIME,
    PassportExpDate DATETIME,
    MilitaryIDNo TEXT(255),
    BirthDate DATETIME,
    BirthPlace TEXT(255),
    POBox TEXT(255),
    ZipCode TEXT(255),
    City TEXT(255),
    Address TEXT(255),
    Phone1 TEXT(255),
    Phone2 TEXT(255),
    Fax TEXT(255),
    Mobile TEXT(255),
    EMail TEXT(255),
    BankName TEXT(255),
    BankBranch TEXT(255),
    BankAccountNo TEXT(255),
    Remarks LONGTEXT,
    Picture_ID GUID,
    SPN_Name TEXT(255),
    SPN_ID_No TEXT(255),
    SPN_ID_Date DATETIME,
    SPN_ID_Source TEXT(255),
    SPN_RCON0NAT_ID GUID REFERENCES RCON0NAT (ID),
    SPN_Phone1 TEXT(255),
    SPN_Phone2 TEXT(255),
    SPN_Fax TEXT(255),
    SPN_Mobile TEXT(255),
    SPN_Address TEXT(255),
    SPN_Picture_ID GUID);
CREATE UNIQUE INDEX RCON0AGN_Code ON RCON0AGN (IsOwner, IsSpendDestination, Code, NameA);

-- Realties: buildings and lands (no parent), flats, shops and offices (RCON0BLD_ID = building).
-- BType 1 building, 2 flat, 3 shop, 4 office, 7 land; BState 1 free, 2 hired (mdlBuildings).
CREATE TABLE RCON0BLD (
    ID GUID NOT NULL PRIMARY KEY,
    Code TEXT(255),
    NameA TEXT(255) COLLATE NOCASE,
    BType LONG,
    BState LONG,
    RCON0BLD_ID GUID REFERENCES RCON0BLD (ID),
    RCON0LVL_ID GUID,
    RCON0OWN_ID GUID REFERENCES RCON0AGN (ID),
    RCON0SIT_ID GUID REFERENCES RCON0SIT (ID),
    RCON0BST_ID GUID REFERENCES RCON0BST (ID),
    BValue CURRENCY,
    Area DOUBLE,
    Address TEXT(255),
    RegCode TEXT(255),
    OwnContractNo TEXT(255),
    OwnContractDate DATETIME,
    TheView LONG,
    SeatsNo LONG,
    BedRoomsNo LONG,
    LivingRoomsNo LONG,
    KitchensNo LONG,
    BathsNo LONG,
    BalkonsNo LONG,
    ParkNo TEXT(255),
    WaterGaugeNo TEXT(255),
    ElectricityGaugeNo TEXT(255),
    PhoneExchangeNo TEXT(255),
    Remarks LONGTEXT,
    Picture_ID GUID);
CREATE UNIQUE INDEX RCON0BLD_Code ON RCON0BLD (RCON0BLD_ID, BType, Code, NameA);

-- Alienations (frmAlienations); IsCivilian_ID_No: civil ID (-1) or passport (0).
CREATE TABLE RDAT0ALN (
    ID GUID NOT NULL PRIMARY KEY,
    Code LONG,
    Alienation_Date DATETIME,
    StartDate DATETIME,
    RCON0BLD_ID GUID REFERENCES RCON0BLD (ID),
    TheBuilding TEXT(255),
    Agent_Name TEXT(255),
    Agent_ID_No TEXT(255),
    IsCivilian_ID_No YESNO NOT NULL ON CONFLICT REPLACE DEFAULT -1,
    AlienationFileName TEXT(255));

-- Contracts, Type 0 rent / 1 sell (frmContracts*); the contract number is unique.
CREATE TABLE RDAT0CNT (
    ID GUID NOT NULL PRIMARY KEY,
    ContractNo TEXT(255) COLLATE NOCASE UNIQUE,
    Type LONG,
    RCON0AGN_ID GUID REFERENCES RCON0AGN (ID),
    RCON0BLD_ID GUID REFERENCES RCON0BLD (ID),
    RCON0EMP_ID GUID,
    RCON0USE_ID GUID,
    FromDate DATETIME,
    ToDate DATETIME,
    TheValue CURRENCY,
    Period TEXT(255),
    ContractFilePath TEXT(255),
    Remarks LONGTEXT,
    IsClosed YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    OwnershipType LONG,
    Delegation TEXT(255));

-- Contract payments (frmContracts grid, frmPaymentsDistribution).
CREATE TABLE RDAT0PAY (
    ID GUID NOT NULL PRIMARY KEY,
    RDAT0CNT_ID GUID,
    PayNo LONG,
    PayDate DATETIME,
    PayValue CURRENCY,
    FromDate DATETIME,
    ToDate DATETIME);
CREATE INDEX RDAT0PAY_Contract ON RDAT0PAY (RDAT0CNT_ID);

-- Receipts (IsRCV -1) and spend vouchers (IsRCV 0), numbered per kind (frmReceiveSpend, frmSpend,
-- frmGenerateReceive*); PaymentType 1 cash, 2 cheque.
CREATE TABLE RDAT0RCV (
    ID GUID NOT NULL PRIMARY KEY,
    IsRCV YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    BillNo LONG,
    BillDate DATETIME,
    RCON0AGN_ID GUID REFERENCES RCON0AGN (ID),
    RDAT0PAY_ID GUID,
    RCON0BLD_ID GUID,
    TheValue CURRENCY,
    TheValueText LONGTEXT,
    FromAgentName TEXT(255),
    Description LONGTEXT,
    PaymentType INTEGER,
    IsPaid YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    CheckNo TEXT(255),
    CheckDate DATETIME,
    BankName TEXT(255),
    VoucherNo TEXT(255),
    VoucherDate DATETIME,
    Note LONGTEXT);
CREATE UNIQUE INDEX RDAT0RCV_Bill ON RDAT0RCV (IsRCV, BillNo);
CREATE INDEX RDAT0RCV_Payment ON RDAT0RCV (RDAT0PAY_ID);

-- Documents of a user-defined type (frmDocuments); copied before agents, realties and contracts.
CREATE TABLE RDAT0DCT (
    ID GUID NOT NULL PRIMARY KEY,
    RCON0DTP_ID GUID REFERENCES RCON0DTP (ID),
    Code TEXT(255),
    DocDate DATETIME,
    RCON0AGN_ID GUID,
    RCON0BLD_ID GUID,
    RDAT0CNT_ID GUID,
    FileName TEXT(255),
    TheValue CURRENCY,
    CheckNo TEXT(255),
    BankName TEXT(255),
    FieldValue1 TEXT(255), FieldValue2 TEXT(255), FieldValue3 TEXT(255), FieldValue4 TEXT(255),
    FieldValue5 TEXT(255), FieldValue6 TEXT(255), FieldValue7 TEXT(255), FieldValue8 TEXT(255),
    FieldValue9 TEXT(255), FieldValue10 TEXT(255));

-- Warnings sent on a contract (frmWarnings).
CREATE TABLE RDAT0WRN (
    ID GUID NOT NULL PRIMARY KEY,
    WDate DATETIME,
    RCON0WRN_ID GUID REFERENCES RCON0WRN (ID),
    RDAT0CNT_ID GUID,
    Subject LONGTEXT);

-- Saved queries. Columns are plain column references where the caller needs the type back.

-- Any realty with its parent, floor and owner (frmBuildingsTree, RealtyBrowser, mdlBuildings, frmWarnings).
CREATE VIEW Q_BuildingInfo AS
SELECT B.ID AS BuildingID, B.BType AS BuildingType, B.NameA AS BuildingNameA, L.NameA AS FloorNumber,
    P.NameA AS ParentBuildingNameA, O.NameA AS OwnerNameA, B.BValue AS RentValue
FROM RCON0BLD AS B
    LEFT JOIN RCON0BLD AS P ON P.ID = B.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = B.RCON0LVL_ID
    LEFT JOIN RCON0AGN AS O ON O.ID = B.RCON0OWN_ID;

-- Buildings and lands (frmLookupBuildings, frmLookupPayments, mdlBuildings, buildings report).
CREATE VIEW Q_Buildings AS
SELECT B.ID, B.Code, B.NameA, B.Address, B.BState, B.BValue, B.Area, B.OwnContractNo, B.OwnContractDate,
    B.TheView, B.Remarks, B.ParkNo, B.RegCode, B.WaterGaugeNo, B.ElectricityGaugeNo, B.PhoneExchangeNo,
    B.RCON0OWN_ID, O.NameA AS OwnerName, B.RCON0SIT_ID, S.NameA AS Site, B.RCON0BST_ID, T.NameA AS State,
    (SELECT COUNT(*) FROM RCON0LVL WHERE RCON0BLD_ID = B.ID AND Lvl > 0) AS FloorNo,
    (SELECT COUNT(*) FROM RCON0LVL WHERE RCON0BLD_ID = B.ID AND Lvl < 0) AS UndergroundFloorNo,
    -EXISTS (SELECT * FROM RCON0LVL WHERE RCON0BLD_ID = B.ID AND Lvl = 0) AS HasGroundFloor
FROM RCON0BLD AS B
    LEFT JOIN RCON0AGN AS O ON O.ID = B.RCON0OWN_ID
    LEFT JOIN RCON0SIT AS S ON S.ID = B.RCON0SIT_ID
    LEFT JOIN RCON0BST AS T ON T.ID = B.RCON0BST_ID
WHERE B.BType = 1;
CREATE VIEW Q_Lands AS
SELECT B.ID, B.Code, B.NameA, B.Address, B.BState, B.BValue, B.Area, B.OwnContractNo, B.OwnContractDate,
    B.TheView, B.Remarks, B.ParkNo, B.RegCode, B.WaterGaugeNo, B.ElectricityGaugeNo, B.PhoneExchangeNo,
    B.RCON0OWN_ID, O.NameA AS OwnerName, B.RCON0SIT_ID, S.NameA AS Site, B.RCON0BST_ID, T.NameA AS State
FROM RCON0BLD AS B
    LEFT JOIN RCON0AGN AS O ON O.ID = B.RCON0OWN_ID
    LEFT JOIN RCON0SIT AS S ON S.ID = B.RCON0SIT_ID
    LEFT JOIN RCON0BST AS T ON T.ID = B.RCON0BST_ID
WHERE B.BType = 7;

-- Flats, shops and offices with their building and floor (frmLookupBuildings, their reports).
CREATE VIEW Q_Flats AS
SELECT U.ID, U.Code, U.NameA, U.BState, U.BValue, U.Area, U.OwnContractNo, U.OwnContractDate, U.TheView,
    U.Remarks, U.ParkNo, U.RegCode, U.WaterGaugeNo, U.ElectricityGaugeNo, U.PhoneExchangeNo,
    U.RCON0SIT_ID, U.RCON0BST_ID, U.RCON0OWN_ID, O.NameA AS OwnerName, L.NameA AS Floor,
    U.RCON0BLD_ID AS ParentBuildingID, P.NameA AS BuildingName, P.Address AS BuildingAddress,
    CASE U.BState WHEN 1 THEN 'خالي' WHEN 2 THEN 'مؤجر' END AS FlatStatus,
    U.SeatsNo, U.BedRoomsNo, U.LivingRoomsNo, U.KitchensNo, U.BathsNo, U.BalkonsNo
FROM RCON0BLD AS U
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = U.RCON0LVL_ID
    LEFT JOIN RCON0AGN AS O ON O.ID = U.RCON0OWN_ID
WHERE U.BType = 2;
CREATE VIEW Q_Shops AS
SELECT U.ID, U.Code, U.NameA, U.BState, U.BValue, U.Area, U.OwnContractNo, U.OwnContractDate, U.TheView,
    U.Remarks, U.ParkNo, U.RegCode, U.WaterGaugeNo, U.ElectricityGaugeNo, U.PhoneExchangeNo,
    U.RCON0SIT_ID, U.RCON0BST_ID, U.RCON0OWN_ID, O.NameA AS OwnerName, L.NameA AS Floor,
    U.RCON0BLD_ID AS ParentBuildingID, P.NameA AS BuildingName, P.Address AS BuildingAddress,
    CASE U.BState WHEN 1 THEN 'خالي' WHEN 2 THEN 'مؤجر' END AS ShopStatus
FROM RCON0BLD AS U
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = U.RCON0LVL_ID
    LEFT JOIN RCON0AGN AS O ON O.ID = U.RCON0OWN_ID
WHERE U.BType = 3;
CREATE VIEW Q_Offices AS
SELECT U.ID, U.Code, U.NameA, U.BType, U.BState, U.BValue, U.Area, U.OwnContractNo, U.OwnContractDate,
    U.TheView, U.Remarks, U.ParkNo, U.RegCode, U.WaterGaugeNo, U.ElectricityGaugeNo, U.PhoneExchangeNo,
    U.RCON0SIT_ID, U.RCON0BST_ID, U.RCON0OWN_ID, O.NameA AS OwnerName, L.NameA AS Floor,
    U.RCON0BLD_ID AS ParentBuildingID, P.NameA AS BuidlingName, P.Address AS BuildingAddress,
    CASE U.BState WHEN 1 THEN 'خالي' WHEN 2 THEN 'مؤجر' END AS OfficeStatus
FROM RCON0BLD AS U
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = U.RCON0LVL_ID
    LEFT JOIN RCON0AGN AS O ON O.ID = U.RCON0OWN_ID
WHERE U.BType = 4;

-- Agents only, with the ID texts of the agents report (frmLookupAgent, daAgents, daBadAgents).
CREATE VIEW Q_Agents AS
SELECT A.ID, A.ID AS RCON0AGN_ID, A.Code, A.NameA, A.Degree, A.RCON0NAT_ID, N.NameA AS Nationality,
    A.Profession, A.Phone1, A.Phone2, A.Mobile, A.SPN_Name, A.ID_No AS NationalIDNo, A.ID_No,
    A.PassportNo, A.ResidencyNo, A.RCON0IDT_ID, A.AdditionalIDNo, I.NameA AS AdditionalIDName
FROM RCON0AGN AS A
    LEFT JOIN RCON0NAT AS N ON N.ID = A.RCON0NAT_ID
    LEFT JOIN RCON0IDT AS I ON I.ID = A.RCON0IDT_ID
WHERE A.IsOwner = 0 AND A.IsSpendDestination = 0;

-- Contracts with agent, realty (Unit_) and its building (Building_) (frmLookupContracts, contracts report).
CREATE VIEW QR_Contracts AS
SELECT C.ID AS RDAT0CNT_ID, C.ContractNo, C.Type AS ContractType, C.TheValue, C.FromDate, C.ToDate,
    C.ContractFilePath, C.IsClosed, C.RCON0AGN_ID, A.NameA AS AgentName,
    U.ID AS Unit_RCON0BLD_ID, U.Code AS UnitCode, U.NameA AS UnitName, U.BState AS State, U.RegCode,
    U.WaterGaugeNo, U.ElectricityGaugeNo, U.PhoneExchangeNo, L.NameA AS Level,
    P.ID AS Building_RCON0BLD_ID, P.Code AS BuildingCode, P.NameA AS BuildingName,
    C.RCON0USE_ID, S.NameA AS Usage, C.RCON0EMP_ID, E.NameA AS EmployeeName
FROM RDAT0CNT AS C
    LEFT JOIN RCON0AGN AS A ON A.ID = C.RCON0AGN_ID
    LEFT JOIN RCON0BLD AS U ON U.ID = C.RCON0BLD_ID
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = U.RCON0LVL_ID
    LEFT JOIN RCON0USE AS S ON S.ID = C.RCON0USE_ID
    LEFT JOIN RCON0EMP AS E ON E.ID = C.RCON0EMP_ID;

-- Payments with contract, realty and receipt (frmLookupPayments, payments report).
CREATE VIEW QR_Payments AS
SELECT C.ID AS RDAT0CNT_ID, C.ContractNo, C.RCON0AGN_ID, A.NameA AS AgentName,
    U.ID AS Unit_RCON0BLD_ID, U.Code AS UnitCode, U.NameA AS BuildingName, L.NameA AS Floor,
    P.ID AS Building_RCON0BLD_ID, P.NameA AS ParentBuildingName,
    Y.PayNo, Y.PayDate, Y.PayValue, Y.FromDate, Y.ToDate,
    R.IsPaid, R.BillNo, R.BillDate, R.PaymentType, R.CheckNo, R.CheckDate, R.BankName
FROM RDAT0PAY AS Y
    INNER JOIN RDAT0CNT AS C ON C.ID = Y.RDAT0CNT_ID
    LEFT JOIN RDAT0RCV AS R ON R.RDAT0PAY_ID = Y.ID
    LEFT JOIN RCON0AGN AS A ON A.ID = C.RCON0AGN_ID
    LEFT JOIN RCON0BLD AS U ON U.ID = C.RCON0BLD_ID
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = U.RCON0LVL_ID;

-- Payments with their receipt, if any (frmReceiveSpend: unpaid payments of an agent).
CREATE VIEW Q_RDAT0PAY AS
SELECT Y.ID, Y.RDAT0CNT_ID, Y.PayNo, Y.PayValue, Y.PayDate, Y.FromDate, Y.ToDate,
    coalesce(R.IsPaid, 0) AS IsPaid, R.ID AS RDAT0RCV_ID
FROM RDAT0PAY AS Y LEFT JOIN RDAT0RCV AS R ON R.RDAT0PAY_ID = Y.ID;

-- Payments to make receipts for: none paid yet; an unpaid receipt, if any, is the one to replace
-- (frmGenerateReceive, frmGenerateReceiptsForPayments, GetDescription).
CREATE VIEW Q_Receipts AS
SELECT Y.ID AS RDAT0PAY_ID, Y.PayNo, Y.PayDate, Y.PayValue, Y.FromDate, Y.ToDate,
    C.ID AS RDAT0CNT_ID, C.ContractNo, C.Type AS ContractType, C.RCON0AGN_ID, A.NameA AS AgentName,
    C.RCON0BLD_ID, U.NameA AS UnitName, P.ID AS BuildingID, P.NameA AS BuildingName,
    R.ID AS RDAT0RCV_ID, R.BillNo
FROM RDAT0PAY AS Y
    INNER JOIN RDAT0CNT AS C ON C.ID = Y.RDAT0CNT_ID
    LEFT JOIN RDAT0RCV AS R ON R.RDAT0PAY_ID = Y.ID
    LEFT JOIN RCON0AGN AS A ON A.ID = C.RCON0AGN_ID
    LEFT JOIN RCON0BLD AS U ON U.ID = C.RCON0BLD_ID
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID
WHERE coalesce(R.IsPaid, 0) = 0;

-- Receipts and vouchers with the agent's name (frmLookupReceive_Spend, spend card report).
CREATE VIEW QR_RDAT0RCV AS
SELECT R.*, A.NameA AS AgentName
FROM RDAT0RCV AS R LEFT JOIN RCON0AGN AS A ON A.ID = R.RCON0AGN_ID;
CREATE VIEW Q_Spend AS
SELECT * FROM QR_RDAT0RCV WHERE IsRCV = 0;

-- Spend vouchers with destination, realty and building (frmAllReceive_Spend, Spend mode).
CREATE VIEW QR_AllSpend AS
SELECT R.ID, R.BillNo, R.BillDate, R.TheValue, R.TheValueText, R.IsPaid, R.PaymentType, R.CheckNo,
    R.CheckDate, R.BankName, R.VoucherNo, R.VoucherDate, R.Description, R.Note,
    R.RCON0AGN_ID AS AgentID, A.NameA AS AgentName, B.ID AS BuildingID, B.NameA AS BuildingName,
    L.NameA AS Floor, P.ID AS ParentBuildingID, P.NameA AS ParentBuildingName
FROM RDAT0RCV AS R
    LEFT JOIN RCON0AGN AS A ON A.ID = R.RCON0AGN_ID
    LEFT JOIN RCON0BLD AS B ON B.ID = R.RCON0BLD_ID
    LEFT JOIN RCON0BLD AS P ON P.ID = B.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = B.RCON0LVL_ID
WHERE R.IsRCV = 0;

-- All receipts (Debit) and vouchers (Credit) with their realty (frmAllReceive_Spend, Balance mode).
-- Debit and Credit come through joins, not CASE, so that they keep their declared type.
CREATE VIEW QR_Balance AS
SELECT R.ID, R.BillNo, R.BillDate, D.TheValue AS Debit, K.TheValue AS Credit,
    R.IsPaid, R.PaymentType, R.CheckNo, R.VoucherNo, R.VoucherDate, R.Description,
    R.RCON0AGN_ID AS AgentID, A.NameA AS AgentName, U.ID AS UnitID, U.NameA AS UnitName,
    P.ID AS BuildingID, P.NameA AS BuildingName
FROM RDAT0RCV AS R
    LEFT JOIN RDAT0RCV AS D ON D.ID = R.ID AND D.IsRCV <> 0
    LEFT JOIN RDAT0RCV AS K ON K.ID = R.ID AND K.IsRCV = 0
    LEFT JOIN RDAT0PAY AS Y ON Y.ID = R.RDAT0PAY_ID
    LEFT JOIN RDAT0CNT AS C ON C.ID = Y.RDAT0CNT_ID
    LEFT JOIN RCON0AGN AS A ON A.ID = R.RCON0AGN_ID
    LEFT JOIN RCON0BLD AS U ON U.ID = coalesce(C.RCON0BLD_ID, R.RCON0BLD_ID)
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID;

-- Agent account: payments due (Debit) and paid receipts (Credit) (account statement report), as
-- the payments report counts a payment paid by its receipt's IsPaid. Both SELECTs take the missing
-- side from an empty join rather than NULL, to keep the column types.
CREATE VIEW Q_AccStatment AS
SELECT C.RCON0AGN_ID, Y.PayDate AS TransactionDate, Y.PayValue AS Debit, R.TheValue AS Credit,
    C.ContractNo || ' / ' || Y.PayNo AS Description
FROM RDAT0PAY AS Y INNER JOIN RDAT0CNT AS C ON C.ID = Y.RDAT0CNT_ID LEFT JOIN RDAT0RCV AS R ON 0
UNION ALL
SELECT R.RCON0AGN_ID, R.BillDate, Y.PayValue, R.TheValue, R.Description
FROM RDAT0RCV AS R LEFT JOIN RDAT0PAY AS Y ON 0
WHERE R.IsRCV <> 0 AND R.IsPaid <> 0;

-- Warning text parameters of a contract (frmWarnings) and the warning card (report).
CREATE VIEW Q_Warning_Parameters AS
SELECT C.ID AS ContractID, C.ContractNo, C.RCON0AGN_ID AS Agent_RCON0AGN_ID, A.NameA AS AgentName,
    U.RCON0OWN_ID AS Owner_RCON0AGN_ID, O.NameA AS OwnerName, U.ID AS Unit_RCON0BLD_ID,
    U.NameA AS BuildingName, L.NameA AS Floor, P.ID AS Building_RCON0BLD_ID,
    P.NameA AS ParentBuildingName, P.Address AS ParentBuildingAddress
FROM RDAT0CNT AS C
    LEFT JOIN RCON0AGN AS A ON A.ID = C.RCON0AGN_ID
    LEFT JOIN RCON0BLD AS U ON U.ID = C.RCON0BLD_ID
    LEFT JOIN RCON0AGN AS O ON O.ID = U.RCON0OWN_ID
    LEFT JOIN RCON0BLD AS P ON P.ID = U.RCON0BLD_ID
    LEFT JOIN RCON0LVL AS L ON L.ID = U.RCON0LVL_ID;
CREATE VIEW QR_Warning_Card AS
SELECT W.ID AS RDAT0WRN_ID, W.WDate, W.RCON0WRN_ID, T.NameA AS WarrentyType, W.Subject AS WarrentySubject,
    W.RDAT0CNT_ID, Q.*
FROM RDAT0WRN AS W
    LEFT JOIN RCON0WRN AS T ON T.ID = W.RCON0WRN_ID
    LEFT JOIN Q_Warning_Parameters AS Q ON Q.ContractID = W.RDAT0CNT_ID;

-- Sell contracts with paid (paid receipts) and remaining amounts (frmLookupSales, sales report).
CREATE VIEW Q_Sales AS
SELECT C.ID, C.ContractNo, C.FromDate AS ContractFromDate, C.ToDate AS ContractToDate,
    C.TheValue AS ContractValue, C.OwnershipType, C.RCON0AGN_ID AS AgentID, A.NameA AS AgentName,
    E.NameA AS EmpName, U.ID AS BuildingID, U.NameA AS BuildingName, U.Address AS BuildingAddress,
    U.Area AS BuildingArea, U.RegCode AS BuildingRegCode,
    coalesce(S.Paid, 0) AS PaidTotal, coalesce(C.TheValue, 0) - coalesce(S.Paid, 0) AS Remaining
FROM RDAT0CNT AS C
    LEFT JOIN RCON0AGN AS A ON A.ID = C.RCON0AGN_ID
    LEFT JOIN RCON0EMP AS E ON E.ID = C.RCON0EMP_ID
    LEFT JOIN RCON0BLD AS U ON U.ID = C.RCON0BLD_ID
    LEFT JOIN (SELECT Y.RDAT0CNT_ID, SUM(R.TheValue) AS Paid
        FROM RDAT0PAY AS Y INNER JOIN RDAT0RCV AS R ON R.RDAT0PAY_ID = Y.ID
        WHERE R.IsPaid <> 0 GROUP BY Y.RDAT0CNT_ID) AS S ON S.RDAT0CNT_ID = C.ID
WHERE C.Type = 1;

-- Rows a fresh database needs: its version and one administrator without a password.
INSERT INTO RCON0VER (Version) VALUES ('5.6');
INSERT INTO RCON0USR (ID, UserName, UserPassword, IsAdmin)
VALUES ('{8e1d0b52-6a3c-4f7e-9b2d-5c4a7e3f1a60}', 'Admin', NULL, -1);
