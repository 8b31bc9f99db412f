' Plain stand-in for the Crystal Reports renderer: the report document (ReportDocument, ReportClass)
' with its definition and print options, as EvvaDor's report code calls them. .rpt layouts are not
' rendered: a report keeps the data source it is given, its sub-reports and whatever the code sets on
' its sections and objects, and CrystalReportViewer shows the data source's tables.

Namespace CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Private gDataSource As Object
        Private gSubreports As New Dictionary(Of String, ReportDocument)(StringComparer.OrdinalIgnoreCase)
        Private gReportDefinition As New ReportDefinition
        Private gPrintOptions As New PrintOptions

        ''' <summary>
        ''' Keeps the DataSet or DataTable that the report shows; the viewer reads it.
        ''' </summary>
        Public Sub SetDataSource(ByVal pDataSource As Object)
            gDataSource = pDataSource
        End Sub

        ''' <summary>
        ''' The sub-report of that name, created on first use and kept, so that its data source and
        ''' layout settings stay with this report.
        ''' </summary>
        Public Function OpenSubreport(ByVal pSubreportName As String) As ReportDocument
            Dim lSubreport As ReportDocument = Nothing

            If Not gSubreports.TryGetValue(pSubreportName, lSubreport) Then
                lSubreport = New ReportDocument
                gSubreports.Add(pSubreportName, lSubreport)
            End If

            Return lSubreport
        End Function

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return gReportDefinition
            End Get
        End Property

        Public ReadOnly Property PrintOptions() As PrintOptions
            Get
                Return gPrintOptions
            End Get
        End Property

        Friend ReadOnly Property DataSource() As Object
            Get
                Return gDataSource
            End Get
        End Property

        Friend ReadOnly Property Subreports() As Dictionary(Of String, ReportDocument)
            Get
                Return gSubreports
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Base of the project's typed report classes (crp...), which override ResourceName with the name
    ''' of their layout.
    ''' </summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName() As String
    End Class

    Public Class ReportDefinition
        Private gSections As New Sections

        Public ReadOnly Property Sections() As Sections
            Get
                Return gSections
            End Get
        End Property
    End Class

    ''' <summary>
    ''' With no layout, the page is taken as A4 portrait (8.27 in = 11906 twips) less half-inch
    ''' margins on either side.
    ''' </summary>
    Public Class PrintOptions
        Private Const cPageWidth As Integer = 11906
        Private Const cMargin As Integer = 720

        Public ReadOnly Property PageContentWidth() As Integer
            Get
                Return cPageWidth - 2 * cMargin
            End Get
        End Property
    End Class

End Namespace
