' Plain stand-in for the Crystal Reports renderer: the objects of a report section (ReportObjects,
' ReportObject and its kinds TextObject, FieldObject, BlobFieldObject, DrawingObject,
' SubreportObject, with ObjectFormat and Border). .rpt layouts are not rendered and no layout says
' which objects a section has or of which kind each one is, so an object is created the first time
' the code names it and kept, with what the code sets on it. The kinds form one line of inheritance
' (ReportObject > DrawingObject > FieldObject > BlobFieldObject > SubreportObject > TextObject) and
' every object is created as a TextObject, so each cast the code makes to a kind succeeds.

Namespace CrystalReports.Engine

    Public Class ReportObjects
        Implements IEnumerable

        Private gObjects As New List(Of ReportObject)

        Default Public ReadOnly Property Item(ByVal pName As String) As ReportObject
            Get
                For Each lObject As ReportObject In gObjects
                    If String.Equals(lObject.Name, pName, StringComparison.OrdinalIgnoreCase) Then Return lObject
                Next

                Dim lNewObject As New TextObject(pName)
                gObjects.Add(lNewObject)
                Return lNewObject
            End Get
        End Property

        ''' <summary>
        ''' Objects up to this index are created as needed, unnamed.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal pIndex As Integer) As ReportObject
            Get
                Do While gObjects.Count <= pIndex
                    gObjects.Add(New TextObject(""))
                Loop

                Return gObjects(pIndex)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return gObjects.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' Positions and sizes are in twips. A new object is one text line (240 twips) high, so that the
    ''' code's Height = 0 is what collapses it.
    ''' </summary>
    Public Class ReportObject
        Private Const cLineHeight As Integer = 240
        Private gName As String
        Private gObjectFormat As New ObjectFormat

        Friend Sub New(ByVal pName As String)
            gName = pName
            Height = cLineHeight
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return gName
            End Get
        End Property

        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property Width() As Integer
        Public Property Height() As Integer

        Public ReadOnly Property ObjectFormat() As ObjectFormat
            Get
                Return gObjectFormat
            End Get
        End Property
    End Class

    Public Class ObjectFormat
        Public Property EnableSuppress() As Boolean
        Public Property HorizontalAlignment() As CrystalDecisions.Shared.Alignment
    End Class

    Public Class DrawingObject
        Inherits ReportObject

        Friend Sub New(ByVal pName As String)
            MyBase.New(pName)
        End Sub

        Public Property LineThickness() As Integer
    End Class

    Public Class FieldObject
        Inherits DrawingObject

        Private gFont As Font = SystemFonts.DefaultFont

        Friend Sub New(ByVal pName As String)
            MyBase.New(pName)
            Color = Color.Black
        End Sub

        Public ReadOnly Property Font() As Font
            Get
                Return gFont
            End Get
        End Property

        Public Sub ApplyFont(ByVal pFont As Font)
            gFont = pFont
        End Sub

        Public Property Color() As Color
    End Class

    Public Class BlobFieldObject
        Inherits FieldObject

        Friend Sub New(ByVal pName As String)
            MyBase.New(pName)
        End Sub
    End Class

    Public Class SubreportObject
        Inherits BlobFieldObject

        Private gBorder As New Border

        Friend Sub New(ByVal pName As String)
            MyBase.New(pName)
        End Sub

        Public ReadOnly Property Border() As Border
            Get
                Return gBorder
            End Get
        End Property
    End Class

    Public Class TextObject
        Inherits SubreportObject

        Friend Sub New(ByVal pName As String)
            MyBase.New(pName)
            Text = ""
        End Sub

        Public Property Text() As String
    End Class

    Public Class Border
        Public Property TopLineStyle() As CrystalDecisions.Shared.LineStyle
        Public Property BottomLineStyle() As CrystalDecisions.Shared.LineStyle
        Public Property LeftLineStyle() As CrystalDecisions.Shared.LineStyle
        Public Property RightLineStyle() As CrystalDecisions.Shared.LineStyle
    End Class

End Namespace
