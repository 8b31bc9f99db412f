''' <summary>
''' The value picker that ShowValueList opens: it lists the rows of a select statement, with the
''' GUID columns hidden and the captions given to the other columns in their order, and hands the
''' chosen row back. Cancel gives an empty return; the added empty row gives no value and no row.
''' </summary>
Public Class frmValueList
    Private gValueMember As String
    Private gValue As Object
    Private gColumnCaptions() As String
    Private gNoDataMessage As String
    Private gValues As DataTable

    Public Sub New(ByVal pSelectStatment As String, ByVal pValueMember As String, ByVal pValue As Object, ByVal pColumnCaptions() As String, ByVal pTitle As String, ByVal pNoDataMessage As String, ByVal pAddEmptyRow As Boolean, ByVal pButtonsFlatStyle As FlatStyle)
        MyBase.New()
        InitializeComponent()

        gValueMember = pValueMember
        gValue = pValue
        gColumnCaptions = pColumnCaptions
        gNoDataMessage = pNoDataMessage
        Me.Text = pTitle
        btnOK.FlatStyle = pButtonsFlatStyle
        btnCancel.FlatStyle = pButtonsFlatStyle
        If SLConstants.IsArabic Then Me.RightToLeft = RightToLeft.Yes

        gValues = DlookupTable(pSelectStatment)
        If pAddEmptyRow AndAlso Not IsNothing(gValues) AndAlso gValues.Rows.Count > 0 Then gValues.Rows.InsertAt(gValues.NewRow, 0)
    End Sub

    ''' <summary>
    ''' With no rows to choose from, the no-data message is shown and the return is empty.
    ''' </summary>
    Public Shadows Function ShowDialog() As ValueListReturn
        Dim lReturn As ValueListReturn
        lReturn.IsEmpty = True
        If IsNothing(gValues) OrElse gValues.Rows.Count = 0 Then
            MsgBox(gNoDataMessage, MsgBoxStyle.Information, Me.Text)
            Return lReturn
        End If
        If MyBase.ShowDialog() = DialogResult.OK AndAlso Not IsNothing(dgvValues.CurrentRow) Then
            Dim lRow As DataRowView = CType(dgvValues.CurrentRow.DataBoundItem, DataRowView)
            lReturn.IsEmpty = False
            If Not IsVoid(lRow(gValueMember)) Then
                lReturn.Value = lRow(gValueMember)
                lReturn.Row = lRow
            End If
        End If
        Return lReturn
    End Function

    Private Sub frmValueList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lCaptionIndex As Integer
        dgvValues.DataSource = gValues
        For Each lColumn As DataGridViewColumn In dgvValues.Columns
            If gValues.Columns(lColumn.DataPropertyName).DataType Is GetType(Guid) Then
                lColumn.Visible = False
            ElseIf Not IsNothing(gColumnCaptions) AndAlso lCaptionIndex < gColumnCaptions.Length Then
                lColumn.HeaderText = gColumnCaptions(lCaptionIndex)
                lCaptionIndex += 1
            End If
        Next
        For Each lGridRow As DataGridViewRow In dgvValues.Rows
            If Not IsVoid(gValue) AndAlso gValue.Equals(CType(lGridRow.DataBoundItem, DataRowView)(gValueMember)) Then
                dgvValues.CurrentCell = lGridRow.Cells(gValueMember)
                Exit For
            End If
        Next
    End Sub

    Private Sub dgvValues_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvValues.CellDoubleClick
        If e.RowIndex >= 0 Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
