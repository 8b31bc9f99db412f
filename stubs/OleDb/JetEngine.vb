' Stands in for the JRO JetEngine COM object (ProgId "JRO.JetEngine.2.6") whose CompactDatabase
' the program calls through CreateObject/CallByName to compact and repair the database file.
' The compacted copy is written with SQLite's VACUUM INTO.
<Runtime.InteropServices.ProgId("JRO.JetEngine.2.6")>
Public Class JetEngine

    ''' <summary>
    ''' Both arguments are Jet connection strings; their "Data Source=" name the database file
    ''' and the new compacted file, which must not exist yet.
    ''' </summary>
    Public Sub CompactDatabase(ByVal pSourceConnection As String, ByVal pDestConnection As String)
        Using lConnection As New OleDbConnection(pSourceConnection)
            lConnection.Open()
            Using lCommand As New SqliteCommand("VACUUM INTO @p1", lConnection.SqliteConnection)
                lCommand.Parameters.AddWithValue("@p1", OleDbConnection.GetFileName(pDestConnection))
                Try
                    lCommand.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw OleDbException.FromSqlite(ex, lConnection.DataSource)
                End Try
            End Using
        End Using
    End Sub

End Class
