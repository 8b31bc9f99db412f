Imports System.IO
Imports OleDb

''' <summary>
''' Holds the shared data helpers: enums and event-argument structures used by the data forms, text
''' builders for SQL and DataView conditions, value formatting, row and column validation,
''' null-substitution helpers, query runners over OleDb and SqlClient, DataTable copy and search
''' helpers, and Jet compaction. Most methods catch their own exceptions, report them through
''' SharedLibraryShared.ErrorMessage and then return the default value of their return type
''' (Nothing, False, 0 or the first enum member), so a caller cannot always tell a failure from an
''' empty result.
''' </summary>
Public Module SharedLibraryData

#Region " Public Enums "

    ''' <summary>
    ''' Chooses where AssembleCondition puts the % wildcard around a value: Started appends it,
    ''' Ended prepends it, Surrounded does both. GetWildCard derives this value from a
    ''' ComparisonOperatorWithWildCardsEnum.
    ''' </summary>
    Public Enum WildcardsEnum
        None = 1
        Started = 2
        Ended = 3
        Surrounded = 4
    End Enum

    ''' <summary>
    ''' QueryManager.GetCriteria only collects criteria from controls whose CriteriaType equals the
    ''' requested value, so WHERE parts and HAVING parts are gathered by separate calls.
    ''' </summary>
    Public Enum CriteriaTypeEnum
        ctWhere = 1
        ctHaving = 2
    End Enum

    ''' <summary>
    ''' tcNone is the first member and therefore the zero value, which CDataTypeConversion returns
    ''' for any data type it does not map. ConvertColumnTo has no branch for tcNone or tcGUID and
    ''' returns Nothing for them.
    ''' </summary>
    Public Enum DataTypeConvertionEnum
        tcNone
        tcInt
        tcLong
        tcSingle
        tcDate
        tcString
        tcGUID
    End Enum

    Public Enum DataRowErrorStateEnum
        Invalid = 1
        Changed = 2
    End Enum

    ''' <summary>
    ''' Decides the syntax of generated text: ctMDB produces text for a database command, ctDataView
    ''' produces text for a DataView RowFilter or column expression. QueryManager defaults to ctMDB
    ''' and hands its value to each control's GetCriteria; PrepareValue and ConvertColumnTo branch
    ''' on it.
    ''' </summary>
    Public Enum ConditionTargetEnum
        ctMDB = 1
        ctDataView = 2
    End Enum

    ''' <summary>
    ''' Picks the Format pattern PrepareValue writes between the # signs: dpDate keeps only
    ''' MM/dd/yyyy, dpTime only HH:mm:ss, dpDateTime both.
    ''' </summary>
    Public Enum DateTimePortionsEnum
        dpDateTime
        dpDate
        dpTime
    End Enum

    ''' <summary>
    ''' OperatorToString turns each member into its SQL text; None has no text and gives Nothing.
    ''' Empty becomes IS NULL and makes AssembleCondition build a condition with no value part.
    ''' </summary>
    Public Enum ComparisonOperatorEnum
        None = 0
        ' ###### This Enumeration will be used with conditiontarget enumeration to build conditions ###### '
        EqualTo = 1
        NotEqualTo = 2
        GreatorThan = 3
        LessThan = 4
        GreatorOrEqualTo = 5
        LessOrEqualTo = 6
        LikeThis = 7
        NotLikeThis = 8
        Empty = 9
    End Enum

    ''' <summary>
    ''' Merges a comparison with a wildcard position so one list can offer choices such as
    ''' LikeThisStarted. CComparisonOperator splits a member back into its plain operator and
    ''' GetWildCard into its wildcard, which are the two inputs AssembleCondition needs.
    ''' </summary>
    Public Enum ComparisonOperatorWithWildCardsEnum
        None = 0
        ' ###### This Enumeration will be used with conditiontarget enumeration to build conditions ###### '
        EqualTo = 1
        NotEqualTo = 2
        GreatorThan = 3
        LessThan = 4
        GreatorOrEqualTo = 5
        LessOrEqualTo = 6
        LikeThisStarted = 7
        LikeThisEnded = 8
        LikeThisSurrounded = 9
        NotLikeThisStarted = 10
        NotLikeThisEnded = 11
        NotLikeThisSurrounded = 12
        Empty = 13
    End Enum

    ''' <summary>
    ''' The values are powers of two, but OperatorToString maps only the single values; a combined
    ''' value such as opAND Or opNOT falls through and gives Nothing.
    ''' </summary>
    Public Enum LogicalOperators
        opAND = 1
        opOR = 2
        opNOT = 4
    End Enum

    Public Enum DataOperationsEnum
        None = 0
        Insert = 1
        Update = 2
        Delete = 3
    End Enum

    ''' <summary>
    ''' Although written in hexadecimal, the values run 1 to 7 and are not combinable flags;
    ''' OleConnectionOpenModeToString maps each one to the Mode text of the Jet connection string.
    ''' </summary>
    Public Enum OleConnectionOpenModesEnum
        Read = &H1
        Write = &H2
        ReadWrite = &H3
        ShareDenyNone = &H4
        ShareDenyRead = &H5
        ShareDenyWrite = &H6
        Exclusive = &H7
    End Enum

    Public Enum SortingDirectionEnum
        None
        Ascending
        Descending
    End Enum

    ''' <summary>
    ''' Valid is the zero value, so a function of this type that ends without a Return, such as
    ''' GetColumnInvalidationType on a good value, reports Valid. GetProperInvalidationTip has a
    ''' text for every member except Valid.
    ''' </summary>
    Public Enum InvalidationTypeEnum
        Valid
        NullViolation
        GeneralDataTypeViolation
        IntegerViolation
        DateViolation
        NotInList
        JustInvalid
    End Enum

    ''' <summary>
    ''' The values are powers of two, but the order in which clauses appear in a statement comes
    ''' from GetNextSqlClause and GetPreviousSqlClause, not from these numbers.
    ''' </summary>
    Public Enum SqlClauseEnum
        scNone = 0
        scWhere = 1
        scHaving = 2
        scOrderBy = 4
        scFrom = 8
        scSelect = 16
        scGroupBy = 32
    End Enum

#End Region

#Region " Public Structures "

    ''' <summary>
    ''' A structure, so copying an InvalidationManager copies the flag; changing DisplayErrorIcon on
    ''' a copy does not affect the original.
    ''' </summary>
    <ComponentModel.TypeConverter(GetType(ComponentModel.TypeConverter))> _
    Public Structure InvalidationManager
        Public gDisplayErrorIcon As Boolean

        Public Sub New(ByVal pDisplayErrorIcon As Boolean)
            gDisplayErrorIcon = pDisplayErrorIcon
        End Sub

        <ComponentModel.BrowsableAttribute(True)> _
        Public Property DisplayErrorIcon() As Boolean
            Get
                Return gDisplayErrorIcon
            End Get
            Set(ByVal Value As Boolean)
                gDisplayErrorIcon = Value
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' The event-argument types here are structures, so each assignment or ByVal parameter makes a
    ''' copy; a handler can only pass back Cancel, Message or ShowErrorIcon if the event passes the
    ''' structure ByRef or the raiser reads back the same variable it passed.
    ''' </summary>
    Public Structure DataRowPreEventArgs
        Private gRow As System.Data.DataRow
        Private gCancel As Boolean
        Private gShowErrorIcon As Boolean
        Private gMessage As String

        Public Sub New(ByVal pRow As System.Data.DataRow, ByVal pShowErrorIcon As Boolean)
            gRow = pRow
            gShowErrorIcon = pShowErrorIcon
        End Sub

        ''' <summary>
        ''' Without pShowErrorIcon, ShowErrorIcon starts False, Cancel starts False and Message
        ''' stays Nothing, the defaults of their field types.
        ''' </summary>
        Public Sub New(ByVal pRow As System.Data.DataRow)
            gRow = pRow
        End Sub

        Public Property Row() As System.Data.DataRow
            Get
                Return gRow
            End Get
            Set(ByVal Value As System.Data.DataRow)
                gRow = Value
            End Set
        End Property

        Public Property Cancel() As Boolean
            Get
                Return gCancel
            End Get
            Set(ByVal value As Boolean)
                gCancel = value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return gMessage
            End Get
            Set(ByVal Value As String)
                gMessage = Value
            End Set
        End Property

        Public Property ShowErrorIcon() As Boolean
            Get
                Return gShowErrorIcon
            End Get
            Set(ByVal Value As Boolean)
                gShowErrorIcon = Value
            End Set
        End Property
    End Structure

    Public Structure BeforeInsertRowEventArgs
        Private gRow As System.Data.DataRow

        Public Sub New(ByVal pRow As System.Data.DataRow)
            gRow = pRow
        End Sub

        Public Property Row() As System.Data.DataRow
            Get
                Return gRow
            End Get
            Set(ByVal Value As System.Data.DataRow)
                gRow = Value
            End Set
        End Property
    End Structure

    Public Structure AfterInsertRowEventArgs
        Private gRowView As System.Data.DataRowView

        Public Sub New(ByVal pRowView As System.Data.DataRowView)
            gRowView = pRowView
        End Sub

        Public Property RowView() As System.Data.DataRowView
            Get
                Return gRowView
            End Get
            Set(ByVal Value As System.Data.DataRowView)
                gRowView = Value
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' The array is exposed as System.Array with no element type fixed here; RowArray itself cannot
    ''' be replaced, but the elements of the array it returns can still be changed.
    ''' </summary>
    Public Structure DataRowPostEventArgs
        Private gRowArray As System.Array

        Public Sub New(ByVal pRowArray As System.Array)
            gRowArray = pRowArray
        End Sub

        Public ReadOnly Property RowArray() As System.Array
            Get
                Return gRowArray
            End Get
        End Property

    End Structure

    Public Structure DataColumnPostEventArgs
        Private gColumn As System.Data.DataColumn
        Private gRow As System.Data.DataRow
        Private gValue As Object

        Public Sub New(ByVal pRow As System.Data.DataRow, ByVal pColumn As System.Data.DataColumn, ByVal pValue As Object)
            gRow = pRow
            gColumn = pColumn
            gValue = pValue
        End Sub

        Public ReadOnly Property Row() As System.Data.DataRow
            Get
                Return gRow
            End Get
        End Property

        Public ReadOnly Property Column() As System.Data.DataColumn
            Get
                Return gColumn
            End Get
        End Property

        Public Property Value() As Object
            Get
                Return gValue
            End Get
            Set(ByVal Value As Object)
                gValue = Value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Row and Column are fixed at construction; only the proposed value, Cancel, the invalidation
    ''' kind, Message and the icon flag can be changed by a handler.
    ''' </summary>
    Public Structure DataColumnPreEventArgs
        Private gColumn As System.Data.DataColumn
        Private gRow As System.Data.DataRow
        Private gProposedValue As Object
        Private gCancel As Boolean
        Private gInvalidationType As SharedLibraryData.InvalidationTypeEnum
        Private gMessage As String
        Private gDisplayErrorIcon As Boolean

        Public Sub New(ByVal pRow As System.Data.DataRow, ByVal pColumn As System.Data.DataColumn, ByVal pProposedValue As Object, ByVal pInvalidationType As SharedLibraryData.InvalidationTypeEnum, ByVal pDisplayErrorIcon As Boolean)
            gRow = pRow
            gColumn = pColumn
            gProposedValue = pProposedValue
            gInvalidationType = pInvalidationType
            gDisplayErrorIcon = pDisplayErrorIcon
        End Sub

        Public ReadOnly Property Row() As System.Data.DataRow
            Get
                Return gRow
            End Get
        End Property

        Public ReadOnly Property Column() As System.Data.DataColumn
            Get
                Return gColumn
            End Get
        End Property

        Public Property ProposedValue() As Object
            Get
                Return gProposedValue
            End Get
            Set(ByVal Value As Object)
                gProposedValue = Value
            End Set
        End Property

        Public Property Cancel() As Boolean
            Get
                Return gCancel
            End Get
            Set(ByVal Value As Boolean)
                gCancel = Value
            End Set
        End Property

        Public Property InvalidationType() As SharedLibraryData.InvalidationTypeEnum
            Get
                Return gInvalidationType
            End Get
            Set(ByVal Value As SharedLibraryData.InvalidationTypeEnum)
                gInvalidationType = Value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return gMessage
            End Get
            Set(ByVal Value As String)
                gMessage = Value
            End Set
        End Property

        Public Property DisplayErrorIcon() As Boolean
            Get
                Return gDisplayErrorIcon
            End Get
            Set(ByVal Value As Boolean)
                gDisplayErrorIcon = Value
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Holds the same data as DataColumnPreEventArgs, but here Row can also be replaced, and the
    ''' icon flag is named ShowErrorIcon.
    ''' </summary>
    Public Structure BeforeUpdateColumnEventArgs
        Private gColumn As System.Data.DataColumn
        Private gRow As System.Data.DataRow
        Private gProposedValue As Object
        Private gCancel As Boolean
        Private gInvalidationType As SharedLibraryData.InvalidationTypeEnum
        Private gMessage As String
        Private gShowErrorIcon As Boolean

        Public Sub New(ByVal pRow As System.Data.DataRow, ByVal pColumn As System.Data.DataColumn, ByVal pProposedValue As Object, ByVal pInvalidationType As SharedLibraryData.InvalidationTypeEnum, ByVal pShowErrorIcon As Boolean)
            gRow = pRow
            gColumn = pColumn
            gProposedValue = pProposedValue
            gInvalidationType = pInvalidationType
            gShowErrorIcon = pShowErrorIcon
        End Sub

        Public Property Row() As System.Data.DataRow
            Get
                Return gRow
            End Get
            Set(ByVal Value As System.Data.DataRow)
                gRow = Value
            End Set
        End Property

        Public ReadOnly Property Column() As System.Data.DataColumn
            Get
                Return gColumn
            End Get
        End Property

        Public Property ProposedValue() As Object
            Get
                Return gProposedValue
            End Get
            Set(ByVal Value As Object)
                gProposedValue = Value
            End Set
        End Property

        Public Property Cancel() As Boolean
            Get
                Return gCancel
            End Get
            Set(ByVal Value As Boolean)
                gCancel = Value
            End Set
        End Property

        Public Property InvalidationType() As SharedLibraryData.InvalidationTypeEnum
            Get
                Return gInvalidationType
            End Get
            Set(ByVal Value As SharedLibraryData.InvalidationTypeEnum)
                gInvalidationType = Value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return gMessage
            End Get
            Set(ByVal Value As String)
                gMessage = Value
            End Set
        End Property

        Public Property ShowErrorIcon() As Boolean
            Get
                Return gShowErrorIcon
            End Get
            Set(ByVal Value As Boolean)
                gShowErrorIcon = Value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' As with DataRowPreEventArgs, the one-argument constructor leaves ShowErrorIcon and Cancel
    ''' False and Message Nothing.
    ''' </summary>
    Public Structure BeforeUpdateRowEventArgs
        Private gRow As System.Data.DataRow
        Private gCancel As Boolean
        Private gShowErrorIcon As Boolean
        Private gMessage As String

        Public Sub New(ByVal pRow As System.Data.DataRow, ByVal pShowErrorIcon As Boolean)
            gRow = pRow
            gShowErrorIcon = pShowErrorIcon
        End Sub

        Public Sub New(ByVal pRow As System.Data.DataRow)
            gRow = pRow
        End Sub


        Private Function GetDefaultCncelMessage() As String
            If SLConstants.IsArabic Then
                Return "هناك حقل أو أكثر يحوي قيماً غير صحيحة" & ControlChars.NewLine & "هل تريد تصحيح القيم؟"
            Else
                Return ""
            End If
        End Function

        Public Property Row() As System.Data.DataRow
            Get
                Return gRow
            End Get
            Set(ByVal Value As System.Data.DataRow)
                gRow = Value
            End Set
        End Property

        Public Property Cancel() As Boolean
            Get
                Return gCancel
            End Get
            Set(ByVal value As Boolean)
                gCancel = value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return gMessage
            End Get
            Set(ByVal Value As String)
                gMessage = Value
            End Set
        End Property

        Public Property ShowErrorIcon() As Boolean
            Get
                Return gShowErrorIcon
            End Get
            Set(ByVal Value As Boolean)
                gShowErrorIcon = Value
            End Set
        End Property
    End Structure

    Public Structure AfterDeleteRowEventArgs
        Private gRow As DataRow

        Public Sub New(ByVal pRow As DataRow)
            gRow = pRow
        End Sub

        Public Property Row() As DataRow
            Get
                Return gRow
            End Get
            Set(ByVal Value As DataRow)
                gRow = Value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Carries the number of rows about to be deleted and a Cancel flag for the handler to set.
    ''' </summary>
    Public Structure BeforeDeleteRowsEventArgs
        Private gRowsCount As Integer
        Private gCancel As Boolean

        ''' <summary>
        ''' pCancel is ByRef, but its value is only copied into the field; setting Cancel later
        ''' never writes back to the caller's variable.
        ''' </summary>
        Public Sub New(ByRef pCancel As Boolean, ByVal pRowsCount As Integer)
            gRowsCount = pRowsCount
            gCancel = pCancel
        End Sub

        Public Property Cancel() As Boolean
            Get
                Return gCancel
            End Get
            Set(ByVal value As Boolean)
                gCancel = value
            End Set
        End Property

        Public ReadOnly Property RowsCount() As Integer
            Get
                Return gRowsCount
            End Get
        End Property
    End Structure

    Public Structure AfterUpdateRowEventArgs
        Private gRow As DataRow

        Public Sub New(ByVal pRow As DataRow)
            gRow = pRow
        End Sub

        Public Property Row() As DataRow
            Get
                Return gRow
            End Get
            Set(ByVal Value As DataRow)
                gRow = Value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Unlike the other argument types, this one exposes public fields, so it can be filled in with
    ''' an object initializer or field by field; RecordIndex and the other fields start at their
    ''' type defaults.
    ''' </summary>
    Public Structure BeforeDeleteRowEventArgs
        Public RowView As DataRowView
        Public Cancel As Boolean
        Public ShowErrorIcon As Boolean
        Public Message As String
        Public RecordIndex As Integer
    End Structure

    ''' <summary>
    ''' One entry of the array GetInvalidColumns returns: the failing column, the kind of failure
    ''' and the data type the column expected.
    ''' </summary>
    Public Structure InvalidColumn
        Private gColumn As System.Data.DataColumn
        Private gInvalidation As SharedLibraryData.InvalidationTypeEnum
        Private gDataType As SharedLibraryShared.DataTypeEnum

        Public Sub New(ByVal pColumn As DataColumn, ByVal pInvalidation As SharedLibraryData.InvalidationTypeEnum, ByVal pDataType As SharedLibraryShared.DataTypeEnum)
            gColumn = pColumn
            gInvalidation = pInvalidation
            gDataType = pDataType
        End Sub

        Public ReadOnly Property Column() As DataColumn
            Get
                Return gColumn
            End Get
        End Property

        Public ReadOnly Property DataType() As SharedLibraryShared.DataTypeEnum
            Get
                Return gDataType
            End Get
        End Property

        Public ReadOnly Property Invalidation() As SharedLibraryData.InvalidationTypeEnum
            Get
                Return gInvalidation
            End Get
        End Property

    End Structure

