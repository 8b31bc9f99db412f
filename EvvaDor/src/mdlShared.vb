''' <summary>
''' Program-wide enums and helpers: start-up and the main connection, user rights, demo limits,
''' file dialogs, bilingual message boxes, number and date formatting, template parameters and the
''' printing of receipts from their RTF templates.
''' </summary>
Public Module mdlShared

#Region " Enums "

    ''' <summary>
    ''' The screens that user rights are kept for. The numbers are stored in RCON0PRV.Form, so they
    ''' must never change. The gaps are the numbers of the former "new X" screens listed in
    ''' ObseleteFormEnum. None must stay the lowest value: frmUsers lists every value but the first.
    ''' </summary>
    Public Enum FormEnum
        None = 0
        BuildingTree = 1
        Buildings = 3
        Lands = 5
        Flats = 7
        Shops = 9
        Offices = 11
        Agents = 13
        Owners = 15
        Contracts = 16
        RentContracts = 18
        OpenRentContracts = 19
        ClosedRentContracts = 20
        BuyContracts = 22
        OpenBuyContracts = 23
        ClosedBuyCotracts = 24
        RentReceipt = 26
        GenerateRentReceipt = 27
        RentReceiptReport = 28
        BuyReceipt = 30
        GenerateBuyReceipt = 31
        BuyReceiptReport = 32
        FreeReceipt = 34
        FreeReceiptReport = 35
        SpendDestination = 37
        SpendBills = 39
        SpendBillsReport = 40
        Warnings = 42
        Alienations = 44
        OwnersReport = 45
        AgentsReport = 46
        SpendDestinationReport = 47
        BadAgentsReport = 48
        BuildingsReport = 49
        FlatsReport = 50
        ShopsReport = 51
        OfficesReport = 52
        PaymentsReport = 53
        ContractsReport = 54
        AccountStatmentReport = 55
        GeneralStatmentReport = 56
        Nationalities = 57
        WarningTypes = 58
        RealtyUsage = 59
        BuildingStates = 60
        BuildingSites = 61
        GeneralConstants = 62
        CurrentDatabase = 63
        ChangeDatabase = 64
        CreateNewDatabase = 65
        BackupDatabase = 66
        CopyToDiskettes = 67
        RestoreFromDiskettes = 68
        CompactAndRepairDatabase = 69
    End Enum

    ''' <summary>
    ''' The "new X" screens of databases up to version 5.1, now the Add right of the screen in
    ''' FormEnum (ObseleteFormToForm). Their numbers are the gaps of FormEnum, so that
    ''' mdlDatabaseUpgrade never takes a current row for an obsolete one.
    ''' </summary>
    Public Enum ObseleteFormEnum
        NewBuilding = 2
        NewLand = 4
        NewFlat = 6
        NewShop = 8
        NewOffice = 10
        NewAgent = 12
        NewOwner = 14
        NewRentContract = 17
        NewBuyContract = 21
        NewRentReceipt = 25
        NewBuyReceipt = 29
        NewFreeReceipt = 33
        NewSpendDestination = 36
        NewSpendBill = 38
        NewWarning = 41
        NewAlienation = 43
    End Enum

    Public Enum ActionEnum
        Show
        Add
        Update
        Delete
    End Enum

    ''' <summary>
    ''' Rent and Sell are the values of RDAT0CNT.Type and of the views' ContractType column, and they
    ''' go into SQL as numbers. None matches the blank item of ContractTypeComboBox (-1).
    ''' </summary>
    Public Enum ContractTypesEnum
        None = -1
        Rent = 0
        Sell = 1
    End Enum

    ''' <summary>
    ''' The order is the order of frmPaymentsDistribution.cboDateUnit, whose SelectedIndex is cast to it.
    ''' </summary>
    Public Enum DatePartsEnum
        Day = 0
        Month = 1
        Year = 2
    End Enum

    ''' <summary>
    ''' Stored in RCON0PPR.ViewMode; a NULL reads as 0, the original size.
    ''' </summary>
    Public Enum ImageViewModesEnum
        OriginalSize = 0
        FitWidth = 1
    End Enum

    ''' <summary>
    ''' Stored in RCON0PPR.PictureStorageType and in the registry; the numbers are the item indexes
    ''' of frmConstants.cboImageStorageType (0 the entire file, 1 the path only).
    ''' </summary>
    Public Enum ImageStorageTypesEnum
        StoreImage = 0
        StorePath = 1
    End Enum

    Public Enum DemoModeLimitationPointsEnum
        Agents
        Contracts
    End Enum

    Public Enum DistributorType
        Soldevia
        Melriren
        DallaFen
        Syria
    End Enum

    Public Enum OpenFileType
        RTF
        AllPictures
        ReportPicture
    End Enum

    Public Enum DatabaseVersionState
        NotEvvaDor
        NewerThanApplication
        OlderThanApplication
    End Enum

    ''' <summary>
    ''' RCON0BLD.TheView: the number of streets the realty looks onto (frmBuildings' cboTheView).
    ''' </summary>
    Public Enum BuildingViewEnum
        OneStreet = 1
        TwoStreets = 2
        ThreeStreets = 3
    End Enum

#End Region

