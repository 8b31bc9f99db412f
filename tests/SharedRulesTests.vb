Imports EvvaDor
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The rules of mdlShared that the jobs rest on: rights, the demo limits, amounts in words, date
''' periods and the next free number, on a fresh database connected the way the program connects.
''' </summary>
Public Class SharedRulesTests

    ''' <summary>
    ''' Runs before each test, because xUnit builds a new instance for every test, so each test
    ''' starts on its own empty database file.
    ''' </summary>
    Public Sub New()
        ' The second argument is the negated dongle check. With no dongle present, the demo test
        ' below expects IsDemoMode to be True.
        MRConstants.Initialize(False, Not SharedLibrary.SharedLibraryWibu.Dongle(False))
        ' If the connection is not established, the assertion makes the constructor itself fail,
        ' so no test runs against an unconnected database.
        Assert.Equal(SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.Success, mdlShared.EstablishMainConnection(NewDatabaseFile(), OleConnectionOpenModesEnum.ShareDenyNone))
    End Sub

    <Fact>
    Public Sub IsActionAllowed_AdministratorMayAllAUserFollowsHisRowsAndAScreenWithoutARowIsAllowed()
        Dim lUserID As Guid = Guid.NewGuid()
        Execute("INSERT INTO RCON0USR (ID, UserName, IsAdmin) VALUES (?, ?, ?)", lUserID, "clerk", False)
        ' The clerk's row for Agents grants show and update but not add or delete. Owners gets no
        ' row at all.
        Execute("INSERT INTO RCON0PRV (RCON0USR_ID, Form, ShowAllowed, AdditionAllowed, UpdateAllowed, DeleteAllowed) VALUES (?, ?, ?, ?, ?, ?)", lUserID, CInt(mdlShared.FormEnum.Agents), True, False, True, False)
        ' IsActionAllowed reads the current user from MRConstants, so the name must match the
        ' inserted RCON0USR row and IsAdmin must be cleared.
        MRConstants.UserName = "clerk"
        MRConstants.IsAdmin = False

        Assert.True(mdlShared.IsActionAllowed(mdlShared.FormEnum.Agents, mdlShared.ActionEnum.Show))
        Assert.False(mdlShared.IsActionAllowed(mdlShared.FormEnum.Agents, mdlShared.ActionEnum.Add))
        Assert.True(mdlShared.IsActionAllowed(mdlShared.FormEnum.Agents, mdlShared.ActionEnum.Update))
        Assert.False(mdlShared.IsActionAllowed(mdlShared.FormEnum.Agents, mdlShared.ActionEnum.Delete))
        ' Owners has no RCON0PRV row for the clerk, and the action is allowed rather than refused.
        Assert.True(mdlShared.IsActionAllowed(mdlShared.FormEnum.Owners, mdlShared.ActionEnum.Delete))

        ' Switching to administrator lifts the refusal to add Agents without touching the stored
        ' rows.
        MRConstants.IsAdmin = True
        Assert.True(mdlShared.IsActionAllowed(mdlShared.FormEnum.Agents, mdlShared.ActionEnum.Add))
    End Sub

    <Fact>
    Public Sub DemoLimits_ThreeAgentsAndFiveContractsPassOneMoreOfEitherFails()
        ' The limits checked below apply in demo mode, which the constructor set up.
        Assert.True(MRConstants.IsDemoMode)
        For i As Integer = 1 To 3
            Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", Guid.NewGuid(), i, "Agent " & i, False, False)
        Next
        ' Landlords and spend destinations are not agents and don't count.
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", Guid.NewGuid(), 1, "Landlord", True, False)
        ' Five contracts reach the limit. The landlord row inserted above has IsOwner set, so the
        ' agents still number three.
        For i As Integer = 1 To 5
            Execute("INSERT INTO RDAT0CNT (ID, ContractNo, Type) VALUES (?, ?, ?)", Guid.NewGuid(), CStr(i), 0)
        Next
        Assert.True(mdlShared.ManageDemoModeLimitationsWhenConnectingToDatabase())

        ' A sixth contract, here of type 1, makes the check fail, so contracts of that type count
        ' toward the five.
        Execute("INSERT INTO RDAT0CNT (ID, ContractNo, Type) VALUES (?, ?, ?)", Guid.NewGuid(), "6", 1)
        Assert.False(mdlShared.ManageDemoModeLimitationsWhenConnectingToDatabase())
        ' Removing it brings the contracts back to five, so the next failure comes from the fourth
        ' agent alone.
        Execute("DELETE FROM RDAT0CNT WHERE ContractNo = ?", "6")
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", Guid.NewGuid(), 4, "Agent 4", False, False)
        Assert.False(mdlShared.ManageDemoModeLimitationsWhenConnectingToDatabase())
    End Sub

    <Fact>
    Public Sub NumberToText_WritesNumbersAndAmountsInTheCurrentLanguage()
        MRConstants.CurrencyName = "dinar"
        MRConstants.CurrencyFractionName = "fils"
        ' With three fraction digits, the fraction part of 2001.5 reads as 0.5 × 1000 = 500 fils.
        MRConstants.CurrencyFractionsCount = 3
        SharedLibrary.SLConstants.IsArabic = False
        Assert.Equal("One thousand two hundred fifty", mdlShared.NumberToText(1250))
        Assert.Equal("One thousand ten", mdlShared.NumberToText(1010))
        Assert.Equal("Only two thousand one dinar and five hundred fils no more", mdlShared.NumberToText(2001.5, True))
        ' Zero still yields words when written as an amount, while DBNull yields an empty string.
        Assert.Equal("Only zero dinar no more", mdlShared.NumberToText(0, True))
        Assert.Equal("", mdlShared.NumberToText(DBNull.Value, True))

        SharedLibrary.SLConstants.IsArabic = True
        MRConstants.CurrencyName = "دينار"
        MRConstants.CurrencyFractionName = "فلس"
        ' Arabic tens follow the units and are joined to them with "و".
        Assert.Equal("واحد وعشرون", mdlShared.NumberToText(21))
        Assert.Equal("ثمانية وعشرون", mdlShared.NumberToText(28))
        ' The same amount as the English case, using the Arabic affixes and the currency names set
        ' just above.
        Assert.Equal("فقط ألفان وواحد دينار وخمسمئة فلس لا غير", mdlShared.NumberToText(2001.5, True))
        ' The library's own affix, and a zero written as numbers, which has no words.
        Assert.Equal("فقط خمسة دينار لاغير", SharedLibrary.SharedLibraryShared.Only(5, "دينار", SharedLibrary.SharedLibraryShared.Affix.فقط_لاغير))
        ' Zero with fractions written as numbers produces no text at all.
        Assert.Equal("", SharedLibrary.SharedLibraryShared.Only(0, Nothing, Nothing, SharedLibrary.SharedLibraryShared.FractionBehaviors.WriteNumbers, False, SharedLibrary.SharedLibraryShared.Affix.بلا))
    End Sub

    <Fact>
    Public Sub SubtractDates_CountsWholeYearsMonthsAndTheRestInDays()
        ' Counted without the end day, this span would be 1 year, 11 months and 30 days. Passing
        ' True gives exactly two years, so the end day is included.
        Dim lPeriod As DatePeriod = mdlShared.SubtractDates(#1/1/2023#, #12/31/2024#, True)
        Assert.Equal({2, 0, 0}, {lPeriod.Years, lPeriod.Months, lPeriod.Days})
        ' With False, 15 January to 15 March is two whole months, and the five days up to the 20th
        ' remain.
        lPeriod = mdlShared.SubtractDates(#1/15/2024#, #3/20/2024#, False)
        Assert.Equal({0, 2, 5}, {lPeriod.Years, lPeriod.Months, lPeriod.Days})
        ' A month that ends early: from 31 January, one month reaches 29 February.
        lPeriod = mdlShared.SubtractDates(#1/31/2024#, #3/1/2024#, False)
        Assert.Equal({0, 1, 1}, {lPeriod.Years, lPeriod.Months, lPeriod.Days})
    End Sub

    <Fact>
    Public Sub GetMaxPlusOne_ComparesTextNumbersAsNumbersAndFollowsTheCondition()
        ' With no rows in the table, the result is 1.
        Assert.Equal(1, mdlShared.GetMaxPlusOne("RDAT0CNT", "ContractNo", Nothing, True))
        For Each lNumber As String In {"9", "10", "A-7"}
            Execute("INSERT INTO RDAT0CNT (ID, ContractNo, Type) VALUES (?, ?, ?)", Guid.NewGuid(), lNumber, 0)
        Next
        ' "10" wins over "9" even though it sorts lower as text, giving 10 + 1 = 11. "A-7" is not
        ' a number and does not raise the result.
        Assert.Equal(11, mdlShared.GetMaxPlusOne("RDAT0CNT", "ContractNo", Nothing, True))

        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", Guid.NewGuid(), 7, "Agent", False, False)
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", Guid.NewGuid(), 2, "Landlord", True, False)
        ' The condition limits the maximum to plain agents, whose highest Code is 7, so the result
        ' is 8. The fourth argument is False here, where Code is stored as a number.
        Assert.Equal(8, mdlShared.GetMaxPlusOne("RCON0AGN", "Code", "IsOwner = 0 AND IsSpendDestination = 0", False))
        ' Only the landlord matches, so its code 2 gives 3.
        Assert.Equal(3, mdlShared.GetMaxPlusOne("RCON0AGN", "Code", "IsOwner <> 0", False))
    End Sub

End Class
