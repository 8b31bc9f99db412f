' Abstract base for text-box grid columns that also carry a key column name and an integer column
' index. The key column must be supplied when the column is constructed. Both values are plain
' settable fields and are not used by any logic in this class.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.Windows.Forms

#Region " DataGridComboColumn Class "

<ToolboxItem(False)> Public MustInherit Class DataGridComboColumn
    Inherits DataGridTextBoxColumn

#Region " Members "
    Private gColumnIndex As Integer
    Private gKeyColumn As String
#End Region

#Region " Property KeyColumn "
    Public Property KeyColumn() As String
        Get
            Return gKeyColumn
        End Get
        Set(ByVal Value As String)
            gKeyColumn = Value
        End Set
    End Property
#End Region

    Public Property ColumnIndex() As Integer
        Get
            Return gColumnIndex
        End Get
        Set(ByVal Value As Integer)
            gColumnIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' ColumnIndex is not set here, so it stays 0 until a caller assigns it.
    ''' </summary>
    Public Sub New(ByVal pKeyColumn As String)
        gKeyColumn = pKeyColumn
    End Sub


End Class

#End Region
