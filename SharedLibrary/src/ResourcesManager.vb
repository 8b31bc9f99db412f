' Exposes a component's image lists, error provider and OLE DB and SQL connection objects through
' properties, and looks up message-box text by number. GetMessageBoxText builds a resource key
' from the number and a language suffix chosen by SLConstants.IsArabic, then reads that key from
' gMessageBoxResManager. Any failure in the lookup is reported through
' SharedLibraryShared.ErrorMessage rather than thrown to the caller.
Imports System.Resources

Public Class ResourcesManager

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Initialization "

    ' Mainly used for code clarity...cause IImageListConsumer has ImageList property
    Public ReadOnly Property CriteriaImageList() As System.Windows.Forms.ImageList
        Get
            Return ilCriteria
        End Get
    End Property

    ' Mainly used for code clarity...cause IDropDownGridLook has ImageList property
    Public ReadOnly Property DropDownImageList() As System.Windows.Forms.ImageList
        Get
            Return ilDropDown
        End Get
    End Property

    Public ReadOnly Property DataBinderImageList() As System.Windows.Forms.ImageList
        Get
            Return ilDataBinder
        End Get
    End Property

    ''' <summary>
    ''' The connection properties only hold a reference; setting one replaces the reference and does
    ''' nothing to the old or new connection.
    ''' </summary>
    Public Property OleMainConnection() As OleDb.OleDbConnection
        Get
            Return Me.cnnOleMainConnection
        End Get
        Set(ByVal Value As OleDb.OleDbConnection)
            Me.cnnOleMainConnection = Value
        End Set
    End Property

    Public Property SqlMainConnection() As System.Data.SqlClient.SqlConnection
        Get
            Return Me.cnnSqlMainConnection
        End Get
        Set(ByVal Value As System.Data.SqlClient.SqlConnection)
            Me.cnnSqlMainConnection = Value
        End Set
    End Property

    Public ReadOnly Property MainErrorProvider() As System.Windows.Forms.ErrorProvider
        Get
            Return Me.epvMainErrorProvider
        End Get
    End Property

    Private gMessageBoxResManager As ResourceManager
    Private gResources As New ResourceManager(GetType(ResourcesManager))

    ''' <summary>
    ''' If the lookup throws, the error is reported and the function then ends with no Return, so
    ''' the caller gets Nothing.
    ''' </summary>
    Public Function GetMessageBoxText(ByVal pMessageNo As Integer) As String
        Try
            Return gMessageBoxResManager.GetString(GetMessageBoxKey(pMessageNo))
        Catch e As Exception
            SharedLibraryShared.ErrorMessage(e, True)
        End Try
    End Function

    ''' <summary>
    ''' The language is read on every call, so a change to IsArabic applies to the next lookup; for
    ''' example, message 12 gives "12-a" when IsArabic is True and "12-e" when it is False.
    ''' </summary>
    Private Shared Function GetMessageBoxKey(ByVal pMessageNo As Integer) As String
        If SLConstants.IsArabic Then
            Return pMessageNo & "-a"
        Else
            Return pMessageNo & "-e"
        End If
    End Function

#End Region

End Class