#Region " Fields "

    ''' <summary>
    ''' The date format of grids, templates and receipts.
    ''' </summary>
    Public Const StandardDateFormat As String = "dd/MM/yyyy"

    ''' <summary>
    ''' Chooses the About form and the distributor named on the splash screen.
    ''' </summary>
    Public Distributer As DistributorType = DistributorType.Soldevia

    Private gEvvaDorResourcesManager As ResourcesManager
    Private gSplashScreen As Form
    Private gPasswordKey() As Byte

    ''' <summary>
    ''' The agent values a contract or document template can name: parameter name, column of the
    ''' agent query in AddAgentParameters, Arabic and English caption.
    ''' </summary>
    Private ReadOnly cAgentParameters As String(,) = { _
        {"AgentName", "AgentName", "اسم العميل", "Agent name"}, _
        {"AgentNationality", "Nationality", "جنسية العميل", "Agent nationality"}, _
        {"AgentIDNo", "ID_No", "رقم بطاقة العميل", "Agent ID No."}, _
        {"AgentMobilePhone", "Mobile", "موبايل العميل", "Agent mobile phone"}, _
        {"AgentHomePhone", "Phone1", "هاتف منزل العميل", "Agent home phone"}, _
        {"AgentWorkPhone", "Phone2", "هاتف عمل العميل", "Agent work phone"}, _
        {"AgentFax", "Fax", "فاكس العميل", "Agent fax"}, _
        {"AgentAddress", "Address", "عنوان العميل", "Agent address"}}

    ''' <summary>
    ''' Created on first use, like SharedLibrary's own resources manager.
    ''' </summary>
    Public ReadOnly Property EvvaDorResourcesManager() As ResourcesManager
        Get
            If gEvvaDorResourcesManager Is Nothing Then gEvvaDorResourcesManager = New ResourcesManager
            Return gEvvaDorResourcesManager
        End Get
    End Property

#End Region

#Region " Start-up and the main connection "

    ''' <summary>
    ''' An argument naming an existing database file (the file the system passes when such a file
    ''' is opened) becomes the current database.
    ''' </summary>
    Public Sub ManageCommandLineSwitchs(ByVal pSwitchs() As String)
        Try
            If pSwitchs Is Nothing Then Return
            For Each lSwitch As String In pSwitchs
                If IO.File.Exists(lSwitch) AndAlso _
                   String.Compare(IO.Path.GetExtension(lSwitch), MRConstants.DatabaseFileExtension, True) = 0 Then
                    MRConstants.DatabaseFileName = IO.Path.GetFullPath(lSwitch)
                End If
            Next
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows (pShow) or closes the splash screen: the product name, the version and the
    ''' distributor, in both languages because the language is not read yet when it first shows.
    ''' pIsTaj chooses the product as MRConstants.Initialize does.
    ''' </summary>
    Public Sub ShowSplashScreen(ByVal pShow As Boolean, ByVal pIsTaj As Boolean)
        Try
            If Not pShow Then
                If gSplashScreen IsNot Nothing Then gSplashScreen.Dispose()
                gSplashScreen = Nothing
                Return
            End If
            If gSplashScreen IsNot Nothing Then Return

            Dim lArabicDistributor, lEnglishDistributor As String
            If pIsTaj Then
                lArabicDistributor = "موزع المثال" : lEnglishDistributor = "EXD"
            Else
                Select Case Distributer
                    Case DistributorType.Soldevia
                        lArabicDistributor = "شركة المثال التجارية" : lEnglishDistributor = lArabicDistributor
                    Case DistributorType.Melriren
                        lArabicDistributor = "S A M P L E" : lEnglishDistributor = lArabicDistributor
                    Case DistributorType.DallaFen
                        lArabicDistributor = "شركة التوزيع النموذجية" : lEnglishDistributor = "SAMPLE DISTRIBUTION COMPANY"
                End Select
            End If

            Dim lText As String = IIf(pIsTaj, "برنامج الإيجارات" & vbNewLine & "RentSuite", "الميزان للعقارات" & vbNewLine & "EvvaDor") & _
                vbNewLine & vbNewLine & "الإصدار " & GetApplicationVersion() & " Version"
            If lArabicDistributor <> "" Then
                lText &= vbNewLine & vbNewLine & "توزيع: " & lArabicDistributor & vbNewLine & "Distributed by: " & lEnglishDistributor
            End If

            Dim lLabel As New Label
            lLabel.Dock = DockStyle.Fill
            lLabel.BorderStyle = BorderStyle.FixedSingle
            lLabel.TextAlign = ContentAlignment.MiddleCenter
            lLabel.Text = lText

            gSplashScreen = New Form
            With gSplashScreen
                .FormBorderStyle = FormBorderStyle.None
                .StartPosition = FormStartPosition.CenterScreen
                .ShowInTaskbar = False
                .TopMost = True
                .BackColor = Color.White
                .Size = New Size(360, 200)
                .Controls.Add(lLabel)
                .Show()
                .Refresh()
            End With
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the main connection on pDatabaseFileName. A database that opens is then checked against
    ''' MRConstants.DatabaseVersion: no readable version gives DatabaseNotEvvaDor, an older or newer
    ''' one DatabaseVersionOlder/NewerThanApplication. The connection stays open in every case.
    ''' </summary>
    Public Function EstablishMainConnection(ByVal pDatabaseFileName As String, _
                                            ByVal pOpenMode As SharedLibrary.SharedLibraryData.OleConnectionOpenModesEnum) As SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum
        Dim lResult As SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum
        Try
            lResult = SharedLibrary.SharedLibrarySharedComponents.EstablishOleMainConnection(pDatabaseFileName, MRConstants.DatabasePassword, , , pOpenMode)
            If lResult <> SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.Success Then Return lResult

            Dim lVersion, lApplicationVersion As Double
            If Not Double.TryParse(GetCurrentDatabaseVersion(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, lVersion) Then
                Return SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.DatabaseNotEvvaDor
            End If
            lApplicationVersion = Double.Parse(MRConstants.DatabaseVersion, Globalization.CultureInfo.InvariantCulture)
            If lVersion < lApplicationVersion Then
                Return SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.DatabaseVersionOlderThanApplication
            ElseIf lVersion > lApplicationVersion Then
                Return SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.DatabaseVersionNewerThanApplication
            End If
            Return lResult
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
            Return SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.DatabaseNotEvvaDor
        End Try
    End Function

    Public Function GetApplicationVersion() As String
        Return GetType(mdlShared).Assembly.GetName().Version.ToString()
    End Function

    Public Function GetCurrentDatabaseVersion() As String
        Return GetDatabaseVersion(SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
    End Function

    ''' <summary>
    ''' RCON0VER.Version of the database on pConnection, or Nothing when it has none.
    ''' </summary>
    Public Function GetDatabaseVersion(ByVal pConnection As OleDb.OleDbConnection) As String
        Dim lVersion As String = SharedLibrary.SharedLibraryData.nvString(SharedLibrary.SharedLibraryData.DLookUp(pConnection, "SELECT Version FROM RCON0VER"), "")
        If lVersion = "" Then Return Nothing
        Return lVersion
    End Function

#End Region

