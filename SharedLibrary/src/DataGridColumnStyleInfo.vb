' Holds the display settings for one grid column: name, caption, alignment, width, read-only flag,
' null text, format string and column type. The constructor assigns each setting through the
' public properties, so a caller can pass only a column name and take the defaults for the rest.
' The properties are plain stores with no validation, so any width, format or caption is kept
' exactly as given.
Imports System.ComponentModel
Imports SharedLibraryShared

<ToolboxItem(False)> Public Class DataGridColumnStyleInfo

#Region " Members "
    Private gColumnName As String
    Private gCaption As String
    Private gReadOnly As Boolean
    Private gAlignment As HorizontalAlignment
    Private gWidth As Integer
    Private gNullText As String
    ''' <summary>
    ''' TextBox is the default both here and in the constructor's optional parameter, so the field
    ''' matches whether or not a type is passed.
    ''' </summary>
    Private gColumnType As DataGridColumnTypeEnum = DataGridColumnTypeEnum.TextBox
    Private gFormat As String
#End Region

    ''' <summary>
    ''' Defaults are a width of 75, left alignment, editable, and empty format and null text. Of
    ''' these, only the caption has a fallback applied in the body.
    ''' </summary>
    Public Sub New(ByVal pColumnName As String, Optional ByVal pColumnType As DataGridColumnTypeEnum = DataGridColumnTypeEnum.TextBox, Optional ByVal pCaption As String = "", Optional ByVal pReadOnly As Boolean = False, Optional ByVal pWidth As Integer = 75, Optional ByVal pAlignment As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal pFormat As String = "", Optional ByVal pNullText As String = "")
        With Me
            .ColumnName = pColumnName
            ' An empty caption falls back to the column name, so New("Amount") gets the caption
            ' "Amount". IIf returns Object, and the result is converted back to String on
            ' assignment.
            .Caption = IIf(pCaption = "", pColumnName, pCaption)
            ' Zero or negative widths are stored unchanged because nothing checks the range.
            .Width = pWidth
            .ReadOnly = pReadOnly
            .NullText = pNullText
            .Alignment = pAlignment
            .Format = pFormat
            .ColumnType = pColumnType
        End With
    End Sub

    Public Property ColumnName() As String
        Get
            Return gColumnName
        End Get
        Set(ByVal Value As String)
            gColumnName = Value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return gCaption
        End Get
        Set(ByVal Value As String)
            gCaption = Value
        End Set
    End Property

    Public Property Alignment() As HorizontalAlignment
        Get
            Return gAlignment
        End Get
        Set(ByVal Value As HorizontalAlignment)
            gAlignment = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return gWidth
        End Get
        Set(ByVal Value As Integer)
            gWidth = Value
        End Set
    End Property


    ''' <summary>
    ''' Indicates if the column is read only
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public Property [ReadOnly]() As Boolean
        Get
            Return gReadOnly
        End Get
        Set(ByVal Value As Boolean)
            gReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the type of the column
    ''' </summary>
    ''' <value>the type of the column</value>
    ''' <returns>the type of the column</returns>
    Public Property ColumnType() As DataGridColumnTypeEnum
        Get
            Return gColumnType
        End Get
        Set(ByVal Value As DataGridColumnTypeEnum)
            gColumnType = Value
        End Set
    End Property

    Public Property NullText() As String
        Get
            Return gNullText
        End Get
        Set(ByVal Value As String)
            gNullText = Value
        End Set
    End Property

    Public Property Format() As String
        Get
            Return gFormat
        End Get
        Set(ByVal Value As String)
            gFormat = Value
        End Set
    End Property
End Class
