' Stands in for System.Data.OleDb.OleDbParameter, OleDbParameterCollection and OleDbType: the
' positional (?) parameters of a command. OleDbCommand binds them in order to SQLite, each value
' in its stored form (see JetSql.ToStored).

Public Enum OleDbType
    Empty = 0
    [Integer] = 3
    [Single] = 4
    [Double] = 5
    Currency = 6
    [Date] = 7
    [Boolean] = 11
    [Variant] = 12
    BigInt = 20
    Guid = 72
    Binary = 128
    VarWChar = 202
    LongVarBinary = 205
End Enum

Public Class OleDbParameter
    Inherits DbParameter

    Private gName As String = ""
    Private gType As OleDbType = OleDbType.VarWChar
    Private gSize As Integer
    Private gDirection As ParameterDirection = ParameterDirection.Input
    Private gIsNullable As Boolean
    Private gPrecision As Byte
    Private gScale As Byte
    Private gSourceColumn As String = ""
    Private gSourceVersion As DataRowVersion = DataRowVersion.Current
    Private gSourceColumnNullMapping As Boolean
    Private gValue As Object

    Public Sub New()
    End Sub

    Public Sub New(ByVal pName As String, ByVal pType As OleDbType, ByVal pSize As Integer, ByVal pSourceColumn As String)
        gName = pName
        gType = pType
        gSize = pSize
        gSourceColumn = pSourceColumn
    End Sub

    Public Sub New(ByVal pName As String, ByVal pType As OleDbType, ByVal pSize As Integer, ByVal pDirection As ParameterDirection, ByVal pIsNullable As Boolean,
                   ByVal pPrecision As Byte, ByVal pScale As Byte, ByVal pSourceColumn As String, ByVal pSourceVersion As DataRowVersion, ByVal pValue As Object)
        Me.New(pName, pType, pSize, pSourceColumn)
        gDirection = pDirection
        gIsNullable = pIsNullable
        gPrecision = pPrecision
        gScale = pScale
        gSourceVersion = pSourceVersion
        gValue = pValue
    End Sub

    Public Property OleDbType() As OleDbType
        Get
            ' In this stub the type stays as it was set, VarWChar by default, whatever Value
            ' holds. The real OleDbParameter infers OleDbType, and so DbType, from the value when
            ' no type was given.
            Return gType
        End Get
        Set(ByVal Value As OleDbType)
            gType = Value
        End Set
    End Property

    Public Overrides Property DbType() As DbType
        Get
            Select Case gType
                Case OleDbType.Integer : Return DbType.Int32
                Case OleDbType.Single : Return DbType.Single
                Case OleDbType.Double : Return DbType.Double
                Case OleDbType.Currency : Return DbType.Currency
                Case OleDbType.Date : Return DbType.DateTime
                Case OleDbType.Boolean : Return DbType.Boolean
                Case OleDbType.Guid : Return DbType.Guid
                Case OleDbType.Binary, OleDbType.LongVarBinary : Return DbType.Binary
            End Select
            Return DbType.String
        End Get
        Set(ByVal Value As DbType)
            Select Case Value
                Case DbType.Boolean : gType = OleDbType.Boolean
                Case DbType.Guid : gType = OleDbType.Guid
                Case DbType.DateTime, DbType.Date : gType = OleDbType.Date
                Case DbType.Binary : gType = OleDbType.Binary
                ' Types not listed here become Variant in this stub, so a DbType such as Int32 or
                ' String reads back as String. The real parameter maps each DbType to its own
                ' OleDbType, for example Int32 to Integer and String to VarWChar.
                Case Else : gType = OleDbType.Variant
            End Select
        End Set
    End Property

    Public Overrides Sub ResetDbType()
        gType = OleDbType.VarWChar
    End Sub

    Public Overrides Property Direction() As ParameterDirection
        Get
            Return gDirection
        End Get
        Set(ByVal Value As ParameterDirection)
            gDirection = Value
        End Set
    End Property

    Public Overrides Property IsNullable() As Boolean
        Get
            Return gIsNullable
        End Get
        Set(ByVal Value As Boolean)
            gIsNullable = Value
        End Set
    End Property

    Public Overrides Property ParameterName() As String
        Get
            Return gName
        End Get
        Set(ByVal Value As String)
            gName = Value
        End Set
    End Property

    Public Overrides Property Precision() As Byte
        Get
            Return gPrecision
        End Get
        Set(ByVal Value As Byte)
            gPrecision = Value
        End Set
    End Property

    Public Overrides Property Scale() As Byte
        Get
            Return gScale
        End Get
        Set(ByVal Value As Byte)
            gScale = Value
        End Set
    End Property

    Public Overrides Property Size() As Integer
        Get
            Return gSize
        End Get
        Set(ByVal Value As Integer)
            gSize = Value
        End Set
    End Property

    Public Overrides Property SourceColumn() As String
        Get
            Return gSourceColumn
        End Get
        Set(ByVal Value As String)
            gSourceColumn = Value
        End Set
    End Property

    Public Overrides Property SourceColumnNullMapping() As Boolean
        Get
            Return gSourceColumnNullMapping
        End Get
        Set(ByVal Value As Boolean)
            gSourceColumnNullMapping = Value
        End Set
    End Property

    Public Overrides Property SourceVersion() As DataRowVersion
        Get
            Return gSourceVersion
        End Get
        Set(ByVal Value As DataRowVersion)
            gSourceVersion = Value
        End Set
    End Property

    Public Overrides Property Value() As Object
        Get
            Return gValue
        End Get
        Set(ByVal Value As Object)
            gValue = Value
        End Set
    End Property

