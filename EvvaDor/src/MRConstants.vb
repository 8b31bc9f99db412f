' Keeps the application's process-wide settings in shared fields, each mirrored as a value under
' the registry key named by RegistryRootKey. Initialize must run first: it sets IsTaj and
' ApplicationName, which the default data, document, template and currency values depend on. It
' then calls VerifyRegisrtyValues, which adds any of six value names that are missing with an
' empty string, and LoadRegistrySettings, which reads every setting and replaces empty ones with
' defaults. ManageCreatingDefaultDirectoriesAndFiles then uses those loaded fields to create
' folders and copy bundled templates into place. Each property setter updates its field and writes
' the registry at once, so assigning a property saves the value but assigning the g-field directly
' does not.
Imports SharedLibrary
Imports System.IO
Imports mdlShared
Imports EvvaDor.MRConstants.BackgroundImageStylesEnum

Public Class MRConstants
    ''' <summary>
    ''' Set only by Initialize in this class; it chooses ApplicationName and the three currency
    ''' defaults.
    ''' </summary>
    Public Shared IsTaj As Boolean
    Public Shared ApplicationName As String
    Public Shared IsDemoMode As Boolean
    Public Const DatabasePassword As String = "<database-password>"
    Public Const RegistryRootKey As String = "SOFTWARE\VelsaTro\EvvaDor 2"
    Public Const DatabaseFileExtension As String = ".rdf"
    Public Shared DatabaseVersion As String = "5.6"
    Public Const DemoModeMaxAgentsCount As Integer = 3
    Public Const DemoModeMaxContractsCount As Integer = 5

    ''' <summary>
    ''' Backing fields for the properties below. LoadRegistrySettings fills them directly so that
    ''' loading does not write back, except where it falls back to a default through a property.
    ''' </summary>
    Private Shared gBackgroundImageStyle As BackgroundImageStylesEnum
    Private Shared gContractTemplateFileName As String
    Private Shared gSellContractTemplateFileName As String
    Private Shared gCurrencyName As String
    Private Shared gCurrencyFractionName As String
    Private Shared gImportantFilesCopied As Boolean
    Private Shared gCurrencyFractionsCount As Integer
    Private Shared gDatabaseFileName As String
    Private Shared gContractFilesPath As String
    Private Shared gSellContractFilesPath As String
    Private Shared gDataPath As String
    Private Shared gBackupPath As String
    Private Shared gReportHeaderVisible As Boolean
    Private Shared gReportPictureVisible As Boolean
    Private Shared gAlienationFilesPath As String
    Private Shared gAlienationTemplateFileName As String
    Private Shared gRentReceiptTemplateFileName As String
    Private Shared gSellReceiptTemplateFileName As String
    Private Shared gReceiptTemplateFileName As String
    Private Shared gLastLoginUserName As String
    Private Shared gImagesPath As String
    ''' <summary>
    ''' LoadRegistrySettings stores this when the registry value is empty; the field below starts
    ''' with the same value, so reads made before loading agree with it.
    ''' </summary>
    Private Const cDefaultImageStorageType As ImageStorageTypesEnum = ImageStorageTypesEnum.StorePath
    Private Shared gImageStorageType As ImageStorageTypesEnum = ImageStorageTypesEnum.StorePath
    Private Shared gShowPaymentsInAccountStatment As Boolean
    Public Shared UserName As String
    Public Shared IsAdmin As Boolean

    Public Enum BackgroundImageStylesEnum
        Tiled
        Stretched
        None
    End Enum

    ''' <summary>
    ''' Names of the values stored under RegistryRootKey. The strings are what the registry holds,
    ''' not the constant names, so changing a string loses settings already saved under the old
    ''' name; for example, ContractTemplateFile is stored as ContractTemplateFileName.
    ''' </summary>
    Public Structure RegistryValue
        Public Const DatabaseFileName As String = "DatabaseFileName"
        Public Const BackgroundImageStyle As String = "BackgroundImageStyle"
        Public Const ImageStorageType As String = "ImageStorageType"
        Public Const ContractTemplateFile As String = "ContractTemplateFileName"
        Public Const ContractFilesPath As String = "ContractFilesPath"
        Public Const ImagesPath As String = "ImagesPath"
        Public Const AlienationTemplateFile As String = "AlienationTemplateFileName"
        Public Const RentReceiptTemplateFile As String = "RentReceiptTemplateFileName"
        Public Const SellReceiptTemplateFile As String = "SellReceiptTemplateFileName"
        Public Const ReceiptTemplateFile As String = "ReceiptTemplateFileName"
        Public Const LastLoginUserName As String = "LastLoginUserName"
        Public Const AlienationFilesPath As String = "AlienationFilesPath"
        Public Const CurrencyName As String = "CurrencyName"
        Public Const CurrencyFraction As String = "CurrencyFractionName"
        Public Const CurrencyFractionsCount As String = "CurrencyFractionsCount"
        Public Const DataPath As String = "DataPath"
        Public Const BackupPath As String = "BackupDatabasesPath"
        Public Const ReportHeaderVisible As String = "ReportHeaderVisible"
        Public Const ReportPictureVisible As String = "ReportPictureVisible"
        Public Const ImportantFilesCopied As String = "ImportantFilesCopied"
        Public Const ApplicationFileName As String = "ApplicationFileName"
        Public Const IsArabic As String = "IsArabic"
        Public Const SellContractTemplateFile As String = "SellContractTemplateFileName"
        Public Const SellContractFilesPath As String = "SellContractFilesPath"
        Public Const ShowPaymentsInAccountStatment As String = "ShowPaymentsInAccountStatment"
        ''' <summary>
        ''' A Visual Basic structure must declare at least one instance field, so this one lets the
        ''' constant-only structure compile.
        ''' </summary>
        Private gDummy As Integer
    End Structure

#Region " Properties "
    ''' <summary>
    ''' Every read-write property follows this pattern: the getter returns the cached field, and the
    ''' setter stores the value and then writes it under RegistryRootKey on each assignment, even
    ''' when the value has not changed.
    ''' </summary>
    Public Shared Property BackgroundImageStyle() As BackgroundImageStylesEnum
        Get
            Return gBackgroundImageStyle
        End Get
        Set(ByVal Value As BackgroundImageStylesEnum)
            gBackgroundImageStyle = Value
            ' The enum is stored as its integer, so Stretched is written as 1; reordering
            ' BackgroundImageStylesEnum would change the meaning of values already stored.
            WriteRegistryValue(RegistryRootKey, RegistryValue.BackgroundImageStyle, CInt(Value))
        End Set
    End Property

    Public Shared Property ImageStorageType() As ImageStorageTypesEnum
        Get
            Return gImageStorageType
        End Get
        Set(ByVal Value As ImageStorageTypesEnum)
            gImageStorageType = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ImageStorageType, CInt(Value))
        End Set
    End Property

    Public Shared Property RentReceiptTemplateFileName() As String
        Get
            Return gRentReceiptTemplateFileName
        End Get
        Set(ByVal Value As String)
            gRentReceiptTemplateFileName = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.RentReceiptTemplateFile, Value)
        End Set
    End Property

    Public Shared Property SellReceiptTemplateFileName() As String
        Get
            Return gSellReceiptTemplateFileName
        End Get
        Set(ByVal Value As String)
            gSellReceiptTemplateFileName = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.SellReceiptTemplateFile, Value)
        End Set
    End Property

    Public Shared Property ReceiptTemplateFileName() As String
        Get
            Return gReceiptTemplateFileName
        End Get
        Set(ByVal Value As String)
            gReceiptTemplateFileName = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ReceiptTemplateFile, Value)
        End Set
    End Property

    Public Shared Property LastLoginUserName() As String
        Get
            Return gLastLoginUserName
        End Get
        Set(ByVal Value As String)
            gLastLoginUserName = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.LastLoginUserName, Value)
        End Set
    End Property


    ''' <summary>
    ''' Built from the application folder, not from the drive-root files folder that the GetDefault
    ''' functions use.
    ''' </summary>
    Public Shared ReadOnly Property BackgroundImageTempFileName() As String
        Get
            Return Path.Combine(SharedLibraryShared.GetApplicationPath, "Default Background")
        End Get
    End Property

    ''' <summary>
    ''' This and the next three are source files inside the application folder.
    ''' ManageCreatingDefaultDirectoriesAndFiles copies them to the configured template or database
    ''' file when that destination is missing.
    ''' </summary>
    Public Shared ReadOnly Property ContractTemplateTemplateFileName() As String
        Get
            Return Path.Combine(SharedLibraryShared.GetApplicationPath, "Contract Template")
        End Get
    End Property

    Public Shared ReadOnly Property SellContractTemplateTemplateFileName() As String
        Get
            Return Path.Combine(SharedLibraryShared.GetApplicationPath, "Sell Contract Template")
        End Get
    End Property

    Public Shared ReadOnly Property AlienationTemplateTemplateFileName() As String
        Get
            Return Path.Combine(SharedLibraryShared.GetApplicationPath, "Alienation Template")
        End Get
    End Property

    Public Shared ReadOnly Property DatabaseTemplateFileName() As String
        Get
            Return Path.Combine(SharedLibraryShared.GetApplicationPath, "Database Template")
        End Get
    End Property

    Public Shared Property ContractTemplateFileName() As String
        Get
            Return gContractTemplateFileName
        End Get
        Set(ByVal value As String)
            gContractTemplateFileName = value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ContractTemplateFile, value)
        End Set
    End Property

    Public Shared Property SellContractTemplateFileName() As String
        Get
            Return gSellContractTemplateFileName
        End Get
        Set(ByVal value As String)
            gSellContractTemplateFileName = value
            WriteRegistryValue(RegistryRootKey, RegistryValue.SellContractTemplateFile, value)
        End Set
    End Property

    Public Shared Property CurrencyName() As String
        Get
            Return gCurrencyName
        End Get
        Set(ByVal Value As String)
            gCurrencyName = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.CurrencyName, Value)
        End Set
    End Property

    Public Shared Property CurrencyFractionName() As String
        Get
            Return gCurrencyFractionName
        End Get
        Set(ByVal value As String)
            gCurrencyFractionName = value
            WriteRegistryValue(RegistryRootKey, RegistryValue.CurrencyFraction, value)
        End Set
    End Property

    ''' <summary>
    ''' Private, so only ManageCreatingDefaultDirectoriesAndFiles sets it. CInt(True) is -1 in
    ''' Visual Basic, so True is stored as -1 and False as 0, as with the other Boolean settings.
    ''' </summary>
    Private Shared Property ImportantFilesCopied() As Boolean
        Get
            Return gImportantFilesCopied
        End Get
        Set(ByVal value As Boolean)
            gImportantFilesCopied = value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ImportantFilesCopied, CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' LoadRegistrySettings treats a stored 0 as unset and replaces it with the default, so a count
    ''' of 0 does not survive a restart.
    ''' </summary>
    Public Shared Property CurrencyFractionsCount() As Integer
        Get
            Return gCurrencyFractionsCount
        End Get
        Set(ByVal value As Integer)
            gCurrencyFractionsCount = value
            WriteRegistryValue(RegistryRootKey, RegistryValue.CurrencyFractionsCount, value)
        End Set
    End Property

    Public Shared Property DatabaseFileName() As String
        Get
            Return gDatabaseFileName
        End Get
        Set(ByVal Value As String)
            gDatabaseFileName = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.DatabaseFileName, Value)
        End Set
    End Property

    Public Shared Property ImagesPath() As String
        Get
            Return gImagesPath
        End Get
        Set(ByVal Value As String)
            gImagesPath = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ImagesPath, Value)
        End Set
    End Property

    Public Shared Property ContractFilesPath() As String
        Get
            Return gContractFilesPath
        End Get
        Set(ByVal Value As String)
            gContractFilesPath = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ContractFilesPath, Value)
        End Set
    End Property

    Public Shared Property SellContractFilesPath() As String
        Get
            Return gSellContractFilesPath
        End Get
        Set(ByVal Value As String)
            gSellContractFilesPath = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.SellContractFilesPath, Value)
        End Set
    End Property

    Public Shared Property DataPath() As String
        Get
            Return gDataPath
        End Get
        Set(ByVal Value As String)
            gDataPath = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.DataPath, Value)
        End Set
    End Property

    Public Shared Property BackupPath() As String
        Get
            Return gBackupPath
        End Get
        Set(ByVal Value As String)
            gBackupPath = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.BackupPath, Value)
        End Set
    End Property

    Public Shared Property ReportHeaderVisible() As Boolean
        Get
            Return gReportHeaderVisible
        End Get
        Set(ByVal Value As Boolean)
            gReportHeaderVisible = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ReportHeaderVisible, CInt(Value))
        End Set
    End Property

    Public Shared Property ReportPictureVisible() As Boolean
        Get
            Return gReportPictureVisible
        End Get
        Set(ByVal Value As Boolean)
            gReportPictureVisible = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ReportPictureVisible, CInt(Value))
        End Set
    End Property

    Public Shared Property AlienationFilesPath() As String
        Get
            Return gAlienationFilesPath
        End Get
        Set(ByVal Value As String)
            gAlienationFilesPath = Value
            WriteRegistryValue(RegistryRootKey, RegistryValue.AlienationFilesPath, Value)
        End Set
    End Property

    Public Shared Property AlienationTemplateFileName() As String
        Get
            Return gAlienationTemplateFileName
        End Get
        Set(ByVal value As String)
            gAlienationTemplateFileName = value
            WriteRegistryValue(RegistryRootKey, RegistryValue.AlienationTemplateFile, value)
        End Set
    End Property

    Public Shared Property ShowPaymentsInAccountStatment() As Boolean
        Get
            Return gShowPaymentsInAccountStatment
        End Get
        Set(ByVal value As Boolean)
            gShowPaymentsInAccountStatment = value
            WriteRegistryValue(RegistryRootKey, RegistryValue.ShowPaymentsInAccountStatment, CInt(value))
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Reads each setting into its field, treating a stored empty string as unset, including the
    ''' empty values VerifyRegisrtyValues has just created. For some settings the default goes into
    ''' the field only, so the registry stays empty and the default is worked out again on every
    ''' start. For others the default goes through the property and is written back. A failure on
    ''' any line jumps to the Catch, and every field after that line keeps its previous value.
    ''' </summary>
    Public Shared Sub LoadRegistrySettings()
        Try
            gDatabaseFileName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.DatabaseFileName, ""), String)
            gDataPath = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.DataPath, ""), String)
            ' Field only: with ApplicationName "EvvaDor" and the executable on drive D, this
            ' becomes D:\EvvaDor Files\Data and is not saved.
            If gDataPath = "" Then gDataPath = GetDefaultDataPath()
            gBackupPath = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.BackupPath, ""), String)
            If gBackupPath = "" Then gBackupPath = GetDefaultBackupPath()
            gCurrencyName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.CurrencyName, ""), String)
            ' Assigned through the property, so the default currency name is also written to the
            ' registry.
            If gCurrencyName = "" Then CurrencyName = GetDefaultCurrencyName()
            gCurrencyFractionName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.CurrencyFraction, ""), String)
            If gCurrencyFractionName = "" Then CurrencyFractionName = GetDefaultCurrencyFractionName()
            gCurrencyFractionsCount = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.CurrencyFractionsCount, 0), Integer)
            ' With IsTaj False the field becomes 3; the value is not written back.
            If gCurrencyFractionsCount = 0 Then gCurrencyFractionsCount = GetDefaultCurrencyFractionsCount()
            gContractTemplateFileName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.ContractTemplateFile, ""), String)
            If gContractTemplateFileName = "" Then ContractTemplateFileName = GetDefaultContractTemplateFileName()
            gSellContractTemplateFileName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.SellContractTemplateFile, ""), String)
            If gSellContractTemplateFileName = "" Then SellContractTemplateFileName = GetDefaultSellContractTemplateFileName()
            gContractFilesPath = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.ContractFilesPath, ""), String)
            ' Contract, sell contract and alienation files all default to the same Documents
            ' folder.
            If gContractFilesPath = "" Then ContractFilesPath = GetDefaultDocumentsPath()
            gSellContractFilesPath = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.SellContractFilesPath, ""), String)
            If gSellContractFilesPath = "" Then SellContractFilesPath = GetDefaultDocumentsPath()
            gAlienationTemplateFileName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.AlienationTemplateFile, ""), String)
            If gAlienationTemplateFileName = "" Then AlienationTemplateFileName = GetDefaultAlienationTemplateFileName()
            ' There are no defaults here, so an unset name stays empty.
            gRentReceiptTemplateFileName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.RentReceiptTemplateFile, ""), String)
            gSellReceiptTemplateFileName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.SellReceiptTemplateFile, ""), String)
            gReceiptTemplateFileName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.ReceiptTemplateFile, ""), String)
            gLastLoginUserName = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.LastLoginUserName, ""), String)
            gAlienationFilesPath = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.AlienationFilesPath, ""), String)
            If gAlienationFilesPath = "" Then AlienationFilesPath = GetDefaultDocumentsPath()
            gImagesPath = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.ImagesPath, ""), String)
            If gImagesPath = "" Then ImagesPath = GetDefaultImagePath()
            ' Read as a string so that an unset value can be told apart from a stored number.
            Dim lImageStorageType As String = CType(ReadRegistryValue(RegistryRootKey, RegistryValue.ImageStorageType, ""), String)
            If lImageStorageType = "" Then
                ImageStorageType = cDefaultImageStorageType
            Else
                ' A non-numeric stored value makes CInt throw, which ends loading here. A number
                ' outside the enum is kept as it is, because CType does not check the range.
                gImageStorageType = CType(CInt(lImageStorageType), ImageStorageTypesEnum)
            End If
            ' Each of these reads passes the same fallback twice, once to ReadRegistryValue and
            ' once to nv: False, or Tiled for the background style.
            gReportHeaderVisible = CType(nv(ReadRegistryValue(RegistryRootKey, RegistryValue.ReportHeaderVisible, False), False), Boolean)
            gReportPictureVisible = CType(nv(ReadRegistryValue(RegistryRootKey, RegistryValue.ReportPictureVisible, False), False), Boolean)
            gBackgroundImageStyle = CType(nv(ReadRegistryValue(RegistryRootKey, RegistryValue.BackgroundImageStyle, BackgroundImageStylesEnum.Tiled), BackgroundImageStylesEnum.Tiled), BackgroundImageStylesEnum)
            gImportantFilesCopied = CType(nv(ReadRegistryValue(RegistryRootKey, RegistryValue.ImportantFilesCopied, False), False), Boolean)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Must run after LoadRegistrySettings because it works from the loaded fields. It creates four
    ''' configured folders, sets up a database when no file name is stored, and copies each missing
    ''' template from the application folder. Each helper reports and swallows its own errors, so
    ''' one failed folder or copy does not stop the later steps.
    ''' </summary>
    Public Shared Sub ManageCreatingDefaultDirectoriesAndFiles()
        Try

            EnsureDirectoryExists(gAlienationFilesPath)
            EnsureDirectoryExists(gBackupPath)
            EnsureDirectoryExists(gDataPath)
            EnsureDirectoryExists(gImagesPath)

            ' Only an empty setting triggers this; a stored name whose file no longer exists is
            ' left as it is. The template goes to the default data folder even when DataPath
            ' points elsewhere.
            If gDatabaseFileName = "" Then
                EnsureDirectoryExists(GetDefaultDataPath())
                ' If a file already exists at the default location, File.Copy refuses to overwrite
                ' it and reports an error, but the next line still finds the file and records its
                ' name. If the copy fails for another reason, the setting stays empty and the next
                ' call tries again.
                CopyFile(DatabaseTemplateFileName, GetDefaultDatabaseFileName)
                If File.Exists(GetDefaultDatabaseFileName()) Then DatabaseFileName = GetDefaultDatabaseFileName()
            End If


            If Not File.Exists(gContractTemplateFileName) Then
                ' The folder is taken from the configured template path, so a custom location
                ' outside the default templates folder is created when needed.
                EnsureDirectoryExists(System.IO.Path.GetDirectoryName(gContractTemplateFileName))
                CopyFile(ContractTemplateTemplateFileName, gContractTemplateFileName)
            End If

            If Not File.Exists(gSellContractTemplateFileName) Then
                EnsureDirectoryExists(System.IO.Path.GetDirectoryName(gSellContractTemplateFileName))
                CopyFile(SellContractTemplateTemplateFileName, gSellContractTemplateFileName)
            End If

            If Not File.Exists(gAlienationTemplateFileName) Then
                EnsureDirectoryExists(System.IO.Path.GetDirectoryName(gAlienationTemplateFileName))
                CopyFile(AlienationTemplateTemplateFileName, gAlienationTemplateFileName)
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' Runs even after an exception reached the Catch, so the flag becomes True whether or
            ' not every step succeeded.
            ImportantFilesCopied = True
        End Try
    End Sub

    ''' <summary>
    ''' An empty or invalid path makes CreateDirectory throw; the error is reported here and the
    ''' caller carries on.
    ''' </summary>
    Private Shared Sub EnsureDirectoryExists(ByVal pDirectoryName As String)
        Try
            If Not Directory.Exists(pDirectoryName) Then
                Directory.CreateDirectory(pDirectoryName)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' File.Copy is called without overwrite, so an existing destination raises an error that is
    ''' reported, not rethrown; the callers check File.Exists first.
    ''' </summary>
    Private Shared Sub CopyFile(ByVal pSourceFileName As String, ByVal pDestinationFileName As String)
        Try
            File.Copy(pSourceFileName, pDestinationFileName)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The template and folder defaults are built from GetDefaultFilesPath, so they depend on
    ''' ApplicationName having been set by Initialize.
    ''' </summary>
    Public Shared Function GetDefaultContractTemplateFileName() As String
        Return Path.Combine(GetDefaultTemplatesPath, "ContractTemplate.rtf")
    End Function

    Public Shared Function GetDefaultSellContractTemplateFileName() As String
        Return Path.Combine(GetDefaultTemplatesPath, "SellContractTemplate.rtf")
    End Function

    Public Shared Function GetDefaultAlienationTemplateFileName() As String
        Return Path.Combine(GetDefaultTemplatesPath, "AlienationTemplate.rtf")
    End Function

    Public Shared Function GetDefaultRentReceiptTemplateFileName() As String
        Return Path.Combine(GetDefaultTemplatesPath, "RentRecepitTemplate.rtf")
    End Function

    Public Shared Function GetDefaultSellReceiptTemplateFileName() As String
        Return Path.Combine(GetDefaultTemplatesPath, "SellRecepitTemplate.rtf")
    End Function

    Public Shared Function GetDefaultDatabaseFileName() As String
        ' With ApplicationName "EvvaDor" and the executable on drive C, this gives C:\EvvaDor
        ' Files\Data\EvvaDor.rdf.
        Return Path.Combine(GetDefaultDataPath(), _
            ApplicationName & DatabaseFileExtension)
    End Function

    Public Shared Function GetDefaultDocumentsPath() As String
        Return Path.Combine(GetDefaultFilesPath(), "Documents")
    End Function

    Public Shared Function GetDefaultTemplatesPath() As String
        Return Path.Combine(GetDefaultFilesPath(), "Templates")
    End Function

    ''' <summary>
    ''' IsTaj selects the currency defaults that LoadRegistrySettings uses when no currency settings
    ''' are stored.
    ''' </summary>
    Public Shared Function GetDefaultCurrencyName() As String
        If IsTaj Then
            Return "ريال"
        Else
            Return "دينار"
        End If
    End Function

    Public Shared Function GetDefaultCurrencyFractionName() As String
        If IsTaj Then
            Return "هللة"
        Else
            Return "فلس"
        End If
    End Function

    ''' <summary>
    ''' Gives 2 when IsTaj is True, otherwise 3; LoadRegistrySettings uses it whenever the stored
    ''' count is 0.
    ''' </summary>
    Public Shared Function GetDefaultCurrencyFractionsCount() As Integer
        If IsTaj Then
            Return 2
        Else
            Return 3
        End If
    End Function

    Public Shared Function GetDefaultBackgroundImageFileName() As String
        ' Unlike the other defaults, this one is under the application folder, so it follows the
        ' installation folder, not the drive root.
        Return Path.Combine(GetApplicationPath, "Backgrounds\Background 1.bmp")
    End Function

    Public Shared Function GetDefaultDataPath() As String
        Return Path.Combine(GetDefaultFilesPath, "Data")
    End Function

    Public Shared Function GetDefaultBackupPath() As String
        Return Path.Combine(GetDefaultFilesPath, "Backup")
    End Function
    Public Shared Function GetDefaultImagePath() As String
        Return Path.Combine(GetDefaultFilesPath, "Images")
    End Function

    ''' <summary>
    ''' Uses the root of the drive that holds the executable, not its folder. An executable at
    ''' C:\Program Files\App\App.exe with ApplicationName "FenvoTix" gives C:\FenvoTix Files.
    ''' </summary>
    Private Shared Function GetDefaultFilesPath() As String
        Return Path.Combine(Path.GetPathRoot(Application.ExecutablePath), ApplicationName & " Files")
    End Function

    ''' <summary>
    ''' Order matters: IsDemoMode, IsTaj and ApplicationName are set before any registry work
    ''' because the defaults computed during loading depend on them. The executable path is written
    ''' last, on every start.
    ''' </summary>
    Public Shared Sub Initialize(ByVal pIsTaj As Boolean, ByVal pIsDemoMode As Boolean)
        Try
            IsDemoMode = pIsDemoMode
            IsTaj = pIsTaj
            If pIsTaj Then
                ' Before this is set, ApplicationName is Nothing, so GetDefaultFilesPath would
                ' give " Files" on the drive root, for example C:\ Files.
                ApplicationName = "FenvoTix"
            Else
                ApplicationName = "EvvaDor"
            End If

            VerifyRegisrtyValues()
            LoadRegistrySettings()
            WriteRegistryValue(RegistryRootKey, RegistryValue.ApplicationFileName, Application.ExecutablePath)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the key under HKEY_LOCAL_MACHINE, creating it if it does not exist; if that fails, the
    ''' error is reported and nothing is added. Each name from GetValueNames is compared, ignoring
    ''' case, with the names already present, and any missing name is added as an empty string,
    ''' which LoadRegistrySettings then reads as unset. Values already present are never changed.
    ''' </summary>
    Private Shared Sub VerifyRegisrtyValues()
        Dim lRegistry As Microsoft.Win32.RegistryKey = Nothing
        Try
            Dim lValueName As String
            Dim lValueNames() As String = GetValueNames()
            Dim lValueNamesUbound As Integer = UBound(lValueNames)

            lRegistry = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegistryRootKey)
            Dim lSubKeyValueNames() As String = lRegistry.GetValueNames()
            ' For a newly created key, GetValueNames returns an empty array and UBound gives -1,
            ' so the inner loop never runs and all six names are added.
            Dim lSubKeyValueNamesUbound As Integer = UBound(lSubKeyValueNames)

            Dim lIndex, lIndex1 As Integer
            Dim lExists As Boolean

            For lIndex1 = 0 To lValueNamesUbound
                lExists = False
                For lIndex = 0 To lSubKeyValueNamesUbound
                    If UCase(lSubKeyValueNames(lIndex)) = UCase(lValueNames(lIndex1)) Then
                        lExists = True
                        Exit For
                    End If
                Next
                If Not lExists Then
                    lRegistry.SetValue(lValueNames(lIndex1), "")
                End If
            Next

        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' Closes the key handle on every path, including after an exception.
            If lRegistry IsNot Nothing Then lRegistry.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Dim lValueNames(5) declares an upper bound of 5, so the array holds six names at indexes 0
    ''' to 5. Only these six are created ahead of time; other settings that are absent are read with
    ''' their defaults.
    ''' </summary>
    Private Shared Function GetValueNames() As String()
        Dim lValueNames(5) As String
        lValueNames(0) = RegistryValue.DatabaseFileName
        lValueNames(1) = RegistryValue.BackgroundImageStyle
        lValueNames(2) = RegistryValue.ContractTemplateFile
        lValueNames(3) = RegistryValue.ContractFilesPath
        lValueNames(4) = RegistryValue.CurrencyName
        lValueNames(5) = RegistryValue.DataPath
        Return lValueNames
    End Function


End Class
