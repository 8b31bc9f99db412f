' Plain stand-in for the Crystal Reports renderer: the cached-report contract (ICachedReport,
' CachedReportConstants) that EvvaDor's Cached... report classes implement. .rpt layouts are not
' rendered, and nothing here caches: CreateReport is what hands out a report.

Namespace ReportSource

    Public Interface ICachedReport
        Property IsCacheable() As Boolean
        Property ShareDBLogonInfo() As Boolean
        Property CacheTimeOut() As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)
    End Class

End Namespace
