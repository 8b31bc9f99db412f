' Modal viewer that puts a DataTable, a DataSet's first table, a DataView or a DataRow's table
' into the view dvMain and filters it by row state. Show sets the table, selects the radio for the
' requested state or hides the radio panel, applies the filter directly, titles the form with a
' row count and opens it as a dialog. The radios share one handler that maps the checked button to
' a DataViewRowState. Escape closes the form.
Imports System.Windows.Forms

Public Class frmDataViewer
    Private gDataSource As Object
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Lets the form's KeyDown see Escape even when a child control has focus.
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Show compares these one value at a time to pick a radio. They are not combined as bit flags;
    ''' Modified is 3 but is not Added Or Deleted.
    ''' </summary>
    Public Enum RowState
        Added = 1
        Deleted = 2
        Modified = 3
        UnChanged = 4
        All = 7
    End Enum

    Public Sub Show(ByVal pDataSource As Object, Optional ByVal pRowsState As RowState = RowState.All, _
                    Optional ByVal pDisplayRadioPanel As Boolean = True)
        Try
            gDataSource = pDataSource
            If TypeOf pDataSource Is DataTable Then
                dvMain.Table = CType(gDataSource, DataTable)
            ElseIf TypeOf pDataSource Is DataSet Then
                ' Only the first table is shown. An empty DataSet throws here and ends in the
                ' catch's message box.
                dvMain.Table = CType(gDataSource, DataSet).Tables(0)
            ElseIf TypeOf pDataSource Is DataView Then
                ' The view's RowFilter and Sort are copied but not its RowStateFilter, which the
                ' radios set instead.
                dvMain.Table = CType(pDataSource, DataView).Table
                dvMain.RowFilter = CType(pDataSource, DataView).RowFilter
                dvMain.Sort = CType(pDataSource, DataView).Sort
            ElseIf TypeOf pDataSource Is DataRow Then
                ' A DataRow shows its whole table, not only that row. Other source types leave
                ' dvMain's table unchanged.
                dvMain.Table = CType(pDataSource, DataRow).Table
            End If
            If pDisplayRadioPanel Then
                If pRowsState = RowState.All Then
                    rdbAll.Checked = True
                ElseIf pRowsState = RowState.Added Then
                    rdbAdded.Checked = True
                ElseIf pRowsState = RowState.Deleted Then
                    rdbDeleted.Checked = True
                ElseIf pRowsState = RowState.Modified Then
                    rdbModified.Checked = True
                ElseIf pRowsState = RowState.UnChanged Then
                    rdbUnChanged.Checked = True
                End If
            Else
                pnlRadio.Visible = False
            End If
            ' Called directly because checking a radio that is already checked raises no
            ' CheckedChanged, and a hidden panel changes no radio. Without this, the filter might
            ' not match the selected state.
            Radios_CheckedChanged(Me, EventArgs.Empty)
            ' Builds the title from the source's text and the row count, for example "Orders -
            ' 12".
            Me.Text = gDataSource.ToString & " - " & CStr(GetDataView(gDataSource).Count)
            Me.ShowDialog()
        Catch ex As Exception
            ErrorMessage(ex, True)
            MsgBox(pDataSource.ToString & " is not a valid data source", MsgBoxStyle.Critical, "Data viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Shows every row of the first row's table, not only the given rows. It sets no filter radio
    ''' or title. Nothing does nothing, and an empty array throws and shows the error message.
    ''' </summary>
    Public Sub Show(ByVal pDataRows() As DataRow)
        Try
            If Not IsNothing(pDataRows) Then
                gDataSource = pDataRows
                dvMain.Table = pDataRows(0).Table
                Me.ShowDialog()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
            MsgBox(pDataRows.ToString & " is not a valid data source", MsgBoxStyle.Critical, "Data viewer")
        End Try
    End Sub
    Private Sub frmDataViewer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        With e
            Select Case .KeyCode
                Case Keys.Escape : Me.Close()
            End Select
        End With
    End Sub
    ''' <summary>
    ''' CurrentRows leaves out deleted rows, so All adds Deleted explicitly. Modified shows the
    ''' current version of changed rows.
    ''' </summary>
    Private Sub Radios_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbAdded.CheckedChanged, rdbDeleted.CheckedChanged, rdbAll.CheckedChanged, rdbModified.CheckedChanged, rdbUnChanged.CheckedChanged
        If rdbAll.Checked Then
            dvMain.RowStateFilter = DataViewRowState.CurrentRows Or DataViewRowState.Deleted
        ElseIf rdbUnChanged.Checked Then
            dvMain.RowStateFilter = DataViewRowState.Unchanged
        ElseIf rdbModified.Checked Then
            dvMain.RowStateFilter = DataViewRowState.ModifiedCurrent
        ElseIf rdbAdded.Checked Then
            dvMain.RowStateFilter = DataViewRowState.Added
        ElseIf rdbDeleted.Checked Then
            dvMain.RowStateFilter = DataViewRowState.Deleted
        End If
    End Sub
End Class
