' Migrates data while copying an older database into a new one. Rows are read through
' pSourceConnection and changes are written through pDestinationConnection, and each block runs
' only for certain source database versions. The first block drops privilege rows for retired
' forms, carrying a denied view over to the replacing form as a denied addition. The second block
' reorganizes agent identity columns. The two version ranges overlap, so a source at, say, 4.0
' runs both blocks in order.
Option Explicit On
Option Strict On

Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibrarySharedComponents

Public Module mdlDatabaseUpgrade

    Public Sub UpgradeDatabase(ByVal pSourceConnection As OleDb.OleDbConnection, _
                               ByVal pDestinationConnection As OleDb.OleDbConnection)

        Dim SourceVersion As Single = CSng(GetDatabaseVersion(pSourceConnection))
        Dim CurrentFormID As Object
        Dim MappedFormID As FormEnum
        Dim ObseleteFormIndex As Integer
        Dim ObseleteForms() As Integer
        Dim ObseleteFormsEnum As Array
        Dim PrivilegesTable As DataTable
        Dim PrivilegesRow As DataRow
        Dim PrivilegesRows As DataRowCollection
        Dim LastPrivilegeRowIndex As Integer
        Dim PrivilegesRowIndex As Integer
        Dim ShowAllowedColumn As DataColumn
        Dim FormColumn As DataColumn

        Dim FullCyvabex As Boolean
        Dim FullSoldevia As Boolean
        Dim ColumnsAffected As Integer
        Dim ResidencyIDTypeID As String
        Dim CivilIDTypeID As String

        ' Both bounds are inclusive and compared as Single values.
        If (SourceVersion >= 2.5F) And (SourceVersion <= 5.1F) Then

            PrivilegesTable = DlookupTable(pSourceConnection, _
                                           "SELECT ID, Form, RCON0USR_ID, ShowAllowed FROM RCON0PRV")
            PrivilegesRows = PrivilegesTable.Rows
            LastPrivilegeRowIndex = PrivilegesRows.Count - 1

            ShowAllowedColumn = PrivilegesTable.Columns("ShowAllowed")
            FormColumn = PrivilegesTable.Columns("Form")

            ' The enum's values are copied into an Integer array and sorted, because
            ' Array.BinarySearch at the loop only gives correct answers on sorted input.
            ObseleteFormsEnum = System.Enum.GetValues(GetType(ObseleteFormEnum))
            ReDim ObseleteForms(ObseleteFormsEnum.Length - 1)

            For ObseleteFormIndex = 0 To ObseleteFormsEnum.Length - 1
                ObseleteForms(ObseleteFormIndex) = CInt(ObseleteFormsEnum.GetValue(ObseleteFormIndex))
            Next

            Array.Sort(ObseleteForms)

            For PrivilegesRowIndex = 0 To LastPrivilegeRowIndex
                PrivilegesRow = PrivilegesRows(PrivilegesRowIndex)

                ' A non-negative result means the row's Form is a retired form, and only such rows
                ' are touched.
                If Array.BinarySearch(ObseleteForms, CInt(PrivilegesRow(FormColumn))) > -1 Then
                    ' Only a denied view is carried forward. A retired row with ShowAllowed true
                    ' is simply deleted below.
                    If Not CBool(PrivilegesRow(ShowAllowedColumn)) Then
                        MappedFormID = _
                                ObseleteFormToForm(CType(PrivilegesRow(FormColumn), _
                                                         ObseleteFormEnum))

                        ' Finds the same user's existing privilege row for the replacing form, so
                        ' the next step either updates that row or inserts a new one, keeping one
                        ' row per form and user.
                        CurrentFormID = _
                                DlookUp(pSourceConnection, _
                                        "SELECT ID FROM RCON0PRV" & _
                                                " WHERE Form = " & PrepareValue((CInt(MappedFormID))) & _
                                                " AND RCON0USR_ID = " & PrepareValue(PrivilegesRow("RCON0USR_ID")))


                        If Not IsNull(CurrentFormID) Then
                            RunSql(pDestinationConnection, _
                                   "UPDATE RCON0PRV" & _
                                     " SET AdditionAllowed = 0" & _
                                     " WHERE ID = " & PrepareValue(CurrentFormID))
                        Else
                            ' The new row sets only Form, user and AdditionAllowed = 0, so any
                            ' other column takes the table's default.
                            RunSql(pDestinationConnection, _
                                   "INSERT INTO RCON0PRV(Form, RCON0USR_ID, AdditionAllowed)" & _
                                      " VALUES (" & PrepareValue(CInt(MappedFormID)) & "," & _
                                                    PrepareValue(PrivilegesRow("RCON0USR_ID")) & ",0)")
                        End If
                    End If

                    ' Runs for every retired-form row whatever ShowAllowed was, deleting it by the
                    ' ID read from the source.
                    RunSql(pDestinationConnection, _
                           "DELETE FROM RCON0PRV" & _
                             " WHERE ID = " & PrepareValue(PrivilegesRow("ID")))
                End If

            Next

            PrivilegesTable.Dispose()
        End If

        If (SourceVersion >= 3) And (SourceVersion < 5.4) Then

            ' Fixed IDs of two identity-type rows, each checked below by ID, Arabic name and Type
            ' before anything is changed.
            ResidencyIDTypeID = PrepareValue(New Guid("{D39BDCE3-20BA-412C-BF0B-B6246076923A}"))
            CivilIDTypeID = PrepareValue(New Guid("{5018A5DB-02B7-4557-AD5D-8B43414B53FA}"))

            ' True only when exactly one row matches all three conditions. A renamed or retyped
            ' row leaves the flag False and its agents unchanged.
            FullCyvabex = (CInt(DLookUp("SELECT COUNT(*) FROM RCON0IDT" & _
                                   " WHERE ID = " & ResidencyIDTypeID & _
                                   " AND RCON0IDT.NameA = " & PrepareValue("الإقامة") & _
                                   " AND RCON0IDT.Type = 2")) = 1)

            FullSoldevia = (CInt(DLookUp("SELECT COUNT(*) FROM RCON0IDT" & _
                                         " WHERE ID = " & CivilIDTypeID & _
                                         " AND RCON0IDT.NameA = " & PrepareValue("البطاقة المدنية") & _
                                         " AND RCON0IDT.Type = 1")) = 1)

            ' Order matters: ID_No is copied into ResidencyNo before the next statement clears it.
            ' The type row is deleted only after no agent points at it.
            If FullCyvabex Then
                ColumnsAffected = RunSql(pDestinationConnection, _
                                         "UPDATE RCON0AGN" & _
                                            " SET ResidencyNo = ID_No" & _
                                            " WHERE RCON0IDT_ID = " & ResidencyIDTypeID)

                ColumnsAffected = RunSql(pDestinationConnection, _
                                         "UPDATE RCON0AGN" & _
                                            " SET ID_No = NULL, RCON0IDT_ID = NULL" & _
                                            " WHERE RCON0IDT_ID = " & ResidencyIDTypeID)

                ColumnsAffected = RunSql(pDestinationConnection, _
                                         "DELETE FROM RCON0IDT" & _
                                            " WHERE ID = " & ResidencyIDTypeID)
            End If

            ' Unlike the residency case, agents keep their ID_No here and only lose the type link.
            If FullSoldevia Then
                ColumnsAffected = RunSql(pDestinationConnection, _
                                         "UPDATE RCON0AGN" & _
                                            " SET RCON0IDT_ID = NULL" & _
                                            " WHERE RCON0IDT_ID = " & CivilIDTypeID)

                ColumnsAffected = RunSql(pDestinationConnection, _
                                         "DELETE FROM RCON0IDT" & _
                                            " WHERE ID = " & CivilIDTypeID)
            End If

            ' Runs last, so agents unlinked above are excluded. Any agent still linked to some ID
            ' type has its number moved to AdditionalIDNo. For example, an agent linked to another
            ' type with ID_No 77 ends with AdditionalIDNo 77 and ID_No NULL. ColumnsAffected is
            ' overwritten by each call and never read.
            ColumnsAffected = _
                RunSql(pDestinationConnection, _
                       "UPDATE RCON0AGN" & _
                         " SET AdditionalIDNo = ID_No, ID_No = NULL" & _
                         " WHERE NOT RCON0IDT_ID IS NULL")
        End If
    End Sub

End Module
