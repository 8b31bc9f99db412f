'''<summary>
'''Summary description for ClscrpOfficesReport_English.
'''</summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedcrpOfficesReport_English
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Builds a fresh report on every call and hands over this component's Site so both share one
    ''' container.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As New crpOfficesReport_English
        rpt.Site = Site
        Return rpt
    End Function

    ''' <summary>
    ''' The request argument is never read, so the key cannot differ between requests.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        'The default is to return a null value as the key, which causes
        '  the ReportSource to generate its own key which is based on
        '  the ReportSource type name and name.
        '
        'You can add your own code here to customize the generation
        '  of the report cache keys if this report must be cached and
        '  is a "parameter" report.
        'For any given type of your reports, there should be a unique
        '  implementation of this class.

        Return key
    End Function

    ''' <summary>
    ''' Always True; the setter discards its value, so caching stays on.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Always False; an assigned value is ignored.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Fixed at the library default; the setter drops what it is given.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)

        End Set
    End Property
End Class
