''' <summary>
''' Fills in missing payer names on receipts. It selects every receipt row whose FromAgentName is
''' null, looks up the Arabic name of the agent each row references, and writes that name back
''' through the main OLE connection with one UPDATE per row.
''' </summary>
Friend Module mdlRepairReceiptAgentNames

    ''' <summary>
    ''' The placeholders are filled by plain text replacement of values already formatted by
    ''' PrepareValue, not by command parameters.
    ''' </summary>
    Public Sub Repair()
        Const SELECTReceiptsWithoutAgentName As String = "SELECT ID, RCON0AGN_ID " & _
                                                  "FROM RDAT0RCV " & _
                                                  "WHERE FromAgentName IS NULL"

        Const UPDATEReceiveBills As String = "UPDATE RDAT0RCV SET " & _
                                             "FromAgentName = @FromAgentName " & _
                                             "WHERE ID = @ID"

        Const SELECTAgentName As String = "SELECT NameA " & _
                                          "FROM RCON0AGN " & _
                                          "WHERE ID = "

        Dim AgentID As Guid
        Dim AgentName As String
        Dim ReceiptsWithoutAgentName As DataTable
        Dim RowIndex As Integer
        Dim ReceiptsWithoutAgentNameRows As DataRowCollection
        Dim LastRowIndex As Integer
        Dim sql As String


        Try
            ReceiptsWithoutAgentName = SharedLibrary.SharedLibraryData.DlookupTable(SELECTReceiptsWithoutAgentName)
            ReceiptsWithoutAgentNameRows = ReceiptsWithoutAgentName.Rows
            LastRowIndex = ReceiptsWithoutAgentNameRows.Count - 1
            For RowIndex = 0 To LastRowIndex
                ' A null agent reference is replaced by nz's default before the lookup.
                AgentID = _
                                         SharedLibrary.SharedLibraryData.nz(ReceiptsWithoutAgentNameRows(RowIndex)("RCON0AGN_ID"), Guid.Empty)
                ' Always reads NameA, so the stored name is Arabic whatever the current language.
                AgentName = _
                                       CStr(SharedLibrary.SharedLibraryData.DLookUp(SELECTAgentName & _
                                                      SharedLibrary.SharedLibraryData.PrepareValue(AgentID)))

                ' @ID is replaced before the name is inserted, so an agent name that happens to
                ' contain "@ID" is not rewritten.
                sql = UPDATEReceiveBills.Replace("@ID", _
                                                                       SharedLibrary.SharedLibraryData.PrepareValue(ReceiptsWithoutAgentNameRows(RowIndex)("ID")))


                sql = sql.Replace("@FromAgentName", _
                                                                       SharedLibrary.SharedLibraryData.PrepareValue(AgentName))

                ' An exception on any row ends the loop. Rows updated before it stay updated, and
                ' the error is reported in the Catch.
                SharedLibrary.SharedLibraryData.RunSql(SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, _
                                                       sql)
            Next
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Holds the same three SQL texts that Repair declares as local constants; Repair uses its own
    ''' locals.
    ''' </summary>
    Private Structure SQLStatments

        Public Const SELECTReceiptsWithoutAgentName As String = "SELECT ID, RCON0AGN_ID " & _
                                             "FROM RDAT0RCV " & _
                                             "WHERE FromAgentName IS NULL"

        Public Const UPDATEReceiveBills As String = "UPDATE RDAT0RCV SET " & _
                                                    "FromAgentName = @FromAgentName " & _
                                                    "WHERE ID = @ID"

        Public Const SELECTAgentName As String = "SELECT NameA " & _
                                                 "FROM RCON0AGN " & _
                                                 "WHERE ID = "
        ''' <summary>
        ''' A Visual Basic Structure must declare at least one instance field, which this one
        ''' satisfies.
        ''' </summary>
        Private dummy As Integer

    End Structure

End Module
