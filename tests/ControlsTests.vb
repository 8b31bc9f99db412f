Imports System.Windows.Forms
Imports EvvaDor
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The shared controls as a person uses them with mouse and keyboard: a lookup list's grid
''' (eDataGrid filled by its DataGridBinder) moved by a click or the Down key, on a fresh database
''' connected the way the program connects, as the administrator.
''' </summary>
Public Class ControlsTests

    Public Sub New()
        ConnectAsAdministrator()
    End Sub

    ''' <summary>
    ''' Clicks five pixels inside column 1 of row pRow, clear of the cell's border, so the hit lands
    ''' on that row's name cell; pRow is zero-based, so 1 is the second row.
    ''' </summary>
    Private Shared Sub Click(ByVal pGrid As DataGrid, ByVal pRow As Integer)
        Dim lCell As Drawing.Rectangle = pGrid.GetCellBounds(pRow, 1)
        GridClick(pGrid, lCell.X + 5, lCell.Y + 5)
    End Sub

    <Fact>
    Public Sub LookupGrid_AClickOrTheDownKeyMovesToTheRowTheSearchThenChooses()
        ' Three agents with codes 1..3; the lookup lists them in this order, which is what makes
        ' row 1 Basma and row 2 Camil below.
        Dim lNames() As String = {"Adel", "Basma", "Camil"}
        For i As Integer = 0 To 2
            ' OLE DB parameters here are positional ("?"), so the five values on the next line
            ' must follow the column list's order.
            Dim lCommand As New OleDb.OleDbCommand("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
            For Each lValue As Object In New Object() {Guid.NewGuid(), i + 1, lNames(i), False, False}
                lCommand.Parameters.Add(New OleDb.OleDbParameter With {.Value = lValue})
            Next
            lCommand.ExecuteNonQuery()
        Next
        Using lDriver As New DialogDriver
            ' Left unassigned here; the answer function reads it only when a lookup appears, so
            ' the later assignments decide how each search moves the grid.
            Dim lMove As Action(Of SharedLibrary.eDataGrid)
            Dim lMoved As Form = Nothing
            ' The list is shown and moved on one tick and confirmed on a later one, as a person does
            ' while the dialog's loop runs.
            lDriver.FormAnswer = Function(pForm)
                                     If Not TypeOf pForm Is frmLookupAgent Then Return False
                                     ' lMoved tells the first sight of a lookup form from a later
                                     ' one: the first time it shows results, moves the grid and
                                     ' returns False so the dialog keeps running; the next time
                                     ' the same form gets OK and True.
                                     If pForm IsNot lMoved Then
                                         Press(pForm, "btnShow")
                                         lMove(FindControl(Of SharedLibrary.eDataGrid)(pForm, "dgResults"))
                                         lMoved = pForm
                                         Return False
                                     End If
                                     Press(pForm, "btnOK")
                                     Return True
                                 End Function
            Dim lAgents As New frmAgents
            lAgents.Show()
            ' The agents form opens on Camil, so the first search must change the name for the
            ' assert after it to mean anything.
            Assert.Equal("Camil", FindControl(Of TextBox)(lAgents, "txtNameA").Text)

            ' A click on the second row's name.
            lMove = Sub(pGrid) Click(pGrid, 1)
            FindControl(Of Button)(lAgents, "btnSearch").PerformClick()
            Assert.Equal("Basma", FindControl(Of TextBox)(lAgents, "txtNameA").Text)

            ' A click on the first row, then the Down key twice.
            lMove = Sub(pGrid)
                        Click(pGrid, 0)
                        ' Two Down keys from row 0 reach row 2, Camil; if the keys were ignored
                        ' the chosen row would stay Adel.
                        SendToGrid(pGrid, "ProcessGridKey", New KeyEventArgs(Keys.Down))
                        SendToGrid(pGrid, "ProcessGridKey", New KeyEventArgs(Keys.Down))
                    End Sub
            ' Cleared so the next lookup is first shown and moved before OK, even if the same form
            ' instance comes back.
            lMoved = Nothing
            FindControl(Of Button)(lAgents, "btnSearch").PerformClick()
            Assert.Equal("Camil", FindControl(Of TextBox)(lAgents, "txtNameA").Text)
            ' No message box may have been raised during either search.
            Assert.Empty(lDriver.Messages)
            lAgents.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CheckBox_AThreeStateBoxTakesFalseAsUncheckedAndGivesBackWhatItTook()
        Dim lBox As New SharedLibrary.eCheckBox With {.ThreeState = True}
        ' Each value goes in and must come back unchanged, Nothing included, so False must not
        ' read back as Nothing or the reverse.
        For Each lValue As Object In New Object() {True, False, Nothing}
            lBox.Value = lValue
            Assert.Equal(lValue, lBox.Value)
        Next
        ' Nothing was the last value set, which leaves the box indeterminate.
        Assert.Equal(CheckState.Indeterminate, lBox.CheckState)
    End Sub

    <Fact>
    Public Sub ComboBox_CriteriaTakeTheOperatorPickedFromItsMenu()
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", Guid.NewGuid(), 4, "Adel", False, False)
        Using lForm As New Form
            ' The criteria column is numeric, so the criteria built from the picked operator shows
            ' the code unquoted.
            Dim lCombo As New SharedLibrary.eComboBox With {.ValueMember = "Code", .DisplayMember = "NameA", .CriteriaColumnName = "Code", .CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric, .DropDownStyle = ComboBoxStyle.DropDownList, .DisplayCriteriaMenu = True}
            lForm.Controls.Add(lCombo)
            lForm.Show()
            lCombo.RowSource = "SELECT Code, NameA FROM RCON0AGN"
            ' Selects the only row, code 4, the value the criteria compares against.
            lCombo.SelectedIndex = 0
            ' The third item of the criteria menu is "greater than".
            Member(Of ContextMenu)(lCombo, "cmCriteriaMenu").MenuItems(2).PerformClick()
            Assert.Equal("Code > 4", lCombo.GetCriteria(ConditionTargetEnum.ctMDB))
        End Using
    End Sub

    <Fact>
    Public Sub Helpers_JoinBothHalvesOfAWordAndTranslateEveryButton()
        ' LowWord Short.MinValue has the bit pattern &H8000; with HighWord 1 in the upper 16 bits
        ' the result is &H10000 + &H8000 = &H18000, so the low half must not be sign-extended,
        ' which would give a negative number.
        Dim lWord As New SharedLibrary.SharedLibraryShared.DWORD With {.HighWord = 1, .LowWord = Short.MinValue}
        Assert.Equal(&H18000, lWord.ToInt32())
        ' A caption marked with an accelerator "&" and a plain caption are both translated.
        Assert.Equal("تجاهل", SharedLibrary.SharedLibraryShared.TranslateMessageBoxButtonText("&Ignore"))
        Assert.Equal("تعليمات", SharedLibrary.SharedLibraryShared.TranslateMessageBoxButtonText("Help"))
    End Sub

    <Fact>
    Public Sub Grid_SortedFromItsMenuTellsOfTheRowAddedAndReportsNoColumnForARowError()
        Dim lTable As New DataTable
        lTable.Columns.Add("N", GetType(Integer))
        lTable.Rows.Add(1)
        lTable.Rows.Add(5)
        Using lForm As New Form
            ' DataEventsEnabled is set so the grid raises AfterInsertRow for rows added below.
            Dim lGrid As New SharedLibrary.eDataGrid With {.DataEventsEnabled = True}
            lForm.Controls.Add(lGrid)
            lForm.Show()
            lGrid.SetDataSource(New DataView(lTable))
            Dim lAdded As New List(Of Object)
            AddHandler lGrid.AfterInsertRow, Sub(pSender, pArgs) lAdded.Add(pArgs.RowView("N"))
            ' The sort menu acts on the grid's current column, held in this private field; it is
            ' set directly because no mouse event picks a column here.
            GetType(SharedLibrary.eDataGrid).GetField("gCurrentColumnName", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(lGrid, "N")
            Member(Of MenuItem)(lGrid, "mnuSortAsc").PerformClick()
            ' A row added to the table after the view is sorted must be reported exactly once,
            ' with its own value 3.
            Dim lRow As DataRow = lTable.Rows.Add(3)
            Assert.Equal(New Object() {3}, lAdded.ToArray())

            lRow.RowError = "Row error"
            ' A row error names no column, so no report is returned.
            Assert.Null(lGrid.GetInvalidationReport(lRow, False))
        End Using
    End Sub

End Class
