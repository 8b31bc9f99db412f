Imports SharedLibrary
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The WHERE conditions that the search forms build for the database (ctMDB target).
''' </summary>
Public Class ConditionTests

    ''' <summary>
    ''' Each test method below builds condition text from fixed inputs and compares it with the
    ''' literal string the builder must produce.
    ''' </summary>
    <Fact>
    Public Sub AssembleCondition_QuotesStringsAndBracesGuidsForTheDatabase()
        ' A fixed GUID, so the expected text can be written out in full.
        Dim lID As New Guid("0f8fad5b-d9cb-469f-a165-70867728950e")
        ' The single quote inside the value is doubled, so the whole value stays one quoted SQL
        ' string.
        Assert.Equal("NameA = 'O''Neil'", AssembleCondition("NameA", "O'Neil"))
        ' With the default target a GUID goes inside braces and quotes; with ctDataView on the
        ' next line it is quoted bare.
        Assert.Equal("ID = '{0f8fad5b-d9cb-469f-a165-70867728950e}'", AssembleCondition("ID", lID))
        Assert.Equal("ID = '0f8fad5b-d9cb-469f-a165-70867728950e'", AssembleCondition("ID", lID, ComparisonOperatorEnum.EqualTo, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctDataView))
    End Sub

    <Fact>
    Public Sub AssembleCondition_WildcardTurnsEqualityIntoLike()
        ' A wildcard turns EqualTo into Like and NotEqualTo into Not Like. Started puts % after
        ' the value, and Surrounded puts % on both sides.
        Assert.Equal("NameA Like 'Ab%'", AssembleCondition("NameA", "Ab", ComparisonOperatorEnum.EqualTo, WildcardsEnum.Started))
        Assert.Equal("NameA Not Like '%Ab%'", AssembleCondition("NameA", "Ab", ComparisonOperatorEnum.NotEqualTo, WildcardsEnum.Surrounded))
        ' tcString wraps the column in CStr, so a number column is matched as text. Ended puts %
        ' before the value, so 7 becomes '%7'.
        Assert.Equal("CStr(Code) Like '%7'", AssembleCondition("Code", 7, ComparisonOperatorEnum.LikeThis, WildcardsEnum.Ended, DataTypeConvertionEnum.tcString))
    End Sub

    <Fact>
    Public Sub AssembleCondition_EmptyValueGivesNoConditionButEmptyOperatorGivesIsNull()
        ' A Nothing value or an empty field name gives an empty string, so a caller can gather
        ' parts without checking them first.
        Assert.Equal("", AssembleCondition("NameA", Nothing))
        Assert.Equal("", AssembleCondition("", "x"))
        ' The Empty operator ignores the value and gives IS NULL, with a trailing space.
        Assert.Equal("RDAT0RCV_ID IS NULL ", AssembleCondition("RDAT0RCV_ID", Nothing, ComparisonOperatorEnum.Empty))
    End Sub

    <Fact>
    Public Sub AssembleCondition_DatesGoBetweenHashesMonthFirst()
        ' 25 March 2024 14:05 is written month first as #03/25/2024 14:05:00#, with the time to
        ' the second.
        Assert.Equal("PayDate >= #03/25/2024 14:05:00#", AssembleCondition("PayDate", New Date(2024, 3, 25, 14, 5, 0), ComparisonOperatorEnum.GreatorOrEqualTo))
        ' A date typed column for a data view (the contracts search) keeps its date.
        Assert.Equal("FromDate >= #03/25/2024 00:00:00#", AssembleCondition("FromDate", New Date(2024, 3, 25), ComparisonOperatorEnum.GreatorOrEqualTo, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctDataView, SharedLibraryShared.DataTypeEnum.dtDate))
    End Sub

    <Fact>
    Public Sub GatherConditions_JoinsWithTheLogicalOperatorAndSkipsEmptyParts()
        ' lCondition is changed in place by each call and grows one part at a time.
        Dim lCondition As String = ""
        ' An empty part leaves the condition as it was, so no dangling AND appears.
        GatherConditions(lCondition, "")
        Assert.Equal("", lCondition)
        GatherConditions(lCondition, "IsClosed = 0")
        ' Parts are joined with AND unless a logical operator is given.
        GatherConditions(lCondition, "Type = 1")
        Assert.Equal("IsClosed = 0 AND Type = 1", lCondition)
        ' This overload builds the part itself. Joining with OR puts the earlier ANDs in
        ' parentheses, so they keep their grouping.
        GatherConditions(lCondition, "NameA", "x", ComparisonOperatorEnum.EqualTo, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, LogicalOperators.opOR)
        Assert.Equal("(IsClosed = 0 AND Type = 1) OR NameA = 'x'", lCondition)
    End Sub

    <Fact>
    Public Sub AddCondition_AppendsWhereOrAnd()
        ' With no WHERE the condition follows a new WHERE. With one, it is appended after two
        ' spaces with AND, or with OR when the third argument is True.
        Assert.Equal("SELECT * FROM RCON0AGN WHERE Code = 1", AddCondition("SELECT * FROM RCON0AGN", "Code = 1"))
        Assert.Equal("SELECT * FROM RCON0AGN WHERE Code = 1  AND IsBad = -1", AddCondition("SELECT * FROM RCON0AGN WHERE Code = 1", "IsBad = -1"))
        Assert.Equal("SELECT * FROM RCON0AGN WHERE Code = 1  OR IsBad = -1", AddCondition("SELECT * FROM RCON0AGN WHERE Code = 1", "IsBad = -1", True))
    End Sub

    <Fact>
    Public Sub UpdateSqlClause_ReplacesTheWhereClauseAndKeepsTheOrder()
        ' As a payments grid loads one contract after another.
        Dim lStatement As String = UpdateSqlClause("SELECT * FROM RDAT0PAY ORDER BY PayNo", "Code = 1", SqlClauseEnum.scWhere)
        ' The second call replaces the first WHERE condition rather than adding to it. The new
        ' clause is placed before ORDER BY, with two spaces ahead of WHERE.
        Assert.Equal("SELECT * FROM RDAT0PAY  WHERE Code = 2 ORDER BY PayNo", UpdateSqlClause(lStatement, "Code = 2", SqlClauseEnum.scWhere))
    End Sub

    <Fact>
    Public Sub TextHelpers_MeasureWholeWordsCheckContentsAndFillEveryRow()
        ' Position is 1-based and the first occurrence is taken: "bc" at 3 with length 2. A
        ' following comma still counts as a word boundary.
        Dim lMatch As SharedLibraryShared.PosLen = SharedLibraryShared.FindWholeWordEx("a bc, bc", "bc")
        Assert.Equal({3, 2}, {lMatch.Position, lMatch.Length})
        lMatch = SharedLibraryShared.FindWholeWordEx("a bc", "bc")
        Assert.Equal({3, 2}, {lMatch.Position, lMatch.Length})
        ' True when the text holds only the listed items. With only "a" listed and a third
        ' argument of 2, it is False.
        Assert.True(SharedLibraryShared.IsStringOnlyContains("a b", {"a", "b"}))
        Assert.False(SharedLibraryShared.IsStringOnlyContains("a b", {"a"}, 2))
        ' TabifyText puts the given number of items on each row, tab-separated, and ends each row
        ' with a new line. Ten items at 2 a row give 5 rows.
        Assert.Equal("1" & vbTab & "2" & vbNewLine, SharedLibraryShared.TabifyText({"1", "2"}, 2))
        Assert.Equal(5, SharedLibraryShared.TabifyText({"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"}, 2).Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries).Length)
    End Sub

End Class
