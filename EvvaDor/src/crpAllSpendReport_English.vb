''' <summary>
''' Typed wrapper over the embedded layout. The code reaches this report's sections by name
''' (ReportDefinition.Sections("...")), so it declares no section properties.
''' </summary>
Public Class crpAllSpendReport_English
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Must match the embedded .rpt file name; the setter ignores assignment, so the name stays
    ''' fixed.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "crpAllSpendReport_English.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class
