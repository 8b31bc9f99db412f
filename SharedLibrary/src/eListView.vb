' Shows the rows of a SQL query as a details-style list and maps the selected row back to one
' field value. InitializeControl drives a fixed sequence: LoadData fills the table from
' SelectStatment, PrepareColumns adds headers, PrepareDataView takes the table's default view, and
' FillList adds one item per view row. PrepareColumns and GetViewableColumnIndexs both skip Guid
' columns, so header positions and cell positions line up. AddEmptyRow puts a blank grey item at
' index 0, which shifts every data item down by one. GetValue and SetValue undo that shift to find
' rows in the view.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Public Class eListView
  Inherits System.Windows.Forms.ListView

#Region "Variables"
  ''' <summary>
  ''' Read only by LoadData, so a change only takes effect on the next InitializeControl.
  ''' </summary>
  Private gSelectStatment As String
  Private gDataTable As DataTable
  Private gDataView As DataView
  ''' <summary>
  ''' Width in pixels given to every column that PrepareColumns adds.
  ''' </summary>
  Private gPreferedColumnWidth As Integer = 75
  ''' <summary>
  ''' Name of the view column whose value Value returns and that SetValue matches against.
  ''' </summary>
  Private gValueMember As String
  ''' <summary>
  ''' Read by FillList, GetValue and SetValue. It must not change after the list is filled, because
  ''' the one-item offset would then no longer match the items.
  ''' </summary>
  Private gAddEmptyRow As Boolean
#End Region

#Region " Properties "
  <System.ComponentModel.DefaultValue(CType(Nothing, String))> _
  Public Property SelectStatment() As String
    Get
      Return gSelectStatment
    End Get
    Set(ByVal Value As String)
      gSelectStatment = Value
    End Set
  End Property

  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.DefaultValue(CType(Nothing, String)), System.ComponentModel.Browsable(False)> _
  Public Property Value() As Object
    Get
      Return GetValue()
    End Get
    Set(ByVal Value As Object)
      SetValue(Value)
    End Set
  End Property

  <System.ComponentModel.DefaultValue(CType(Nothing, String))> _
  Property ValueMember() As String
    Get
      Return gValueMember
    End Get
    Set(ByVal value As String)
      gValueMember = value
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property DataView() As DataView
    Get
      Return gDataView
    End Get
  End Property

  <System.ComponentModel.DefaultValue(False)> _
  Public Property AddEmptyRow() As Boolean
    Get
      Return gAddEmptyRow
    End Get
    Set(ByVal value As Boolean)
      gAddEmptyRow = value
    End Set
  End Property

#End Region

#Region " Private Methods "

  Private Sub LoadData()
    Try
      ' On failure the error is reported and gDataTable keeps its previous value;
      ' InitializeControl still goes on to the later steps.
      gDataTable = DlookupTable(gSelectStatment)
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    End Try
  End Sub

  Private Function GetValue() As Object
    Try
      If gAddEmptyRow Then
        If Items(0).Selected Then
          Return Nothing
        End If
      End If

      ' Converts the list position to a view position. For example, with the empty row shown, list
      ' item 3 is view row 2.
      Dim lSelectedIndex As Integer = SelectedIndices(0)
      If gAddEmptyRow Then
        lSelectedIndex -= 1
      End If
      ' Reads ValueMember from the matching view row, passing Nothing to nz as the fallback.
      Return nz(gDataView(lSelectedIndex)(gValueMember), Nothing)
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Function
    End Try
  End Function

  Private Sub SetValue(ByVal pValue As Object)
    Try
      ' A Nothing value only deselects the first selected item and does not search the view.
      If IsNothing(pValue) Then
        If SelectedIndices.Count > 0 Then
          Items(SelectedIndices(0)).Selected = False
        End If
        Exit Sub
      End If

      Dim i As Integer

      For i = 0 To gDataView.Count - 1
        ' Uses the Equals of the supplied object, so the types must match: an Integer 5 does not
        ' equal a Long 5 stored in the row.
        If pValue.Equals(gDataView(i)(gValueMember)) Then
          If gAddEmptyRow Then
            ' Adds one to skip the blank item. For example, view row 2 becomes list item 3; the
            ' loop exits at once, so the changed counter is never reused.
            i += 1
          End If
          Items(i).Selected = True
          Exit For
        End If
      Next

    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    End Try
  End Sub

  Private Sub PrepareColumns()
    Dim lColumn As DataColumn
    Try
      ' Adds columns in table order; the same Guid test appears in GetViewableColumnIndexs so that
      ' cells land under the right headers.
      For Each lColumn In gDataTable.Columns
        ' We do not want to show any GUID field.
        If lColumn.DataType.Name <> "Guid" Then
          Me.Columns.Add(lColumn.ColumnName, gPreferedColumnWidth, HorizontalAlignment.Left)
        End If
      Next

    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    End Try
  End Sub

  Private Sub FillList()
    Dim lRelatedFields() As Integer, lColumnIndex As Integer, lRecordIndex As Integer, lDataRowView As DataRowView, lDataViewUpperBound As Integer, lListViewItem As System.Windows.Forms.ListViewItem
    Dim lValues() As String
    Try
      Me.BeginUpdate()

      lRelatedFields = GetViewableColumnIndexs()
      Dim lRelatedFieldsUpperBound As Integer
      lRelatedFieldsUpperBound = UBound(lRelatedFields)

      lDataViewUpperBound = gDataView.Count - 1

      ' One value array is reused for every row. Its length equals the number of visible columns,
      ' so each item has exactly that many cells.
      ReDim lValues(lRelatedFieldsUpperBound)
      If gAddEmptyRow Then
        For lColumnIndex = 0 To lRelatedFieldsUpperBound
          lValues(lColumnIndex) = ""
        Next
        Items.Add(New ListViewItem(lValues))
        ' Grey marks the blank first item that stands for "no value".
        Items(0).BackColor = Color.Gray
      End If

      For lRecordIndex = 0 To lDataViewUpperBound
        lDataRowView = gDataView(lRecordIndex)

        For lColumnIndex = 0 To lRelatedFieldsUpperBound
          ' Looks up each visible column by its table index; nz substitutes the empty string for a
          ' missing field value.
          lValues(lColumnIndex) = nz(lDataRowView(lRelatedFields(lColumnIndex)), "")
        Next

        Items.Add(New ListViewItem(lValues))
      Next
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    Finally
      ' Runs even after an error, so BeginUpdate is always paired with EndUpdate.
      Me.EndUpdate()
    End Try
  End Sub

  Private Sub ClearList()
    Try
      Me.BeginUpdate()
      Me.Items.Clear()
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    Finally
      Me.EndUpdate()
    End Try
  End Sub

  Private Function GetViewableColumnIndexs() As Integer()
    Dim lColumn As DataColumn, lCurrentIndex As Integer, lDataTableIndex As Integer, lRelatedFields() As Integer
    Try
      ' We do not want to show any GUID field.
      ReDim lRelatedFields(gDataTable.Columns.Count - 1)
      For Each lColumn In gDataTable.Columns
        If lColumn.DataType.Name <> "Guid" Then
          lRelatedFields(lCurrentIndex) = lDataTableIndex
          lCurrentIndex += 1
        End If

        lDataTableIndex += 1
      Next

      ' If every column is Guid, this becomes an empty array. UBound is then -1, and FillList's
      ' column loops do not run.
      ReDim Preserve lRelatedFields(lCurrentIndex - 1)

      Return lRelatedFields
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Function
    End Try
  End Function

  Private Sub PrepareDataView()
    Try
      If Not IsNothing(gDataTable) Then
        ' Leaves gDataView unchanged when loading failed, so FillList works on whatever view it
        ' held before.
        gDataView = gDataTable.DefaultView
      End If
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    End Try
  End Sub

  Private Function GetHeaderHandle() As Integer

    ' Because Not binds tighter than Or here, the function returns 0 unless the view is Details
    ' and the header is visible.
    If Not Me.View = System.Windows.Forms.View.Details Or Me.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None Then
      Exit Function
    End If

    ' Looks for the child window of class SysHeader32 under this control's handle.
    GetHeaderHandle = SharedLibraryAPI.FindWindowEx(CInt(Me.Handle.ToInt32), 0, "SysHeader32", "")
    Exit Function
  End Function
#End Region

#Region " Public Methods "

  Public Sub FlipRTL()
    Me.RightToLeftLayout = True
    Me.RtlTranslateAlignment(LeftRightAlignment.Right)
    Me.RtlTranslateLeftRight(LeftRightAlignment.Right)
    Me.RtlTranslateHorizontal(HorizontalAlignment.Right)
    Me.RtlTranslateLeftRight(LeftRightAlignment.Right)
  End Sub

  Public Sub SetColumnCaptions(ByVal pColumnCaptions() As String)
    Dim lColumnHeader As ColumnHeader, lColumnIndex As Integer
    Try
      For Each lColumnHeader In Me.Columns
        ' Captions are applied to columns in order. If there are fewer captions than columns, the
        ' index error is reported, and the headers already set keep their new text.
        lColumnHeader.Text = pColumnCaptions(lColumnIndex)
        lColumnIndex += 1
      Next
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    End Try
  End Sub


  Public Sub InitializeControl()
    Try
      LoadData()
      PrepareColumns()
      PrepareDataView()
      FillList()
      ' Mirroring is applied only after the list is filled, and only when RightToLeft is Yes.
      If Me.RightToLeft = Windows.Forms.RightToLeft.Yes Then
        FlipRTL()
      End If
    Catch ex As Exception
      Call ErrorMessage(ex, True) : Exit Sub
    End Try
  End Sub

#End Region

End Class
