' Plain stand-in for the Crystal Reports renderer: the shared types EvvaDor names (the enums
' Alignment, LineStyle, AreaSectionKind; RequestContext; ExportOptions). .rpt layouts are not
' rendered; these only carry the values the code sets.

Namespace [Shared]

    Public Enum Alignment
        LeftAlign
        HorizontalCenterAlign
        RightAlign
    End Enum

    Public Enum LineStyle
        NoLine
        SingleLine
    End Enum

    Public Enum AreaSectionKind
        ReportHeader
        PageHeader
        GroupHeader
        Detail
        GroupFooter
        PageFooter
        ReportFooter
    End Enum

    ''' <summary>
    ''' Handed to ICachedReport.GetCustomizedCacheKey; the project's implementations don't read it.
    ''' </summary>
    Public Class RequestContext
    End Class

    ''' <summary>
    ''' Named by the Cached... report classes only in their ToolboxBitmap attributes.
    ''' </summary>
    Public Class ExportOptions
    End Class

End Namespace
