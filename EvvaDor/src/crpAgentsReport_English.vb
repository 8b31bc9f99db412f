' Ties an embedded Crystal Reports layout to a typed ReportClass and exposes six sections by their
' position in the report definition. A Component implementing ICachedReport supplies the
' report-source caching code with a factory for this report. Its CreateReport constructs a new
' instance on each call. Its caching properties return constants and discard whatever is assigned.
Imports System.ComponentModel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

''' <summary>
''' Section accessors read ReportDefinition, whose contents come from the layout resource named by
''' ResourceName.
''' </summary>
Public Class crpAgentsReport_English
    Inherits ReportClass

    ' -------------------
    ' ReportClass Methods
    ' -------------------
    Public Overrides Property ResourceName() As String
        Get
            ' The value must equal the embedded .rpt resource name. The empty setter means the
            ' name stays fixed whatever is assigned.
            Return "crpAgentsReport_English.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
    ''' <summary>
    ''' These properties index ReportDefinition.Sections by fixed position, from index 0 for
    ''' Section1 up to index 5 for Section5. The attributes keep them hidden in the property grid
    ''' and excluded from designer-generated code.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As [CrystalDecisions].[CrystalReports].[Engine].Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As [CrystalDecisions].[CrystalReports].[Engine].Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    ''' <summary>
    ''' Section8 maps to index 2, ahead of Section3 at index 3. If sections in the layout are
    ''' inserted or reordered, these properties quietly return other sections.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section8() As [CrystalDecisions].[CrystalReports].[Engine].Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As [CrystalDecisions].[CrystalReports].[Engine].Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As [CrystalDecisions].[CrystalReports].[Engine].Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As [CrystalDecisions].[CrystalReports].[Engine].Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property


End Class

''' <summary>
''' The toolbox bitmap is the report.bmp resource in the assembly containing ExportOptions.
''' </summary>
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedcrpAgentsReport_English
    Inherits Component
    Implements ICachedReport

    ' ---------------------
    ' ICachedReport Methods
    ' ---------------------
    Public Overridable Function [GetCustomizedCacheKey](ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' The request parameter is unused, so every call returns Nothing as the key.
        Dim key As String = Nothing

        Return key
    End Function
    Public Overridable Function [CreateReport]() As ReportDocument Implements ICachedReport.CreateReport
        ' Every call builds a distinct report object, so nothing is reused between calls of this
        ' method.
        Dim rpt As New crpAgentsReport_English()

        ' The new report takes this component's Site, and with it the same container and
        ' design-time services.
        rpt.Site = Me.Site
        Return rpt
    End Function

    ' ------------------------
    ' ICachedReport Properties
    ' ------------------------
    Public Overridable Property [IsCacheable]() As Boolean Implements ICachedReport.IsCacheable
        Get
            ' Always True. Assignments have no effect unless a subclass overrides the property.
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property [ShareDBLogonInfo]() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            ' Always False, and assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Overridable Property [CacheTimeOut]() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' Returns the library's default timeout constant. The empty setter discards new
            ' values, so only an override can change the timeout.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)

        End Set
    End Property

End Class
