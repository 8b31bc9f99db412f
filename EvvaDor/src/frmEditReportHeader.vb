' Provides an editor for a report header made of ten text lines and four border toggles, with a
' toolbar and two combos that restyle whichever line last had focus. The constructor loads the
' header row and its line rows through dbHeader and dbLines, creating ten line rows when none
' exist and otherwise copying the stored settings into the text boxes. Entering a line syncs the
' toolbar to its font and alignment, and leaving it writes the box's text, style and colour back
' into its dbLines row. OK writes the line texts to RCON0RHT, copies the border toggles into the
' header row and then commits both data sources.
Option Strict On
Option Explicit On 
Imports System.Windows.Forms
Imports System
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibrarySharedComponents

#Region " Interface "
Public Class frmEditReportHeader
    Inherits SharedLibrary.eForm

#Region " Designer code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#End Region

#Region " Consts & Declarations "
    ''' <summary>
    ''' Fixes how many text boxes, gTextLines slots and new dbLines rows the form handles.
    ''' </summary>
    Public Const cTextLinesCount As Integer = 10
    Private Const cLinesVerticalDistance As Int32 = 3

    ''' <summary>
    ''' Set on Enter and to txtLine1 after loading; every toolbar or combo change is applied to this
    ''' box, and none is applied while it is Nothing.
    ''' </summary>
    Private gActiveTextLine As SharedLibrary.eTextBox
    ''' <summary>
    ''' Zero-based position of the active line, used to pick its row from dbLines.DataView.
    ''' </summary>
    Private gActiveTextLineIndex As Int32
    Private gTextLinesDistance As Int32
    Private gTextLines(cTextLinesCount - 1) As SharedLibrary.eTextBox
    Dim gCurrentFont As Font
    ''' <summary>
    ''' Set while a toolbar click is being handled so that a nested click event returns at once.
    ''' </summary>
    Dim gEventHandlerRunning As Boolean
#End Region

    Public Sub New(ByVal pParentHeaderID As Guid)
        Me.New()

        Initializer(pParentHeaderID)
    End Sub
    ''' <summary>
    ''' Fills the font list and the line array before any data is loaded, because LoadSettings reads
    ''' gTextLines.
    ''' </summary>
    Private Sub Initializer(ByVal pParentHeaderID As Guid)
        FillFontsCombo()
        FillTextLinesArray()

        gTextLinesDistance = txtLine2.Top - txtLine1.Bottom

        Dim vHeaderID As String = PrepareValue(pParentHeaderID, DataTypeEnum.dtGUID)
        With dbHeader
            .WhereClause = "ID = " & vHeaderID
            .InitializeControl()
        End With

        With dbLines
            .WhereClause = "RCON0THH_ID = " & vHeaderID
            .InitializeControl()

            If .DataTable.Rows.Count = 0 Then
                With .CurrentRowView()
                    .Item("RCON0THH_ID") = pParentHeaderID
                    .Item("LineIndex") = 1
                End With

                Dim i As Integer
                For i = 2 To cTextLinesCount
                    .AddNewRow(False)
                    With .CurrentRowView()
                        .Item("RCON0THH_ID") = pParentHeaderID
                        .Item("LineIndex") = i
                    End With
                Next
            Else
                LoadSettings()
            End If
        End With

    End Sub
    Private Sub LoadBorder()
        With dbHeader.CurrentRowView
            tbbLeftLine.Pushed = nvBoolean(.Item("LeftLine"), False)
            tbbTopLine.Pushed = nvBoolean(.Item("TopLine"), False)
            tbbBottomLine.Pushed = nvBoolean(.Item("BottomLine"), False)
            tbbRightLine.Pushed = nvBoolean(.Item("RightLine"), False)
        End With
    End Sub
    ''' <summary>
    ''' Copies the active box's state into its dbLines row; the alignment is flipped back, so a box
    ''' showing Right is stored as Left.
    ''' </summary>
    Private Sub SetTextLineDataChanges()
        Dim lFont As Font
        Dim lRow As DataRowView = dbLines.DataView.Item(gActiveTextLineIndex)
        lRow.Item("TextValue") = CDBNull(gActiveTextLine.Text)
        lRow.Item("TextAlignment") = FlipAlignment(gActiveTextLine.TextAlign)
        lRow.Item("ForeColor") = gActiveTextLine.ForeColor.ToArgb
        lFont = gActiveTextLine.Font
        With lFont
            lRow.Item("FontName") = .Name
            lRow.Item("FontSize") = .Size
            lRow.Item("FontBold") = .Bold
            lRow.Item("FontItalic") = .Italic
            lRow.Item("FontUnderline") = .Underline
        End With
    End Sub
    Private Sub FillTextLinesArray()
        gTextLines(0) = txtLine1
        gTextLines(1) = txtLine2
        gTextLines(2) = txtLine3
        gTextLines(3) = txtLine4
        gTextLines(4) = txtLine5
        gTextLines(5) = txtLine6
        gTextLines(6) = txtLine7
        gTextLines(7) = txtLine8
        gTextLines(8) = txtLine9
        gTextLines(9) = txtLine10
    End Sub
    ''' <summary>
    ''' Lists the name of every font family installed on the machine in the font combo.
    ''' </summary>
    Private Sub FillFontsCombo()
        Dim lFonts As New System.Drawing.Text.InstalledFontCollection
        Dim lFontsArray() As FontFamily = lFonts.Families

        Dim lFontsArraySize As Integer = UBound(lFontsArray)
        Dim lFontsNames(lFontsArraySize) As String
        Dim i As Integer
        For i = 0 To lFontsArraySize
            lFontsNames(i) = lFontsArray(i).Name
        Next

        cboFontName.Items.AddRange(lFontsNames)
    End Sub
    ''' <summary>
    ''' The toolbar is synced from the entered box before it becomes the active line, and the index
    ''' is recomputed from the box's name.
    ''' </summary>
    Private Sub TextLine_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLine10.Enter, txtLine9.Enter, txtLine8.Enter, txtLine7.Enter, txtLine6.Enter, txtLine5.Enter, txtLine4.Enter, txtLine3.Enter, txtLine2.Enter, txtLine1.Enter
        SetToolbarChanges(CType(sender, SharedLibrary.eTextBox))
        gActiveTextLine = CType(sender, SharedLibrary.eTextBox)

        SetIndexOfActiveTextLine()
    End Sub
    ''' <summary>
    ''' Makes sure RCON0RHT holds at least one row, then writes each line's text to column TextLine1
    ''' to TextLine10; the UPDATE has no WHERE clause, so every row in the table gets the same ten
    ''' texts.
    ''' </summary>
    Private Sub PostDataToTextsTable()
        If nvInteger(DLookUp("SELECT COUNT(*) FROM RCON0RHT"), 0) = 0 Then
            RunSql(SharedLibraryResourcesManager.OleMainConnection, "INSERT INTO RCON0RHT (ID) VALUES (" & PrepareValue(Guid.NewGuid, DataTypeEnum.dtGUID) & ")")
        End If

        Dim i As Integer
        For i = 1 To cTextLinesCount
            Dim lSQL As String = "UPDATE RCON0RHT SET TextLine" & i & " = " & PrepareValue(gTextLines(i - 1).Text, DataTypeEnum.dtString)
            RunSql(SharedLibraryResourcesManager.OleMainConnection, lSQL)
        Next
    End Sub
    Private Sub TextLine_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLine10.Leave, txtLine9.Leave, txtLine8.Leave, txtLine7.Leave, txtLine6.Leave, txtLine5.Leave, txtLine4.Leave, txtLine3.Leave, txtLine2.Leave, txtLine1.Leave
        SetTextLineDataChanges()
    End Sub
    ''' <summary>
    ''' Keeps the font reference in gCurrentFont and sets the font combos and style buttons from it,
    ''' then pushes the alignment button that matches the flipped alignment of the box.
    ''' </summary>
    Private Sub SetToolbarChanges(ByVal pTextBox As SharedLibrary.eTextBox)
        gCurrentFont = pTextBox.Font
        With gCurrentFont
            cboFontName.Text = .Name
            cboFontSize.Text = CStr(.Size)
            tbbBold.Pushed = .Bold
            tbbItalic.Pushed = .Italic
            tbbUnderline.Pushed = .Underline
        End With

        SetAlignmentButtonsPushState(FlipAlignment(pTextBox.TextAlign))
    End Sub
    ''' <summary>
    ''' Swaps Left and Right and keeps Center, so applying it twice returns the input; stored and
    ''' toolbar alignments are the mirror image of the box's TextAlign.
    ''' </summary>
    Private Function FlipAlignment(ByVal pAlignment As HorizontalAlignment) As HorizontalAlignment
        Select Case pAlignment
            Case HorizontalAlignment.Right
                Return HorizontalAlignment.Left
            Case HorizontalAlignment.Left
                Return HorizontalAlignment.Right
            Case HorizontalAlignment.Center
                Return HorizontalAlignment.Center
        End Select
    End Function
    ''' <summary>
    ''' Maps an alignment button to its alignment; any other button returns without touching the
    ''' alignment buttons, so style or border clicks leave them as they are.
    ''' </summary>
    Private Sub SetAlignmentButtonsPushState(ByVal pToolbarButton As ToolBarButton)
        Dim lAlignment As HorizontalAlignment
        If pToolbarButton Is tbbCenterAlign Then
            lAlignment = HorizontalAlignment.Center
        ElseIf pToolbarButton Is tbbLeftAlign Then
            lAlignment = HorizontalAlignment.Left
        ElseIf pToolbarButton Is tbbRightAlign Then
            lAlignment = HorizontalAlignment.Right
        Else
            Exit Sub
        End If

        SetAlignmentButtonsPushState(lAlignment)
    End Sub
    ''' <summary>
    ''' Keeps the three alignment buttons exclusive: the chosen one is pushed and the other two are
    ''' released.
    ''' </summary>
    Private Sub SetAlignmentButtonsPushState(ByVal pAlignment As HorizontalAlignment)
        Select Case pAlignment
            Case HorizontalAlignment.Center
                tbbCenterAlign.Pushed = True
                tbbLeftAlign.Pushed = False
                tbbRightAlign.Pushed = False
            Case HorizontalAlignment.Left
                tbbLeftAlign.Pushed = True
                tbbCenterAlign.Pushed = False
                tbbRightAlign.Pushed = False
            Case HorizontalAlignment.Right
                tbbRightAlign.Pushed = True
                tbbLeftAlign.Pushed = False
                tbbCenterAlign.Pushed = False
        End Select
    End Sub
    ''' <summary>
    ''' Updates the alignment buttons first, then applies the clicked button to the active line.
    ''' </summary>
    Private Sub tbMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        If gEventHandlerRunning = True Then Exit Sub

        gEventHandlerRunning = True
        SetAlignmentButtonsPushState(e.Button)
        SetTextBoxChanges(e.Button)
        gEventHandlerRunning = False
    End Sub
    ''' <summary>
    ''' Expects dbLines.DataView to hold at least ten rows whose order matches txtLine1 to
    ''' txtLine10.
    ''' </summary>
    Private Sub LoadSettings()
        LoadBorder()

        With dbLines.DataView
            Dim i As Integer
            For i = 0 To 9
                LoadTextBoxSettings(gTextLines(i), .Item(i))
            Next
        End With

        gActiveTextLine = txtLine1

        ' Restacks the lines because the loaded fonts may have changed their heights.
        PreserveTextLinesSpacing()
    End Sub
    ''' <summary>
    ''' A null style column becomes TriState.UseDefault, so NewFont keeps the box's current bold,
    ''' italic or underline setting; any error is reported through ErrorMessage and the rest of the
    ''' box's settings are skipped.
    ''' </summary>
    Private Sub LoadTextBoxSettings(ByVal pTextbox As SharedLibrary.eTextBox, ByVal pRow As DataRowView)
        Try

            With pTextbox
                .Font = NewFont(pTextbox.Font, _
                                nvString(pRow.Item("FontName")), _
                                nvSingle(pRow.Item("FontSize")), _
                                CType(nz(pRow.Item("FontBold"), TriState.UseDefault), TriState), _
                                CType(nz(pRow.Item("FontItalic"), TriState.UseDefault), TriState), _
                                CType(nz(pRow.Item("FontUnderline"), TriState.UseDefault), TriState))

                .TextAlign = FlipAlignment(CType(nz(pRow.Item("TextAlignment")), HorizontalAlignment))
                .Text = nvString(pRow.Item("TextValue"))
                .ForeColor = System.Drawing.Color.FromArgb(nvInteger(pRow.Item("ForeColor"), 0))
            End With

        Catch ex As Exception : ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a font straight from a stored row for use outside the form; null name or size fall
    ''' back to Tahoma at 10, and styles are combined, so FontBold True with FontItalic null gives a
    ''' bold-only font.
    ''' </summary>
    Public Shared Function CreateFont(ByVal pFontRow As DataRow) As Font
        Dim lBoldStyle As FontStyle = CType(IIf(nvBoolean(pFontRow("FontBold"), False), FontStyle.Bold, 0), FontStyle)
        Dim lItalicStyle As FontStyle = CType(IIf(nvBoolean(pFontRow("FontItalic"), False), FontStyle.Italic, 0), FontStyle)
        Dim lUnderlineStyle As FontStyle = CType(IIf(nvBoolean(pFontRow("FontUnderline"), False), FontStyle.Underline, 0), FontStyle)

        Dim lStyles As FontStyle = lBoldStyle Or lItalicStyle Or lUnderlineStyle

        Return New Font(CStr(nz(pFontRow("FontName"), "Tahoma")), CSng(nz(pFontRow("FontSize"), 10)), lStyles)
    End Function
    ''' <summary>
    ''' Only the branch for the control passed in runs; font changes build a new Font that is
    ''' assigned afterwards, while alignment and colour branches change the box directly and the
    ''' unchanged font is reassigned.
    ''' </summary>
    Private Sub SetTextBoxChanges(ByVal pEffector As Object)
        If IsNothing(gActiveTextLine) Then Exit Sub

        Dim lNewFont As Font = gActiveTextLine.Font

        With lNewFont
            If pEffector Is cboFontName Then
                Dim lFontName As String = GetFontName()
                ' GetFontName gives Nothing when nothing is selected, and that case or an
                ' unchanged name leaves the font as it is.
                If Not IsNothing(lFontName) AndAlso lFontName <> .Name Then
                    lNewFont = NewFont(lNewFont, lFontName)
                End If
            ElseIf pEffector Is cboFontSize Then
                Dim lFontSize As Single = GetFontSize()
                ' GetFontSize gives 0 for invalid input, and 0 is treated as no change.
                If lFontSize <> 0 AndAlso lFontSize <> .Size Then
                    lNewFont = NewFont(lNewFont, , lFontSize)
                End If
            ElseIf pEffector Is tbbBold Then
                ' CInt of True is -1 and of False is 0, which equal TriState.True and
                ' TriState.False, so a pushed button turns bold on and a released one turns it
                ' off.
                lNewFont = NewFont(lNewFont, , , CType(CInt(tbbBold.Pushed), TriState))
            ElseIf pEffector Is tbbItalic Then
                lNewFont = NewFont(lNewFont, , , , CType(CInt(tbbItalic.Pushed), TriState))
            ElseIf pEffector Is tbbUnderline Then
                lNewFont = NewFont(lNewFont, , , , , CType(CInt(tbbUnderline.Pushed), TriState))
            ElseIf pEffector Is tbbLeftAlign Then
                ' The alignment is flipped before it reaches the box, so the Left button sets the
                ' box to Right, matching the mirroring used when syncing and saving.
                gActiveTextLine.TextAlign = FlipAlignment(HorizontalAlignment.Left)
            ElseIf pEffector Is tbbCenterAlign Then
                gActiveTextLine.TextAlign = FlipAlignment(HorizontalAlignment.Center)
            ElseIf pEffector Is tbbRightAlign Then
                gActiveTextLine.TextAlign = FlipAlignment(HorizontalAlignment.Right)
            ElseIf pEffector Is tbbForeColor Then
                ' ForeColor is a property passed ByRef, so the language copies the dialog's colour
                ' back into it when OK is chosen.
                DisplayColorDialog(gActiveTextLine.ForeColor)
            End If
        End With

        gActiveTextLine.Font = lNewFont

        ' Text boxes resize with their font, so the lines are restacked after every change.
        PreserveTextLinesSpacing()
    End Sub
    Private Sub DisplayColorDialog(ByRef pColor As Color)
        Try
            With cdMain
                .Color = pColor
                If .ShowDialog = DialogResult.OK Then pColor = .Color
            End With
        Catch ex As Exception : ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub PreserveTextLinesSpacing()
        pnlTextLines.SuspendLayout()
        Dim lBottom As Int32 = gTextLines(0).Bottom
        Dim i As Int32
        For i = 1 To 9
            gTextLines(i).Top = lBottom + cLinesVerticalDistance
            lBottom = gTextLines(i).Bottom
        Next
        pnlTextLines.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Strips the prefix from the box name, so txtLine3 gives index 2; it relies on each line box
    ''' keeping that naming.
    ''' </summary>
    Private Sub SetIndexOfActiveTextLine()
        gActiveTextLineIndex = CInt(Replace(gActiveTextLine.Name, "txtLine", "")) - 1
    End Sub
    ''' <summary>
    ''' Each optional argument has a sentinel meaning keep the old value: an empty name, a size of
    ''' zero or less, or TriState.UseDefault. For example, passing only a size of 14 keeps the old
    ''' name and styles at 14 points.
    ''' </summary>
    Private Function NewFont(ByVal pOldFont As Font, _
                             Optional ByVal pName As String = "", _
                             Optional ByVal pSize As Single = 0, _
                             Optional ByVal pBold As TriState = TriState.UseDefault, _
                             Optional ByVal pItalic As TriState = TriState.UseDefault, _
                             Optional ByVal pUnderline As TriState = TriState.UseDefault) As Font

        Dim lBold As Boolean
        Dim lItalic As Boolean
        Dim lUnderline As Boolean

        With pOldFont
            Dim lNewName As String = CStr(IIf(pName <> "", pName, .Name))
            Dim lNewSize As Single = CType(IIf(pSize > 0, pSize, .Size), Single)
            lBold = CType(IIf(pBold <> TriState.UseDefault, pBold, .Bold), Boolean)
            lItalic = CType(IIf(pItalic <> TriState.UseDefault, pItalic, .Italic), Boolean)
            lUnderline = CType(IIf(pUnderline <> TriState.UseDefault, pUnderline, .Underline), Boolean)

            Dim lNewStyles As FontStyle
            ' Styles start empty and are combined with Or, so bold and underline with no italic
            ' give Bold Or Underline.
            If lBold = True Then lNewStyles = FontStyle.Bold
            If lItalic = True Then lNewStyles = lNewStyles Or FontStyle.Italic
            If lUnderline = True Then lNewStyles = lNewStyles Or FontStyle.Underline

            Return New Font(lNewName, lNewSize, lNewStyles)
        End With
    End Function

    ''' <summary>
    ''' Focus is handed back to the active line after the change so the user can keep typing there.
    ''' </summary>
    Private Sub cboFontName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontName.SelectionChangeCommitted
        SetTextBoxChanges(sender)

        ReturnFocus()
    End Sub
    Private Sub ReturnFocus()
        If Not IsNothing(gActiveTextLine) Then gActiveTextLine.Focus()
    End Sub
    Private Sub cboFontSize_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontSize.SelectionChangeCommitted
        SetTextBoxChanges(sender)

        ReturnFocus()
    End Sub

#Region " Form Size Constraint "
    ''' <summary>
    ''' Before the default handling of WM_GETMINMAXINFO, the minimum tracking size is set from
    ''' MinimumSize and the structure is written back to LParam, so dragging cannot shrink the
    ''' window below MinimumSize.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case SharedLibrary.SharedLibraryAPI.WM_GETMINMAXINFO
                ' This prevents the window from becoming too small.

                Dim lMINMAXINFO As SharedLibrary.SharedLibraryAPI.MINMAXINFO = _
                    CType(m.GetLParam(GetType(SharedLibrary.SharedLibraryAPI.MINMAXINFO)), SharedLibrary.SharedLibraryAPI.MINMAXINFO)
                lMINMAXINFO.ptMinTrackSize.x = Me.MinimumSize.Width
                lMINMAXINFO.ptMinTrackSize.y = Me.MinimumSize.Height
                Runtime.InteropServices.Marshal.StructureToPtr(lMINMAXINFO, m.LParam, True)
        End Select

        MyBase.WndProc(m)
    End Sub
#End Region

    ''' <summary>
    ''' Texts are written to RCON0RHT first, then the border state is copied into the header row
    ''' before the header and then the lines are committed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        PostDataToTextsTable()

        SaveBorder()

        With dbHeader
            .CommitChanges()
        End With
        With dbLines
            .CommitChanges()
        End With
    End Sub
    Private Sub SaveBorder()
        With dbHeader.CurrentRowView
            .Item("LeftLine") = tbbLeftLine.Pushed
            .Item("TopLine") = tbbTopLine.Pushed
            .Item("BottomLine") = tbbBottomLine.Pushed
            .Item("RightLine") = tbbRightLine.Pushed
        End With
    End Sub

    ''' <summary>
    ''' Enter applies the typed or selected size to the active line, and the size is still checked
    ''' by ValidateFontSize.
    ''' </summary>
    Private Sub cboFontSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFontSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim lFontSize As String = cboFontSize.Text
            SetTextBoxChanges(cboFontSize)
        End If
    End Sub
    Private Sub cboFontName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFontName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim lFontName As String = cboFontName.Text
            ' Enter only applies a typed name that exactly matches a listed font; it is selected
            ' first because GetFontName reads the selected item.
            Dim lFontIndex As Integer = cboFontName.FindStringExact(lFontName)
            If lFontIndex <> -1 Then
                cboFontName.SelectedIndex = lFontIndex
                SetTextBoxChanges(cboFontName)
            End If
        End If
    End Sub
    Private Function GetFontSize() As Single
        ' A selected item takes precedence over the typed text.
        Return ValidateFontSize(CStr(IIf(IsNothing(cboFontSize.SelectedItem), cboFontSize.Text, cboFontSize.SelectedItem)))
    End Function
    Private Function GetFontName() As String
        If Not IsNothing(cboFontName.SelectedItem) Then Return CStr(cboFontName.SelectedItem)
    End Function

    ''' <summary>
    ''' Returns sizes strictly between 3 and 201 and returns 0 for empty, non-numeric or
    ''' out-of-range text, so "12" gives 12 and "3" gives 0.
    ''' </summary>
    Private Function ValidateFontSize(ByVal pFontSize As String) As Single
        Try
            If pFontSize <> "" Then
                If IsNumeric(pFontSize) Then
                    Dim lFontSize As Single = CSng(pFontSize)
                    If lFontSize > 3 And lFontSize < 201 Then Return lFontSize
                End If
            End If
        Catch ex As Exception : ErrorMessage(ex, True)
        End Try
    End Function
End Class
