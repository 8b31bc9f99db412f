' Plain stand-in for the Crystal Reports renderer: the report viewer control (CrystalReportViewer)
' of frmReportViewer. .rpt layouts are not rendered: the viewer shows the report's computed data,
' one grid per table of the data source given to SetDataSource and of its shown sub-reports' data
' sources, and above them the texts the code set on the report's shown text objects.
Imports CrystalDecisions.CrystalReports.Engine

Namespace Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private gReportSource As Object
        Private lstTexts As New ListBox
        Private tabTables As New TabControl

        Public Sub New()
            lstTexts.Dock = DockStyle.Top
            lstTexts.IntegralHeight = False
            lstTexts.Height = 100
            lstTexts.Visible = False
            tabTables.Dock = DockStyle.Fill
            Controls.Add(tabTables)
            Controls.Add(lstTexts)
        End Sub

        ''' <summary>
        ''' A ReportDocument; setting it shows that report's data.
        ''' </summary>
        Public Property ReportSource() As Object
            Get
                Return gReportSource
            End Get
            Set(ByVal value As Object)
                gReportSource = value
                ShowReport()
            End Set
        End Property

        ' There are no views, group tree, drill-down or close button here: these keep their values.
        Public Property ActiveViewIndex() As Integer
        Public Property DisplayGroupTree() As Boolean
        Public Property EnableDrillDown() As Boolean
        Public Property ShowCloseButton() As Boolean
        Public Property ShowGroupTreeButton() As Boolean

        Private Sub ShowReport()
            Dim lOldPages As New List(Of TabPage)
            Dim lReport As ReportDocument = TryCast(gReportSource, ReportDocument)

            For Each lPage As TabPage In tabTables.TabPages
                lOldPages.Add(lPage)
            Next
            tabTables.TabPages.Clear()
            For Each lPage As TabPage In lOldPages
                lPage.Dispose()
            Next
            lstTexts.Items.Clear()

            If lReport IsNot Nothing Then
                AddTexts(lReport)
                AddTables(lReport.DataSource, "")

                For Each lSubreport As KeyValuePair(Of String, ReportDocument) In lReport.Subreports
                    If IsShown(lReport, lSubreport.Key) Then AddTables(lSubreport.Value.DataSource, lSubreport.Key & ": ")
                Next
            End If

            lstTexts.Visible = lstTexts.Items.Count > 0
        End Sub

        ''' <summary>
        ''' Lists "name: text" for each text object with a text, unless it, its section is suppressed
        ''' or it is collapsed to height 0.
        ''' </summary>
        Private Sub AddTexts(ByVal pReport As ReportDocument)
            For Each lSection As Section In pReport.ReportDefinition.Sections
                If Not lSection.SectionFormat.EnableSuppress Then
                    For Each lObject As ReportObject In lSection.ReportObjects
                        If TypeOf lObject Is TextObject AndAlso Not lObject.ObjectFormat.EnableSuppress AndAlso lObject.Height <> 0 Then
                            Dim lText As String = CType(lObject, TextObject).Text

                            If lText <> "" Then lstTexts.Items.Add(lObject.Name & ": " & lText)
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' False when the report's object of that name is suppressed, collapsed or in a suppressed
        ''' section.
        ''' </summary>
        Private Function IsShown(ByVal pReport As ReportDocument, ByVal pObjectName As String) As Boolean
            For Each lSection As Section In pReport.ReportDefinition.Sections
                For Each lObject As ReportObject In lSection.ReportObjects
                    If String.Equals(lObject.Name, pObjectName, StringComparison.OrdinalIgnoreCase) Then
                        Return Not (lSection.SectionFormat.EnableSuppress OrElse lObject.ObjectFormat.EnableSuppress OrElse lObject.Height = 0)
                    End If
                Next
            Next

            Return True
        End Function

        Private Sub AddTables(ByVal pDataSource As Object, ByVal pPrefix As String)
            If TypeOf pDataSource Is DataSet Then
                For Each lTable As DataTable In CType(pDataSource, DataSet).Tables
                    AddTable(lTable, pPrefix)
                Next

            ElseIf TypeOf pDataSource Is DataTable Then
                AddTable(pDataSource, pPrefix)

            End If
        End Sub

        Private Sub AddTable(ByVal pTable As DataTable, ByVal pPrefix As String)
            Dim lGrid As New DataGridView
            Dim lPage As New TabPage(pPrefix & pTable.TableName & " (" & CStr(pTable.Rows.Count) & ")")

            lGrid.Dock = DockStyle.Fill
            lGrid.ReadOnly = True
            lGrid.AllowUserToAddRows = False
            lGrid.AllowUserToDeleteRows = False
            ' Report fields often hold several lines (e.g. an agent's name with its contracts).
            lGrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            lGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            ' Columns are made here: Mono's grid makes none at all for a table with a Byte() column.
            ' Such a column (a picture) is shown unbound, filled in Grid_DataBindingComplete.
            lGrid.AutoGenerateColumns = False
            For Each lColumn As DataColumn In pTable.Columns
                Dim lGridColumn As DataGridViewColumn

                If lColumn.DataType Is GetType(Byte()) Then
                    lGridColumn = New DataGridViewImageColumn
                Else
                    lGridColumn = New DataGridViewTextBoxColumn
                    lGridColumn.DataPropertyName = lColumn.ColumnName
                End If
                lGridColumn.Name = lColumn.ColumnName
                lGridColumn.HeaderText = lColumn.ColumnName
                lGrid.Columns.Add(lGridColumn)
            Next
            AddHandler lGrid.DataBindingComplete, AddressOf Grid_DataBindingComplete
            lGrid.DataSource = pTable

            lPage.Controls.Add(lGrid)
            tabTables.TabPages.Add(lPage)
        End Sub

        ''' <summary>
        ''' Picture cells get their images, and rows grow to their tallest multi-line text (a row of
        ''' three-line cells is three lines high).
        ''' </summary>
        Private Sub Grid_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs)
            Dim lGrid As DataGridView = sender

            For Each lRow As DataGridViewRow In lGrid.Rows
                Dim lLines As Integer = 1

                For Each lCell As DataGridViewCell In lRow.Cells
                    If TypeOf lCell Is DataGridViewImageCell Then
                        lCell.Value = ToImage(CType(lRow.DataBoundItem, DataRowView).Item(lCell.OwningColumn.Name))
                    ElseIf TypeOf lCell.Value Is String Then
                        lLines = Math.Max(lLines, CStr(lCell.Value).Split(ControlChars.Lf).Length)
                    End If
                Next

                If lLines > 1 Then lRow.Height = lLines * lGrid.Font.Height + lRow.Height - lGrid.Font.Height
            Next
        End Sub

        ''' <summary>
        ''' Picture bytes as an image; Nothing for an empty value or bytes that are no image.
        ''' </summary>
        Private Function ToImage(ByVal pValue As Object) As Image
            Try
                Return Image.FromStream(New IO.MemoryStream(CType(pValue, Byte())))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

End Namespace