#Region " Users and rights "

    ''' <summary>
    ''' RCON0USR.ID of MRConstants.UserName, or Guid.Empty for an unknown user.
    ''' </summary>
    Public Function GetCurrentUserID() As Guid
        Try
            Dim lID As Object = CreateCommand("SELECT ID FROM RCON0USR WHERE UserName = ?", MRConstants.UserName & "").ExecuteScalar()
            If TypeOf lID Is Guid Then Return CType(lID, Guid)
            If Not SharedLibrary.SharedLibraryData.IsVoid(lID) Then Return New Guid(CStr(lID))
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
        Return Guid.Empty
    End Function

    ''' <summary>
    ''' The current user's RCON0PRV rows (Form and the four rights), sorted by Form for
    ''' IsActionAllowed. A failed lookup gives an empty view.
    ''' </summary>
    Public Function GetPrivilegesDataView() As DataView
        Dim lTable As DataTable = GetTable("SELECT Form, ShowAllowed, DeleteAllowed, AdditionAllowed, UpdateAllowed FROM RCON0PRV WHERE RCON0USR_ID = ?", GetCurrentUserID())
        If lTable Is Nothing Then
            lTable = New DataTable
            lTable.Columns.Add("Form", GetType(Integer))
        End If
        lTable.DefaultView.Sort = "Form"
        Return lTable.DefaultView
    End Function

    Public Function IsActionAllowed(ByVal pForm As FormEnum, ByVal pAction As ActionEnum) As Boolean
        If MRConstants.IsAdmin OrElse pForm = FormEnum.None Then Return True
        Dim lPrivileges As DataView = GetPrivilegesDataView()
        Try
            Return IsActionAllowed(lPrivileges, pForm, pAction)
        Finally
            lPrivileges.Table.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Administrators may do everything. A screen without a row in pPrivileges is allowed, as
    ''' frmUsers shows it; so is a right stored as NULL.
    ''' </summary>
    Public Function IsActionAllowed(ByVal pPrivileges As DataView, ByVal pForm As FormEnum, ByVal pAction As ActionEnum) As Boolean
        If MRConstants.IsAdmin OrElse pForm = FormEnum.None Then Return True
        If pPrivileges.Sort <> "Form" Then pPrivileges.Sort = "Form"
        Dim lIndex As Integer = pPrivileges.Find(CInt(pForm))
        If lIndex = -1 Then Return True

        Dim lColumn As String
        Select Case pAction
            Case ActionEnum.Show : lColumn = "ShowAllowed"
            Case ActionEnum.Add : lColumn = "AdditionAllowed"
            Case ActionEnum.Update : lColumn = "UpdateAllowed"
            Case Else : lColumn = "DeleteAllowed"
        End Select
        Return SharedLibrary.SharedLibraryData.nvBoolean(pPrivileges(lIndex)(lColumn), True)
    End Function

    ''' <summary>
    ''' Encrypts a password for RCON0USR.UserPassword (AES; a random IV leads the bytes, so the same
    ''' password gives different bytes each time: compare passwords through DecryptString).
    ''' </summary>
    Public Function EncryptString(ByVal pText As String) As Byte()
        Using lAes As New Security.Cryptography.RijndaelManaged
            lAes.Key = GetPasswordKey()
            lAes.GenerateIV()
            Using lStream As New IO.MemoryStream
                lStream.Write(lAes.IV, 0, lAes.IV.Length)
                Using lEncryptor As New Security.Cryptography.CryptoStream(lStream, lAes.CreateEncryptor(), Security.Cryptography.CryptoStreamMode.Write)
                    Dim lBytes() As Byte = Text.Encoding.UTF8.GetBytes(pText & "")
                    lEncryptor.Write(lBytes, 0, lBytes.Length)
                End Using
                Return lStream.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The reverse of EncryptString. Bytes it did not write raise a CryptographicException rather
    ''' than give a password.
    ''' </summary>
    Public Function DecryptString(ByVal pBytes() As Byte) As String
        Using lAes As New Security.Cryptography.RijndaelManaged
            lAes.Key = GetPasswordKey()
            Dim lIV(lAes.BlockSize \ 8 - 1) As Byte
            Array.Copy(pBytes, lIV, lIV.Length)
            lAes.IV = lIV
            Using lDecryptor As Security.Cryptography.ICryptoTransform = lAes.CreateDecryptor()
                Dim lBytes() As Byte = lDecryptor.TransformFinalBlock(pBytes, lIV.Length, pBytes.Length - lIV.Length)
                Return Text.Encoding.UTF8.GetString(lBytes)
            End Using
        End Using
    End Function

    Private Function GetPasswordKey() As Byte()
        If gPasswordKey Is Nothing Then
            Dim lSalt() As Byte = Text.Encoding.UTF8.GetBytes(MRConstants.RegistryRootKey)
            gPasswordKey = New Security.Cryptography.Rfc2898DeriveBytes("RCON0USR.UserPassword", lSalt, 1000).GetBytes(32)
        End If
        Return gPasswordKey
    End Function

    ''' <summary>
    ''' An empty password is stored as NULL, as frmUsers does.
    ''' </summary>
    Public Sub SetUserPassword(ByVal pUserName As String, ByVal pPassword As String)
        Try
            Dim lPassword As Object = DBNull.Value
            If pPassword <> "" Then lPassword = EncryptString(pPassword)
            CreateCommand("UPDATE RCON0USR SET UserPassword = ? WHERE UserName = ?", lPassword, pUserName & "").ExecuteNonQuery()
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Demo mode "

    Public Sub ShowDemoModeLimitationViolationMessageBox(ByVal pLimitationPoint As DemoModeLimitationPointsEnum)
        Dim lArabic, lEnglish As String
        If pLimitationPoint = DemoModeLimitationPointsEnum.Agents Then
            lArabic = "لا يمكن إضافة أكثر من " & MRConstants.DemoModeMaxAgentsCount & " عملاء في نمط التشغيل المحدود"
            lEnglish = "No more than " & MRConstants.DemoModeMaxAgentsCount & " agents can be added in demo mode"
        Else
            lArabic = "لا يمكن إضافة أكثر من " & MRConstants.DemoModeMaxContractsCount & " عقود في نمط التشغيل المحدود"
            lEnglish = "No more than " & MRConstants.DemoModeMaxContractsCount & " contracts can be added in demo mode"
        End If
        MsgBoxEx(lArabic & vbNewLine & "للحصول على نسخة كاملة يرجى الإتصال بالموزع", _
                 lEnglish & vbNewLine & "Please call the distributor for a full version", MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' False when, in demo mode, the database just connected holds more agents or contracts than
    ''' the demo allows, or cannot be counted; the caller then refuses it.
    ''' </summary>
    Public Function ManageDemoModeLimitationsWhenConnectingToDatabase() As Boolean
        If Not MRConstants.IsDemoMode Then Return True
        Dim lAgents As Object = SharedLibrary.SharedLibraryData.DLookUp("SELECT COUNT(*) FROM RCON0AGN WHERE (IsOwner = 0 AND IsSpendDestination = 0)")
        Dim lContracts As Object = SharedLibrary.SharedLibraryData.DLookUp("SELECT COUNT(*) FROM RDAT0CNT")
        If SharedLibrary.SharedLibraryData.IsNull(lAgents) OrElse SharedLibrary.SharedLibraryData.IsNull(lContracts) Then Return False
        Return CInt(lAgents) <= MRConstants.DemoModeMaxAgentsCount AndAlso CInt(lContracts) <= MRConstants.DemoModeMaxContractsCount
    End Function

#End Region

#Region " Files and dialogs "

    ''' <summary>
    ''' pInitial may be a folder or a file; "" when cancelled.
    ''' </summary>
    Public Function ShowOpenFileDialog(ByVal pInitial As String, ByVal pFileType As OpenFileType) As String
        Try
            Using lDialog As New OpenFileDialog
                Select Case pFileType
                    Case OpenFileType.RTF
                        lDialog.Filter = SharedLibrary.SharedLibraryShared.SwitchStrings("ملفات RTF", "RTF files") & " (*.rtf)|*.rtf"
                    Case OpenFileType.AllPictures
                        lDialog.Filter = SharedLibrary.SharedLibraryShared.SwitchStrings("الصور", "Pictures") & " (*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tif;*.tiff)|*.bmp;*.jpg;*.jpeg;*.gif;*.png;*.tif;*.tiff"
                    Case OpenFileType.ReportPicture
                        lDialog.Filter = SharedLibrary.SharedLibraryShared.SwitchStrings("صور التقارير", "Report pictures") & " (*.bmp;*.jpg;*.jpeg)|*.bmp;*.jpg;*.jpeg"
                End Select
                lDialog.Filter &= "|" & SharedLibrary.SharedLibraryShared.SwitchStrings("كل الملفات", "All files") & " (*.*)|*.*"
                If pInitial <> "" Then
                    If IO.Directory.Exists(pInitial) Then
                        lDialog.InitialDirectory = pInitial
                    Else
                        If IO.Directory.Exists(IO.Path.GetDirectoryName(pInitial)) Then lDialog.InitialDirectory = IO.Path.GetDirectoryName(pInitial)
                        lDialog.FileName = IO.Path.GetFileName(pInitial)
                    End If
                End If
                If lDialog.ShowDialog() = DialogResult.OK Then Return lDialog.FileName
            End Using
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The chosen folder, or "" when cancelled.
    ''' </summary>
    Public Function BrowseForFolder(ByVal pOwner As Form) As String
        Try
            Using lDialog As New FolderBrowserDialog
                If lDialog.ShowDialog(pOwner) = DialogResult.OK Then Return lDialog.SelectedPath
            End Using
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Opens the file with the program the system associates with it.
    ''' </summary>
    Public Sub OpenRTFFile(ByVal pFileName As String)
        If Not IO.File.Exists(pFileName) Then
            MsgBoxEx("الملف" & vbNewLine & pFileName & vbNewLine & "غير موجود", "File" & vbNewLine & pFileName & vbNewLine & "does not exist", MsgBoxStyle.Exclamation)
            Return
        End If
        Try
            Process.Start(pFileName)
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
            MsgBoxEx("تعذر فتح الملف" & vbNewLine & pFileName, "Cannot open the file" & vbNewLine & pFileName, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A new file name in the temp folder. The file is not created: the diskette backup and
    ''' restore copy onto it without overwriting.
    ''' </summary>
    Public Function GetTempFileName() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    End Function

    ''' <summary>
    ''' Replaces the characters a Windows file name cannot hold by "-": "A/B:1.rtf" gives "A-B-1.rtf".
    ''' </summary>
    Public Function RepairFileName(ByVal pFileName As String) As String
        Dim lName As New Text.StringBuilder(pFileName & "")
        For lIndex As Integer = 0 To lName.Length - 1
            If "\/:*?""<>|".IndexOf(lName(lIndex)) <> -1 OrElse Char.IsControl(lName(lIndex)) Then lName(lIndex) = "-"c
        Next
        Return lName.ToString()
    End Function

#End Region

#Region " Messages and formatting "

    ''' <summary>
    ''' Shows the text of the current language, right-to-left in Arabic, with the application title.
    ''' </summary>
    Public Function MsgBoxEx(ByVal pArabicText As String, ByVal pEnglishText As String, ByVal pStyle As MsgBoxStyle) As MsgBoxResult
        Return MsgBoxEx(SharedLibrary.SharedLibraryShared.SwitchStrings(pArabicText, pEnglishText), pStyle)
    End Function

    Public Function MsgBoxEx(ByVal pText As String, ByVal pStyle As MsgBoxStyle) As MsgBoxResult
        If SharedLibrary.SLConstants.IsArabic Then pStyle = pStyle Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading
        Return MsgBox(pText, pStyle, SharedLibrary.SLConstants.ApplicationTitle.ToString())
    End Function

    ''' <summary>
    ''' The amount with MRConstants.CurrencyFractionsCount decimals and the currency name.
    ''' </summary>
    Public Function FormatCurrency(ByVal pValue As Double) As String
        Return pValue.ToString("N" & MRConstants.CurrencyFractionsCount) & " " & MRConstants.CurrencyName
    End Function

    ''' <summary>
    ''' pValue in words in the current language (SharedLibraryShared.Only); "" when it is not a
    ''' number. With pIsAmount it is an amount of MRConstants' currency, rounded to its fraction,
    ''' as receipts write it: 1500.25 gives "فقط ألفٌ وخمسمئة دينار ومئتان وخمسون فلس لا غير" /
    ''' "Only one thousand five hundred دينار and two hundred fifty فلس no more". Without it, the
    ''' whole part alone.
    ''' </summary>
    Public Function NumberToText(ByVal pValue As Object, Optional ByVal pIsAmount As Boolean = False) As String
        Try
            If SharedLibrary.SharedLibraryData.IsVoid(pValue) OrElse Not IsNumeric(pValue) Then Return ""
            If Not pIsAmount Then Return SharedLibrary.SharedLibraryShared.Only(pValue).Trim()

            ' Only is called without unit and affix; the currency names and the affix are joined here.
            Dim lAmount As Decimal = Math.Round(CDec(pValue), MRConstants.CurrencyFractionsCount)
            Dim lWhole As Decimal = Decimal.Truncate(lAmount)
            Dim lFraction As Decimal = (lAmount - lWhole) * CDec(10 ^ MRConstants.CurrencyFractionsCount)
            Dim lArabic As Boolean = SharedLibrary.SLConstants.IsArabic
            Dim lText As String = ""
            If lWhole <> 0 OrElse lFraction = 0 Then
                lText = SharedLibrary.SharedLibraryShared.Only(lWhole).Trim()
                If Not lArabic Then lText = lText.ToLower()
                lText &= " " & MRConstants.CurrencyName
            End If
            If lFraction <> 0 Then
                If lText <> "" Then lText &= IIf(lArabic, " و", " and ")
                lText &= SharedLibrary.SharedLibraryShared.Only(lFraction).Trim().ToLower() & " " & MRConstants.CurrencyFractionName
            End If
            Return SharedLibrary.SharedLibraryShared.SwitchStrings("فقط " & lText & " لا غير", "Only " & lText & " no more")
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' pValue in StandardDateFormat, or "" for no date.
    ''' </summary>
    Public Function GetDateFormatted(ByVal pValue As Object) As String
        If SharedLibrary.SharedLibraryData.IsVoid(pValue) OrElse Not IsDate(pValue) Then Return ""
        Return CDate(pValue).ToString(StandardDateFormat)
    End Function

    ''' <summary>
    ''' Whole years, then whole months, then the days left from pFromDate to pToDate. With
    ''' pIncludeToDate the last day counts too, so 2024/3/1 to 2024/3/31 is one month.
    ''' </summary>
    Public Function SubtractDates(ByVal pFromDate As Date, ByVal pToDate As Date, ByVal pIncludeToDate As Boolean) As DatePeriod
        Dim lEnd As Date = pToDate.Date
        If pIncludeToDate Then lEnd = lEnd.AddDays(1)
        Dim lStart As Date = pFromDate.Date
        Dim lMonths As Integer = (lEnd.Year - lStart.Year) * 12 + lEnd.Month - lStart.Month
        If lStart.AddMonths(lMonths) > lEnd Then lMonths -= 1

        Dim lPeriod As New DatePeriod
        lPeriod.Years = lMonths \ 12
        lPeriod.Months = lMonths Mod 12
        lPeriod.Days = CInt((lEnd - lStart.AddMonths(lMonths)).TotalDays)
        Return lPeriod
    End Function

#End Region

#Region " Data "

    ''' <summary>
    ''' The largest pColumnName of pTableName (rows matching pCondition, if given) plus one; 1 for
    ''' none. pIsTextColumn: the column holds numbers as text, so the numeric values are compared
    ''' (a text MAX would put "9" above "10") and other text is skipped.
    ''' </summary>
    Public Function GetMaxPlusOne(ByVal pTableName As String, ByVal pColumnName As String, ByVal pCondition As String, ByVal pIsTextColumn As Boolean) As Integer
        Try
            Dim lStatement As String = GetMaxPlusOneStatement(pTableName, pColumnName, pCondition, pIsTextColumn)
            If Not pIsTextColumn Then Return SharedLibrary.SharedLibraryData.nvInteger(SharedLibrary.SharedLibraryData.DLookUp(lStatement), 0) + 1

            Dim lMax, lNumber As Integer
            For Each lRow As DataRow In SharedLibrary.SharedLibraryData.DlookupTable(lStatement).Rows
                If Integer.TryParse(SharedLibrary.SharedLibraryData.nvString(lRow(0), "").Trim(), lNumber) AndAlso lNumber > lMax Then lMax = lNumber
            Next
            Return lMax + 1
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Private Function GetMaxPlusOneStatement(ByVal pTableName As String, ByVal pColumnName As String, ByVal pCondition As String, ByVal pIsTextColumn As Boolean) As String
        Dim lStatement As String = "SELECT " & IIf(pIsTextColumn, pColumnName, "MAX(" & pColumnName & ")") & " FROM " & pTableName
        If pCondition <> "" Then lStatement &= " WHERE " & pCondition
        Return lStatement
    End Function

    ''' <summary>
    ''' Adds (or refills) the text column pNewColumnName beside pSourceColumnName: each row gets the
    ''' current-language text of the first of pValues whose real value equals its value, DBNull when
    ''' none does. Rows that were unchanged stay unchanged.
    ''' </summary>
    Public Sub AddValueColumnToDataTable(ByVal pTable As DataTable, ByVal pSourceColumnName As String, ByVal pNewColumnName As String, ByVal ParamArray pValues() As RealAndVisibleValues)
        Try
            If Not pTable.Columns.Contains(pNewColumnName) Then pTable.Columns.Add(pNewColumnName, GetType(String))
            Dim lSourceColumn As DataColumn = pTable.Columns(pSourceColumnName)
            Dim lNewColumn As DataColumn = pTable.Columns(pNewColumnName)
            For Each lRow As DataRow In pTable.Rows
                If lRow.RowState = DataRowState.Deleted Then Continue For
                Dim lWasUnchanged As Boolean = (lRow.RowState = DataRowState.Unchanged)
                Dim lText As Object = DBNull.Value
                For Each lValue As RealAndVisibleValues In pValues
                    If IsSameValue(lRow(lSourceColumn), lValue.RealValue) Then lText = lValue.VisibleValue : Exit For
                Next
                lRow(lNewColumn) = lText
                If lWasUnchanged Then lRow.AcceptChanges()
            Next
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Numbers compare as numbers, whatever their types (a Byte 1 equals an Integer column's 1).
    ''' </summary>
    Private Function IsSameValue(ByVal pValue As Object, ByVal pRealValue As Object) As Boolean
        If SharedLibrary.SharedLibraryData.IsNull(pValue) OrElse pRealValue Is Nothing Then Return False
        If IsNumeric(pValue) AndAlso IsNumeric(pRealValue) Then Return CDec(pValue) = CDec(pRealValue)
        Return pValue.Equals(pRealValue)
    End Function

    ''' <summary>
    ''' A new table with the columns of pDataView's table and its visible rows in view order
    ''' (SharedLibraryData.FromDataViewToDataTable into a clone).
    ''' </summary>
    Public Function CopyDataViewToDataTable(ByVal pDataView As DataView) As DataTable
        Dim lTable As DataTable = pDataView.Table.Clone()
        SharedLibrary.SharedLibraryData.FromDataViewToDataTable(lTable, pDataView)
        Return lTable
    End Function

    ''' <summary>
    ''' When no row of pGrid is selected, selects its current row, if that is a stored row. True when
    ''' a row is selected afterwards.
    ''' </summary>
    Public Function PrepareGridSelectedRows(ByVal pGrid As SharedLibrary.eDataGrid) As Boolean
        Try
            If pGrid.GetSelectedRows(0) IsNot Nothing Then Return True
            Dim lIndex As Integer = pGrid.CurrentRowIndex
            Dim lView As DataView = pGrid.GridBinder.DataView
            If lView Is Nothing OrElse lIndex < 0 OrElse lIndex >= lView.Count OrElse lView(lIndex).IsNew Then Return False
            pGrid.Select(lIndex)
            Return True
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Gives each sale's BuildingName the realty's full name (FormatBuildingName: unit - floor -
    ''' building).
    ''' </summary>
    Public Sub PrepareQ_SalesTable(ByVal pTable As DataTable)
        Try
            For Each lRow As DataRow In pTable.Rows
                If TypeOf lRow("BuildingID") Is Guid Then
                    Dim lName As String = FormatBuildingName(CType(lRow("BuildingID"), Guid))
                    If lName <> "" Then lRow("BuildingName") = lName
                End If
            Next
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' "Contract No. n - agent - realty" for RealtyBrowser's contract mode; Nothing for no contract.
    ''' </summary>
    Public Function FormatContractName(ByVal pContractID As Guid) As String
        Try
            If pContractID = Guid.Empty Then Return Nothing
            Dim lTable As DataTable = GetTable("SELECT RDAT0CNT.ContractNo, RDAT0CNT.RCON0BLD_ID, RCON0AGN.NameA AS AgentName FROM RDAT0CNT LEFT JOIN RCON0AGN ON RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID WHERE RDAT0CNT.ID = ?", pContractID)
            If lTable Is Nothing OrElse lTable.Rows.Count = 0 Then Return Nothing
            Dim lRow As DataRow = lTable.Rows(0)
            Dim lName As String = SharedLibrary.SharedLibraryShared.SwitchStrings("عقد رقم ", "Contract No. ") & SharedLibrary.SharedLibraryData.nvString(lRow("ContractNo"), "") & _
                                  " - " & SharedLibrary.SharedLibraryData.nvString(lRow("AgentName"), "")
            If TypeOf lRow("RCON0BLD_ID") Is Guid Then lName &= " - " & FormatBuildingName(CType(lRow("RCON0BLD_ID"), Guid))
            Return lName
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' A command on the main connection (opened if need be) whose "?" take pValues in order.
    ''' </summary>
    Private Function CreateCommand(ByVal pStatement As String, ByVal ParamArray pValues() As Object) As OleDb.OleDbCommand
        Dim lConnection As OleDb.OleDbConnection = SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection
        Dim lCommand As New OleDb.OleDbCommand(pStatement, lConnection)
        For Each lValue As Object In pValues
            Dim lType As OleDb.OleDbType = OleDb.OleDbType.Binary
            If TypeOf lValue Is Guid Then
                lType = OleDb.OleDbType.Guid
            ElseIf TypeOf lValue Is String Then
                lType = OleDb.OleDbType.VarWChar
            End If
            Dim lParameter As New OleDb.OleDbParameter("?", lType, 0, "")
            lParameter.Value = lValue
            lCommand.Parameters.Add(lParameter)
        Next
        SharedLibrary.SharedLibraryData.OpenConnection(lConnection)
        Return lCommand
    End Function

    ''' <summary>
    ''' The rows of pStatement (see CreateCommand), or Nothing after a reported error.
    ''' </summary>
    Private Function GetTable(ByVal pStatement As String, ByVal ParamArray pValues() As Object) As DataTable
        Try
            Dim lAdapter As New OleDb.OleDbDataAdapter
            lAdapter.SelectCommand = CreateCommand(pStatement, pValues)
            Dim lTable As New DataTable
            lAdapter.Fill(lTable)
            Return lTable
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " Template parameters "

    ''' <summary>
    ''' The warning subject's parameters, the columns of Q_Warning_Parameters / QR_Warning_Card.
    ''' </summary>
    Public Function GetWarningReportParameters() As SharedLibrary.eRichTextBox.Parameter()
        Return New SharedLibrary.eRichTextBox.Parameter() { _
            New SharedLibrary.eRichTextBox.Parameter("AgentName", SharedLibrary.SharedLibraryShared.SwitchStrings("اسم العميل", "Agent name")), _
            New SharedLibrary.eRichTextBox.Parameter("ContractNo", SharedLibrary.SharedLibraryShared.SwitchStrings("رقم العقد", "Contract No.")), _
            New SharedLibrary.eRichTextBox.Parameter("BuildingName", SharedLibrary.SharedLibraryShared.SwitchStrings("اسم العقار", "Realty name")), _
            New SharedLibrary.eRichTextBox.Parameter("Floor", SharedLibrary.SharedLibraryShared.SwitchStrings("الدور", "Floor")), _
            New SharedLibrary.eRichTextBox.Parameter("ParentBuildingName", SharedLibrary.SharedLibraryShared.SwitchStrings("اسم البناء", "Building name")), _
            New SharedLibrary.eRichTextBox.Parameter("ParentBuildingAddress", SharedLibrary.SharedLibraryShared.SwitchStrings("عنوان البناء", "Building address"))}
    End Function

    ''' <summary>
    ''' Adds a TextParameter for each agent value (cAgentParameters) of agent pAgentID to pParameters.
    ''' </summary>
    Public Sub AddAgentParameters(ByVal pParameters As ArrayList, ByVal pAgentID As Guid)
        Try
            Dim lTable As DataTable = GetTable("SELECT RCON0AGN.NameA AS AgentName, RCON0NAT.NameA AS Nationality, RCON0AGN.ID_No, RCON0AGN.Mobile, RCON0AGN.Phone1, RCON0AGN.Phone2, RCON0AGN.Fax, RCON0AGN.Address" & _
                                               " FROM RCON0AGN LEFT JOIN RCON0NAT ON RCON0NAT.ID = RCON0AGN.RCON0NAT_ID WHERE RCON0AGN.ID = ?", pAgentID)
            If lTable Is Nothing OrElse lTable.Rows.Count = 0 Then Return
            For lIndex As Integer = 0 To cAgentParameters.GetUpperBound(0)
                pParameters.Add(New TextParameter(cAgentParameters(lIndex, 0), SharedLibrary.SharedLibraryData.nvString(lTable.Rows(0)(cAgentParameters(lIndex, 1)), "")))
            Next
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a (caption, parameter name) row for each agent value to frmTemplateParametersInfo's rows.
    ''' </summary>
    Public Sub AddAgentParameterCaptions(ByVal pRows As DataRowCollection)
        For lIndex As Integer = 0 To cAgentParameters.GetUpperBound(0)
            pRows.Add(SharedLibrary.SharedLibraryShared.SwitchStrings(cAgentParameters(lIndex, 2), cAgentParameters(lIndex, 3)), cAgentParameters(lIndex, 0))
        Next
    End Sub

#End Region

#Region " Images and obsolete screens "

    ''' <summary>
    ''' A stored picture path made full: a relative one lies under MRConstants.ImagesPath.
    ''' </summary>
    Public Function GetFullImageFileName(ByVal pStoredFileName As String) As String
        If pStoredFileName = "" OrElse IO.Path.IsPathRooted(pStoredFileName) Then Return pStoredFileName
        Return IO.Path.Combine(MRConstants.ImagesPath, pStoredFileName)
    End Function

    ''' <summary>
    ''' The picture path to store: relative to MRConstants.ImagesPath for a file under it (so the
    ''' images folder can move), full otherwise.
    ''' </summary>
    Public Function PrepareImageFileName(ByVal pFileName As String) As String
        If pFileName = "" OrElse MRConstants.ImagesPath = "" Then Return pFileName
        Dim lFolder As String = IO.Path.GetFullPath(MRConstants.ImagesPath).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Dim lFileName As String = IO.Path.GetFullPath(pFileName)
        If lFileName.StartsWith(lFolder, StringComparison.OrdinalIgnoreCase) Then Return lFileName.Substring(lFolder.Length)
        Return pFileName
    End Function

    Public Function ObseleteFormToForm(ByVal pObseleteForm As ObseleteFormEnum) As FormEnum
        Select Case pObseleteForm
            Case ObseleteFormEnum.NewBuilding : Return FormEnum.Buildings
            Case ObseleteFormEnum.NewLand : Return FormEnum.Lands
            Case ObseleteFormEnum.NewFlat : Return FormEnum.Flats
            Case ObseleteFormEnum.NewShop : Return FormEnum.Shops
            Case ObseleteFormEnum.NewOffice : Return FormEnum.Offices
            Case ObseleteFormEnum.NewAgent : Return FormEnum.Agents
            Case ObseleteFormEnum.NewOwner : Return FormEnum.Owners
            Case ObseleteFormEnum.NewRentContract : Return FormEnum.RentContracts
            Case ObseleteFormEnum.NewBuyContract : Return FormEnum.BuyContracts
            Case ObseleteFormEnum.NewRentReceipt : Return FormEnum.RentReceipt
            Case ObseleteFormEnum.NewBuyReceipt : Return FormEnum.BuyReceipt
            Case ObseleteFormEnum.NewFreeReceipt : Return FormEnum.FreeReceipt
            Case ObseleteFormEnum.NewSpendDestination : Return FormEnum.SpendDestination
            Case ObseleteFormEnum.NewSpendBill : Return FormEnum.SpendBills
            Case ObseleteFormEnum.NewWarning : Return FormEnum.Warnings
            Case ObseleteFormEnum.NewAlienation : Return FormEnum.Alienations
        End Select
        Return FormEnum.None
    End Function

#End Region

#Region " RentReceiptPrintManager "

    ''' <summary>
    ''' Prints receipts from the receipt RTF template of ReceiptType, its #n# placeholders replaced by
    ''' each receipt's values (the list is frmTemplateParametersInfo's), several cards a page, through
    ''' a print preview. The page setup is kept in the registry.
    ''' </summary>
    Public Class RentReceiptPrintManager
        Implements IDisposable

        Private Const cMarginsValueName As String = "ReceiptPageMargins"
        Private Const cLandscapeValueName As String = "ReceiptPageLandscape"
        Private Const cPaperSizeValueName As String = "ReceiptPaperSize"

        Private WithEvents gPrintDocument As New Printing.PrintDocument
        Private gRichTextBox As MRRichTextBox
        Private gRows As New ArrayList
        Private gCardsPerPage As Integer = 1
        Private gPrintIndex As Integer
        Private gTemplateRtf As String
        Private gReceiptType As frmReceiveSpend.ReceiptType = frmReceiveSpend.ReceiptType.Rent

        Public Property ReceiptType() As frmReceiveSpend.ReceiptType
            Get
                Return gReceiptType
            End Get
            Set(ByVal Value As frmReceiveSpend.ReceiptType)
                gReceiptType = Value
            End Set
        End Property

        ''' <summary>
        ''' pCardsPerPage receipts a page, one for each row of pRows, in view order.
        ''' </summary>
        Public Sub Print(ByVal pRows As DataView, ByVal pCardsPerPage As Integer)
            gRows.Clear()
            For lIndex As Integer = 0 To pRows.Count - 1
                gRows.Add(pRows(lIndex).Row)
            Next
            gCardsPerPage = Math.Max(pCardsPerPage, 1)
            ShowPreview()
        End Sub

        Public Sub Print(ByVal pRow As DataRow)
            gRows.Clear()
            gRows.Add(pRow)
            gCardsPerPage = 1
            ShowPreview()
        End Sub

        Private Sub ShowPreview()
            Try
                Dim lTemplateFileName As String
                Select Case gReceiptType
                    Case frmReceiveSpend.ReceiptType.Rent : lTemplateFileName = MRConstants.RentReceiptTemplateFileName
                    Case frmReceiveSpend.ReceiptType.Sell : lTemplateFileName = MRConstants.SellReceiptTemplateFileName
                    Case Else : lTemplateFileName = MRConstants.ReceiptTemplateFileName
                End Select
                If Not IO.File.Exists(lTemplateFileName) Then
                    MsgBoxEx("ملف قالب الوصل" & vbNewLine & lTemplateFileName & vbNewLine & "غير موجود", _
                             "Receipt template file" & vbNewLine & lTemplateFileName & vbNewLine & "does not exist", MsgBoxStyle.Exclamation)
                    Return
                End If
                ' The preview measures pages on a printer, so it needs one.
                If Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                    MsgBoxEx("لا توجد طابعة معرفة على هذا الجهاز", "No printer is installed on this computer", MsgBoxStyle.Exclamation)
                    Return
                End If
                If gRichTextBox Is Nothing Then gRichTextBox = New MRRichTextBox
                gRichTextBox.LoadFile(lTemplateFileName)
                gTemplateRtf = gRichTextBox.Rtf

                Using lPreview As New PrintPreviewDialog
                    lPreview.Document = gPrintDocument
                    lPreview.ShowDialog()
                End Using
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
            End Try
        End Sub

        Private Sub gPrintDocument_BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs) Handles gPrintDocument.BeginPrint
            gPrintIndex = 0
        End Sub

        ''' <summary>
        ''' The margin area is cut into gCardsPerPage bands, one receipt each.
        ''' </summary>
        Private Sub gPrintDocument_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles gPrintDocument.PrintPage
            Try
                Dim lBandHeight As Integer = e.MarginBounds.Height \ gCardsPerPage
                For lCard As Integer = 0 To gCardsPerPage - 1
                    If gPrintIndex >= gRows.Count Then Exit For
                    FillReceipt(CType(gRows(gPrintIndex), DataRow))
                    RenderReceipt(e.Graphics, e.PageBounds, New Rectangle(e.MarginBounds.Left, e.MarginBounds.Top + lCard * lBandHeight, e.MarginBounds.Width, lBandHeight))
                    gPrintIndex += 1
                Next
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
                gPrintIndex = gRows.Count
            End Try
            e.HasMorePages = gPrintIndex < gRows.Count
        End Sub

        Private Sub FillReceipt(ByVal pRow As DataRow)
            Dim lValues() As String = GetReceiptValues(pRow)
            gRichTextBox.Rtf = gTemplateRtf
            For lIndex As Integer = 1 To lValues.Length - 1
                gRichTextBox.ReplaceText("#" & lIndex & "#", lValues(lIndex))
            Next
        End Sub

        ''' <summary>
        ''' The value of placeholder #n# at index n, from the receipt query's columns that the callers
        ''' select.
        ''' </summary>
        Private Function GetReceiptValues(ByVal pRow As DataRow) As String()
            Dim lValues(17) As String
            lValues(1) = GetText(pRow, "ContractNo")
            lValues(2) = GetText(pRow, "BillNo")
            lValues(3) = GetDateFormatted(GetValue(pRow, "BillDate"))
            lValues(4) = GetAmount(pRow, "PayValue")
            lValues(5) = GetAmount(pRow, "TheValue")
            lValues(6) = GetText(pRow, "AgentName")
            If lValues(6) = "" Then lValues(6) = GetText(pRow, "FromAgentName")
            lValues(7) = GetText(pRow, "Description")
            lValues(8) = GetText(pRow, "RCON0BLD_Building_NameA")
            If lValues(8) = "" Then lValues(8) = GetText(pRow, "RCON0BLD_NameA")
            lValues(9) = GetText(pRow, "Floor")
            lValues(10) = GetText(pRow, "RCON0BLD_CODE")
            lValues(11) = GetText(pRow, "PayNo")
            lValues(12) = GetDateFormatted(GetValue(pRow, "FromDate"))
            lValues(13) = GetDateFormatted(GetValue(pRow, "ToDate"))
            Select Case SharedLibrary.SharedLibraryData.nvInteger(GetValue(pRow, "PaymentType"), 0)
                Case frmReceiveSpend.PaymentTypesEnum.Cash : lValues(14) = SharedLibrary.SharedLibraryShared.SwitchStrings("نقداً", "Cash")
                Case frmReceiveSpend.PaymentTypesEnum.Check : lValues(14) = SharedLibrary.SharedLibraryShared.SwitchStrings("شيك", "Check")
                Case Else : lValues(14) = ""
            End Select
            lValues(15) = GetText(pRow, "CheckNo")
            lValues(16) = GetText(pRow, "BankName")
            lValues(17) = GetText(pRow, "TheValueText")
            Return lValues
        End Function

        Private Shared Function GetValue(ByVal pRow As DataRow, ByVal pColumnName As String) As Object
            If pRow.Table.Columns.Contains(pColumnName) Then Return pRow(pColumnName)
            Return DBNull.Value
        End Function

        Private Shared Function GetText(ByVal pRow As DataRow, ByVal pColumnName As String) As String
            Return SharedLibrary.SharedLibraryData.nvString(GetValue(pRow, pColumnName), "")
        End Function

        Private Shared Function GetAmount(ByVal pRow As DataRow, ByVal pColumnName As String) As String
            Dim lValue As Object = GetValue(pRow, pColumnName)
            If Not IsNumeric(lValue) Then Return ""
            Return CDbl(lValue).ToString("N" & MRConstants.CurrencyFractionsCount)
        End Function

        ''' <summary>
        ''' On Windows rich edit renders the receipt on the printer's device context (EM_FORMATRANGE).
        ''' Mono answers that message without drawing, so there the receipt's plain text is drawn.
        ''' </summary>
        Private Sub RenderReceipt(ByVal pGraphics As Graphics, ByVal pPageBounds As Rectangle, ByVal pBounds As Rectangle)
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Dim lHdc As IntPtr = pGraphics.GetHdc()
                Try
                    gRichTextBox.Print(lHdc, pPageBounds, pBounds)
                    gRichTextBox.ClearPrintCach()
                Finally
                    pGraphics.ReleaseHdc(lHdc)
                End Try
                Return
            End If
            Using lFormat As New StringFormat
                If SharedLibrary.SLConstants.IsArabic Then lFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
                pGraphics.DrawString(gRichTextBox.Text, gRichTextBox.Font, Brushes.Black, New RectangleF(pBounds.X, pBounds.Y, pBounds.Width, pBounds.Height), lFormat)
            End Using
        End Sub

        ''' <summary>
        ''' Reads the margins ("left;top;right;bottom"), orientation and paper size
        ''' ("name;width;height") that SavePageSetup wrote under MRConstants.RegistryRootKey.
        ''' </summary>
        Public Sub LoadPageSetup()
            Try
                With gPrintDocument.DefaultPageSettings
                    Dim lMargins() As String = CStr(SharedLibrary.SharedLibraryShared.ReadRegistryValue(MRConstants.RegistryRootKey, cMarginsValueName, "")).Split(";"c)
                    If lMargins.Length = 4 Then .Margins = New Printing.Margins(CInt(lMargins(0)), CInt(lMargins(2)), CInt(lMargins(1)), CInt(lMargins(3)))
                    Dim lLandscape As String = CStr(SharedLibrary.SharedLibraryShared.ReadRegistryValue(MRConstants.RegistryRootKey, cLandscapeValueName, ""))
                    If lLandscape <> "" Then .Landscape = CInt(lLandscape) <> 0
                    Dim lPaper() As String = CStr(SharedLibrary.SharedLibraryShared.ReadRegistryValue(MRConstants.RegistryRootKey, cPaperSizeValueName, "")).Split(";"c)
                    If lPaper.Length = 3 Then .PaperSize = New Printing.PaperSize(lPaper(0), CInt(lPaper(1)), CInt(lPaper(2)))
                End With
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
            End Try
        End Sub

        Public Sub SavePageSetup()
            Try
                With gPrintDocument.DefaultPageSettings
                    SharedLibrary.SharedLibraryShared.WriteRegistryValue(MRConstants.RegistryRootKey, cMarginsValueName, .Margins.Left & ";" & .Margins.Top & ";" & .Margins.Right & ";" & .Margins.Bottom)
                    SharedLibrary.SharedLibraryShared.WriteRegistryValue(MRConstants.RegistryRootKey, cLandscapeValueName, CStr(CInt(.Landscape)))
                    SharedLibrary.SharedLibraryShared.WriteRegistryValue(MRConstants.RegistryRootKey, cPaperSizeValueName, .PaperSize.PaperName & ";" & .PaperSize.Width & ";" & .PaperSize.Height)
                End With
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
            End Try
        End Sub

        Public Sub ShowPageSetupDialog()
            Try
                Using lDialog As New PageSetupDialog
                    lDialog.Document = gPrintDocument
                    lDialog.ShowDialog()
                End Using
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            gPrintDocument.Dispose()
            If gRichTextBox IsNot Nothing Then gRichTextBox.Dispose()
            gRichTextBox = Nothing
        End Sub

    End Class

#End Region

End Module