End Class

Public Class OleDbParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly gList As New List(Of OleDbParameter)

    Public Overloads Function Add(ByVal pParameter As OleDbParameter) As OleDbParameter
        ' This stub checks nothing: a null, or a parameter already held by another collection, is
        ' added as it is. The real collection throws ArgumentNullException or ArgumentException in
        ' those cases.
        gList.Add(pParameter)
        Return pParameter
    End Function

    Public Overloads Overrides Function Add(ByVal pValue As Object) As Integer
        gList.Add(CType(pValue, OleDbParameter))
        Return gList.Count - 1
    End Function

    Public Overrides Sub AddRange(ByVal pValues As Array)
        For Each lValue As Object In pValues
            Add(lValue)
        Next
    End Sub

    Default Public Shadows Property Item(ByVal pIndex As Integer) As OleDbParameter
        Get
            Return gList(pIndex)
        End Get
        Set(ByVal Value As OleDbParameter)
            gList(pIndex) = Value
        End Set
    End Property

    Public Overrides Sub Clear()
        gList.Clear()
    End Sub

    Public Overrides Function Contains(ByVal pValue As Object) As Boolean
        Return gList.Contains(TryCast(pValue, OleDbParameter))
    End Function

    Public Overrides Function Contains(ByVal pName As String) As Boolean
        Return IndexOf(pName) >= 0
    End Function

    Public Overrides Sub CopyTo(ByVal pArray As Array, ByVal pIndex As Integer)
        CType(gList, Collections.ICollection).CopyTo(pArray, pIndex)
    End Sub

    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return gList.Count
        End Get
    End Property

    Public Overrides Function GetEnumerator() As Collections.IEnumerator
        Return gList.GetEnumerator()
    End Function

    Protected Overrides Function GetParameter(ByVal pIndex As Integer) As DbParameter
        Return gList(pIndex)
    End Function

    Protected Overrides Function GetParameter(ByVal pName As String) As DbParameter
        Return gList(IndexOf(pName))
    End Function

    Public Overrides Function IndexOf(ByVal pValue As Object) As Integer
        Return gList.IndexOf(TryCast(pValue, OleDbParameter))
    End Function

    Public Overrides Function IndexOf(ByVal pName As String) As Integer
        Return gList.FindIndex(Function(pParameter) pParameter.ParameterName = pName)
    End Function

    Public Overrides Sub Insert(ByVal pIndex As Integer, ByVal pValue As Object)
        gList.Insert(pIndex, CType(pValue, OleDbParameter))
    End Sub

    Public Overrides Sub Remove(ByVal pValue As Object)
        gList.Remove(CType(pValue, OleDbParameter))
    End Sub

    Public Overrides Sub RemoveAt(ByVal pIndex As Integer)
        gList.RemoveAt(pIndex)
    End Sub

    Public Overrides Sub RemoveAt(ByVal pName As String)
        gList.RemoveAt(IndexOf(pName))
    End Sub

    Protected Overrides Sub SetParameter(ByVal pIndex As Integer, ByVal pValue As DbParameter)
        gList(pIndex) = CType(pValue, OleDbParameter)
    End Sub

    Protected Overrides Sub SetParameter(ByVal pName As String, ByVal pValue As DbParameter)
        gList(IndexOf(pName)) = CType(pValue, OleDbParameter)
    End Sub

    Public Overrides ReadOnly Property SyncRoot() As Object
        Get
            Return gList
        End Get
    End Property

End Class
