' Plain stand-in for the Crystal Reports renderer: a report's sections (Sections, Section,
' SectionFormat). .rpt layouts are not rendered and no layout says which sections a report has, so a
' section is created the first time the code asks for it (by index or by name) and kept, with what
' the code sets on it.

Namespace CrystalReports.Engine

    Public Class Sections
        Implements IEnumerable

        Private gSections As New List(Of Section)

        ''' <summary>
        ''' Sections up to this index are created as needed, named Section1, Section2, ... by position.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal pIndex As Integer) As Section
            Get
                Do While gSections.Count <= pIndex
                    gSections.Add(New Section("Section" & CStr(gSections.Count + 1)))
                Loop

                Return gSections(pIndex)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal pName As String) As Section
            Get
                For Each lSection As Section In gSections
                    If String.Equals(lSection.Name, pName, StringComparison.OrdinalIgnoreCase) Then Return lSection
                Next

                Dim lNewSection As New Section(pName)
                gSections.Add(lNewSection)
                Return lNewSection
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return gSections.GetEnumerator()
        End Function
    End Class

    Public Class Section
        Private gName As String
        Private gKind As CrystalDecisions.Shared.AreaSectionKind
        Private gReportObjects As New ReportObjects
        Private gSectionFormat As New SectionFormat

        ''' <summary>
        ''' The kind follows the name where the name is a kind ("PageHeader", "ReportFooter",
        ''' "Details"); any other section counts as a report header.
        ''' </summary>
        Friend Sub New(ByVal pName As String)
            gName = pName

            If Not [Enum].TryParse(pName, True, gKind) Then
                [Enum].TryParse(pName.TrimEnd("s"c, "S"c), True, gKind)
            End If
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return gName
            End Get
        End Property

        Public ReadOnly Property Kind() As CrystalDecisions.Shared.AreaSectionKind
            Get
                Return gKind
            End Get
        End Property

        ''' <summary>
        ''' In twips.
        ''' </summary>
        Public Property Height() As Integer

        Public ReadOnly Property ReportObjects() As ReportObjects
            Get
                Return gReportObjects
            End Get
        End Property

        Public ReadOnly Property SectionFormat() As SectionFormat
            Get
                Return gSectionFormat
            End Get
        End Property
    End Class

    Public Class SectionFormat
        Public Property EnableSuppress() As Boolean
        Public Property EnableNewPageAfter() As Boolean
    End Class

End Namespace