#End Region

    ''' <summary>
    ''' Timer that CancelDataOperation starts just before it throws; its Tick handler keeps calling
    ''' SharedLibraryShared.ModifyMessageBox until that returns True, which happens while the
    ''' message shown for the thrown exception is open.
    ''' </summary>
    Private WithEvents tmrMsgBox As New System.Windows.Forms.Timer
    ''' <summary>
    ''' State shared between CancelDataOperation and tmrMsgBox_Tick; the values persist between
    ''' calls, so a call that suppresses the message leaves the previous caption and title in place
    ''' for the Tick handler.
    ''' </summary>
    Private gSuppressMessage As Boolean
    Private gNewMessageTitle As String
    Private gNewMessageCaption As String
    Private gAcceptMessage As Boolean


    ''' <summary>
    ''' Appends pNewCondition to pCondition with the logical operator between them; QueryManager
    ''' uses this overload to join each control's criterion. An empty new condition leaves
    ''' pCondition unchanged, and an empty pCondition simply takes the new one. Example: "A=1" and
    ''' "B=2" with opAND give "A=1 AND B=2". Unlike the field-based overload below, the existing
    ''' text is not wrapped in parentheses.
    ''' </summary>
    Public Sub GatherConditions(ByRef pCondition As String, ByVal pNewCondition As String, Optional ByVal pLogicalOperator As LogicalOperators = LogicalOperators.opAND)
        If pNewCondition = "" Then
            Exit Sub
        ElseIf pCondition = "" Then
            pCondition = pNewCondition
        Else
            Dim lCond, lNewCond, lAndedCond As String

            ' Upper-cased, space-padded copies are used only for the checks below, so the test is
            ' case-insensitive while the appended text keeps its own case.
            lCond = pCondition.ToUpper.TrimEnd & " "
            lNewCond = " " & pNewCondition.ToUpper.TrimStart

            lAndedCond = " " & OperatorToString(pLogicalOperator).ToUpper & " "

            ' If the operator already sits at the seam, at the end of the old text or the start of
            ' the new one, nothing is inserted, so a caller that writes "and ..." itself does not
            ' get the operator twice.
            If lCond.EndsWith(lAndedCond) Or lNewCond.StartsWith(lAndedCond) Then
                pCondition &= pNewCondition
            Else
                pCondition &= lAndedCond & pNewCondition
            End If
        End If
    End Sub

    ''' <summary>
    ''' Joins the strings as they are, with no quoting. {"1","2"} gives "In(1,2)", so string items
    ''' must already be prepared, for example by PrepareValue. A failure ends the function without a
    ''' Return and gives Nothing.
    ''' </summary>
    Public Function GatherValuesWithIN(ByVal pValues() As String) As String
        Try
            Return "In(" & String.Join(",", pValues) & ")"
        Catch lEx As Exception

        End Try
    End Function

    ''' <summary>
    ''' Adds the condition with AND; see the three-argument overload.
    ''' </summary>
    Public Function AddCondition(ByVal pSelectStatment As String, ByVal pCondition As String) As String
        Return AddCondition(pSelectStatment, pCondition, False)
    End Function

    ''' <summary>
    ''' Adds pCondition to the WHERE clause of a SELECT statement, or starts a WHERE clause when
    ''' there is none. Whether a WHERE exists is found by a text search of the lower-cased statement
    ''' for " where" at the end, or for " where " or " where(" anywhere.
    ''' </summary>
    Public Function AddCondition(ByVal pSelectStatment As String, ByVal pCondition As String, ByVal pOr As Boolean) As String
        Dim lLogicalOperator, lCondition As String

        ' An empty statement is rejected, while an empty condition returns the statement
        ' unchanged.
        If pSelectStatment = "" Then
            Throw New ArgumentNullException("pSelectStatment")
        ElseIf pCondition = "" Then
            Return pSelectStatment
        ElseIf pSelectStatment.TrimEnd.ToLower.EndsWith(" where") OrElse _
            pSelectStatment.TrimEnd.ToLower.IndexOf(" where ") <> -1 OrElse _
            pSelectStatment.TrimEnd.ToLower.IndexOf(" where(") <> -1 Then
            ' If the condition already starts with and or or, lLogicalOperator stays Nothing and
            ' adds no text, so the caller's own connector is used.
            lCondition = pCondition.TrimStart(" "c).ToLower
            If Not (lCondition.StartsWith("and ") OrElse _
                lCondition.StartsWith("and(") OrElse _
                lCondition.StartsWith("or ") OrElse _
                lCondition.StartsWith("or(")) Then
                If pOr Then
                    lLogicalOperator = " OR "
                Else
                    lLogicalOperator = " AND "
                End If
            End If

            ' Example: "SELECT * FROM T WHERE A=1" with "B=2" gives "SELECT * FROM T WHERE A=1
            ' AND B=2", with two spaces because both the separator and the operator bring one.
            Return pSelectStatment & " " & lLogicalOperator & pCondition
        ElseIf pCondition <> "" Then
            ' Example: "SELECT * FROM T" with "B=2" gives "SELECT * FROM T WHERE B=2".
            Return pSelectStatment & " WHERE " & pCondition
        Else
            Return pSelectStatment
        End If
    End Function

    ''' <summary>
    ''' Builds one field comparison with AssembleCondition and joins it to pCondition. An empty
    ''' result, such as a void value, leaves pCondition untouched. pConditionHolder is passed
    ''' through as the condition target; no value data type is passed, so the value is formatted by
    ''' its runtime type.
    ''' </summary>
    Public Sub GatherConditions(ByRef pCondition As String, ByVal pFieldName As String, ByVal pValue As Object, Optional ByVal pOperator As ComparisonOperatorEnum = ComparisonOperatorEnum.EqualTo, Optional ByVal pWildCards As WildcardsEnum = WildcardsEnum.None, Optional ByVal pConvertToType As DataTypeConvertionEnum = DataTypeConvertionEnum.tcNone, Optional ByVal pLogicalOperator As LogicalOperators = LogicalOperators.opAND, Optional ByVal pConditionHolder As ConditionTargetEnum = ConditionTargetEnum.ctMDB)
        Dim lConditionString As String

        lConditionString = AssembleCondition(pFieldName, pValue, pOperator, pWildCards, pConvertToType, pConditionHolder)

        If lConditionString = "" Then Exit Sub

        If pCondition = "" Then
            pCondition = lConditionString
            Exit Sub
        End If

        ' The existing text is wrapped in parentheses before each join, so repeated calls nest: "A
        ' = 1", then B and C added with AND, give "((A = 1) AND B = 2) AND C = 3", which keeps
        ' each earlier group together when OR or NOT is used.
        pCondition = EncloseCondition(pCondition) & " " & OperatorToString(pLogicalOperator) & " " & lConditionString
    End Sub

    Public Function EncloseCondition(ByVal pCondition As String) As String
        Return "(" & pCondition & ")"
    End Function

    ''' <summary>
    ''' Convert data type of a column in the databese to the specified data type
    ''' </summary>
    ''' <param name="pConvertToDataType">Data type to convert the column to</param>
    ''' <param name="pColumnName">Column to convert</param>
    ''' <param name="pConditionTarget">ctMDB will convert the column in a persisted data store (SQL, Access...) ctDataView will convert a column into datview row filter</param>
    ''' <returns>A string expression represent the column wich has been converted</returns>
    Public Function ConvertColumnTo(ByVal pConvertToDataType As DataTypeConvertionEnum, ByVal pColumnName As String, ByVal pConditionTarget As ConditionTargetEnum) As String
        ' For ctMDB the column is wrapped in a conversion function call such as CInt(Qty). A
        ' pConvertToDataType of tcNone or tcGUID, or an unknown target, falls out of both Select
        ' blocks and returns Nothing.
        Select Case pConditionTarget
            Case ConditionTargetEnum.ctMDB
                Select Case pConvertToDataType
                    Case DataTypeConvertionEnum.tcInt
                        Return "CInt(" & pColumnName & ")"
                    Case DataTypeConvertionEnum.tcLong
                        Return "CLng(" & pColumnName & ")"
                    Case DataTypeConvertionEnum.tcSingle
                        Return "CSng(" & pColumnName & ")"
                    Case DataTypeConvertionEnum.tcDate
                        Return "CDate(" & pColumnName & ")"
                    Case DataTypeConvertionEnum.tcString
                        Return "CStr(" & pColumnName & ")"
                End Select

            ' DataView expressions use CONVERT with a .NET type name; for example tcLong on Qty
            ' gives "CONVERT(Qty,'System.Int64')".
            Case ConditionTargetEnum.ctDataView
                Select Case pConvertToDataType
                    Case DataTypeConvertionEnum.tcString
                        Return "CONVERT(" & pColumnName & ",'System.String')"
                    Case DataTypeConvertionEnum.tcInt
                        Return "CONVERT(" & pColumnName & ",'System.Int32')"
                    Case DataTypeConvertionEnum.tcSingle
                        Return "CONVERT(" & pColumnName & ",'System.Single')"
                    Case DataTypeConvertionEnum.tcLong
                        Return "CONVERT(" & pColumnName & ",'System.Int64')"
                    Case DataTypeConvertionEnum.tcDate
                        Return "CONVERT(" & pColumnName & ",'System.DateTime')"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Returns the keyword text; GatherConditions upper-cases this when it looks for an operator
    ''' already present.
    ''' </summary>
    Public Function OperatorToString(ByVal pLogicalOperator As LogicalOperators) As String
        Select Case pLogicalOperator
            Case LogicalOperators.opAND
                Return "AND"
            Case LogicalOperators.opNOT
                Return "NOT"
            Case LogicalOperators.opOR
                Return "OR"
        End Select
    End Function

    ''' <summary>
    ''' Any member without a Case here, only None, returns Nothing.
    ''' </summary>
    Public Function OperatorToString(ByVal pComparisonOperator As ComparisonOperatorEnum) As String
        Select Case pComparisonOperator
            Case ComparisonOperatorEnum.EqualTo
                Return "="
            Case ComparisonOperatorEnum.LikeThis
                Return "Like"
            Case ComparisonOperatorEnum.NotLikeThis
                Return "Not Like"
            Case ComparisonOperatorEnum.GreatorOrEqualTo
                Return ">="
            Case ComparisonOperatorEnum.GreatorThan
                Return ">"
            Case ComparisonOperatorEnum.LessOrEqualTo
                Return "<="
            Case ComparisonOperatorEnum.LessThan
                Return "<"
            Case ComparisonOperatorEnum.NotEqualTo
                Return "<>"
            Case ComparisonOperatorEnum.Empty
                Return "IS NULL"
        End Select
    End Function

    ''' <summary>
    ''' Assembles a condition of a given field name, value, comparison operator, data type of fieldname (for proper formating),
    ''' pattern matching string, and wether to use wildcards
    ''' </summary>
    ''' <param name="pFieldName">The field name</param>
    ''' <param name="pValue">The value of the field to be compared to</param>
    ''' <param name="pOperator">Comparison operator to use in comparision</param>
    ''' <param name="pValueDataType">Data type of the field values</param>
    ''' <param name="pWildCards">(Optional) A string that represents the characters to use in pattern matching</param>
    ''' <returns>The assembeled condition</returns>
    Public Function AssembleCondition(ByVal pFieldName As String, ByVal pValue As Object, Optional ByVal pOperator As ComparisonOperatorEnum = ComparisonOperatorEnum.EqualTo, Optional ByVal pWildCards As WildcardsEnum = WildcardsEnum.None, Optional ByVal pConvertToType As DataTypeConvertionEnum = DataTypeConvertionEnum.tcNone, Optional ByVal pConditionTarget As ConditionTargetEnum = ConditionTargetEnum.ctMDB, Optional ByVal pValueDataType As SharedLibraryShared.DataTypeEnum = SharedLibraryShared.DataTypeEnum.None) As String
        Dim lComparisonOperator As String
        Dim lValue As Object

        ' A condition is built only for a non-empty field name and a value that IsVoid does not
        ' treat as empty; with the Empty operator the value may be void. Otherwise the result is
        ' "", which the GatherConditions overloads treat as nothing to add.
        If pFieldName <> "" And (Not IsVoid(pValue) Or pOperator = ComparisonOperatorEnum.Empty) Then

            ' The value is turned into a string with the wildcard; example: "Ab" with Started
            ' gives "Ab%". With None the value keeps its own type for PrepareValue to format.
            Select Case pWildCards
                Case WildcardsEnum.Started
                    lValue = CType(pValue, String) & "%"
                Case WildcardsEnum.Ended
                    lValue = "%" & CType(pValue, String)
                Case WildcardsEnum.Surrounded
                    lValue = "%" & CType(pValue, String) & "%"
                Case WildcardsEnum.None
                    lValue = pValue
            End Select

            ' With a wildcard, EqualTo becomes Like and NotEqualTo becomes Not Like, because a
            ' pattern needs a LIKE comparison; other operators are used as given.
            If pWildCards <> WildcardsEnum.None Then
                If pOperator = ComparisonOperatorEnum.EqualTo Then
                    lComparisonOperator = OperatorToString(ComparisonOperatorEnum.LikeThis)
                ElseIf pOperator = ComparisonOperatorEnum.NotEqualTo Then
                    lComparisonOperator = OperatorToString(ComparisonOperatorEnum.NotLikeThis)
                Else
                    lComparisonOperator = OperatorToString(pOperator)
                End If
            Else
                lComparisonOperator = OperatorToString(pOperator)
            End If

            ' LIKE compares text, so the value is quoted as a string even when the caller gave
            ' another type. Example: field F, value "Ab", LikeThis, Started: lValue "Ab%",
            ' operator "Like", result "F Like 'Ab%'".
            If SharedLibraryShared.IsValueIn(pOperator, ComparisonOperatorEnum.LikeThis, ComparisonOperatorEnum.NotLikeThis) Then
                pValueDataType = SharedLibraryShared.DataTypeEnum.dtString
            End If

            ' The conversion wraps the field name and also sets the value type to match, so the
            ' value is formatted for the converted type, for example tcInt formats it as a number.
            If pConvertToType <> DataTypeConvertionEnum.tcNone Then
                pFieldName = ConvertColumnTo(pConvertToType, pFieldName, pConditionTarget)
                pValueDataType = CDataType(pConvertToType)
            End If

            ' Without a value data type the value is formatted by its runtime type and the target;
            ' with one it is formatted by that type with full date and time.
            If pOperator <> ComparisonOperatorEnum.Empty Then

                If pValueDataType = SharedLibraryShared.DataTypeEnum.None Then
                    lValue = PrepareValue(lValue, pConditionTarget)
                Else
                    lValue = PrepareValue(lValue, pValueDataType, DateTimePortionsEnum.dpDateTime)
                End If
            Else
                ' With the Empty operator no value is written; field Name gives "Name IS NULL "
                ' with a trailing space.
                lValue = ""
            End If


            ' Example with no wildcard: Qty, 5, GreatorThan gives "Qty > 5".
            Return pFieldName & " " & lComparisonOperator & " " & lValue.ToString
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Convert a DataType to a DataTypeConvertion
    ''' </summary>
    ''' <param name="pDataType">A DataType value</param>
    ''' <returns>An equivelant data type convertion</returns>
    Public Function CDataTypeConversion(ByVal pDataType As SharedLibraryShared.DataTypeEnum) As DataTypeConvertionEnum
        ' dtNumeric maps to tcLong, so CDataType and this function are not inverses: tcInt gives
        ' dtNumeric, which gives tcLong. Any other data type ends without a Return and yields
        ' tcNone, the enum's zero value.
        Select Case pDataType
            Case SharedLibraryShared.DataTypeEnum.dtDate
                Return DataTypeConvertionEnum.tcDate
            Case SharedLibraryShared.DataTypeEnum.dtNumeric
                Return DataTypeConvertionEnum.tcLong
            Case SharedLibraryShared.DataTypeEnum.dtString
                Return DataTypeConvertionEnum.tcString
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Convert a DataTypeConvertion to a DataType
    ''' </summary>
    ''' <param name="pDataTypeConvertion">A DataTypeConvertion value</param>
    ''' <returns>An equivelant DataType</returns>
    Public Function CDataType(ByVal pDataTypeConvertion As DataTypeConvertionEnum) As SharedLibraryShared.DataTypeEnum
        ' tcInt, tcLong and tcSingle all map to dtNumeric; tcNone ends without a Return and yields
        ' the zero value of DataTypeEnum.
        Select Case pDataTypeConvertion
            Case DataTypeConvertionEnum.tcString
                Return SharedLibraryShared.DataTypeEnum.dtString
            Case DataTypeConvertionEnum.tcInt, DataTypeConvertionEnum.tcLong, DataTypeConvertionEnum.tcSingle
                Return SharedLibraryShared.DataTypeEnum.dtNumeric
            Case DataTypeConvertionEnum.tcDate
                Return SharedLibraryShared.DataTypeEnum.dtDate
            Case DataTypeConvertionEnum.tcGUID
                Return SharedLibraryShared.DataTypeEnum.dtGUID
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Update a specifi Sql Clause (Select, from, where...Etc) with a new contents. This Function can also add a specific Sql Clause if not found
    ''' </summary>
    ''' <param name="pSelectStatment">Select statment to update</param>
    ''' <param name="pNewClause">New Contents of the clause, no need for the clause word (such as Where)</param>
    ''' <param name="pSqlClause">A Sql Clause Enumeration value</param>
    ''' <returns>Updated Select statment with new clause value</returns>
    Public Function UpdateSqlClause(ByVal pSelectStatment As String, ByVal pNewClause As String, ByVal pSqlClause As SqlClauseEnum) As String
        Dim lOldClause As String
        Dim lNextClausePos As Integer

        Try
            ' GetSqlClause returns Nothing when the clause is missing, and in Visual Basic Nothing
            ' compares equal to "", so a missing clause takes the insert branch below.
            lOldClause = GetSqlClause(pSelectStatment, pSqlClause)

            ' The clause is inserted before the first later clause found. Example: "SELECT * FROM
            ' T ORDER BY A" with scWhere and "X=1": no GROUP BY or HAVING, ORDER BY found at
            ' position 17, so the text goes in at index 16, giving "SELECT * FROM T  WHERE X=1
            ' ORDER BY A".
            If lOldClause = "" And pNewClause <> "" Then
                'We should insert the clause
                lNextClausePos = GetNextSqlClausePos(pSelectStatment, pSqlClause)

                ' Positions here are 1-based and Insert takes a 0-based index, hence the minus
                ' one; when no later clause exists, length + 1 places the clause at the end.
                If lNextClausePos = 0 Then lNextClausePos = pSelectStatment.Length + 1
                Return pSelectStatment.Insert(lNextClausePos - 1, " " & SqlClauseToString(pSqlClause) & " " & pNewClause & " ")
            ElseIf lOldClause <> "" Then
                ' Replaces every case-insensitive occurrence of the old clause text anywhere in
                ' the statement, not only the one inside the clause. An empty pNewClause clears
                ' the contents but leaves the keyword in place.
                Return Replace(pSelectStatment, lOldClause, pNewClause, 1, -1, CompareMethod.Text)
            Else
                Return pSelectStatment
            End If

        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Given a Sql clause, return the next clause. ex: Given select return From
    '''                                                 given from return "Where"
    ''' </summary>
    ''' <param name="pSqlClause">A Sql Clause Enumeration value</param>
    ''' <returns>Next clause after a given one</returns>
    Public Function GetNextSqlClause(ByVal pSqlClause As SqlClauseEnum) As SqlClauseEnum
        ' Defines the clause order SELECT, FROM, WHERE, GROUP BY, HAVING, ORDER BY; ORDER BY is
        ' last and gives scNone, as does any other input through the function's default result.
        Select Case pSqlClause
            Case SqlClauseEnum.scSelect
                Return SqlClauseEnum.scFrom
            Case SqlClauseEnum.scFrom
                Return SqlClauseEnum.scWhere
            Case SqlClauseEnum.scWhere
                Return SqlClauseEnum.scGroupBy
            Case SqlClauseEnum.scGroupBy
                Return SqlClauseEnum.scHaving
            Case SqlClauseEnum.scHaving
                Return SqlClauseEnum.scOrderBy
            Case SqlClauseEnum.scOrderBy
                Return SqlClauseEnum.scNone
        End Select
    End Function

    ''' <summary>
    ''' The same order walked backwards; SELECT and any unknown input give scNone.
    ''' </summary>
    Public Function GetPreviousSqlClause(ByVal pSqlClause As SqlClauseEnum) As SqlClauseEnum
        Select Case pSqlClause
            Case SqlClauseEnum.scOrderBy
                Return SqlClauseEnum.scHaving
            Case SqlClauseEnum.scHaving
                Return SqlClauseEnum.scGroupBy
            Case SqlClauseEnum.scGroupBy
                Return SqlClauseEnum.scWhere
            Case SqlClauseEnum.scWhere
                Return SqlClauseEnum.scFrom
            Case SqlClauseEnum.scFrom
                Return SqlClauseEnum.scSelect
            Case SqlClauseEnum.scSelect
                Return SqlClauseEnum.scNone
        End Select
    End Function

    Public Function GetNextSqlClausePos(ByVal pSelectStatment As String, ByVal pSqlClause As SqlClauseEnum) As Integer
        Dim lNextClausePos As Integer
        Dim lNextSqlClause As SqlClauseEnum

        ' Walks forward through the clause order until a clause is found in the statement, so a
        ' missing WHERE is skipped and GROUP BY, then HAVING, then ORDER BY are tried. When none
        ' is found the loop ends and the function returns 0.
        lNextSqlClause = GetNextSqlClause(pSqlClause)
        'Get next clause
        While lNextSqlClause <> SqlClauseEnum.scNone
            lNextClausePos = GetSqlClausePos(pSelectStatment, lNextSqlClause)
            If lNextClausePos > 0 Then Return lNextClausePos
            'No clause in between, so try the clause after next clause
            lNextSqlClause = GetNextSqlClause(lNextSqlClause)
        End While
    End Function

    Public Function GetPreviousSqlClausePos(ByVal pSelectStatment As String, ByVal pSqlClause As SqlClauseEnum) As Integer

    End Function

    ''' <summary>
    ''' Get contents of a Sql clause, given its name. ex: GetSqlClause(MySelectStatment, SqlClauseEnum.scFrom)
    ''' returns "MyTable" if MySelectStatment is Select * From MyTable Where Col1 = Val1
    ''' </summary>
    ''' <param name="pSelectStatment">Select statment to extract clause from</param>
    ''' <param name="pSqlClause">A Sql Clause Enumeration value</param>
    ''' <returns>contents of the clause findout or Nothing (VB keyword) if not found</returns>
    Public Function GetSqlClause(ByVal pSelectStatment As String, ByVal pSqlClause As SqlClauseEnum) As String
        Try
            Dim lClausePos As Integer
            Dim lClause As String
            Dim lNextClausePos As Integer

            lClause = SqlClauseToString(pSqlClause)

            lClausePos = GetSqlClausePos(pSelectStatment, pSqlClause)

            ' A missing clause ends the function without a Return, giving Nothing; an exception is
            ' reported and also gives Nothing.
            If lClausePos > 0 Then
                ' GetNextSqlClausePos returns 0 when no later clause exists, which selects the
                ' read-to-end branch below.
                lNextClausePos = Math.Max(0, GetNextSqlClausePos(pSelectStatment, pSqlClause))

                If lNextClausePos > 0 Then
                    ' lClausePos is 1-based, so as a 0-based index lClausePos + length points one
                    ' character past the keyword, skipping the space after it. Example: "SELECT *
                    ' FROM T WHERE A=1": FROM at 10, WHERE at 17, start 14, length 17 - 10 - 4 - 2
                    ' = 1, giving "T".
                    Return pSelectStatment.Substring(lClausePos + lClause.Length, lNextClausePos - lClausePos - lClause.Length - 2)
                Else
                    Return pSelectStatment.Substring(lClausePos + lClause.Length)
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function GetTableName(ByVal pSelectStatment As String) As String
        Try
            Dim lPos As Integer
            Dim lSpacePos As Integer

            ' Returns only the first word after FROM; a statement without FROM ends without a
            ' Return and gives Nothing.
            lPos = GetSqlClausePos(pSelectStatment, SqlClauseEnum.scFrom)

            If lPos > 0 Then
                ' Moves from the 1-based position of FROM to the first character after "FROM ".
                ' Example: "SELECT * FROM T WHERE A=1": FROM at 10, lPos 15, next space at 16, so
                ' Mid returns "T".
                lPos += 5
                lSpacePos = InStr(lPos + 1, pSelectStatment, " ")
                If lSpacePos = 0 Then
                    Return Mid(pSelectStatment, lPos)
                Else
                    Return Mid(pSelectStatment, lPos, lSpacePos - lPos)
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Get position of a SQL Clause in a select statement
    ''' </summary>
    ''' <param name="pSelectStatment">Select statment in which to find the clause position</param>
    ''' <param name="pSqlClause">Name of the SQL clause</param>
    Public Function GetSqlClausePos(ByVal pSelectStatment As String, ByVal pSqlClause As SqlClauseEnum) As Integer
        ' Searches for the keyword as a whole word, with space and comma passed as the delimiter
        ' sets and a case-insensitive comparison; scNone ends without a Return and gives 0, the
        ' same result as not found.
        If Not pSqlClause = SqlClauseEnum.scNone Then
            Dim lClause As String

            lClause = SqlClauseToString(pSqlClause)

            Return SharedLibraryShared.FindWholeWord(pSelectStatment, lClause, False, 1, " ,", " ,", CompareMethod.Text)
        End If
    End Function

    Public Function GetTableAlias(ByVal pFromClause As String, ByVal pTableName As String) As String
        Try
            Dim lTablePos As Integer
            Dim lCommaPos As Integer
            Dim lAliasStart As Integer

            ' Finds the table name in the FROM list, then reads the text between it and the next
            ' comma as its alias. Example: "Orders O, Items I" with Orders: position 1, alias
            ' start 7, comma at 9, one character read, giving "O"; with Items the text runs to the
            ' end and gives "I".
            lTablePos = SharedLibraryShared.FindWholeWord(pFromClause, pTableName, False, 1, " ,", " ,", CompareMethod.Text)

            ' As a 0-based Substring index, this 1-based position skips the single character after
            ' the table name.
            lAliasStart = lTablePos + pTableName.Length
            lCommaPos = InStr(lAliasStart, pFromClause, ",")
            If lCommaPos = 0 Then
                lCommaPos = pFromClause.Length + 1
            End If

            ' When nothing but spaces follows the name, the table has no alias and its own name is
            ' returned; otherwise any AS keyword is removed and the rest trimmed.
            If SharedLibraryShared.IsValueIn(SharedLibraryShared.RemoveIdenticalChars(pFromClause.Substring(lAliasStart, lCommaPos - lAliasStart - 1)), " ", "") Then
                Return pTableName
            Else
                Return LTrim(RTrim(SharedLibraryShared.RemoveIdenticalChars(SharedLibraryShared.DeleteFromString(pFromClause.Substring(lAliasStart, lCommaPos - lAliasStart - 1), "AS"))))
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return pTableName
        End Try
    End Function

    <DebuggerHidden()> _
    Public Function IsNull(ByVal pValue As Object) As Boolean
        ' True only for DBNull.Value; for Nothing or any other value the function ends without a
        ' Return and gives False, unlike IsVoid.
        If pValue Is DBNull.Value Then Return True
    End Function

    <DebuggerHidden()> _
    Public Function IsGUIDValid(ByVal pGUID As System.Guid) As Boolean
        Try
            ' Compares the text forms, so only Guid.Empty is reported as not valid.
            If pGUID.ToString <> System.Guid.Empty.ToString Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Used to Test if Value passed is equivelant to Null (for Visual Basic)
    ''' </summary>
    ''' <param name="pValue">A value to be testes</param>
    ''' <returns>true if Null false otherwise</returns>
    Public Function IsVoid(ByVal pValue As Object) As Boolean
        Try
            ' Counts as void: Nothing, DBNull.Value, any value whose text is "", the text of
            ' Guid.Empty, or the single character Chr(0). Anything else, including 0 and " ", ends
            ' without a Return and gives False, so nvInteger(0, 5) returns 0, not 5. An exception
            ' from ToString also gives False.
            If pValue Is DBNull.Value Or IsNothing(pValue) Then
                Return True
            ElseIf pValue.ToString = "" Then
                Return True
            ElseIf pValue.ToString = System.Guid.Empty.ToString Then
                Return True
            ElseIf pValue.ToString = Chr(0) Then
                Return True
            End If


        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ValidateSelectStatment(ByVal pOleConnection As OleDb.OleDbConnection, ByVal pSelectStatment As String, Optional ByVal pErrorMessageTitle As String = "") As Exception
        Try

            ' Opens the connection when needed and leaves it open afterwards. ExecuteScalar runs
            ' the whole statement against the data, not just a syntax check, and success returns
            ' Nothing.
            If pOleConnection.State <> ConnectionState.Open Then
                pOleConnection.Open()
            End If

            ' Only a statement starting with "SELECT " or "EXEC " is run; anything else raises a
            ' plain Exception, which the OleDbException handler does not catch, so it reaches the
            ' caller instead of being returned.
            If GetQueryStatmentType(pSelectStatment) = CommandType.Text Then
                Dim lcCommandCheck As New OleDbCommand(pSelectStatment, pOleConnection)
                Dim lResult As Object

                lResult = lcCommandCheck.ExecuteScalar

                Return Nothing
            Else
                Throw New Exception("This is not a valid SELECT statment, (it dose not start with Select clause)")
            End If
        Catch ex As OleDb.OleDbException
            Dim lOleDbException As OleDbException = CType(ex, OleDbException)
            Dim lErrorText As String

            ' That provider message is replaced with a hint about column names; any other message
            ' is shown as it is. The message box shows the statement and the error text, and the
            ' exception is returned to the caller.
            If lOleDbException.Message = "No value given for one or more required parameters." Then
                lErrorText = "There is an invalid column name in the columns list or in where clause"
            Else
                lErrorText = lOleDbException.Message
            End If

            MsgBox("Invalid select statment!" & ControlChars.NewLine & ControlChars.NewLine & pSelectStatment & ControlChars.NewLine & ControlChars.NewLine & _
                    "Error : " & lErrorText & ControlChars.NewLine, MsgBoxStyle.Exclamation, IIf(pErrorMessageTitle = "", "Invalid select statment", pErrorMessageTitle))
            Return lOleDbException
        End Try
    End Function

    Public Function ValidateSelectStatment(ByVal pSqlConnection As System.Data.SqlClient.SqlConnection, ByVal pSelectStatment As String, Optional ByVal pErrorMessageTitle As String = "") As Exception
        Try

            ' The SqlClient counterpart, with the same flow: success gives Nothing, an
            ' SqlException is shown and returned, and a statement of the wrong type throws to the
            ' caller.
            If pSqlConnection.State <> ConnectionState.Open Then
                pSqlConnection.Open()
            End If

            If GetQueryStatmentType(pSelectStatment) = CommandType.Text Then
                Dim lcCommandCheck As New SqlClient.SqlCommand(pSelectStatment, pSqlConnection)
                Dim lResult As Object

                lResult = lcCommandCheck.ExecuteScalar

                Return Nothing
            Else
                Throw New Exception("This is not a valid SELECT statment, (it dose not start with Select clause)")
            End If
        Catch ex As SqlClient.SqlException
            Dim lSqlException As SqlClient.SqlException = ex
            Dim lErrorText As String

            If lSqlException.Message = "No value given for one or more required parameters." Then
                lErrorText = "There is an invalid column name in the columns list or in where clause"
            Else
                lErrorText = lSqlException.Message
            End If

            MsgBox("Invalid select statment!" & ControlChars.NewLine & ControlChars.NewLine & pSelectStatment & ControlChars.NewLine & ControlChars.NewLine & _
                    "Error : " & lErrorText & ControlChars.NewLine, MsgBoxStyle.Exclamation, IIf(pErrorMessageTitle = "", "Invalid select statment", pErrorMessageTitle))
            Return lSqlException
        End Try
    End Function

    Public Function CDBNull(ByVal pValue As Object) As Object
        ' Turns every IsVoid value into DBNull.Value for storage; example: "" gives DBNull.Value,
        ' while 0 is kept.
        If IsVoid(pValue) Then
            Return DBNull.Value
        Else
            Return pValue
        End If
    End Function

    Public Function GetInvalidColumns(ByVal pRow As System.Data.DataRow) As InvalidColumn()
        Dim lColumn As System.Data.DataColumn
        Dim lDataType As SharedLibraryShared.DataTypeEnum
        Dim lValue As Object
        Dim lTable As System.Data.DataTable
        Dim lInvalidColumns() As InvalidColumn
        Dim lInvalidColumnsCount As Integer
        Dim lValueValid, lRowValid As Boolean
        Dim lInvalidColumn As InvalidColumn

        ' Checks every column of the row in turn: a DBNull in a column that does not allow it is a
        ' NullViolation, and a non-void value whose recognized type differs from the column's
        ' recognized type is a GeneralDataTypeViolation. Columns recognized as dtString accept any
        ' value.
        Try
            lTable = pRow.Table
            lRowValid = True
            For Each lColumn In lTable.Columns
                lValue = pRow(lColumn)
                lValueValid = True    'Because (False And True) = False

                ' A null violation is recorded with dtString as its data type and skips the type
                ' check below.
                If IsNull(lValue) And Not lColumn.AllowDBNull Then
                    lRowValid = False
                    lValueValid = False
                    lInvalidColumn = New InvalidColumn(lColumn, InvalidationTypeEnum.NullViolation, SharedLibraryShared.DataTypeEnum.dtString)

                End If

                If lValueValid AndAlso Not IsVoid(lValue) Then

                    lDataType = SharedLibraryShared.RecognizeType(lColumn.DataType)

                    'If its genral string, then it accepts any value
                    If lDataType <> SharedLibraryShared.DataTypeEnum.dtString Then

                        If SharedLibraryShared.RecognizeType(lValue) <> lDataType Then
                            lRowValid = False
                            lValueValid = False
                            lInvalidColumn = New InvalidColumn(lColumn, InvalidationTypeEnum.GeneralDataTypeViolation, lDataType)
                        End If

                    End If
                End If

                If Not lValueValid Then
                    ' The array grows by one element per failing column; example: columns 2 and 5
                    ' failing give a two-element array in column order.
                    ReDim Preserve lInvalidColumns(lInvalidColumnsCount)
                    lInvalidColumns(lInvalidColumnsCount) = lInvalidColumn
                    lInvalidColumnsCount += 1
                End If
            Next

            ' When no column fails, the array was never dimensioned and Nothing is returned, so
            ' callers must test for Nothing rather than for an empty array.
            Return lInvalidColumns
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Function

    Public Function IsColumnValid(ByVal pRow As System.Data.DataRow, ByVal pColumn As System.Data.DataColumn) As Boolean
        Try
            Dim lTable As System.Data.DataTable
            Dim lValue As Object
            Dim lDataType As SharedLibraryShared.DataTypeEnum

            ' The result starts as True and only the two failing checks below return False; an
            ' exception raised after this line is reported and still leaves True as the result.
            IsColumnValid = True

            lTable = pRow.Table
            lValue = pRow(pColumn)

            If IsNull(lValue) And Not pColumn.AllowDBNull Then
                Return False
            End If

            If Not IsVoid(lValue) Then
                lDataType = SharedLibraryShared.RecognizeType(pColumn.DataType)

                'If its genral string, then it accepts any value
                If lDataType <> SharedLibraryShared.DataTypeEnum.dtString Then

                    If SharedLibraryShared.RecognizeType(lValue) <> lDataType Then
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Function

    Public Sub SetColumnError(ByVal pRow As System.Data.DataRow, ByVal pColumn As System.Data.DataColumn, ByVal pColumnError As InvalidationTypeEnum, ByVal pIsArabic As Boolean, Optional ByVal pCustomError As String = "")
        Dim lErrorText As String

        ' A non-empty pCustomError takes priority over the standard text from
        ' GetProperInvalidationTip.
        If pCustomError <> "" Then
            lErrorText = pCustomError
        Else
            lErrorText = GetProperInvalidationTip(pColumnError)
        End If
        pRow.SetColumnError(pColumn, lErrorText)
    End Sub


    Public Sub SetColumnErrors(ByVal pDestRow As System.Data.DataRow, ByVal pSourceRow As System.Data.DataRow)
        Dim lColumns() As System.Data.DataColumn
        Dim lTotalCount As Integer
        Dim i As Integer

        Try
            ' Copies each column error by column name, then the row error, from one row to
            ' another; the columns must share names. Every exception is swallowed without a
            ' message.
            lColumns = pSourceRow.GetColumnsInError

            ' GetColumnsInError returns an empty array for a row without column errors, so the
            ' upper bound is -1 and the loop does not run.
            lTotalCount = lColumns.GetUpperBound(0)
            For i = 0 To lTotalCount
                pDestRow.SetColumnError(lColumns(i).ColumnName, pSourceRow.GetColumnError(lColumns(i).ColumnName))
            Next
            pDestRow.RowError = pSourceRow.RowError
        Catch ex As Exception
        End Try

    End Sub

    Public Sub ClearErrors(ByVal pDataTable As System.Data.DataTable, ByVal pColumnErrors As Boolean, ByVal pRowErrors As Boolean)
        Dim lRow As System.Data.DataRow

        For Each lRow In pDataTable.Rows
            ' DataRow.ClearErrors clears the row error as well as the column errors, so
            ' pColumnErrors alone also empties RowError.
            If pColumnErrors Then lRow.ClearErrors()
            If pRowErrors Then lRow.RowError = ""
        Next
    End Sub

    Public Function GetColumnInvalidationType(ByVal pRow As System.Data.DataRow, ByVal pColumn As System.Data.DataColumn) As InvalidationTypeEnum
        Try
            Dim lValue As Object
            Dim lDataType As SharedLibraryShared.DataTypeEnum
            Dim lInvalidation As InvalidationTypeEnum

            ' Applies the same two checks as IsColumnValid to the value already in the row. A good
            ' value ends without a Return and gives Valid, the enum's zero value; so does an
            ' exception, after it is reported.
            lValue = pRow(pColumn)

            If IsNull(lValue) And Not pColumn.AllowDBNull Then
                lInvalidation = InvalidationTypeEnum.NullViolation
                Return lInvalidation
            End If

            If Not IsVoid(lValue) Then
                lDataType = SharedLibraryShared.RecognizeType(pColumn.DataType)

                'If its genral string, then it accepts any value
                If lDataType <> SharedLibraryShared.DataTypeEnum.dtString Then

                    If SharedLibraryShared.RecognizeType(lValue) <> lDataType Then
                        lInvalidation = InvalidationTypeEnum.GeneralDataTypeViolation
                        Return lInvalidation
                    End If
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function GetColumnInvalidationType(ByVal pColumn As DataColumn, ByVal pValue As Object) As InvalidationTypeEnum
        Try
            Dim lDataType As SharedLibraryShared.DataTypeEnum
            Dim lInvalidation As InvalidationTypeEnum

            ' Same checks applied to a value that is not yet stored, with the column supplying
            ' AllowDBNull and the expected type.
            If IsNull(pValue) And Not pColumn.AllowDBNull Then
                lInvalidation = InvalidationTypeEnum.NullViolation
                Return lInvalidation
            End If

            If Not IsVoid(pValue) Then
                lDataType = SharedLibraryShared.RecognizeType(pColumn.DataType)

                'If its genral string, then it accepts any value
                If lDataType <> SharedLibraryShared.DataTypeEnum.dtString Then

                    If SharedLibraryShared.RecognizeType(pValue) <> lDataType Then
                        lInvalidation = InvalidationTypeEnum.GeneralDataTypeViolation
                        Return lInvalidation
                    End If
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function GetProperInvalidationTip(ByVal pInvalidationType As InvalidationTypeEnum) As String
        ' Chooses the language from SLConstants.IsArabic, the first list when it is set and the
        ' English list otherwise. Valid has no text in either list and gives Nothing.
        If SLConstants.IsArabic Then
            Select Case pInvalidationType
                Case InvalidationTypeEnum.NullViolation
                    Return "هذا الحقل مطلوب, لا تتركه فارغاً"
                Case InvalidationTypeEnum.NotInList
                    Return "العنصر غير موجود في القائمة"
                Case InvalidationTypeEnum.DateViolation
                    Return "القيمة لا تمثل تاريخ"
                Case InvalidationTypeEnum.JustInvalid
                    Return "غير صالح"
                Case InvalidationTypeEnum.GeneralDataTypeViolation
                    Return "القيمة ليست من نوع البيانات الصحيح"
                Case InvalidationTypeEnum.IntegerViolation
                    Return "القيمة ليست عدداً صحيحاً"
            End Select
        Else
            Select Case pInvalidationType
                Case InvalidationTypeEnum.NullViolation
                    Return "This field is required, you can't leave it blank"
                Case InvalidationTypeEnum.NotInList
                    Return "Selected item not in list"
                Case InvalidationTypeEnum.DateViolation
                    Return "Value is not a valid date"
                Case InvalidationTypeEnum.JustInvalid
                    Return "Invalid"
                Case InvalidationTypeEnum.GeneralDataTypeViolation
                    Return "Value is not of the valid data type"
                Case InvalidationTypeEnum.IntegerViolation
                    Return "Value is not a valid integer"
            End Select
        End If
    End Function

    Public Function DataTypeToString(ByVal pDataType As SharedLibraryShared.DataTypeEnum, ByVal pIsArabic As Boolean) As String
        Try
            ' The language is chosen by pIsArabic, not by SLConstants; types without a text fall
            ' back to the enum member's name.
            If pIsArabic Then
                Select Case pDataType
                    Case SharedLibraryShared.DataTypeEnum.dtNumeric
                        Return "رقم"
                    Case SharedLibraryShared.DataTypeEnum.dtDate
                        Return "تاريخ / وقت"
                    Case SharedLibraryShared.DataTypeEnum.dtString
                        Return "نص"
                    Case SharedLibraryShared.DataTypeEnum.dtGUID
                        Return "معرف النسخة المماثلة"
                    Case Else
                        Return pDataType.ToString
                End Select
            Else
                Select Case pDataType
                    Case SharedLibraryShared.DataTypeEnum.dtNumeric
                        Return "Number"
                    Case SharedLibraryShared.DataTypeEnum.dtDate
                        Return "Date / Time"
                    Case SharedLibraryShared.DataTypeEnum.dtString
                        Return "String"
                    Case SharedLibraryShared.DataTypeEnum.dtGUID
                        Return "Unique identifier"
                    Case Else
                        Return pDataType.ToString
                End Select
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function IsValueUnique(ByVal pSourceDataView As System.Data.DataView, ByVal pColumnName As String, ByVal pValue As Object) As Boolean
        Try
            Dim lDataView As System.Data.DataView

            ' The new view covers the whole table with the source view's RowStateFilter but not
            ' its RowFilter. Fewer than two matches counts as unique, because the row being
            ' checked is usually already in the table: two rows with Code 'A' give 2 and the
            ' result False. An exception also gives False.
            lDataView = New System.Data.DataView(pSourceDataView.Table, pColumnName & " = " & PrepareValue(pValue), "", pSourceDataView.RowStateFilter)

            If lDataView.Count < 2 Then
                Return True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function IsValueUnique(ByVal pSourceDataView As System.Data.DataView, ByVal pColumnName As String, ByVal pValue As Object, ByVal pParentColumnName As String, ByVal pParentValue As Object) As Boolean
        Try
            Dim lDataView As System.Data.DataView

            ' Uniqueness is checked only among rows whose parent column matches; both values are
            ' formatted by PrepareValue with its single argument.
            lDataView = New System.Data.DataView(pSourceDataView.Table, "(" & pParentColumnName & " = " & PrepareValue(pParentValue) & ") AND (" & pColumnName & " = " & PrepareValue(pValue) & ")", "", pSourceDataView.RowStateFilter)

            If lDataView.Count < 2 Then
                Return True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function IsValueExists(ByVal pSourceDataView As System.Data.DataView, ByVal pColumnName As String, ByVal pValue As Object, ByVal pParentColumnName As String, ByVal pParentValue As Object) As Boolean
        Try
            Dim lDataView As System.Data.DataView

            lDataView = New System.Data.DataView(pSourceDataView.Table, "(" & pParentColumnName & " = " & PrepareValue(pParentValue) & ") AND (" & pColumnName & " = " & PrepareValue(pValue) & ")", "", pSourceDataView.RowStateFilter)

            ' True when at least one row matches both the parent value and the column value, so,
            ' unlike IsValueUnique, the checked row itself counts.
            If lDataView.Count > 0 Then
                Return True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function IsValueUnique(ByVal pSourceDataView As System.Data.DataView, ByVal pColumnName1 As String, ByVal pColumnName2 As String, _
            ByVal pValue1 As Object, ByVal pValue2 As Object) As Boolean
        Try
            Dim lDataView As System.Data.DataView

            ' Checks that the pair of values occurs in at most one row, under the same rules as
            ' the single-column overload.
            lDataView = New System.Data.DataView(pSourceDataView.Table, _
                "(" & pColumnName1 & " = " & PrepareValue(pValue1) & ") AND (" & _
                pColumnName2 & " = " & PrepareValue(pValue2) & ")", "", _
                pSourceDataView.RowStateFilter)

            If lDataView.Count < 2 Then
                Return True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Sub ClearTableConstraints(ByVal pTable As System.Data.DataTable)
        Dim lColumnCount As Integer
        Dim i As Integer
        Dim lColumn As System.Data.DataColumn
        Dim lPrimaryKeyColumns() As DataColumn

        Try
            ' Every column is made to allow DBNull and loses its Unique flag, except columns of
            ' the primary key, whose uniqueness stays.
            lColumnCount = pTable.Columns.Count - 1

            'Get primary key of the table, its important to avoid error if you want to remove unique constraint of a primary key
            lPrimaryKeyColumns = pTable.PrimaryKey

            For i = 0 To lColumnCount
                lColumn = pTable.Columns(i)
                lColumn.AllowDBNull = True
                If lColumn.Unique AndAlso Not SharedLibraryShared.IsValueIn(lColumn, lPrimaryKeyColumns) Then lColumn.Unique = False
            Next
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    <DebuggerHidden()> _
    Public Function CompleteGUID(ByVal pGUID As System.Guid) As String
        ' Writes a GUID in the same {guid {...}} form that PrepareValue uses for GUID values.
        CompleteGUID = "{guid {" & pGUID.ToString & "}}"
    End Function

    <DebuggerHidden()> _
    Public Function CompleteGUID(ByVal pGUID As String) As String
        CompleteGUID = "{guid {" & pGUID & "}}"
    End Function

#Region " Null Value "

    Public Function nvBoolean(ByVal pNullableValue As Object, ByVal pValueIfNull As Boolean) As Boolean
        ' The nv functions test with IsVoid, so "", DBNull, Nothing and Guid.Empty text all give
        ' the fallback; the rest go through CType, which throws for text that does not convert,
        ' for example "abc".
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, Boolean)
        Else
            Return pValueIfNull
        End If
    End Function

    ''' <summary>
    ''' Without a fallback, Nothing becomes the type default, here False; the Single and Integer
    ''' overloads give 0 the same way.
    ''' </summary>
    Public Function nvBoolean(ByVal pNullableValue As Object) As Boolean
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, Boolean)
        Else
            Return Nothing
        End If
    End Function

    Public Function nvDouble(ByVal pNullableValue As Object, ByVal pValueIfNull As Double) As Double
        If Not IsVoid(pNullableValue) Then
            ' CType follows Visual Basic conversion rules, so "12.5" converts by the current
            ' culture.
            Return CType(pNullableValue, Double)
        Else
            Return pValueIfNull
        End If
    End Function

    Public Function nvDouble(ByVal pNullableValue As Object) As Double
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, Double)
        Else
            Return 0.0
        End If
    End Function

    Public Function nz(ByVal pNullableValue As Object, ByVal pValueIfNull As Object) As Object
        ' Unlike the nv functions, only DBNull.Value is replaced; Nothing, "" and Guid.Empty pass
        ' through, so nz(Nothing, 5) returns Nothing.
        If pNullableValue Is DBNull.Value Then
            Return pValueIfNull
        Else
            Return pNullableValue
        End If
    End Function

    Public Function nvSingle(ByVal pNullableValue As Object, ByVal pValueIfNull As Single) As Single
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, Single)
        Else
            Return pValueIfNull
        End If
    End Function

    Public Function nvSingle(ByVal pNullableValue As Object) As Single
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, Single)
        Else
            Return Nothing
        End If
    End Function

    Public Function nvInteger(ByVal pNullableValue As Object, ByVal pValueIfNull As Integer) As Integer
        ' Conversion to Integer rounds to the nearest even number on a tie, so 2.5 gives 2 and 3.5
        ' gives 4.
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, Integer)
        Else
            Return pValueIfNull
        End If
    End Function

    Public Function nvInteger(ByVal pNullableValue As Object) As Integer
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, Integer)
        Else
            Return Nothing
        End If
    End Function

    Public Function nvString(ByVal pNullableValue As Object, ByVal pValueIfNull As String) As String
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, String)
        Else
            Return pValueIfNull
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing, not "", for a void value.
    ''' </summary>
    Public Function nvString(ByVal pNullableValue As Object) As String
        If Not IsVoid(pNullableValue) Then
            Return CType(pNullableValue, String)
        Else
            Return Nothing
        End If
    End Function

    Public Function nz(ByVal pNullableValue As Object) As Object
        ' Maps DBNull.Value to Nothing and leaves every other value as it is.
        If pNullableValue Is DBNull.Value Then
            Return Nothing
        Else
            Return pNullableValue
        End If
    End Function

    Public Function nz(ByVal pNullableValue As Object, ByVal pValueType As System.Type) As Object
        Try

            ' The replacement depends on the type's name: String gives "", Guid gives Guid.Empty,
            ' and every other type gives Nothing.
            If pNullableValue Is DBNull.Value Then
                Select Case UCase(pValueType.Name)
                    Case "STRING"
                        Return ""
                    Case "GUID"
                        Return System.Guid.Empty
                    Case "DATE"
                        Return Nothing
                    Case Else
                        Return Nothing
                End Select
            Else
                Return pNullableValue
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub nzr(ByVal pRow As DataRow)
        Dim lColumn As System.Data.DataColumn
        Dim lDataTable As System.Data.DataTable
        Try
            lDataTable = pRow.Table

            For Each lColumn In lDataTable.Columns
                ' Writes every column back through nz with the column's type, so DBNull in string
                ' columns becomes "" and in GUID columns Guid.Empty.
                pRow(lColumn) = nz(pRow(lColumn), lColumn.DataType)
            Next
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Public Function nv(ByVal pValue As Object, ByVal pValueIfVoid As Object) As Object
        Try

            ' Generic form of the nv functions: any IsVoid value is replaced by the fallback
            ' without conversion.
            If IsVoid(pValue) Then
                Return pValueIfVoid
            Else
                Return pValue
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return pValue
        End Try
    End Function

    Public Function nvString(ByVal pValue As String, ByVal pValueIfVoid As String) As String
        Try

            ' Chosen over the Object overload when both arguments are typed String; comparing a
            ' string with Nothing is also true for "", so both Nothing and "" give the fallback.
            If pValue = Nothing Then
                Return pValueIfVoid
            Else
                Return pValue
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return pValue
        End Try
    End Function

    Public Sub nzc(ByVal pColumn As DataColumn, ByVal pValueIfNull As Object)
        Dim lTable As DataTable
        Dim lRow As DataRow
        Try
            lTable = pColumn.Table

            For Each lRow In lTable.Rows
                ' Replaces DBNull in one column of every row of the column's table with the given
                ' value.
                lRow.Item(pColumn) = nz(lRow.Item(pColumn), pValueIfNull)
            Next

        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Run SQL Statmnets "

    Public Function RunSql(ByVal pSql As String) As Integer
        ' Uses the shared main OleDb connection from SharedLibraryResourcesManager.
        Return RunSql(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, pSql)
    End Function

    Public Function RunSql(ByVal pConnection As OleDb.OleDbConnection, ByVal pSql As String) As Integer
        Dim lCommand As OleDb.OleDbCommand

        Try
            OpenConnection(pConnection)

            lCommand = New OleDbCommand(pSql, pConnection)
            ' Returns the number of rows the command affected; a failure is reported and gives 0.
            Return lCommand.ExecuteNonQuery
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function GatherValues(ByVal pValues() As Object, Optional ByVal pDelemeter As String = ",") As String
        Dim i, lNumberOfValues As Integer
        Dim lValues(0) As String

        Try
            ' Formats each value with PrepareValue and joins them; example: {1, "O'Neil",
            ' DBNull.Value} gives "1,'O''Neil',NULL". A Nothing array makes UBound throw, and the
            ' function returns Nothing.
            lNumberOfValues = UBound(pValues)

            ReDim lValues(lNumberOfValues)

            For i = 0 To lNumberOfValues
                lValues(i) = PrepareValue(pValues(i))
            Next

            Return String.Join(pDelemeter, lValues)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region " Prepare Values "

    Public Function PrepareValue(ByVal pValue As Object, ByVal pDataSourceType As ConditionTargetEnum) As String
        Try
            ' Formats by the value's runtime type for the given target; any IsVoid value,
            ' including "" and Guid.Empty, becomes the keyword NULL.
            If Not IsVoid(pValue) Then
                If TypeOf pValue Is System.Guid Then
                    ' A GUID is written in braces inside quotes for a database, and inside quotes
                    ' only for a DataView filter.
                    If pDataSourceType <> SharedLibraryData.ConditionTargetEnum.ctDataView Then
                        Return "'{" & pValue.ToString & "}'"
                    End If
                    Return "'" & pValue.ToString & "'"
                ElseIf TypeOf pValue Is System.DateTime Then

                    ' The date goes to text and back through CType, so the round trip uses the
                    ' current culture, then Format writes month/day/year with 24-hour time between
                    ' # signs.
                    Return "#" & Format(CType(pValue.ToString, Date), "MM/dd/yyyy HH:mm:ss") & "#"

                ElseIf TypeOf pValue Is String Then
                    ' Single quotes are doubled so the value stays inside its literal: O'Neil
                    ' becomes 'O''Neil'.
                    Return "'" & Replace(pValue.ToString, "'", "''") & "'"
                Else
                    ' Numbers and other types go through CType to String, which uses the current
                    ' culture's formatting.
                    Return CType(pValue, String)
                End If
            Else
                ' Void values become the literal NULL, so "X = NULL" is what a caller gets from
                ' joining a field with "=".
                Return "NULL"
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function PrepareValue(ByVal pValue As Object) As String
        Try
            If Not IsVoid(pValue) Then
                ' Same as the target overload except that a GUID is written as {guid {...}}, like
                ' CompleteGUID; IsValueUnique and SearchDataTable build DataView filters with this
                ' overload.
                If TypeOf pValue Is System.Guid Then
                    Return "{guid {" & pValue.ToString & "}}"
                ElseIf TypeOf pValue Is System.DateTime Then

                    Return "#" & Format(CType(pValue.ToString, Date), "MM/dd/yyyy HH:mm:ss") & "#"

                ElseIf TypeOf pValue Is String Then
                    Return "'" & Replace(pValue.ToString, "'", "''") & "'"
                Else
                    Return CType(pValue, String)
                End If
            Else
                Return "NULL"
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function PrepareValue(ByVal pValue As Object, ByVal pValueDataType As SharedLibraryShared.DataTypeEnum) As String
        Try
            If Not IsVoid(pValue) Then

                ' Formats by the stated type instead of the runtime type; a type without a Case,
                ' such as None, ends without a Return and gives Nothing.
                Select Case pValueDataType
                    Case SharedLibraryShared.DataTypeEnum.dtNumeric
                        Return CStr(pValue)
                    Case SharedLibraryShared.DataTypeEnum.dtString
                        Return "'" & Replace(pValue.ToString, "'", "''") & "'"
                    Case SharedLibraryShared.DataTypeEnum.dtGUID
                        Return "{guid {" & pValue.ToString & "}}"
                    Case SharedLibraryShared.DataTypeEnum.dtDate
                        Return "#" & Format(CType(pValue.ToString, Date), "MM/dd/yyyy HH:mm:ss") & "#"
                End Select
            Else
                Return "NULL"
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function PrepareValue(ByVal pValue As Object, ByVal pValueDataType As SharedLibraryShared.DataTypeEnum, ByVal pDatePortions As DateTimePortionsEnum) As String
        Dim lDateExpression As String
        Try
            ' No IsVoid test is made except for strings, so callers must pass a non-void value for
            ' the other types; AssembleCondition reaches this overload only after its own IsVoid
            ' check or with a wildcard string.
            Select Case pValueDataType
                Case SharedLibraryShared.DataTypeEnum.dtNumeric
                    Return CStr(pValue)
                Case SharedLibraryShared.DataTypeEnum.dtString
                    ' nvString returns Nothing for any void value, which gives the NULL keyword
                    ' instead of ''.
                    If nvString(pValue) = Nothing Then
                        Return "NULL"
                    Else
                        Return "'" & Replace(pValue.ToString, "'", "''") & "'"
                    End If
                Case SharedLibraryShared.DataTypeEnum.dtGUID
                    Return "{guid {" & pValue.ToString & "}}"
                Case SharedLibraryShared.DataTypeEnum.dtDate
                    ' With dpDate or dpTime only that part of the value is written, for example
                    ' #MM/dd/yyyy#.
                    Select Case pDatePortions
                        Case SharedLibraryData.DateTimePortionsEnum.dpDate
                            lDateExpression = "MM/dd/yyyy"
                        Case SharedLibraryData.DateTimePortionsEnum.dpTime
                            lDateExpression = "HH:mm:ss"
                        Case SharedLibraryData.DateTimePortionsEnum.dpDateTime
                            lDateExpression = "MM/dd/yyyy HH:mm:ss"
                    End Select
                    Return "#" & Format(CType(pValue.ToString, Date), lDateExpression) & "#"
            End Select
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Gives the keyword GetSqlClausePos searches for and UpdateSqlClause inserts; scNone gives "".
    ''' </summary>
    Public Function SqlClauseToString(ByVal pSqlClause As SqlClauseEnum) As String
        Select Case pSqlClause
            Case SqlClauseEnum.scFrom
                Return "FROM"
            Case SqlClauseEnum.scHaving
                Return "HAVING"
            Case SqlClauseEnum.scOrderBy
                Return "ORDER BY"
            Case SqlClauseEnum.scSelect
                Return "SELECT"
            Case SqlClauseEnum.scWhere
                Return "WHERE"
            Case SqlClauseEnum.scGroupBy
                Return "GROUP BY"
            Case SqlClauseEnum.scNone
                Return ""
        End Select
    End Function

    Public Function DataTypeToDBDataType(ByVal pType As System.Type) As DataTypeConvertionEnum
        If pType.BaseType.Equals(GetType(Boolean)) Then
        End If
    End Function

#Region " Data Table Modification "

    Public Function RejectDataTableChanges(ByVal pDataTable As DataTable, ByVal pRowStates As DataRowState) As Boolean
        Dim i As Integer
        Dim lRowState As DataRowState

        Try
            ' Runs backwards because RejectChanges on an Added row removes it from Rows, which
            ' would shift the indexes still to be visited in a forward loop.
            For i = pDataTable.Rows.Count - 1 To 0 Step -1
                lRowState = pDataTable.Rows(i).RowState
                If Not lRowState = DataRowState.Unchanged Then
                    ' pRowStates is a mask: with Added Or Modified (4 Or 16 = 20), an Added row
                    ' gives 4 And 20 = 4 and is rejected, while a Deleted row gives 8 And 20 = 0
                    ' and is kept.
                    If lRowState = (lRowState And pRowStates) Then pDataTable.Rows(i).RejectChanges()
                End If
            Next

            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function ClearDataTableErrors(ByVal pDataTable As DataTable) As Boolean
        Dim i As Integer

        Try
            ' Returns True once all rows are cleared; an exception is reported and gives False.
            For i = 0 To pDataTable.Rows.Count - 1
                pDataTable.Rows(i).ClearErrors()
            Next

            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " MS Access DLOOKUP Function Emulation "

    Public Function DLookUp(ByVal pExpression As String, ByVal pTable As String, Optional ByVal pCriteria As String = "") As Object
        Dim lCommand As OleDb.OleDbCommand

        Try
            OpenConnection(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
            ' Builds "SELECT expr FROM table" and adds " WHERE criteria" only when criteria is
            ' given; the pieces are joined as they are.
            lCommand = New OleDb.OleDbCommand("SELECT " & pExpression & " FROM " & pTable & IIf(pCriteria <> "", " WHERE " & pCriteria, ""), SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)

            ' ExecuteScalar gives the first column of the first row, or Nothing when no rows come
            ' back; a failure is reported and also gives Nothing.
            Return lCommand.ExecuteScalar
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Creates an ole command based on a given select statment and returns the ExecuteScalar object.
    ''' </summary>
    ''' <param name="pSelectStatment">An SQL Select statment that returns only 1 column per record</param>
    ''' <returns>Object the first value found in the select statment result (The Select statment can return many records but 
    ''' only the FIRST VALUE FOUND in the first record will be returned)</returns>
    ''' <remarks>
    ''' To return many columns use DLookupRow function
    ''' </remarks>
    Public Function DLookUp(ByVal pSelectStatment As String) As Object
        ' Runs the statement as given on the shared main connection.
        Return DLookUp(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, pSelectStatment)
    End Function

    ''' <summary>
    ''' Creates an ole command based on a given select statment using a proper connection given by 
    ''' pConnection parameter and returns the ExecuteScalar object.
    ''' </summary>
    ''' <param name="pConnection">An already conneted Ole connection</param>
    ''' <param name="pSelectStatment">An SQL Select statment that returns only 1 column per record</param>
    ''' <returns>Object the first value found in the select statment result (The Select statment can return many records but 
    ''' only the FIRST VALUE FOUND in the first record will be returned)</returns>
    ''' <remarks>
    ''' To return many columns use DLookupRow function
    ''' </remarks>
    Public Function DLookUp(ByVal pConnection As OleDbConnection, ByVal pSelectStatment As String) As Object
        Dim lCommand As OleDb.OleDbCommand

        Try
            ' Opens the connection only if it is closed; see OpenConnection.
            OpenConnection(pConnection)
            lCommand = New OleDb.OleDbCommand(pSelectStatment, pConnection)

            Return lCommand.ExecuteScalar
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " Execute Queries "

    ''' <summary>
    ''' Creates an ole command based on a given select statment and returns the first record in the select as a datarow
    ''' </summary>
    ''' <param name="pQueryStatment">An SQL Select statment</param>
    ''' <returns>DataRow The first row in the selected records</returns>
    Public Function DLookUpRow(ByVal pQueryStatment As String) As DataRow
        Dim lOleDataSet As DataSet
        Dim lOleDataAdapter As OleDbDataAdapter
        Dim lOleCommand As OleDbCommand

        Try
            lOleDataAdapter = New OleDbDataAdapter
            OpenConnection(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
            lOleCommand = New OleDbCommand(pQueryStatment, SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
            lOleCommand.CommandType = GetQueryStatmentType(pQueryStatment)
            lOleDataAdapter.SelectCommand = lOleCommand
            lOleDataSet = New System.Data.DataSet

            ' Start record 0 and at most 1 record, so only the first row is loaded; the row
            ' belongs to a new DataSet created here.
            lOleDataAdapter.Fill(lOleDataSet, 0, 1, "Table1")
            ' No row ends the function without a Return and gives Nothing.
            If lOleDataSet.Tables(0).Rows.Count > 0 Then Return lOleDataSet.Tables(0).Rows(0)

        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Creates an ole command based on a given select statment and returns all results as 
    ''' a datatable
    ''' </summary>
    ''' <param name="pQueryStatment">An SQL Select statment</param>
    ''' <returns>DataTable containing all the selected records</returns>
    Public Function DlookupTable(ByVal pQueryStatment As String) As DataTable
        Return DlookupTable(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, pQueryStatment)
    End Function

    ''' <summary>
    ''' Fills a new DataTable; the command type comes from GetQueryStatmentType, so a name that is
    ''' not a SELECT or EXEC statement is run as a stored procedure.
    ''' </summary>
    Public Function DlookupTable(ByVal pConnection As OleDbConnection, ByVal pQueryStatment As String) As DataTable
        Dim lOleDataAdapter As OleDbDataAdapter
        Dim lOleCommand As OleDbCommand
        Dim lDataTable As DataTable

        Try
            lOleDataAdapter = New OleDbDataAdapter
            OpenConnection(pConnection)
            lOleCommand = New OleDbCommand(pQueryStatment, pConnection)
            lOleCommand.CommandType = GetQueryStatmentType(pQueryStatment)
            lOleDataAdapter.SelectCommand = lOleCommand
            lDataTable = New System.Data.DataTable

            lOleDataAdapter.Fill(lDataTable)

            Return lDataTable
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function DlookupTable(ByVal pOleConnection As OleDb.OleDbConnection, ByRef pDataTable As DataTable, ByVal pQueryStatment As String) As Integer
        Dim lOleDataAdapter As OleDbDataAdapter
        Dim lOleCommand As OleDbCommand
        Dim lPrevRecordCount As Integer
        Dim lDataSet As DataSet

        lOleDataAdapter = New OleDb.OleDbDataAdapter
        Try
            ' The count before filling lets the function return only the number of rows this fill
            ' added; when the table has a primary key, rows that match existing keys are merged
            ' and not counted.
            lPrevRecordCount = pDataTable.Rows.Count

            ' A table without a DataSet is placed in a new one before the fill; a table already in
            ' a DataSet stays there.
            If IsNothing(pDataTable.DataSet) Then
                lDataSet = New DataSet
                lDataSet.Tables.Add(pDataTable)
            Else
                lDataSet = pDataTable.DataSet
            End If

            OpenConnection(pOleConnection)
            lOleCommand = New OleDb.OleDbCommand(pQueryStatment, pOleConnection)
            lOleCommand.CommandType = GetQueryStatmentType(pQueryStatment)
            lOleDataAdapter.SelectCommand = lOleCommand

            ' BeginLoadData turns off notifications, index maintenance and constraints during the
            ' fill; the Finally block restores them even when the fill fails.
            pDataTable.BeginLoadData()

            lOleDataAdapter.Fill(pDataTable)

            Return pDataTable.Rows.Count - lPrevRecordCount
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            pDataTable.EndLoadData()
        End Try
    End Function

    Public Function DlookupSchema(ByVal pOleConnection As OleDb.OleDbConnection, ByRef pDataTable As DataTable, ByVal pQueryStatment As String) As Boolean
        Dim lOleDataAdapter As OleDbDataAdapter
        Dim lOleCommand As OleDbCommand

        lOleDataAdapter = New OleDbDataAdapter
        Try
            OpenConnection(pOleConnection)
            lOleCommand = New OleDb.OleDbCommand(pQueryStatment, pOleConnection)
            lOleCommand.CommandType = GetQueryStatmentType(pQueryStatment)
            lOleDataAdapter.SelectCommand = lOleCommand

            ' SchemaType.Source reads columns and keys as the provider reports them and loads no
            ' rows; success gives True, a failure is reported and gives False.
            lOleDataAdapter.FillSchema(pDataTable, SchemaType.Source)

            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function DlookupSchema(ByVal pOleConnection As OleDb.OleDbConnection, ByVal pQueryStatment As String) As DataTable
        Dim lOleDataAdapter As OleDbDataAdapter
        Dim lOleCommand As OleDbCommand
        Dim lDataTable As New DataTable

        lOleDataAdapter = New OleDbDataAdapter
        Try
            OpenConnection(pOleConnection)
            lOleCommand = New OleDb.OleDbCommand(pQueryStatment, pOleConnection)
            lOleCommand.CommandType = GetQueryStatmentType(pQueryStatment)
            lOleDataAdapter.SelectCommand = lOleCommand

            lOleDataAdapter.FillSchema(lDataTable, SchemaType.Source)

            Return lDataTable
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function DlookupSchema(ByVal pSqlConnection As System.Data.SqlClient.SqlConnection, ByRef pDataTable As DataTable, ByVal pQueryStatment As String) As Boolean
        Dim lSqlDataAdapter As SqlClient.SqlDataAdapter
        Dim lSqlCommand As SqlClient.SqlCommand

        lSqlDataAdapter = New SqlClient.SqlDataAdapter
        Try
            OpenConnection(pSqlConnection)
            lSqlCommand = New System.Data.SqlClient.SqlCommand(pQueryStatment, pSqlConnection)
            lSqlCommand.CommandType = GetQueryStatmentType(pQueryStatment)
            lSqlDataAdapter.SelectCommand = lSqlCommand

            lSqlDataAdapter.FillSchema(pDataTable, SchemaType.Source)

            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function DlookupSchema(ByVal pSqlConnection As System.Data.SqlClient.SqlConnection, ByVal pQueryStatment As String) As DataTable
        Dim lSqlDataAdapter As SqlClient.SqlDataAdapter
        Dim lSqlCommand As SqlClient.SqlCommand
        Dim lDataTable As DataTable

        lSqlDataAdapter = New SqlClient.SqlDataAdapter
        lDataTable = New DataTable
        Try
            OpenConnection(pSqlConnection)
            lSqlCommand = New System.Data.SqlClient.SqlCommand(pQueryStatment, pSqlConnection)
            lSqlCommand.CommandType = GetQueryStatmentType(pQueryStatment)
            lSqlDataAdapter.SelectCommand = lSqlCommand

            lSqlDataAdapter.FillSchema(lDataTable, SchemaType.Source)

            Return lDataTable
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills with the adapter's own SelectCommand and returns how many rows were added, with load
    ''' mode ended in the Finally block.
    ''' </summary>
    Public Function DlookupTable(ByVal pOleDataAdapter As OleDb.OleDbDataAdapter, ByRef pDataTable As DataTable, ByVal pQueryStatment As String) As Integer
        Dim lPrevRecordCount As Integer

        Try
            lPrevRecordCount = pDataTable.Rows.Count

            pDataTable.BeginLoadData()
            pOleDataAdapter.Fill(pDataTable)

            Return pDataTable.Rows.Count - lPrevRecordCount
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            pDataTable.EndLoadData()
        End Try
    End Function

    '''  <summary>
    '''  Get column names in a select statment after the Select clause
    '''  </summary>
    '''  <param name="pSelectStatment">Select statment to extract the columns names from</param>
    '''  <returns> an array of column names</returns>
    Private Function GetColumnNames(ByVal pSelectStatment As String) As String()
        Try
            Dim lSelectPos As Integer
            Dim lFromPos As Integer
            Dim lColumns As String

            pSelectStatment = LTrim(pSelectStatment)
            lSelectPos = 8
            lFromPos = InStr(pSelectStatment, " FROM", CompareMethod.Text)
            If lFromPos <> 0 Then
                lColumns = Mid(pSelectStatment, lSelectPos, lFromPos - lSelectPos)
                lColumns = Replace(lColumns, " ", "")
                Return lColumns.Split(New Char() {CChar(",")})
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    '''  <summary>
    '''  Creates a new DataTable object using column names from comma delimited list ex: Col1, Col2, Col3
    '''  </summary>
    '''  <param name="pColumnsString">Comma delemeted list of column names from which to create the datatable</param>
    '''  <returns>New DataTable object</returns>
    Private Function CreateDataTable(ByVal pColumnsString As String) As DataTable
        Try
            Dim lColumnNames() As String
            Dim lUpperBound As Integer
            Dim lIndex As Integer
            Dim lDataTable As DataTable

            lDataTable = New DataTable
            lColumnNames = pColumnsString.Split(CChar(","))
            lUpperBound = UBound(lColumnNames)
            For lIndex = 0 To lUpperBound
                lDataTable.Columns.Add(lColumnNames(lIndex), GetType(System.Object))
            Next
            Return lDataTable
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    '''  <summary>
    '''  Creates a new DataTable object using column names from an array of strings
    '''  </summary>
    '''  <param name="pColumnNames">Array of strings from which create the datatable</param>
    '''  <returns>New DataTable object</returns>
    Private Function CreateDataTable(ByVal pColumnNames() As String) As DataTable
        Try
            Dim lUpperBound As Integer
            Dim lIndex As Integer
            Dim lDataTable As DataTable

            lDataTable = New DataTable
            lUpperBound = UBound(pColumnNames)
            For lIndex = 0 To lUpperBound
                lDataTable.Columns.Add(pColumnNames(lIndex), GetType(System.Object))
            Next
            Return lDataTable
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    Public Function GetTableSchema(ByVal pConnection As OleDbConnection, ByVal pExpression As String) As DataTable
        Dim lCommand As OleDbCommand
        Dim lReader As OleDbDataReader
        Dim lType As System.Type
        Dim lName As String
        Dim lColCount As Integer
        Dim lCol As Integer
        Dim lSchema As DataTable
        Dim lIsSelectStatment As Boolean
        Dim lTable As New DataTable
        Dim lColumn As New DataColumn

        Try
            If pConnection.State <> ConnectionState.Open Then
                pConnection.Open()
            End If

            ' Only a leading "SELECT " makes the command text; anything else, including EXEC, is
            ' run as a stored procedure here, unlike GetQueryStatmentType.
            If UCase(Left(LTrim(pExpression), 7)) = "SELECT " Then
                lIsSelectStatment = True
            Else
                lIsSelectStatment = False
            End If

            lCommand = New OleDbCommand(pExpression, pConnection)
            lCommand.CommandType = IIf(lIsSelectStatment, CommandType.Text, CommandType.StoredProcedure)
            ' SchemaOnly returns column information without running the query for data;
            ' GetSchemaTable gives one row per result column.
            lReader = lCommand.ExecuteReader(CommandBehavior.SchemaOnly)
            lSchema = lReader.GetSchemaTable
            lColCount = lSchema.Rows.Count
            For lCol = 0 To lColCount - 1
                ' In the schema table, item 0 is the column name and item 5 the .NET data type,
                ' which become the new table's columns in result order.
                lType = CType(lSchema.Rows(lCol).Item(5), System.Type)
                lName = CType(lSchema.Rows(lCol).Item(0), String)
                lTable.Columns.Add(lName, lType)
            Next
            If Not IsNothing(lReader) AndAlso Not lReader.IsClosed Then
                lReader.Close()
            End If
            Return lTable
        Catch ex As Exception
            If Not IsNothing(lReader) AndAlso Not lReader.IsClosed Then
                lReader.Close()
            End If
            ' A failure closes the reader if it was opened and returns Nothing without reporting
            ' the error.
            Return Nothing
        End Try
    End Function

    '''  <summary>
    '''  Possible return values are: 1 -> For select ... and 4 -> for other statments
    '''  </summary>
    '''  <param name="pQueryStatment">The statement whose type will be checked</param>
    <DebuggerHidden()> _
    Public Function GetQueryStatmentType(ByVal pQueryStatment As String) As CommandType
        ' Leading spaces are removed first, so "  exec sp" gives Text, while "MyQuery", or
        ' "SELECT" followed by a tab instead of a space, gives StoredProcedure.
        pQueryStatment = LTrim(pQueryStatment)


        If UCase(Left(pQueryStatment, 7)) = "SELECT " Or UCase(Left(pQueryStatment, 5)) = "EXEC " Then
            Return CommandType.Text
        Else
            Return CommandType.StoredProcedure
        End If
    End Function

    '''  <summary>
    '''  Build a Select statment given its elements
    '''  </summary>
    '''  <param name="pTable">Table name</param>
    '''  <param name="pColumns">Expression of columns</param>
    '''  <param name="pCriteria">Laft part of where condition</param>
    '''  <returns>valid Select statment</returns>
    <DebuggerHidden()> _
    Public Function BuildSelect(ByVal pTable As String, Optional ByVal pColumns As String = "*", Optional ByVal pCriteria As String = "") As String
        ' Example: BuildSelect("T", "A", "B=1") gives "SELECT A FROM T WHERE B=1"; an empty
        ' criteria leaves out WHERE.
        Return "SELECT " & pColumns & " FROM " & pTable & IIf(pCriteria <> "", " WHERE " & pCriteria, "")
    End Function

#End Region

#Region " Data Views "

    Public Function GetDistinctTable(ByVal pDataTable As DataTable, ByVal pDistinctOnColumn As String, Optional ByVal pSortTable As SortingDirectionEnum = SortingDirectionEnum.None) As DataTable
        Dim lDistinctView As System.Data.DataView
        Dim lDistinctTable As System.Data.DataTable
        Dim lDistinctViewRecordIndex As Integer
        Dim lDistinctTableRecordIndex As Integer
        Dim lSortedTable As DataTable
        Dim lSortedTableViewCount As Integer
        Dim lSortedTableView As DataView
        Dim lRowView As DataRowView
        Dim lColIndex As Integer
        Dim lFoundAt As Integer

        Try
            lDistinctTable = New System.Data.DataTable
            ' The source view is sorted on the distinct column only when a direction is given, and
            ' it decides which row of each value is kept and in what order. Example: values B, A,
            ' B, A with Ascending give A, B.
            lDistinctView = New DataView(pDataTable, "", IIf(pSortTable <> SortingDirectionEnum.None, pDistinctOnColumn & " " & SortingDirectionToString(pSortTable), ""), DataViewRowState.CurrentRows)
            lColIndex = pDataTable.Columns(pDistinctOnColumn).Ordinal
            ' Clone copies the columns and constraints but no rows, so rows can be added with
            ' ItemArray in the source's column order.
            lDistinctTable = pDataTable.Clone
            lSortedTable = lDistinctTable
            lSortedTableView = lSortedTable.DefaultView
            lSortedTableViewCount = lDistinctView.Count - 1
            ' DataView.Find needs the view sorted on the searched column; because lSortedTable and
            ' lDistinctTable are the same table, each added row enters this view and is found when
            ' its value comes again.
            lSortedTableView.Sort = pDistinctOnColumn
            For lDistinctViewRecordIndex = 0 To lSortedTableViewCount
                lRowView = lDistinctView(lDistinctViewRecordIndex)
                ' Only the first row of each value is added; later rows with the same value are
                ' found and skipped.
                lFoundAt = lSortedTableView.Find(lRowView.Item(lColIndex))
                If lFoundAt = -1 Then
                    lDistinctTable.Rows.Add(lRowView.Row.ItemArray)
                    lDistinctTableRecordIndex += 1
                End If
            Next

            Return lDistinctTable
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Linear search over the rows the view currently shows, returning the view index of the first
    ''' match, or -1 when none matches or an error is reported.
    ''' </summary>
    Public Function SearchDataView(ByVal pDataView As DataView, ByVal pColumnName As String, ByVal pValue As Object) As Integer
        Dim lRowIndex As Integer
        Dim lColumnIndex As Integer
        Dim lRowCount As Integer
        Dim lValue As String

        Try
            SearchDataView = -1
            lRowCount = pDataView.Count - 1
            lColumnIndex = pDataView.Table.Columns.IndexOf(pColumnName)
            lValue = pValue.ToString

            For lRowIndex = 0 To lRowCount
                ' Object.Equals needs the same type as well as the same value, so a boxed Integer
                ' 5 does not match a Long column's 5.
                If pDataView((lRowIndex))(lColumnIndex).Equals(pValue) Then
                    Return lRowIndex
                End If
            Next
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " Connection "

#Region " DB Open Connection Mode "

    Public Function BuildOleConnectionString(ByVal pDatabaseFileName As String, _
                                                 Optional ByVal pDatabasePassword As String = "", _
                                                 Optional ByVal pUserName As String = "Admin", _
                                                 Optional ByVal pPassword As String = "", _
                                                 Optional ByVal pOpenMode As OleConnectionOpenModesEnum = OleConnectionOpenModesEnum.ShareDenyNone) As String
        Try
            Dim lConnectionString As String

            ' Tokens such as __DataSource__ are filled in below; the remaining settings are fixed
            ' text.
            lConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                 "Password=__Password__;" & _
                                 "User ID=__UserID__;" & _
                                 "Data Source=__DataSource__;" & _
                                 "Mode=__Mode__;" & _
                                 "Extended Properties=;" & _
                                 "Jet OLEDB:System database=;" & _
                                 "Jet OLEDB:Registry Path=;" & _
                                 "Jet OLEDB:Database Password=__DatabasePassword__;" & _
                                 "Jet OLEDB:Engine Type=5;" & _
                                 "Jet OLEDB:Database Locking Mode=1;" & _
                                 "Jet OLEDB:Global Partial Bulk Ops=2;" & _
                                 "Jet OLEDB:Global Bulk Transactions=1;" & _
                                 "Jet OLEDB:New Database Password=;" & _
                                 "Jet OLEDB:Create System Database=False;" & _
                                 "Jet OLEDB:Encrypt Database=False;" & _
                                 "Jet OLEDB:Don't Copy Locale on Compact=False;" & _
                                 "Jet OLEDB:Compact Without Replica Repair=False;" & _
                                 "Jet OLEDB:SFP=False"

            ' The file name is wrapped in double quotes; CompactAndRepairDatabase looks for Data
            ' Source="..." in exactly this form when it points a copy of the string at its temp
            ' file.
            lConnectionString = Replace(lConnectionString, "__DataSource__", """" & pDatabaseFileName & """")
            lConnectionString = Replace(lConnectionString, "__UserID__", CType(IIf(pUserName <> "", """" & pUserName & """", ""), String))
            lConnectionString = Replace(lConnectionString, "__Password__", CType(IIf(pPassword <> "", """" & pPassword & """", ""), String))
            lConnectionString = Replace(lConnectionString, "__DatabasePassword__", CType(IIf(pDatabasePassword <> "", """" & pDatabasePassword & """", ""), String))
            ' An empty user name or password leaves its setting empty; the mode text comes from
            ' OleConnectionOpenModeToString.
            lConnectionString = Replace(lConnectionString, "__Mode__", CType(IIf(OleConnectionOpenModeToString(pOpenMode) <> "", OleConnectionOpenModeToString(pOpenMode), ""), String))

            Return lConnectionString
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function BuildSqlConnectionString(ByVal pSqlServerName As String, ByVal pDatabaseName As String, ByVal pUserName As String, Optional ByVal pPassword As String = "", Optional ByVal pWorkstationID As String = "") As String
        Dim lSqlConnectionString As String

        Try

            ' Every value, including an empty password or workstation id, is wrapped in double
            ' quotes.
            lSqlConnectionString = "data source=__DataSource__;initial catalog=__InitialCatalog__;persist security info=True;user id=__UserID__;Password=__Password__;workstation id=__WorkstationID__;packet size=4096"

            lSqlConnectionString = Replace(lSqlConnectionString, "__DataSource__", """" & pSqlServerName & """")
            lSqlConnectionString = Replace(lSqlConnectionString, "__InitialCatalog__", """" & pDatabaseName & """")
            lSqlConnectionString = Replace(lSqlConnectionString, "__UserID__", """" & pUserName & """")
            lSqlConnectionString = Replace(lSqlConnectionString, "__Password__", """" & pPassword & """")
            lSqlConnectionString = Replace(lSqlConnectionString, "__WorkstationID__", """" & pWorkstationID & """")

            Return lSqlConnectionString
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Private Function OleConnectionOpenModeToString(ByVal pOpenMode As OleConnectionOpenModesEnum) As String
        ' Maps each open mode to its Mode text; a value outside the enum ends without a Return and
        ' gives Nothing, which leaves Mode empty.
        Select Case pOpenMode
            Case OleConnectionOpenModesEnum.Exclusive
                Return "Share Exclusive"
            Case OleConnectionOpenModesEnum.Read
                Return "Read"
            Case OleConnectionOpenModesEnum.ReadWrite
                Return "ReadWrite"
            Case OleConnectionOpenModesEnum.ShareDenyNone
                Return "Share Deny None"
            Case OleConnectionOpenModesEnum.ShareDenyRead
                Return "Share Deny Read"
            Case OleConnectionOpenModesEnum.ShareDenyWrite
                Return "Share Deny Write"
            Case OleConnectionOpenModesEnum.Write
                Return "Write"
        End Select
    End Function

#End Region

    Public Function OpenConnection(ByVal pOleConnection As OleDb.OleDbConnection) As Boolean
        Try
            ' Opens only a Closed connection, so an open one is reused; True means it is now
            ' usable, and a failure is reported and gives False.
            If pOleConnection.State = ConnectionState.Closed Then pOleConnection.Open()
            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function OpenConnection(ByVal pSqlConnection As System.Data.SqlClient.SqlConnection) As Boolean
        Try
            If pSqlConnection.State = ConnectionState.Closed Then pSqlConnection.Open()
            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Sub CloseConnection(ByVal pOleConnection As OleDb.OleDbConnection)
        Try
            ' Closes any connection that is not already Closed; errors are reported.
            If pOleConnection.State <> ConnectionState.Closed Then pOleConnection.Close()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Public Sub CloseConnection(ByVal pSqlConnection As System.Data.SqlClient.SqlConnection)
        Try
            If pSqlConnection.State <> ConnectionState.Closed Then pSqlConnection.Close()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

    <DebuggerHidden()> _
    Public Function GetDataTable(ByVal pDataSource As Object) As DataTable
        Try
            ' Accepts a DataTable or a DataView and returns the table behind it; Nothing or any
            ' other object gives Nothing.
            If Not IsNothing(pDataSource) Then
                If TypeOf pDataSource Is DataTable Then
                    Return CType(pDataSource, DataTable)
                ElseIf TypeOf pDataSource Is DataView Then
                    Return CType(pDataSource, DataView).Table
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    Public Function GetDataSet(ByVal pDataSource As Object) As DataSet
        Try
            Dim lDataTable As DataTable
            ' Returns the DataSet of the table behind the source, which is Nothing for a table not
            ' in a DataSet.
            lDataTable = GetDataTable(pDataSource)
            If Not IsNothing(lDataTable) Then
                Return lDataTable.DataSet
            Else
                Return Nothing
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    Public Function GetDataView(ByVal pDataSource As Object) As DataView
        Try
            ' A DataTable gives its DefaultView, so its sort and filter come with it; Nothing and
            ' other objects give Nothing.
            If Not IsNothing(pDataSource) Then
                If TypeOf pDataSource Is DataView Then
                    Return CType(pDataSource, DataView)
                ElseIf TypeOf pDataSource Is DataTable Then
                    Return CType(pDataSource, DataTable).DefaultView
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

#Region " Datatable Copy "

    Public Function FromDataViewToDataTable(ByVal pDestDataTable As DataTable, ByVal pSourceDataView As DataView, Optional ByVal pTurnOffNotification As Boolean = True) As DataTable
        Dim i As Integer
        Dim totalrows As Integer

        totalrows = pSourceDataView.Count - 1

        ' Copies the rows a view shows, in view order, into another table, optionally with load
        ' mode on during the copy.
        If pTurnOffNotification Then pDestDataTable.BeginLoadData()

        For i = 0 To totalrows
            ' ImportRow adds a copy with the row's state and values at the end of the table, and
            ' the next line writes the current values onto that last row again.
            pDestDataTable.ImportRow(pSourceDataView(i).Row)
            pDestDataTable.Rows.Item(pDestDataTable.Rows.Count - 1).ItemArray = pSourceDataView(i).Row.ItemArray
        Next i

        If pTurnOffNotification Then pDestDataTable.EndLoadData()
    End Function

    Public Function FromDataTableToDataView(ByVal pDestDataView As DataView, ByVal pSourceDataTable As DataTable, Optional ByVal pTurnOffNotification As Boolean = True) As DataTable
        Dim i As Integer
        Dim totalrows As Integer

        totalrows = pSourceDataTable.Rows.Count - 1

        If pTurnOffNotification Then pDestDataView.Table.BeginLoadData()

        For i = 0 To totalrows
        Next i

        If pTurnOffNotification Then pDestDataView.Table.EndLoadData()
    End Function
#End Region

    Public Function AddColumnToTable(ByVal pDestinationTable As DataTable, ByVal pSourceTable As DataTable, ByVal pSourceColumnName As String, Optional ByVal pDestinationColumnName As String = "") As String
        Dim lSourceColumn As DataColumn
        Dim lNewColumnName As String
        Try
            lSourceColumn = pSourceTable.Columns(pSourceColumnName)

            ' Without a destination name, the new column is named table_column, for example Items
            ' and Price give "Items_Price".
            If pDestinationColumnName = "" Then
                lNewColumnName = pSourceTable.TableName & "_" & lSourceColumn.ColumnName
            Else
                lNewColumnName = pDestinationColumnName
            End If
            ' An existing column of that name is kept as it is, and its name is still returned, so
            ' calling twice adds only one column.
            If Not pDestinationTable.Columns.Contains(lNewColumnName) Then _
                pDestinationTable.Columns.Add(lNewColumnName, lSourceColumn.DataType)

            Return lNewColumnName
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    Public Function FillValueColumn(ByVal pDestinationTable As DataTable, ByVal pSourceTable As DataTable, ByVal pDestinationKeyColumn As String, ByVal pSourceKeyColumn As String, _
                                     ByVal pDestinationValueColumn As String, ByVal pSourceValueColumn As String, Optional ByVal pDestinationStartPos As Integer = 0, Optional ByVal pDestinationEndPos As Integer = -1) As DataTable
        Dim lDestinationKeyColIndex As Integer
        Dim lDestinationValueColIndex As Integer
        Dim lDestinationEndPos As Integer
        Dim lDestinationCurrentPos As Integer
        Dim lSourceColumn As DataColumn
        Dim lSourceTableView As DataView
        Dim lSourceValueColIndex As Integer
        Dim lSourceKeyColumnIndex As Integer
        Dim lSourceFoundRowIndex As Integer

        Try
            ' Copies a value from the source row with the same key into each destination row, like
            ' a lookup join, for the rows from pDestinationStartPos through the inclusive end
            ' position; rows with no matching key keep their value.
            lDestinationKeyColIndex = pDestinationTable.Columns.IndexOf(pDestinationKeyColumn)
            lSourceKeyColumnIndex = pSourceTable.Columns.IndexOf(pSourceKeyColumn)
            lSourceValueColIndex = pSourceTable.Columns.IndexOf(pSourceValueColumn)
            lSourceColumn = pSourceTable.Columns(lSourceValueColIndex)
            ' -1 selects the last row of the destination table.
            lDestinationEndPos = IIf(pDestinationEndPos = -1, pDestinationTable.Rows.Count - 1, pDestinationEndPos)
            lSourceTableView = New System.Data.DataView(pSourceTable)
            lDestinationValueColIndex = pDestinationTable.Columns.IndexOf(pDestinationValueColumn)
            ' DataView.Find needs the view sorted on the key column it searches.
            lSourceTableView.Sort = pSourceKeyColumn
            pDestinationTable.BeginLoadData()

            For lDestinationCurrentPos = pDestinationStartPos To lDestinationEndPos
                ' Find returns the view index of a matching key or -1; the value is then read from
                ' that view row.
                lSourceFoundRowIndex = lSourceTableView.Find(pDestinationTable.Rows(lDestinationCurrentPos)(lDestinationKeyColIndex))
                If lSourceFoundRowIndex > -1 Then
                    pDestinationTable.Rows(lDestinationCurrentPos)(lDestinationValueColIndex) = lSourceTableView(lSourceFoundRowIndex)(lSourceValueColIndex)
                End If
            Next
            pDestinationTable.EndLoadData()

            Return pDestinationTable
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return pDestinationTable
        End Try
    End Function

#Region " DataTable Data Source Update "


    Public Function GetNewRow(ByVal pDataTable As DataTable) As DataRow
        Dim lColumn As DataColumn
        Dim lRow As DataRow
        Dim lNewGUID As System.Guid

        Try
            ' The new row is detached; the caller must add it to Rows. Every GUID column gets a
            ' new GUID, while other columns keep the table's defaults.
            lRow = pDataTable.NewRow

            For Each lColumn In pDataTable.Columns
                If lColumn.DataType.Equals(GetType(System.Guid)) Then
                    lNewGUID = System.Guid.NewGuid
                    lRow.Item(lColumn) = lNewGUID
                End If
            Next

            Return lRow
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    Public Function SearchDataTable(ByVal pSearchIn As DataTable, ByVal pSearchFor As DataRow) As DataRow
        Try
            ' Finds the row in pSearchIn whose primary key equals the source row's value in the
            ' first key column; a table with no primary key, or with a key of more than one
            ' column, ends in the catch and gives Nothing.
            Return pSearchIn.Rows.Find(pSearchFor(pSearchIn.PrimaryKey(0).ColumnName))
        Catch lEx As Exception
            Return Nothing
        End Try
    End Function

    Public Function SearchDataTable(ByVal pSearchIn As DataTable, ByVal pSearchColumnName As String, ByVal pSearchFor As Object) As DataRow
        Dim lDataView As System.Data.DataView

        Try
            ' The view is filtered and sorted on the column so Find can search it; when no row
            ' matches, Find gives -1, indexing the view with it fails, and the catch returns
            ' Nothing.
            lDataView = New System.Data.DataView(pSearchIn, pSearchColumnName & " = " & PrepareValue(pSearchFor), pSearchColumnName, DataViewRowState.CurrentRows)
            Return lDataView(lDataView.Find(pSearchFor)).Row
        Catch lEx As Exception
            Return Nothing
        End Try
    End Function

    Public Function SearchDataTable(ByVal pSearchIn As DataTable, ByVal pSearchColumnName As String, ByVal pSearchFor As Object, ByVal pStartFrom As Integer, ByVal pSearchForward As Boolean) As Integer
        Dim lRowIndex As Integer
        Dim lColumnIndex As Integer
        Dim lRowCount As Integer
        Dim lView As DataView

        Try
            SearchDataTable = -1
            lView = pSearchIn.DefaultView
            lRowCount = lView.Count - 1
            lColumnIndex = pSearchIn.Columns.IndexOf(pSearchColumnName)

            ' Indexes refer to the table's DefaultView with its current sort and filter;
            ' pStartFrom is included, and the search runs to the end or back to 0. A start beyond
            ' the last row finds nothing going forward and fails going backward, both giving -1.
            If pSearchForward Then
                For lRowIndex = pStartFrom To lRowCount
                    If lView(lRowIndex)(lColumnIndex).Equals(pSearchFor) Then
                        Return lRowIndex
                    End If
                Next
            Else
                For lRowIndex = pStartFrom To 0 Step -1
                    If lView(lRowIndex)(lColumnIndex).Equals(pSearchFor) Then
                        Return lRowIndex
                    End If
                Next
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

#End Region

#Region " Cancelation and Errors "

    Public Function RowStateToRowViewState(ByVal pDataRowState As DataRowState, ByVal pModifiedOriginal As Boolean) As DataViewRowState
        ' Modified rows map to the original or the current version by pModifiedOriginal; Detached
        ' has no Case and gives DataViewRowState.None, the zero value.
        Select Case pDataRowState
            Case DataRowState.Unchanged
                Return DataViewRowState.Unchanged
            Case DataRowState.Added
                Return DataViewRowState.Added
            Case DataRowState.Modified
                If pModifiedOriginal Then
                    Return DataViewRowState.ModifiedOriginal
                Else
                    Return DataViewRowState.ModifiedCurrent
                End If
            Case DataRowState.Deleted
                Return DataViewRowState.Deleted
        End Select
    End Function

    ''' <summary>
    ''' Cancel A DataOperation
    ''' </summary>
    ''' <param name="pSuppressMessage">suppress message</param>
    Public Sub CancelDataOperation(ByVal pSuppressMessage As Boolean, Optional ByVal pAcceptMessage As Boolean = True, Optional ByVal pNewMessageCaption As String = "", Optional ByVal pNewMessageTitle As String = "")
        ' Stores the message settings for the timer and then always throws, so the caller's data
        ' operation is aborted; the call never returns normally.
        gSuppressMessage = pSuppressMessage

        If Not pSuppressMessage Then
            gNewMessageTitle = pNewMessageTitle
            gNewMessageCaption = pNewMessageCaption
        Else
            gAcceptMessage = pAcceptMessage
        End If

        ' The WinForms timer ticks on the UI thread's message loop, so it fires while the message
        ' box for the thrown exception is open.
        tmrMsgBox.Interval = 1
        tmrMsgBox.Start()
        If Not pSuppressMessage Then
            ' The caption becomes the exception message, or "" when the message is suppressed.
            Throw New System.Exception(pNewMessageCaption)
        Else
            Throw New System.Exception("")
        End If
    End Sub

    Private Sub tmrMsgBox_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMsgBox.Tick
        ' Passes the fixed text and the stored caption and title to ModifyMessageBox on every
        ' tick, and stops the timer once that call returns True.
        If SharedLibraryShared.ModifyMessageBox( _
                "Error when committing the row to the original data store.", _
                gNewMessageCaption, _
                gNewMessageTitle, _
                TriState.True _
                                                ) Then _
            tmrMsgBox.Stop()
    End Sub

    Public Function CComparisonOperator(ByVal pOperatorWithWildCards As ComparisonOperatorWithWildCardsEnum) As ComparisonOperatorEnum
        ' Drops the wildcard part of the operator; together with GetWildCard it gives the operator
        ' and wildcard AssembleCondition takes. None and Empty have no Case and give
        ' ComparisonOperatorEnum.None.
        Select Case pOperatorWithWildCards
            Case ComparisonOperatorWithWildCardsEnum.EqualTo
                Return ComparisonOperatorEnum.EqualTo
            Case ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
                Return ComparisonOperatorEnum.GreatorOrEqualTo
            Case ComparisonOperatorWithWildCardsEnum.GreatorThan
                Return ComparisonOperatorEnum.GreatorThan
            Case ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
                Return ComparisonOperatorEnum.LessOrEqualTo
            Case ComparisonOperatorWithWildCardsEnum.LessThan
                Return ComparisonOperatorEnum.LessThan
            Case ComparisonOperatorWithWildCardsEnum.LikeThisEnded, _
                    ComparisonOperatorWithWildCardsEnum.LikeThisStarted, _
                    ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
                Return ComparisonOperatorEnum.LikeThis
            Case ComparisonOperatorWithWildCardsEnum.NotEqualTo
                Return ComparisonOperatorEnum.NotEqualTo
            Case ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded, _
                    ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted, _
                    ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded
                Return ComparisonOperatorEnum.NotLikeThis
        End Select
    End Function

    Public Function CComparisonOperatorWithWildCard(ByVal pComparisonOperator As ComparisonOperatorEnum) As ComparisonOperatorWithWildCardsEnum
        ' Only plain comparisons map; LikeThis, NotLikeThis, Empty and None give
        ' ComparisonOperatorWithWildCardsEnum.None because a Like operator needs a wildcard
        ' position.
        Select Case pComparisonOperator
            Case ComparisonOperatorEnum.EqualTo
                Return ComparisonOperatorWithWildCardsEnum.EqualTo
            Case ComparisonOperatorEnum.GreatorOrEqualTo
                Return ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
            Case ComparisonOperatorEnum.GreatorThan
                Return ComparisonOperatorWithWildCardsEnum.GreatorThan
            Case ComparisonOperatorEnum.LessOrEqualTo
                Return ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
            Case ComparisonOperatorEnum.LessThan
                Return ComparisonOperatorWithWildCardsEnum.LessThan
            Case ComparisonOperatorEnum.NotEqualTo
                Return ComparisonOperatorWithWildCardsEnum.NotEqualTo
        End Select
    End Function

    Public Function GetWildCard(ByVal pOperatorsWithWildCards As ComparisonOperatorWithWildCardsEnum) As WildcardsEnum
        ' Example: LikeThisStarted gives Started, and with CComparisonOperator's LikeThis
        ' AssembleCondition turns "Ab" into F Like 'Ab%'.
        Select Case pOperatorsWithWildCards
            Case ComparisonOperatorWithWildCardsEnum.LikeThisEnded, ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded
                Return WildcardsEnum.Ended
            Case ComparisonOperatorWithWildCardsEnum.LikeThisStarted, ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted
                Return WildcardsEnum.Started
            Case ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded, ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded
                Return WildcardsEnum.Surrounded
            Case Else
                Return WildcardsEnum.None
        End Select
    End Function

    Public Function CComparisonOperator(ByVal pText As String, Optional ByVal pRightToLeft As TriState = TriState.UseDefault) As ComparisonOperatorEnum
        ' Maps the six symbol texts to operators; any other text gives None.
        Select Case pText
            Case "="
                Return ComparisonOperatorEnum.EqualTo
            Case ">"
                Return ComparisonOperatorEnum.GreatorThan
            Case "<"
                Return ComparisonOperatorEnum.LessThan
            Case ">="
                Return ComparisonOperatorEnum.GreatorOrEqualTo
            Case "<="
                Return ComparisonOperatorEnum.LessOrEqualTo
            Case "<>"
                Return ComparisonOperatorEnum.NotEqualTo
        End Select
    End Function

    Public Function SortingDirectionToString(ByVal pSortingDirection As SortingDirectionEnum) As String
        ' Gives the Asc or Desc suffix GetDistinctTable appends to its sort; None gives Nothing
        ' and is not used there.
        Select Case pSortingDirection
            Case SortingDirectionEnum.Ascending
                Return "Asc"
            Case SortingDirectionEnum.Descending
                Return "Desc"
        End Select
    End Function

#End Region

    Public Sub CopyRow(ByVal pOriginTable As DataTable, ByVal pDestinationRow As DataRow, ByVal pSourceRow As DataRow, Optional ByVal pExceptItems As Array = Nothing)
        Dim lColumn As System.Data.DataColumn
        Dim lColumnName As String

        Try
            ' With a list of column names to skip, values are copied one column at a time by the
            ' names of pOriginTable's columns; without it, ItemArray copies all values by
            ' position, so both rows must have the same column layout.
            If IsArray(pExceptItems) Then
                For Each lColumn In pOriginTable.Columns
                    lColumnName = lColumn.ColumnName
                    If Not SharedLibraryShared.IsValueIn(lColumnName, pExceptItems) Then pDestinationRow.Item(lColumnName) = pSourceRow.Item(lColumnName)
                Next
            Else
                pDestinationRow.ItemArray = pSourceRow.ItemArray
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#Region " Repair and Compact "

    ''' <summary>
    ''' Compacts and Repairs the database, as the Access VBA does for relational databases
    ''' </summary>
    ''' <returns>true if Successfully compacted/Repaired false otherwise</returns>
    ''' <remarks>
    ''' Scenario:
    '''     Connection Closed
    '''     Compact and Repair
    '''     Connection opened
    ''' </remarks>
    Public Function CompactAndRepairDatabase(ByVal pOleConnection As OleDb.OleDbConnection) As Boolean
        Dim lProviderString As String
        Dim lJetEngine As Object
        Dim lSourceFileName As String
        Dim lTempFileName As String
        Dim lDestinationFileName As String

        Try

            ' The connection is closed first so the database file can be compacted, and reopened
            ' in the Finally block whatever happens.
            CloseConnection(pOleConnection)

            System.Windows.Forms.Application.DoEvents()
            lSourceFileName = pOleConnection.DataSource
            lProviderString = pOleConnection.ConnectionString

            ' A new GUID in the temp file name gives a path that does not exist yet for the
            ' compacted copy.
            lDestinationFileName = System.IO.Path.Combine(System.IO.Path.GetTempPath, "EvvaDor_{" & System.Guid.NewGuid.ToString & "}")
            lTempFileName = Replace(lProviderString, "Data Source=""" & lSourceFileName & """", "Data Source=""" & lDestinationFileName & """")

            Try
                lJetEngine = CreateObject("JRO.JetEngine.2.6")
                ' Called late-bound on the JRO JetEngine COM object: the first string names the
                ' source database and the second, the same connection string with its Data Source
                ' pointed at the temp file, names the compacted copy.
                CallByName(lJetEngine, "CompactDatabase", CallType.Method, lProviderString, lTempFileName)
                lJetEngine = Nothing
            Catch ex As Exception
                SharedLibraryShared.ErrorMessage(ex, True)
            Finally
                ' The reference is dropped and a collection forced so the COM object can be
                ' released before the files are touched. A failed compaction is reported here, and
                ' the copy below then fails for the missing temp file, so the function returns
                ' False.
                GC.Collect()
            End Try

            ' The compacted copy overwrites the original; True is set before the temp file is
            ' deleted, so a failure in that delete still leaves True.
            File.Copy(lDestinationFileName, lSourceFileName, True)
            CompactAndRepairDatabase = True
            File.Delete(lDestinationFileName)
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            ' Reopens the connection even after a failure.
            OpenConnection(pOleConnection)
        End Try

    End Function

    ''' <summary>
    ''' Compacts and Repairs the database, as the Access VBA does for relational databases
    ''' </summary>
    ''' <returns>true if Successfully compacted/Repaired false otherwise</returns>
    ''' <remarks>
    ''' The connection object needs to be in closed state before calling this module level function
    ''' </remarks>
    Public Function CompactAndRepairDatabase(ByVal pOleConnectionString As String, ByVal pDatabaseFileName As String) As Boolean
        Dim lTempFileName As String
        Dim lJetEngine As Object
        Dim lDestinationFileName As String

        Try
            ' Same steps as the connection overload without closing or reopening anything;
            ' pDatabaseFileName must match the quoted Data Source text in the connection string
            ' for the temp path to be set.
            lDestinationFileName = System.IO.Path.Combine(System.IO.Path.GetTempPath, "EvvaDor_{" & System.Guid.NewGuid.ToString & "}")
            lTempFileName = Replace(pOleConnectionString, "Data Source=""" & pDatabaseFileName & """", "Data Source=""" & lDestinationFileName & """")

            lJetEngine = CreateObject("JRO.JetEngine.2.6")
            CallByName(lJetEngine, "CompactDatabase", CallType.Method, pOleConnectionString, lTempFileName)

            ' Any failure in compaction, copy or delete is reported and gives False.
            File.Copy(lDestinationFileName, pDatabaseFileName, True)
            File.Delete(lDestinationFileName)

            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Function

#End Region

End Module
