' Builds one of many bilingual property-management reports in a Crystal Reports viewer form, binds
' it to data and shows it. The public entry points (the Show overloads, ShowReceiveReport,
' OpenBalanceCheckReport and OpenAllSpendReport) each pick an opener. Most openers point a shared
' data adapter at the main OleDb connection, swap in the caller's SQL, clear and fill a shared
' dataset, choose the Arabic or English report class, lay out the common header and picture
' subreports, bind the data and set crvMain.ReportSource. Openers return Succeded, NoData or
' Failed, and ManageOpenReportResult then shows or disposes the form. Header texts are re-read on
' every open, while picture rows are fetched once into a shared dataset and reused by later
' reports.
Imports OleDb
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibrarySharedComponents
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmReportViewer
    Inherits SharedLibrary.eForm

    ''' <summary>
    ''' Twips kept clear of the page content width when the picture is sized and aligned; for
    ''' example, a content width of 10375 leaves 10000 twips for the picture.
    ''' </summary>
    Private Const cReportWidthMargin As Integer = 375
    ''' <summary>
    ''' Object name of the header subreport in section 1. Both OpenSubreport and the section 1
    ''' ReportObjects lookups use it, so every report template must give its header subreport this
    ''' name.
    ''' </summary>
    Private Const cReportHeaderName As String = "ReportHeader"
    Private Const cReportHeaderSectionNumber As Integer = 1
    ''' <summary>
    ''' Name of the picture subreport, used in the same way as the header name.
    ''' SetReportPictureAppearence expects the picture blob field to be the first object in that
    ''' subreport's first section.
    ''' </summary>
    Private Const cReportPictureName As String = "ReportPicture"
    ''' <summary>
    ''' Extra twips added below the lower edge of the header or picture, whichever is lower, when
    ''' SetReportHeaderSectionHeight sizes section 1.
    ''' </summary>
    Private Const cReportHeaderSectionDeadHeight As Integer = 45
    Public Shared IsReportHeaderLoaded As Boolean
    ''' <summary>
    ''' Shared by every viewer instance. Once the picture rows have been filled into the shared
    ''' DsReportPicture1 while the picture is visible, later reports reuse them without another
    ''' query. Setting this back to False forces a reload on the next report.
    ''' </summary>
    Public Shared ReportPictureCached As Boolean
    ''' <summary>
    ''' Filled by ManageReportHeader just before SetReportHeaderAppearence reads it. The line table
    ''' supplies font, colour and alignment per line in LineIndex order, and the first active row of
    ''' the header table supplies the border lines.
    ''' </summary>
    Private gReportHeaderLinesTable As DataTable
    Private gReportHeaderHeaderTable As DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Preformatted totals that are written unchanged into the ReportFooter text objects of the
    ''' payments report. They reach OpenPaymentsReport through the pAdditionalInformation argument
    ''' of Show.
    ''' </summary>
    Public Structure PaymentReportInfo
        Public PaidTotal As String
        Public UnPaidTotal As String
        Public Total As String
    End Structure

    Private Enum AgentsReportTypeEnum
        Agents = 0
        BadAgents = 1
    End Enum

    ''' <summary>
    ''' Chooses the opener and the caption in Show. Lands and Buildings share OpenBuildingsReport
    ''' and differ only in its pIsLand flag.
    ''' </summary>
    Public Enum ReportTypeEnum
        Agents
        BadAgents
        MeritingPayments
        Contracts
        Owners
        Buildings
        Lands
        Flats
        Offices
        Shops
        WarningCard
        SpendCard
        SpendDestination
        Sales
        PaymentsReceipt
    End Enum


    ''' <summary>
    ''' Entry point for receipt reports. IsCard chooses between the per-receipt card layout and the
    ''' statement list. Only the window text is set here, from the Arabic type word; the report's
    ''' own captions are set later according to the UI language.
    ''' </summary>
    Public Sub ShowReceiveReport(ByVal pInfo As ReceiveReportInfo, ByVal pReceiptType As frmReceiveSpend.ReceiptType)
        Dim lTitle As String
        Select Case pReceiptType
            Case frmReceiveSpend.ReceiptType.Rent
                lTitle = "إيجار"
            Case frmReceiveSpend.ReceiptType.Sell
                lTitle = "بيع"
            Case frmReceiveSpend.ReceiptType.Free
                lTitle = "قبض"

        End Select
        If pInfo.IsCard Then
            Me.Text = "تقرير بطاقة وصل " & lTitle
        Else
            Me.Text = "تقرير كشف وصولات ال" & lTitle
        End If

        ' ManageOpeningReceiptReport returns the default Failed when an opener throws, so in that
        ' case the form is disposed without being shown.
        Dim mResult As OpenReportReturnEnum = ManageOpeningReceiptReport(pInfo, pReceiptType)


        ManageOpenReportResult(mResult)

    End Sub


    ''' <summary>
    ''' pAdditionalInformation carries extra data for some report types: a PaymentReportInfo for
    ''' MeritingPayments, a FromDateToDate for Sales and a PaymentsReceiptReportInfo for
    ''' PaymentsReceipt; the other types ignore it. BadAgents and PaymentsReceipt ignore the select
    ''' statement, and an empty statement keeps the warning card's built-in query.
    ''' </summary>
    Public Overloads Sub Show(ByVal pReportType As ReportTypeEnum, ByVal pSelectStatment As String, Optional ByVal pAdditionalInformation As Object = Nothing)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim mResult As OpenReportReturnEnum

            Select Case pReportType

                Case ReportTypeEnum.Agents
                    Me.Caption = New DualStrings("تقرير العملاء", "Agents Report")
                    mResult = OpenAgentsReport(pSelectStatment)

                Case ReportTypeEnum.BadAgents
                    Me.Caption = New DualStrings("تقرير العملاء غير الجيدين", "Inconvenient Agents Report")
                    mResult = OpenBadAgentsReport()

                Case ReportTypeEnum.MeritingPayments
                    Me.Caption = New DualStrings("تقرير الدفعات", "Payments Report")
                    mResult = OpenPaymentsReport(pSelectStatment, pAdditionalInformation)

                Case ReportTypeEnum.Contracts
                    Me.Caption = New DualStrings("تقرير العقود", "Contracts Report")
                    mResult = OpenContractsReport(pSelectStatment)

                Case ReportTypeEnum.Owners
                    Me.Caption = New DualStrings("تقرير المالكين", "Owners Report")
                    mResult = OpenOwnersReport(pSelectStatment)

                Case ReportTypeEnum.Buildings
                    Me.Caption = New DualStrings("تقرير الأبنية", "Buildings Report")
                    mResult = OpenBuildingsReport(pSelectStatment, False)

                Case ReportTypeEnum.Lands
                    Me.Caption = New DualStrings("تقرير الأراضي", "Lands Report")
                    mResult = OpenBuildingsReport(pSelectStatment, True)

                Case ReportTypeEnum.Flats
                    Me.Caption = New DualStrings("تقرير الشقق", "Flats Report")
                    mResult = OpenFlatsReport(pSelectStatment)

                Case ReportTypeEnum.Offices
                    Me.Caption = New DualStrings("تقرير المكاتب", "Offices Report")
                    mResult = OpenOfficesReport(pSelectStatment)

                Case ReportTypeEnum.Shops
                    Me.Caption = New DualStrings("تقرير المحلات", "Shops Report")
                    mResult = OpenShopsReport(pSelectStatment)

                Case ReportTypeEnum.WarningCard
                    Me.Caption = New DualStrings("تقرير الإنذارات", "Warnings Report")
                    mResult = OpenWarningCardReport(pSelectStatment)

                Case ReportTypeEnum.SpendCard
                    Me.Text = "تقرير بطاقة وصل إيجار"
                    mResult = OpenSpendCardReport(pSelectStatment)

                Case ReportTypeEnum.SpendDestination
                    Me.Caption = New DualStrings("تقرير جهات الصرف", "Pay Accounts Report")
                    mResult = OpenSpendDestinationsReport(pSelectStatment)

                Case ReportTypeEnum.Sales
                    Me.Caption = New DualStrings("تقرير المبيعات", "Sales Report")
                    ' Both dates come from the same FromDateToDate value and are printed in the
                    ' sales report header exactly as given.
                    mResult = OpenSalesReport(pSelectStatment, _
                    CType(pAdditionalInformation, FromDateToDate).FromDate, _
                    CType(pAdditionalInformation, FromDateToDate).ToDate)

                Case ReportTypeEnum.PaymentsReceipt
                    Me.Caption = New DualStrings("وصل استلام", "Receipt")
                    mResult = OpenPaymentsReceiptReport(pAdditionalInformation)

            End Select

            ' Runs only when the opener returns normally. An exception thrown outside an opener's
            ' own Catch, for example from OpenPaymentsReceiptReport, goes to the Catch below
            ' instead.
            ManageOpenReportResult(mResult)
        Catch ex As Exception

            ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Only Succeded shows the viewer. NoData shows a message; NoData and Failed dispose the hidden
    ''' form, which would otherwise stay subscribed to the language change.
    ''' </summary>
    Private Sub ManageOpenReportResult(ByVal pResult As OpenReportReturnEnum)
        Select Case pResult
            Case OpenReportReturnEnum.Succeded
                Me.Show()

            Case OpenReportReturnEnum.NoData
                MsgBoxEx("لا يوجد معلومات للعرض في التقرير", "There is no data in report", MsgBoxStyle.Information)
                Me.Dispose()

            Case OpenReportReturnEnum.Failed
                Me.Dispose()

        End Select
    End Sub

    ''' <summary>
    ''' Entry point for account statements. The statement's fixed texts (agent, period, sums and
    ''' balances) come from the caller rather than from the query.
    ''' </summary>
    Public Overloads Sub Show(ByVal pSelectStatment As String, ByVal pAccStatmentParams As AccountStatmentParamsStructure)
        Try
            ManageOpenReportResult(OpenAccountStatmentReport(pSelectStatment, pAccStatmentParams))
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Sub


    ''' <summary>
    ''' Every value arrives as a display string. IsDebitBalanceVisible decides which of the two
    ''' balance lines stays visible in the footer.
    ''' </summary>
    Public Structure AccountStatmentParamsStructure
        Public AgentName As String
        Public FromDate As String
        Public ToDate As String
        Public DebitSum As String
        Public CreditSum As String
        Public DebitBalance As String
        Public CreditBalance As String
        Public IsDebitBalanceVisible As Boolean
    End Structure

    ''' <summary>
    ''' Writes the caller's texts into header section Section10 and footer section Section4 of the
    ''' statement template. OpenAccountStatmentReport calls it after binding the data.
    ''' </summary>
    Private Sub AdjustFixedFieldsInAccStatmentReport(ByVal pAccStatmentReport As ReportClass, ByVal pAccStatmentParams As AccountStatmentParamsStructure)
        Try
            With pAccStatmentReport.ReportDefinition.Sections("Section10").ReportObjects
                CType(.Item("txtAgentName"), TextObject).Text = pAccStatmentParams.AgentName
                CType(.Item("txtFromDate"), TextObject).Text = CStr(pAccStatmentParams.FromDate)
                CType(.Item("txtToDate"), TextObject).Text = CStr(pAccStatmentParams.ToDate)
            End With

            With pAccStatmentReport.ReportDefinition.Sections("Section4").ReportObjects
                CType(.Item("txtCreditSum"), TextObject).Text = CStr(pAccStatmentParams.CreditSum)
                CType(.Item("txtDebitSum"), TextObject).Text = CStr(pAccStatmentParams.DebitSum)

                Dim lCreditBalance As TextObject
                Dim lDebitBalance As TextObject

                lCreditBalance = .Item("txtCreditBalance")
                lCreditBalance.Text = CStr(pAccStatmentParams.CreditBalance)

                lDebitBalance = .Item("txtDebitBalance")
                lDebitBalance.Text = CStr(pAccStatmentParams.DebitBalance)


                ' Only one balance line is shown; giving the other text and its label zero height
                ' hides them. For example, with IsDebitBalanceVisible True, txtDebitBalance stays
                ' and txtCreditBalance and lblCreditBalance collapse.
                If pAccStatmentParams.IsDebitBalanceVisible Then
                    lCreditBalance.Height = 0
                    .Item("lblCreditBalance").Height = 0

                Else
                    lDebitBalance.Height = 0
                    .Item("lbldebitBalance").Height = 0

                End If
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try


    End Sub

    ''' <summary>
    ''' All datasets and adapters come from one shared resource manager. That is why every opener
    ''' clears its dataset before filling it, and why successive reports of the same type reuse the
    ''' same objects.
    ''' </summary>
    Private ReadOnly Property DataSets() As ReportDataSets
        Get
            Return EvvaDorResourcesManager.ReportDataSets
        End Get
    End Property


    ''' <summary>
    ''' Binds the picture subreport and lays it out. The subreport always receives a data source,
    ''' even when it is hidden, and the picture rows are queried only the first time they are
    ''' needed. Returns True only when the picture is visible and its layout was applied; it returns
    ''' False when the picture is hidden or an error was reported.
    ''' </summary>
    Public Function ManageReportPicture(ByVal pReport As ReportClass) As Boolean
        Try
            Dim mPictureSubReport As ReportDocument

            mPictureSubReport = pReport.OpenSubreport(cReportPictureName)

            ' Both conditions are needed. A hidden picture never fills the cache, so turning the
            ' picture on later still triggers the first query.
            If Not ReportPictureCached AndAlso MRConstants.ReportPictureVisible Then
                SetDataAdapterConnection(DataSets.daReportPicture)
                DataSets.DsReportPicture1.Clear()
                DataSets.daReportPicture.Fill(DataSets.DsReportPicture1)

                ReportPictureCached = True
            End If

            mPictureSubReport.SetDataSource(DataSets.DsReportPicture1)


            If MRConstants.ReportPictureVisible Then
                SetReportPictureAppearence(pReport, mPictureSubReport)
                ManageReportPicture = True
            Else
                ' For a hidden picture, the subreport object in section 1 is suppressed, and
                ' SetReportHeaderSectionHeight then leaves it out of the height.
                pReport.ReportDefinition.Sections(1).ReportObjects.Item(cReportPictureName).ObjectFormat.EnableSuppress = True
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Unlike the picture, the header texts and both layout tables are re-read on every call, so
    ''' edits to the header appear on the next report. Returns True only when the header is visible
    ''' and has been laid out.
    ''' </summary>
    Public Function ManageReportHeader(ByVal pReport As ReportClass) As Boolean
        Try
            Dim mReportHeader As ReportDocument

            mReportHeader = pReport.OpenSubreport(cReportHeaderName)

            If MRConstants.ReportHeaderVisible Then
                SetDataAdapterConnection(DataSets.daReportHeaderTexts)
                DataSets.DsReportHeaderTexts1.Clear()
                DataSets.daReportHeaderTexts.Fill(DataSets.DsReportHeaderTexts1)
                mReportHeader.SetDataSource(DataSets.DsReportHeaderTexts1)
                ' Both tables must be loaded before SetReportHeaderAppearence, which reads them
                ' through the class fields. The line rows are matched to TextLine1..TextLine10 by
                ' position in LineIndex order.
                gReportHeaderLinesTable = DlookupTable("SELECT * FROM RCON0THL ORDER BY LineIndex")
                gReportHeaderHeaderTable = DlookupTable("SELECT * FROM RCON0THH WHERE IsActive <> 0")

                SetReportHeaderAppearence(pReport, mReportHeader)
                ManageReportHeader = True

            Else
                ' The hidden subreport still gets whatever the shared header dataset holds as its
                ' source before its object is suppressed.
                mReportHeader.SetDataSource(DataSets.DsReportHeaderTexts1)
                pReport.ReportDefinition.Sections(1).ReportObjects.Item(cReportHeaderName).ObjectFormat.EnableSuppress = True

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Sizes the blob field inside the picture subreport from the ViewMode of the first picture
    ''' row. The subreport object is then given the same size and no border, and it is positioned
    ''' unless the mode is FitWidth. All sizes are in twips: pixels times 15, or millimetres
    ''' converted through MilliToTwip.
    ''' </summary>
    Private Sub SetReportPictureAppearence(ByVal pReport As ReportClass, ByVal pSubReport As ReportDocument)
        Try
            Dim mPictureSubReportObject As SubreportObject
            Dim mPictureReportObject As BlobFieldObject
            Dim mAllowedWidth As Integer
            Dim mPictureRow As DataRow
            Dim mViewMode As frmConstants.ReportPictureViewModesEnum

            mPictureSubReportObject = pReport.ReportDefinition.Sections(1).ReportObjects.Item(cReportPictureName)
            mPictureReportObject = pSubReport.ReportDefinition.Sections(0).ReportObjects.Item(0)
            mAllowedWidth = pReport.PrintOptions.PageContentWidth - cReportWidthMargin
            ' Only the first picture row is used, so at least one row must exist.
            mPictureRow = DataSets.DsReportPicture1.RCON0RHR.Rows(0)
            mViewMode = CType(nvInteger(mPictureRow.Item("ViewMode")), _
            frmConstants.ReportPictureViewModesEnum)


            With mPictureReportObject
                .Top = 0
                .Left = 0

                Select Case mViewMode

                    Case frmConstants.ReportPictureViewModesEnum.FitWidth
                        .Width = mAllowedWidth
                        ' Keeps the aspect ratio at the full allowed width. With 10000 twips
                        ' allowed and a 200 x 100 pixel picture, the height is CInt(10000 * 0.5) =
                        ' 5000.
                        .Height = CInt(mAllowedWidth * (nvInteger(mPictureRow.Item("PictureHeight"), 0) / nvInteger(mPictureRow.Item("PictureWidth"), 0)))

                    Case frmConstants.ReportPictureViewModesEnum.NormalSize
                        ' Converts pixels to twips at 96 DPI, so a 120 x 80 pixel picture becomes
                        ' 1800 x 1200 twips.
                        .Width = nvInteger(mPictureRow.Item("PictureWidth"), 0) * 15
                        .Height = nvInteger(mPictureRow.Item("PictureHeight"), 0) * 15

                    Case frmConstants.ReportPictureViewModesEnum.UseSpecific
                        ' Specific sizes are stored in millimetres; for example, 50 mm becomes
                        ' CInt(50 * 96 * 15 / 25.4) = 2835 twips.
                        .Width = MilliToTwip(nvSingle(mPictureRow.Item("SpecificWidth")))
                        .Height = MilliToTwip(nvSingle(mPictureRow.Item("SpecificHeight")))

                End Select
            End With

            ' The subreport frame is placed at the origin and given the picture's size, so it
            ' takes up no more room than the image.
            With mPictureSubReportObject
                .Left = 0
                .Top = 0
                .Height = mPictureReportObject.Height
                .Width = mPictureReportObject.Width
            End With

            With mPictureSubReportObject.Border
                .BottomLineStyle = LineStyle.NoLine
                .LeftLineStyle = LineStyle.NoLine
                .RightLineStyle = LineStyle.NoLine
                .TopLineStyle = LineStyle.NoLine
            End With

            ' FitWidth already spans the allowed width from the left edge, so alignment applies
            ' only to the other modes. Centre example: 10000 allowed and a width of 3000 give Left
            ' 3500, while right alignment gives 7000.
            If mViewMode <> frmConstants.ReportPictureViewModesEnum.FitWidth Then
                With mPictureSubReportObject
                    Select Case nz(mPictureRow.Item("Alignment"), 0)
                        Case frmConstants.ReportPictureAlignmentsEnum.AlignCenter
                            .Left = CInt((mAllowedWidth - .Width) / 2)

                        Case frmConstants.ReportPictureAlignmentsEnum.AlignRight
                            .Left = mAllowedWidth - .Width

                        Case frmConstants.ReportPictureAlignmentsEnum.AlignLeft
                            .Left = 0

                        ' Only this alignment also moves Top; every other choice leaves the
                        ' picture at the top of the section.
                        Case frmConstants.ReportPictureAlignmentsEnum.UseSpecific
                            .Left = MilliToTwip(nvSingle(mPictureRow.Item("SpecificLeft")))
                            .Top = MilliToTwip(nvSingle(mPictureRow.Item("SpecificTop")))

                    End Select
                End With
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Sub


    ''' <summary>
    ''' Common step of every opener: the header first, then the picture, then the section 1 height,
    ''' which depends on the sizes both earlier steps have just set. When both are hidden, the whole
    ''' section is suppressed instead of sized.
    ''' </summary>
    Private Sub ManageReportHeaderAndPicture(ByVal pReport As ReportClass)
        ManageReportHeader(pReport)
        ManageReportPicture(pReport)

        If Not (MRConstants.ReportHeaderVisible Or MRConstants.ReportPictureVisible) Then
            pReport.ReportDefinition.Sections(1).SectionFormat.EnableSuppress = True

        Else
            SetReportHeaderSectionHeight(pReport)

        End If
    End Sub


    ''' <summary>
    ''' Sizes section 1 to the lower bottom edge of the visible subreports, plus the dead height.
    ''' Example: a header at Top 0 with Height 1200 and a picture at Top 200 with Height 900 give
    ''' Max(1200, 1100) + 45 = 1245 twips.
    ''' </summary>
    Private Sub SetReportHeaderSectionHeight(ByVal pReport As ReportClass)
        Try
            Dim mSection As Section = pReport.ReportDefinition.Sections(1)
            Dim mHeight As Integer

            If MRConstants.ReportHeaderVisible Then
                mHeight = mSection.ReportObjects.Item(cReportHeaderName).Height + mSection.ReportObjects.Item(cReportHeaderName).Top
            End If

            If MRConstants.ReportPictureVisible Then
                mHeight = Math.Max(mHeight, mSection.ReportObjects.Item(cReportPictureName).Height + mSection.ReportObjects.Item(cReportPictureName).Top)
            End If


            mSection.Height = CInt(mHeight + cReportHeaderSectionDeadHeight)
        Catch ex As Exception
            ErrorMessage(ex, True)


        End Try


    End Sub

    ''' <summary>
    ''' Stretches the header subreport across the page content width and takes its four border lines
    ''' from the first active header row. It then stacks TextLine1..TextLine10 one under another,
    ''' using each line's font, colour and alignment. Lines past the last non-blank one are
    ''' suppressed, and the frame's height is set to the total height of the stacked lines.
    ''' </summary>
    Private Sub SetReportHeaderAppearence(ByVal pReport As ReportClass, ByVal pReportHeader As ReportDocument)
        Try
            Dim mHeaderSubreportObject As SubreportObject
            Dim mHeaderHeaderRow As DataRow
            Dim mLineIndex As Integer
            Dim mReportWidth As Integer
            Dim mHeaderLinesRows As DataRowCollection


            mHeaderSubreportObject = pReport.ReportDefinition.Sections(1).ReportObjects.Item(cReportHeaderName)
            mReportWidth = pReport.PrintOptions.PageContentWidth
            mHeaderLinesRows = gReportHeaderLinesTable.Rows
            With pReportHeader.ReportDefinition.Sections(0).ReportObjects
                Dim lCurrentTop As Integer


                ' Needs at least one row with IsActive set; the first such row decides the
                ' borders.
                mHeaderHeaderRow = gReportHeaderHeaderTable.Rows(0)

                'Set Texts Top and Width
                With mHeaderSubreportObject
                    .Left = 0
                    .Top = 0
                    .Width = mReportWidth
                    ' A null flag counts as False, so that side gets no line.
                    .Border.LeftLineStyle = IIf(nvBoolean(mHeaderHeaderRow.Item("LeftLine"), False), LineStyle.SingleLine, LineStyle.NoLine)
                    .Border.TopLineStyle = IIf(nvBoolean(mHeaderHeaderRow.Item("TopLine"), False), LineStyle.SingleLine, LineStyle.NoLine)
                    .Border.BottomLineStyle = IIf(nvBoolean(mHeaderHeaderRow.Item("BottomLine"), False), LineStyle.SingleLine, LineStyle.NoLine)
                    .Border.RightLineStyle = IIf(nvBoolean(mHeaderHeaderRow.Item("RightLine"), False), LineStyle.SingleLine, LineStyle.NoLine)
                End With

                ' Lines up to this index are laid out, so the line table needs at least LastLine +
                ' 1 rows whenever the result is 0 or more.
                Dim LastLine As Integer = GetLastNonBlankTextLine()

                For mLineIndex = 0 To 9
                    Dim mHeaderTextLineObject As FieldObject = .Item("TextLine" & CStr(mLineIndex + 1))

                    If mLineIndex <= LastLine Then
                        Dim lRow As DataRow = mHeaderLinesRows(mLineIndex)
                        'Set mHeaderTextLineObject Top and Width   
                        With mHeaderTextLineObject
                            .Left = 0
                            .Top = lCurrentTop
                            .Width = mReportWidth

                            ' ForeColor is read as a packed 32-bit ARGB value.
                            .Color = Color.FromArgb(nvInteger(lRow.Item("ForeColor"), 0))

                            .ApplyFont(frmEditReportHeader.CreateFont(lRow))
                            .ObjectFormat.HorizontalAlignment = CAlignment(nvInteger(lRow.Item("TextAlignment"), 0))
                            ' Each line starts where the previous one ended. With fonts 20 and 16
                            ' pixels high, the first two lines get Top 0 and 300, and the frame
                            ' ends up 540 twips tall.
                            lCurrentTop += PixelToTwip(.Font.Height)
                        End With

                    Else
                        mHeaderTextLineObject.ObjectFormat.EnableSuppress = True

                    End If
                Next
                ' The frame height is the sum of the laid-out line heights, or 0 when no line is
                ' laid out.
                mHeaderSubreportObject.Height = lCurrentTop

            End With

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Fixed conversion at 96 DPI: 1440 twips per inch divided by 96 pixels per inch gives 15.
    ''' </summary>
    Private Function PixelToTwip(ByVal pValue As Integer) As Integer
        Return pValue * 15
    End Function

    ''' <summary>
    ''' Returns the zero-based index of the highest non-blank field among TextLine1..TextLine10.
    ''' Blank lines below it are still laid out, and blank lines above it are dropped. With no
    ''' header-text row, or all ten lines blank, it returns -1, and every line is suppressed.
    ''' </summary>
    Private Function GetLastNonBlankTextLine() As Integer
        If DataSets.DsReportHeaderTexts1.RCON0RHT.Count = 0 Then
            Return -1
        End If

        Dim mHeaderTextRow As DataRow = DataSets.DsReportHeaderTexts1.RCON0RHT.Rows(0)
        Dim mState As Boolean
        Dim mLastMatched As Boolean = True

        ' Scans downward from TextLine10, so the first non-blank field it meets is the highest
        ' one. mLastMatched is always True at that point, because a non-blank field returns at
        ' once.
        For mIndex As Integer = 10 To 1 Step -1

            mState = nvString(mHeaderTextRow.Item("TextLine" & CStr(mIndex)), "") = ""

            If mLastMatched And Not mState Then
                Return mIndex - 1
            End If

            mLastMatched = mState

        Next

        Return -1
    End Function

    ''' <summary>
    ''' Maps the stored WinForms alignment code to the Crystal alignment. A code other than Left,
    ''' Right or Center returns the zero value of the Alignment enum.
    ''' </summary>
    Private Function CAlignment(ByVal pAlignment As System.Windows.Forms.HorizontalAlignment) As Alignment
        Select Case pAlignment
            Case System.Windows.Forms.HorizontalAlignment.Left
                Return Alignment.LeftAlign

            Case System.Windows.Forms.HorizontalAlignment.Right
                Return Alignment.RightAlign

            Case System.Windows.Forms.HorizontalAlignment.Center
                Return Alignment.HorizontalCenterAlign

        End Select
    End Function

    ''' <summary>
    ''' Converts millimetres to twips at 96 DPI: mm * 96 / 25.4 gives pixels, and times 15 gives
    ''' twips. For example, 10 mm gives CInt(566.93) = 567. A value of zero returns 0 at once.
    ''' </summary>
    Private Function MilliToTwip(ByVal pNumber As Single) As Integer
        If pNumber = 0 Then Return 0

        Return CInt(pNumber * 96 * 15 / 25.4)
    End Function


#Region " Report Opening Methods "

    ''' <summary>
    ''' Runs the caller's SQL on the statement adapter. When rows come back, it picks the language
    ''' template, lays out the header and picture, binds the data and then writes the fixed texts.
    ''' No rows gives NoData, and an error returns the default Failed.
    ''' </summary>
    Private Function OpenAccountStatmentReport(ByVal pSelectStatment As String, ByVal pAccStatmentParams As AccountStatmentParamsStructure) As OpenReportReturnEnum
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim mReport As ReportClass
            SetDataAdapterConnection(DataSets.daAccStatment)

            DataSets.daAccStatment.SelectCommand.CommandText = pSelectStatment

            DataSets.DsAccStatment1.Clear()
            DataSets.daAccStatment.Fill(DataSets.DsAccStatment1)

            If DataSets.DsAccStatment1.Q_AccStatment.Rows.Count > 0 Then
                Me.Caption = New DualStrings("كشف حساب", "Account Statment")

                If SLConstants.IsArabic Then
                    mReport = New crpAccStatmentReport
                Else
                    mReport = New crpAccStatmentReport_English
                End If

                ManageReportHeaderAndPicture(mReport)


                mReport.SetDataSource(DataSets.DsAccStatment1)
                AdjustFixedFieldsInAccStatmentReport(mReport, pAccStatmentParams)

                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded
            Else
                Return OpenReportReturnEnum.NoData
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    ''' <summary>
    ''' Unlike the other openers, this one goes through PrepareReport, which also insets the detail
    ''' fields. It also rewrites the fetched rows before binding: each agent name gains that agent's
    ''' contract lines, and the ID_No column gets a multi-line summary of the agent's IDs.
    ''' </summary>
    Private Function OpenAgentsReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim mReport As ReportClass

            SetDataAdapterConnection(DataSets.daAgents)


            With DataSets

                .daAgents.SelectCommand.CommandText = pSelectStatment


                .DsAgents1.Clear()
                .daAgents.Fill(.DsAgents1)

                Dim mTextObject As TextObject

                If .DsAgents1.Q_Agents.Rows.Count > 0 Then

                    If SLConstants.IsArabic Then
                        mReport = New crpAgentsReport
                    Else
                        mReport = New crpAgentsReport_English
                    End If


                    PrepareReport(mReport)

                    ' The row edits have to happen before SetDataSource so the report receives the
                    ' changed values.
                    AddAgentAddressToAgentNameField(DataSets.DsAgents1.Q_Agents)

                    CompileAgentIDField(DataSets.DsAgents1.Q_Agents)

                    mReport.SetDataSource(.DsAgents1)


                    ' The agents template is shared with the bad-agents report, so the title label
                    ' in Section8 is set for each use.
                    mTextObject = mReport.ReportDefinition.Sections("Section8").ReportObjects.Item("lblReportTitle")
                    mTextObject.Text = SharedLibrary.SharedLibraryShared.SwitchStrings("تقرير العملاء", "Agents Report")

                    crvMain.ReportSource = mReport
                    Return OpenReportReturnEnum.Succeded

                Else
                    Return OpenReportReturnEnum.NoData

                End If


            End With


        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    ''' <summary>
    ''' Builds one line for each non-empty ID number: civil ID, residency, passport and, when
    ''' present, an extra ID labelled with the NameA of its RCON0IDT type. Each line ends with CrLf,
    ''' which TrimEnd removes at the end. Example: ID 123, no residency and passport P9 give "ID:
    ''' 123", CrLf, "Passport: P9" in English.
    ''' </summary>
    Private Sub CompileAgentIDField(ByVal pAgentTable As dsAgents.Q_AgentsDataTable)
        Dim mString As String
        Dim mAgentRow As DataRow

        For Each mAgentRow In pAgentTable.Rows
            mString = Nothing

            ConcatWith(mString, Concat(SwitchStrings("البطاقة المدنية", "ID") & ": ", nvString(mAgentRow(pAgentTable.NationalIDNoColumn))), vbCrLf)

            ConcatWith(mString, Concat(SwitchStrings("الإقامة", "Residency") & ": ", nvString(mAgentRow(pAgentTable.ResidencyNoColumn))), vbCrLf)


            ConcatWith(mString, Concat(SwitchStrings("جواز السفر", "Passport") & ": ", nvString(mAgentRow(pAgentTable.PassportNoColumn))), vbCrLf)

            ' The extra ID line is added only when its number is not null. Its label is looked up
            ' row by row, so each agent with such an ID costs one query.
            If Not IsNull(mAgentRow(pAgentTable.AdditionalIDNoColumn)) Then
                Dim mName As String = nvString(DLookUp("SELECT NameA FROM RCON0IDT WHERE ID = " & PrepareValue(mAgentRow(pAgentTable.RCON0IDT_IDColumn))))
                Dim mLine As String = mName & ": " & nvString(mAgentRow(pAgentTable.AdditionalIDNoColumn))
                ConcatWith(mString, mLine, vbCrLf)
            End If

            ' An empty string equals Nothing in a VB string comparison, so only rows that produced
            ' some text are written; other rows keep their ID_No value.
            If mString <> Nothing Then mAgentRow(pAgentTable.ID_NoColumn) = mString.TrimEnd

        Next

    End Sub

    Private Sub ConcatWith(ByRef pString As String, ByVal pString2 As String)
        Concat(pString, pString2, Nothing)

    End Sub

    ''' <summary>
    ''' Appends pString1 and the separator only when pString1 is non-empty. A Nothing or empty
    ''' pString1 leaves pString unchanged.
    ''' </summary>
    Private Sub ConcatWith(ByRef pString As String, ByVal pString1 As String, ByVal pString2 As String)
        If pString1 <> Nothing Then pString = pString & pString1 & pString2

    End Sub

    Private Function Concat(ByVal pString1 As String, ByVal pString2 As String) As String
        Return Concat(pString1, pString2, Nothing)

    End Function

    ''' <summary>
    ''' Joins the two parts with the conjunction only when both are non-empty, since VB treats
    ''' Nothing and an empty string alike here. Otherwise it returns Nothing, which the callers then
    ''' skip. Because it uses And, both sides are always evaluated.
    ''' </summary>
    Private Function Concat(ByVal pString1 As String, ByVal pString2 As String, ByVal pConjunction As String) As String
        If pString1 <> Nothing And pString2 <> Nothing Then
            Return pString1 & pConjunction & pString2
        End If
    End Function

    ''' <summary>
    ''' Builds the receipt for one contract. A single joined lookup supplies the contract value and
    ''' number, the agent, the owner and a "parent - level - building" realty name. The payment
    ''' checks of all that contract's payments fill the detail rows. There is no Try and no NoData
    ''' check, so it returns Succeded even when there are no checks, and errors reach the Catch in
    ''' Show.
    ''' </summary>
    Private Function OpenPaymentsReceiptReport(ByVal pInfo As PaymentsReceiptReportInfo) As OpenReportReturnEnum
        Dim mContractRow As DataRow

        ' The RIGHT JOINs keep the building when it has no level or no parent building. The owner
        ' comes from the agent table joined a second time through RCON0OWN_ID.
        mContractRow = DLookUpRow("SELECT RDAT0CNT.TheValue AS ContractValue, RDAT0CNT.ContractNo AS ContractNo, " & _
        "RCON0AGN.NameA AS AgentName, RCON0AGN_1.NameA AS OwnerName, " & _
        "[RCON0BLD_1].[NameA] & "" - "" & [RCON0LVL].[NameA] & "" - "" & [RCON0BLD].[NameA] AS RealtyName " & _
        "FROM RCON0BLD AS RCON0BLD_1 RIGHT JOIN ((RCON0AGN AS RCON0AGN_1 INNER JOIN " & _
        "(RCON0LVL RIGHT JOIN RCON0BLD ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) ON " & _
        "RCON0AGN_1.ID = RCON0BLD.RCON0OWN_ID) INNER JOIN (RCON0AGN INNER JOIN RDAT0CNT ON " & _
        "RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID) ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON " & _
        "RCON0BLD_1.ID = RCON0BLD.RCON0BLD_ID" & _
        " WHERE RDAT0CNT.ID = " & PrepareValue(pInfo.ContractID))

        Dim mReport As ReportClass

        If SLConstants.IsArabic Then
            mReport = New crpPaymentsReceipt
        Else
            mReport = New crpPaymentsReceipt_English
        End If

        SetDataAdapterConnection(DataSets.daPaymentChecks)
        DataSets.dsPaymentChecks1.Clear()

        ' Extends the adapter's design-time query with an AND clause, so that query must already
        ' end in a WHERE condition. A separate adapter runs it, which leaves the command text of
        ' daPaymentChecks unchanged.
        Dim mSelectStatment As String = DataSets.daPaymentChecks.SelectCommand.CommandText & _
        " AND RDAT0PAY_ID IN (SELECT ID FROM RDAT0PAY WHERE RDAT0CNT_ID = " & PrepareValue(pInfo.ContractID) & ")"

        Dim mAdapter As New OleDb.OleDbDataAdapter(mSelectStatment, SharedLibraryResourcesManager.OleMainConnection)

        mAdapter.Fill(DataSets.dsPaymentChecks1)

        ManageReportHeaderAndPicture(mReport)
        mReport.SetDataSource(DataSets.dsPaymentChecks1)

        With mReport.ReportDefinition.Sections("PageHeader").ReportObjects
            ' The header fields come from the contract lookup and today's date. The contract value
            ' is also passed through NumberToText for its text field.
            CType(.Item("txtDate"), TextObject).Text = System.DateTime.Now.ToString(StandardDateFormat)
            CType(.Item("txtAgentName"), TextObject).Text = CType(mContractRow.Item("AgentName"), String)
            CType(.Item("txtRealty"), TextObject).Text = CType(mContractRow.Item("RealtyName"), String)
            CType(.Item("txtContractValue"), TextObject).Text = CStr(mContractRow.Item("ContractValue"))
            CType(.Item("txtContractValueAsText"), TextObject).Text = NumberToText(mContractRow.Item("ContractValue"))
            CType(.Item("txtContractNo"), TextObject).Text = CStr(mContractRow.Item("ContractNo"))
            CType(.Item("txtOwnerName"), TextObject).Text = CStr(mContractRow.Item("OwnerName"))
        End With

        ' Without checks, both the detail rows and their column header are suppressed, leaving
        ' only the contract summary.
        If Not pInfo.ShowChecks Then
            mReport.ReportDefinition.Sections("Details").SectionFormat.EnableSuppress = True

            mReport.ReportDefinition.Sections("DetailsHeader").SectionFormat.EnableSuppress = True

        End If

        crvMain.ReportSource = mReport

        Return OpenReportReturnEnum.Succeded

    End Function

    ''' <summary>
    ''' Combines the header and picture layout with the detail-field inset; here only the agents
    ''' report uses it. It should run once per report instance, because each call shrinks the fields
    ''' again.
    ''' </summary>
    Private Sub PrepareReport(ByVal pReport As ReportClass)
        ManageReportHeaderAndPicture(pReport)

        RepairDetailFieldIndentation(pReport)

    End Sub

    Private Function OpenSpendDestinationsReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim mReport As ReportClass

            SetDataAdapterConnection(DataSets.daSpendDestinations)

            DataSets.daSpendDestinations.SelectCommand.CommandText = pSelectStatment

            DataSets.DsSpendDestinations1.Clear()
            DataSets.daSpendDestinations.Fill(DataSets.DsSpendDestinations1)

            If DataSets.DsSpendDestinations1.QR_SpendDestinations.Rows.Count > 0 Then
                mReport = New ReportClass

                If SLConstants.IsArabic Then
                    mReport = New crpSpendDestinations
                Else
                    mReport = New crpSpendDestinations_English

                End If

                ManageReportHeaderAndPicture(mReport)

                mReport.SetDataSource(DataSets.DsSpendDestinations1)
                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    ''' <summary>
    ''' Moves each field in the detail sections 30 twips right and narrows it by 60, so it keeps 30
    ''' twips clear on each side of its box. For example, Left 1000 and Width 2000 become Left 1030
    ''' and Width 1940. Lines and boxes in those sections get thickness 1, and other sections are
    ''' left untouched.
    ''' </summary>
    Private Sub RepairDetailFieldIndentation(ByVal pReport As ReportClass)
        'to Get the field in the middle of its rectangle
        For Each lSection As CrystalDecisions.CrystalReports.Engine.Section In pReport.ReportDefinition.Sections

            If lSection.Kind = CrystalDecisions.Shared.AreaSectionKind.Detail Then

                For Each lObject As ReportObject In lSection.ReportObjects
                    If TypeOf lObject Is FieldObject Then
                        lObject.Left += 30
                        lObject.Width -= 60

                    ElseIf TypeOf lObject Is DrawingObject Then
                        CType(lObject, DrawingObject).LineThickness = 1

                    End If

                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Fills only the Q_Sales table of the sales dataset and passes it through PrepareQ_SalesTable
    ''' before binding, so the report sees the prepared rows. The caller's date strings are then
    ''' written into Section7.
    ''' </summary>
    Private Function OpenSalesReport(ByVal pSelectStatment As String, ByVal pFromDate As String, _
    ByVal pToDate As String) As OpenReportReturnEnum

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim mReport As ReportClass

            SetDataAdapterConnection(DataSets.daSales)

            DataSets.daSales.SelectCommand.CommandText = pSelectStatment

            DataSets.DsSales1.Clear()

            Me.DataSets.daSales.Fill(DataSets.DsSales1.Q_Sales)

            If DataSets.DsSales1.Q_Sales.Count > 0 Then

                PrepareQ_SalesTable(DataSets.DsSales1.Q_Sales)


                If SLConstants.IsArabic Then
                    mReport = New crpSales
                Else
                    mReport = New crpSales_English
                End If


                ManageReportHeaderAndPicture(mReport)

                mReport.SetDataSource(DataSets.DsSales1)

                CType(mReport.ReportDefinition.Sections.Item("Section7").ReportObjects.Item("txtFromDate"), TextObject).Text = pFromDate
                CType(mReport.ReportDefinition.Sections.Item("Section7").ReportObjects.Item("txtToDate"), TextObject).Text = pToDate

                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Uses the bad-agents adapter's own query, so no caller SQL applies, but fills the same
    ''' DsAgents1 and uses the same template as the agents report. It skips PrepareReport and the
    ''' row rewriting, so names and ID_No are bound as fetched.
    ''' </summary>
    Private Function OpenBadAgentsReport() As OpenReportReturnEnum
        Try
            Dim mReport As ReportClass

            SetDataAdapterConnection(DataSets.daBadAgents)
            DataSets.DsAgents1.Clear()
            DataSets.daBadAgents.Fill(DataSets.DsAgents1)

            If DataSets.DsAgents1.Q_Agents.Rows.Count > 0 Then

                If SLConstants.IsArabic Then
                    mReport = New crpAgentsReport
                Else
                    mReport = New crpAgentsReport_English

                End If

                ManageReportHeaderAndPicture(mReport)

                mReport.SetDataSource(DataSets.DsAgents1)

                With CType(mReport.ReportDefinition.Sections.Item("Section8").ReportObjects.Item("lblReportTitle"), TextObject)
                    .Text = SharedLibrary.SharedLibraryShared.SwitchStrings("تقرير العملاء غير الجيدين", "Inconvenient Agents Report")
                End With

                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    ''' <summary>
    ''' The basic opener shape: connect, clear, set the SQL and fill; then, when there are rows, lay
    ''' out the header and picture and bind the language template. OpenOwnersReport,
    ''' OpenSpendDestinationsReport and OpenSpendCardReport follow the same steps with their own
    ''' adapter and dataset.
    ''' </summary>
    Private Function OpenContractsReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            SetDataAdapterConnection(DataSets.daContracts)

            DataSets.DsContracts1.Clear()

            DataSets.daContracts.SelectCommand.CommandText = pSelectStatment


            DataSets.daContracts.Fill(DataSets.DsContracts1)

            If DataSets.DsContracts1.QR_Contracts.Rows.Count > 0 Then
                Dim mReport As ReportClass

                If SLConstants.IsArabic Then
                    mReport = New crpContractsReport
                Else
                    mReport = New crpContractsReport_English
                End If

                ManageReportHeaderAndPicture(mReport)

                mReport.SetDataSource(DataSets.DsContracts1)

                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' pInfo arrives as the Object passed to Show and is converted to PaymentReportInfo. Its three
    ''' totals go unchanged into the ReportFooter text objects rather than being summed from the
    ''' rows.
    ''' </summary>
    Private Function OpenPaymentsReport(ByVal pSelectStatment As String, ByVal pInfo As PaymentReportInfo) As OpenReportReturnEnum
        Try
            Dim mReport As ReportClass

            SetDataAdapterConnection(DataSets.daPayments)
            DataSets.daPayments.SelectCommand.CommandText = pSelectStatment

            DataSets.DsPayments1.Clear()
            DataSets.daPayments.Fill(DataSets.DsPayments1)

            If DataSets.DsPayments1.QR_Payments.Rows.Count > 0 Then

                If SLConstants.IsArabic Then
                    mReport = New crpPaymentsReport
                Else
                    mReport = New crpPaymentsReport_English
                End If

                ManageReportHeaderAndPicture(mReport)

                With mReport.ReportDefinition.Sections("ReportFooter")
                    CType(.ReportObjects.Item("PaidTotal"), TextObject).Text = pInfo.PaidTotal
                    CType(.ReportObjects.Item("UnPaidTotal"), TextObject).Text = pInfo.UnPaidTotal
                    CType(.ReportObjects.Item("Total"), TextObject).Text = pInfo.Total

                End With

                mReport.SetDataSource(DataSets.DsPayments1)
                crvMain.ReportSource = mReport

                Return OpenReportReturnEnum.Succeded
            Else
                Return OpenReportReturnEnum.NoData

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    Private Function OpenOwnersReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            SetDataAdapterConnection(DataSets.daOwners)
            DataSets.daOwners.SelectCommand.CommandText = pSelectStatment
            DataSets.DsOwners1.Clear()
            DataSets.daOwners.Fill(DataSets.DsOwners1)

            If DataSets.DsOwners1.QR_Owners.Rows.Count > 0 Then
                Dim mReport As ReportClass

                If SLConstants.IsArabic Then
                    mReport = New crpOwnersReport
                Else
                    mReport = New crpOwnersReport_English
                End If

                ManageReportHeaderAndPicture(mReport)

                mReport.SetDataSource(DataSets.DsOwners1)
                crvMain.ReportSource = mReport

                Return OpenReportReturnEnum.Succeded
            Else
                Return OpenReportReturnEnum.NoData
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Every opener that runs a query assigns the shared main connection before calling Fill.
    ''' DataAdapter.Fill opens a closed connection for the call and closes it again afterwards.
    ''' </summary>
    Private Sub SetDataAdapterConnection(ByVal pDataAdapter As OleDbDataAdapter)
        pDataAdapter.SelectCommand.Connection = SharedLibraryResourcesManager.OleMainConnection
    End Sub

    ''' <summary>
    ''' One template serves both buildings and lands. For lands, the building-name column label and
    ''' the title are replaced; for buildings, only the title is set. The NoData check looks at the
    ''' rows of the RCON0AGN table in DsBuildings1.
    ''' </summary>
    Private Function OpenBuildingsReport(ByVal pSelectStatment As String, ByVal pIsLand As Boolean) As OpenReportReturnEnum
        Try
            SetDataAdapterConnection(DataSets.daBuildings)
            DataSets.DsBuildings1.Clear()
            DataSets.daBuildings.SelectCommand.CommandText = pSelectStatment
            DataSets.daBuildings.Fill(DataSets.DsBuildings1)
            If DataSets.DsBuildings1.RCON0AGN.Rows.Count > 0 Then
                Dim mReport As ReportClass


                If SLConstants.IsArabic Then
                    mReport = New crpBuildingsReport
                Else
                    mReport = New crpBuildingsReport_English
                End If


                If pIsLand Then
                    CType(mReport.ReportDefinition.Sections("Section6").ReportObjects.Item("lblBuilding"), TextObject).Text = SharedLibrary.SharedLibraryShared.SwitchStrings("اسم الأرض", "Land Name")
                    CType(mReport.ReportDefinition.Sections("Section6").ReportObjects.Item("txtReportTitle"), TextObject).Text = SharedLibrary.SharedLibraryShared.SwitchStrings("تقرير الأراضي", "Lands Report")
                Else
                    CType(mReport.ReportDefinition.Sections("Section6").ReportObjects.Item("txtReportTitle"), TextObject).Text = SharedLibrary.SharedLibraryShared.SwitchStrings("تقرير الأبنية", "Buildings Report")
                End If

                ManageReportHeaderAndPicture(mReport)

                mReport.SetDataSource(DataSets.DsBuildings1)

                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    Private Function OpenFlatsReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            SetDataAdapterConnection(DataSets.daFlats)
            DataSets.DsFlats1.Clear()
            DataSets.daFlats.SelectCommand.CommandText = pSelectStatment
            DataSets.daFlats.Fill(DataSets.DsFlats1)

            If DataSets.DsFlats1.Q_Flats.Rows.Count > 0 Then

                ' Before binding, AddValueColumnToDataTable is given the BState codes 1 and 2 with
                ' their Arabic and English texts (Free, Leased) under the name FlatStatus. The
                ' offices and shops reports repeat this with OfficeStatus and ShopStatus.
                AddValueColumnToDataTable(DataSets.DsFlats1.Q_Flats, "BState", "FlatStatus", _
                New RealAndVisibleValues(1, "خالي", "Free"), _
                New RealAndVisibleValues(2, "مؤجر", "Leased"))

                Dim mReport As ReportClass

                If SLConstants.IsArabic Then
                    mReport = New crpFlatsReport
                Else
                    mReport = New crpFlatsReport_English
                End If


                ManageReportHeaderAndPicture(mReport)

                mReport.SetDataSource(DataSets.DsFlats1)

                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    Private Function OpenOfficesReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            SetDataAdapterConnection(DataSets.daOffices)
            DataSets.DsOffices1.Clear()
            DataSets.daOffices.SelectCommand.CommandText = pSelectStatment
            DataSets.daOffices.Fill(DataSets.DsOffices1)
            If DataSets.DsOffices1.Q_Offices.Rows.Count > 0 Then

                AddValueColumnToDataTable(DataSets.DsOffices1.Q_Offices, "BState", "OfficeStatus", _
                New RealAndVisibleValues(1, "خالي", "Free"), _
                New RealAndVisibleValues(2, "مؤجر", "Leased"))

                Dim mReport As ReportClass


                If SLConstants.IsArabic Then
                    mReport = New crpOfficesReport
                Else
                    mReport = New crpOfficesReport_English
                End If


                ManageReportHeaderAndPicture(mReport)
                mReport.SetDataSource(DataSets.DsOffices1)
                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    Private Function OpenShopsReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            SetDataAdapterConnection(DataSets.daShops)
            DataSets.DsShops1.Clear()
            DataSets.daShops.SelectCommand.CommandText = pSelectStatment
            DataSets.daShops.Fill(DataSets.DsShops1)

            If DataSets.DsShops1.Q_Shops.Rows.Count > 0 Then

                AddValueColumnToDataTable(DataSets.DsShops1.Q_Shops, "BState", "ShopStatus", _
                New RealAndVisibleValues(1, "خالي", "Free"), _
                New RealAndVisibleValues(2, "مؤجر", "Leased"))

                Dim mReport As New ReportClass
                If SLConstants.IsArabic Then
                    mReport = New crpShopsReport()
                Else
                    mReport = New crpShopsReport_English()
                End If

                ManageReportHeaderAndPicture(mReport)
                mReport.SetDataSource(DataSets.DsShops1)
                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    ''' <summary>
    ''' Takes its rows from the caller's DataView instead of a query. The view is copied to a table
    ''' so the report sees only the filtered and sorted rows, and the totals are computed from that
    ''' copy. daAllReceive only gets its connection, and DsAllReceives1 is only cleared.
    ''' </summary>
    Private Function OpenReceiveReport(ByVal pInfo As ReceiveReportInfo, ByVal pReceiptType As frmReceiveSpend.ReceiptType) As OpenReportReturnEnum
        Dim mNewTable As DataTable
        Try
            SetDataAdapterConnection(DataSets.daAllReceive)
            DataSets.DsAllReceives1.Clear()

            If pInfo.DataView.Count > 0 Then
                Dim mReport As ReportClass


                If SLConstants.IsArabic Then
                    mReport = New crpAllReceivesReport
                Else
                    mReport = New crpAllReceivesReport_English
                End If

                mNewTable = CopyDataViewToDataTable(pInfo.DataView)

                ' The totals, header texts and captions all edit the template before it is bound.
                ManageReportHeaderAndPicture(mReport)
                ManageAllReceiveTotals(mReport, mNewTable)
                ManageReceiveReportHeaderInfo(mReport, pInfo)
                SetReceievReportCaptions(mReport, pReceiptType)


                mReport.SetDataSource(mNewTable)

                crvMain.ReportSource = mReport


                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Copies the caller's building, agent and period strings into the Header section; unset fields
    ''' print blank.
    ''' </summary>
    Private Sub ManageReceiveReportHeaderInfo(ByVal pReport As ReportClass, ByVal pInfo As ReceiveReportInfo)
        With pReport.ReportDefinition.Sections("Header").ReportObjects
            CType(.Item("txtBuildingName"), TextObject).Text = pInfo.BuildingName
            CType(.Item("txtAgentName"), TextObject).Text = pInfo.AgentName
            CType(.Item("txtFromDate"), TextObject).Text = pInfo.FromDate
            CType(.Item("txtToDate"), TextObject).Text = pInfo.ToDate
        End With

    End Sub

    ''' <summary>
    ''' Builds the title from the type word and a fixed phrase. Arabic puts the phrase first and
    ''' joins the two without a space, while English puts the type first, giving for example "Rent
    ''' Receipts Report". Sell receipts label the name column as buyer, and rent and free receipts
    ''' label it as agent.
    ''' </summary>
    Private Sub SetReceievReportCaptions(ByVal pReport As ReportClass, ByVal pReceiptType As frmReceiveSpend.ReceiptType)
        Dim mTitle As TextObject = pReport.ReportDefinition.Sections("Header").ReportObjects.Item("Title")
        Dim mAgentTitle As TextObject = pReport.ReportDefinition.Sections("Header").ReportObjects.Item("AgentTitle")
        Dim mSuffix As String = SharedLibrary.SharedLibraryShared.SwitchStrings("كشف وصولات ال", " Receipts Report")
        Dim mTypeCaption As String
        Dim mAgentTitleCaption As String

        Select Case pReceiptType
            Case frmReceiveSpend.ReceiptType.Rent
                mTypeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("إيجار", "Rent")
                mAgentTitleCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("اسم العميل", "Agent Name")
            Case frmReceiveSpend.ReceiptType.Sell
                mTypeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("بيع", "Sell")
                mAgentTitleCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("اسم المشتري", "Buyer Name")
            Case frmReceiveSpend.ReceiptType.Free
                mTypeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("قبض", "Receive")
                mAgentTitleCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("اسم العميل", "Agent Name")
        End Select

        If SharedLibrary.SLConstants.IsArabic Then
            mTitle.Text = mSuffix & mTypeCaption
        Else
            mTitle.Text = mTypeCaption & mSuffix
        End If

        mAgentTitle.Text = mAgentTitleCaption

    End Sub


    Private Function OpenWarningCardReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            ' An empty statement keeps the adapter's built-in query.
            If pSelectStatment <> "" Then DataSets.daWarningCard.SelectCommand.CommandText = pSelectStatment
            SetDataAdapterConnection(DataSets.daWarningCard)
            DataSets.DsWarningCard1.Clear()
            DataSets.daWarningCard.Fill(DataSets.DsWarningCard1)

            If DataSets.DsWarningCard1.QR_Warning_Card.Rows.Count > 0 Then
                Dim mReport As New ReportClass
                If SLConstants.IsArabic Then
                    mReport = New crpWarningCardReport()
                Else
                    mReport = New crpWarningCardReport_English()
                End If
                ManageReportHeaderAndPicture(mReport)
                ' Runs after the fill and before binding, over the WarrentySubject column, with
                ' the parameters from GetWarningReportParameters and a dotted placeholder. The
                ' report therefore receives the rows as this call leaves them.
                eRichTextBox.FillOutParameters(DataSets.DsWarningCard1.QR_Warning_Card, _
                "WarrentySubject", GetWarningReportParameters(), "............")
                mReport.SetDataSource(DataSets.DsWarningCard1)
                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded
            Else
                Return OpenReportReturnEnum.NoData
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Public entry point that handles its own result. It copies the caller's view, fills the
    ''' period and total texts, binds, and calls ManageOpenReportResult itself. The outer Finally
    ''' restores the default cursor whether the report opened, had no data or failed.
    ''' </summary>
    Public Sub OpenBalanceCheckReport(ByVal pDataView As DataView, ByVal pInfo As frmAllReceive_Spend.BalanceCheckReportInfo)
        Try
            Dim mNewTable As DataTable

            Try
                Me.Caption = New DualStrings("تقرير كشف عام بالأموال", "Balance Report")
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim mResult As OpenReportReturnEnum

                If pDataView.Count > 0 Then
                    mNewTable = CopyDataViewToDataTable(pDataView)

                    Dim mReport As ReportClass

                    If SLConstants.IsArabic Then
                        mReport = New crpBalanceCheck
                    Else
                        mReport = New crpBalanceCheck_Englsih
                    End If

                    ManageReportHeaderAndPicture(mReport)
                    ManageTotals(mReport, pInfo)
                    mReport.SetDataSource(mNewTable)

                    crvMain.ReportSource = mReport
                    mResult = OpenReportReturnEnum.Succeded

                Else
                    mResult = OpenReportReturnEnum.NoData

                End If

                ManageOpenReportResult(mResult)

            Catch ex As Exception
                ErrorMessage(ex, True)
            End Try

        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Writes the period into Section6 and the previous, period and grand totals into Section9,
    ''' Section4 and Section7. The previous and grand totals, and their sections, are used only when
    ''' FromDate is a valid date; otherwise those sections are suppressed. Totals therefore needs at
    ''' least two entries, or three when FromDate is a date.
    ''' </summary>
    Private Sub ManageTotals(ByVal pReport As ReportClass, ByVal pInfo As frmAllReceive_Spend.BalanceCheckReportInfo)
        Try
            Dim mTotalDetails As Boolean = pInfo.FromDate <> "" AndAlso IsDate(pInfo.FromDate)
            Dim mFirstTotal As frmAllReceive_Spend.Total

            With pReport.ReportDefinition.Sections("Section6").ReportObjects

                CType(.Item("txtFromDate"), TextObject).Text = pInfo.FromDate
                CType(.Item("txtToDate"), TextObject).Text = pInfo.ToDate

            End With

            If mTotalDetails Then
                mFirstTotal = pInfo.Totals(0)

                With pReport.ReportDefinition.Sections("Section9").ReportObjects
                    CType(.Item("txtPreviousTotalDebit"), TextObject).Text = CStr(mFirstTotal.Debit)
                    CType(.Item("txtPreviousTotalCredit"), TextObject).Text = CStr(mFirstTotal.Credit)
                    CType(.Item("txtPreviousTotalBalance"), TextObject).Text = CStr(mFirstTotal.Balance)
                    ManageTotalDescription(pReport, mFirstTotal, frmAllReceive_Spend.TotalTypesEnum.PreviousTotal)
                End With

            Else
                pReport.ReportDefinition.Sections("Section9").SectionFormat.EnableSuppress = True
            End If

            mFirstTotal = pInfo.Totals(1)
            With pReport.ReportDefinition.Sections("Section4").ReportObjects
                CType(.Item("txtTotalDebit"), TextObject).Text = CStr(mFirstTotal.Debit)
                CType(.Item("txtTotalCredit"), TextObject).Text = CStr(mFirstTotal.Credit)
                CType(.Item("txtTotalBalance"), TextObject).Text = CStr(mFirstTotal.Balance)
                ManageTotalDescription(pReport, mFirstTotal, frmAllReceive_Spend.TotalTypesEnum.Total)
            End With

            If mTotalDetails Then
                mFirstTotal = pInfo.Totals(2)
                With pReport.ReportDefinition.Sections("Section7").ReportObjects
                    CType(.Item("txtGrandTotalDebit"), TextObject).Text = CStr(mFirstTotal.Debit)
                    CType(.Item("txtGrandTotalCredit"), TextObject).Text = CStr(mFirstTotal.Credit)
                    CType(.Item("txtGrandTotalBalance"), TextObject).Text = CStr(mFirstTotal.Balance)
                    ManageTotalDescription(pReport, mFirstTotal, frmAllReceive_Spend.TotalTypesEnum.GrandTotal)
                End With

            Else
                pReport.ReportDefinition.Sections("Section7").SectionFormat.EnableSuppress = True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Sub

    ''' <summary>
    ''' Labels a total by its signed balance: positive reads Credit, negative reads Debit and zero
    ''' leaves the text blank. For example, a SignedBalance of -250 prints Debit. pTotalType chooses
    ''' the section and the text object.
    ''' </summary>
    Private Sub ManageTotalDescription(ByVal pReport As ReportClass, ByVal pTotal As frmAllReceive_Spend.Total, ByVal pTotalType As frmAllReceive_Spend.TotalTypesEnum)
        Dim mTextObject As TextObject
        Try
            Select Case pTotalType
                Case frmAllReceive_Spend.TotalTypesEnum.PreviousTotal
                    mTextObject = pReport.ReportDefinition.Sections("Section9").ReportObjects.Item("txtPreviousTotalDescription")

                Case frmAllReceive_Spend.TotalTypesEnum.Total
                    mTextObject = pReport.ReportDefinition.Sections("Section4").ReportObjects.Item("txtTotalDescription")

                Case frmAllReceive_Spend.TotalTypesEnum.GrandTotal
                    mTextObject = pReport.ReportDefinition.Sections("Section7").ReportObjects.Item("txtGrandTotalDescription")

            End Select

            If pTotal.SignedBalance > 0 Then
                mTextObject.Text = SharedLibrary.SharedLibraryShared.SwitchStrings("دائن", "Credit")

            ElseIf pTotal.SignedBalance < 0 Then
                mTextObject.Text = SharedLibrary.SharedLibraryShared.SwitchStrings("مدين", "Debit")

            Else
                mTextObject.Text = ""

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Sub


    ''' <summary>
    ''' Replaces each row's NameA with the name followed by that agent's contract lines. An agent
    ''' with no contracts keeps the plain name, because appending Nothing adds nothing.
    ''' </summary>
    Private Sub AddAgentAddressToAgentNameField(ByVal pAgentsTable As DataTable)
        Dim mString As String
        Dim mRowCollection As DataRowCollection = pAgentsTable.Rows

        For lIndex As Integer = 0 To mRowCollection.Count - 1
            mString = CType(mRowCollection(lIndex).Item("NameA"), String) & GetPrepareAgentAddress(mRowCollection(lIndex).Item("ID"))
            mRowCollection(lIndex).Item("NameA") = mString
        Next

    End Sub

    ''' <summary>
    ''' Returns one line per contract, each starting with CrLf and "&gt;". Each line is built from
    ''' the parent building, floor, building, contract number and an open or closed mark in the
    ''' current language.
    ''' </summary>
    Private Function GetPrepareAgentAddress(ByVal pAgentID As Guid) As String
        Dim mDataTable As DataTable
        Dim mSelectStatment As String
        If SLConstants.IsArabic Then
            mSelectStatment = "SELECT RDAT0CNT.IsClosed, Q_BuildingInfo.ParentBuildingNameA & "" - "" & " & _
            "Q_BuildingInfo.FloorNumber & "" - "" & Q_BuildingInfo.BuildingNameA & "" عقد "" & " & _
            "RDAT0CNT.ContractNo  & "" ("" & IIF(RDAT0CNT.IsClosed, ""مغلق"",""مفتوح"") & "")"" AS PreparedAddress "

        Else

            mSelectStatment = "SELECT RDAT0CNT.IsClosed, Q_BuildingInfo.ParentBuildingNameA & "" - "" & " & _
            "Q_BuildingInfo.FloorNumber & "" - "" & Q_BuildingInfo.BuildingNameA & "" Contract "" & " & _
            "RDAT0CNT.ContractNo  & "" ("" & IIF(RDAT0CNT.IsClosed, ""closed"",""open"") & "")"" AS PreparedAddress "

        End If

        ' WHERE TRUE lets the assembled agent condition be appended with AND. Because Jet stores
        ' True as -1, sorting IsClosed DESC lists open contracts (0) before closed ones (-1), and
        ' each group is ordered by start date.
        mSelectStatment &= " FROM (RCON0AGN INNER JOIN RDAT0CNT ON RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID) INNER JOIN Q_BuildingInfo ON " & _
        "RDAT0CNT.RCON0BLD_ID = Q_BuildingInfo.BuildingID WHERE TRUE " & _
         " AND " & AssembleCondition("RCON0AGN.ID", pAgentID, ComparisonOperatorEnum.EqualTo, WildcardsEnum.None, _
         DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctMDB, DataTypeEnum.None) & " ORDER BY RDAT0CNT.IsClosed DESC, RDAT0CNT.FromDate"


        mDataTable = DlookupTable(mSelectStatment)
        Dim mReturnString As String

        For Each mRow As DataRow In mDataTable.Rows
            mReturnString &= vbCrLf & ">" & nvString(mRow.Item("PreparedAddress"))

            ' Stops after the first closed contract, so the result holds every open contract and
            ' at most one closed one. Example: open A, open B, closed C and closed D give CrLf>A,
            ' CrLf>B, CrLf>C.
            If CType(nz(mRow.Item("IsClosed")), Boolean) Then Exit For
        Next

        Return mReturnString
    End Function

    ''' <summary>
    ''' Card layout of receipts taken from the caller's view. It can double each receipt into owner
    ''' and agent copies, hides fields that free receipts do not use, and sets how many cards go on
    ''' a page. A missing or empty view gives NoData.
    ''' </summary>
    Private Function OpenReceiveCardReport(ByVal pInfo As ReceiveReportInfo, ByVal pReceiptType As frmReceiveSpend.ReceiptType) As OpenReportReturnEnum
        Try
            If Not pInfo.DataView Is Nothing AndAlso pInfo.DataView.Count > 0 Then
                Dim mReport As ReportClass

                If SLConstants.IsArabic Then
                    mReport = New crpReceiveCardReport
                Else
                    mReport = New crpReceiveCardReport_English
                End If

                ManageReportHeaderAndPicture(mReport)
                Dim mNewTable As DataTable = CopyDataViewToDataTable(pInfo.DataView)

                ' In the owner version, every row appears twice, each copy with its own
                ' ReportTitle; otherwise the second title object is collapsed to zero height.
                If pInfo.PrintOwnerVersion Then
                    mNewTable = GetPreparedReceiveTableForDualCard(mNewTable)

                Else
                    mReport.ReportDefinition.Sections("Details").ReportObjects.Item("ReportTitle2").Height = 0

                End If

                ' Zero height hides these labels in free receipts without removing them from the
                ' template.
                If pReceiptType = frmReceiveSpend.ReceiptType.Free Then

                    mReport.ReportDefinition.Sections("Details").ReportObjects.Item("lblPaymentNo").Height = 0
                    mReport.ReportDefinition.Sections("Details").ReportObjects.Item("lblContractNo").Height = 0
                    mReport.ReportDefinition.Sections("Details").ReportObjects.Item("lblOwnerName").Height = 0
                    mReport.ReportDefinition.Sections("Details").ReportObjects.Item("lblRealtyName").Height = 0

                End If

                ' OneCard adds a page break after each detail, and TwoCards fixes the detail
                ' section at 7500 twips, about 5.2 inches. ThreeCards keeps the template's own
                ' height.
                Select Case pInfo.CardsOnPage
                    Case ReceiveReportInfo.CardsOnPageEnum.OneCard
                        mReport.ReportDefinition.Sections("Details").SectionFormat.EnableNewPageAfter = True

                    Case ReceiveReportInfo.CardsOnPageEnum.TwoCards
                        mReport.ReportDefinition.Sections("Details").Height = 7500

                End Select


                SetReceiveCardReportCaptions(pInfo, mReport, pReceiptType)
                mReport.SetDataSource(mNewTable)
                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded


            Else
                Return OpenReportReturnEnum.NoData

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same title rule as the statement captions, but with a space between the parts
    ''' and a suffix chosen by IsCard. An English rent card gives "Rent Receipt", and a list gives
    ''' "Rent Statment". The agent label gets the per-type caption, colon included.
    ''' </summary>
    Private Sub SetReceiveCardReportCaptions(ByVal pInfo As ReceiveReportInfo, ByVal pReport As ReportClass, ByVal pReceiptType As frmReceiveSpend.ReceiptType)
        Dim mTitle As TextObject = pReport.ReportDefinition.Sections("Details").ReportObjects.Item("Title")
        Dim mAgentTitle As TextObject = pReport.ReportDefinition.Sections("Details").ReportObjects.Item("AgentTitle")
        Dim mSuffix As String
        Dim mTypeCaption As String
        Dim mFreeCaption As String

        Select Case pReceiptType
            Case frmReceiveSpend.ReceiptType.Rent
                mTypeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("إيجار", "Rent")
                mFreeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("اسم العميل: ", "Agent Name: ")

            Case frmReceiveSpend.ReceiptType.Sell
                mTypeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("بيع", "Sell")
                mFreeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("اسم المشتري: ", "Agent Name: ")

            Case frmReceiveSpend.ReceiptType.Free
                mTypeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("قبض", "Receive")
                mFreeCaption = SharedLibrary.SharedLibraryShared.SwitchStrings("اسم العميل: ", "Agent Name: ")

        End Select


        If pInfo.IsCard Then
            mSuffix = SharedLibrary.SharedLibraryShared.SwitchStrings("وصل ", "Receipt")
        Else
            mSuffix = SharedLibrary.SharedLibraryShared.SwitchStrings("كشف وصولات ال", "Statment")
        End If

        Dim mTitleCaption As String

        If SharedLibrary.SLConstants.IsArabic Then
            mTitleCaption = mSuffix & " " & mTypeCaption
        Else
            mTitleCaption = mTypeCaption & " " & mSuffix
        End If


        mTitle.Text = mTitleCaption
        mAgentTitle.Text = mFreeCaption

    End Sub


    Private Function OpenSpendCardReport(ByVal pSelectStatment As String) As OpenReportReturnEnum
        Try
            SetDataAdapterConnection(DataSets.daSpendCard)
            DataSets.daSpendCard.SelectCommand.CommandText = pSelectStatment
            DataSets.DsSpendCard1.Clear()
            DataSets.daSpendCard.Fill(DataSets.DsSpendCard1)


            If DataSets.DsSpendCard1.RDAT0RCV.Rows.Count > 0 Then
                Dim mReport As New ReportClass

                If SLConstants.IsArabic Then
                    mReport = New crpSpendCardReport
                Else
                    mReport = New crpSpendCardReport_English
                End If

                ManageReportHeaderAndPicture(mReport)
                mReport.SetDataSource(DataSets.DsSpendCard1)
                crvMain.ReportSource = mReport
                Return OpenReportReturnEnum.Succeded

            Else
                Return OpenReportReturnEnum.NoData

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function


    ''' <summary>
    ''' Unlike the Open* functions, this one handles no data itself: it shows the message, disposes
    ''' the form and returns False. True means the report is bound, and the caller still has to show
    ''' the form. An exception returns False without disposing.
    ''' </summary>
    Public Function OpenAllSpendReport(ByVal pDataView As DataView, ByVal pBuildingName As String, ByVal pFromDate As String, _
    ByVal pToDate As String) As Boolean
        Try
            If pDataView.Count > 0 Then
                Dim mNewTable As DataTable = CopyDataViewToDataTable(pDataView)
                Dim mReport As ReportClass
                If SLConstants.IsArabic Then
                    mReport = New crpAllSpendReport
                Else
                    mReport = New crpAllSpendReport_English
                End If

                ManageReportHeaderAndPicture(mReport)

                CType(mReport.ReportDefinition.Sections("Section6").ReportObjects.Item("txtBuildingName"), TextObject).Text = pBuildingName
                CType(mReport.ReportDefinition.Sections("Section6").ReportObjects.Item("txtFromDate"), TextObject).Text = pFromDate
                CType(mReport.ReportDefinition.Sections("Section6").ReportObjects.Item("txtToDate"), TextObject).Text = pToDate

                mReport.SetDataSource(mNewTable)
                crvMain.ReportSource = mReport
                Return True

            Else
                MsgBoxEx("لا يوجد معلومات للعرض في التقرير", "There is no data in the report", MsgBoxStyle.Information)
                Me.Dispose()
                Return False

            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Routes by IsCard. An exception escaping either opener gives the default Failed.
    ''' </summary>
    Private Function ManageOpeningReceiptReport(ByVal pInfo As ReceiveReportInfo, ByVal pReceiptType As frmReceiveSpend.ReceiptType) As OpenReportReturnEnum
        Try
            If pInfo.IsCard Then
                Return OpenReceiveCardReport(pInfo, pReceiptType)

            Else
                Return OpenReceiveReport(pInfo, pReceiptType)

            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Doubles the rows for the owner and agent copies. Each source row is written first as the
    ''' owner version and then as the agent version, so R1, R2 become R1 owner, R1 agent, R2 owner,
    ''' R2 agent. Each time, the title is written into the source row and its ItemArray is copied.
    ''' </summary>
    Private Function GetPreparedReceiveTableForDualCard(ByVal pDataTable As DataTable) As DataTable
        Dim mNewTable As DataTable
        Dim mNewRows As DataRowCollection
        Dim mIndex As Integer
        Dim mCopyIndex As Integer
        Dim mTitle As String
        Dim mTitleColumn As Integer
        Dim mRow As DataRow
        Dim mRows As DataRowCollection = pDataTable.Rows
        Dim mLastIndex As Integer = mRows.Count - 1

        ' The column is added before Clone so the new table's schema includes it.
        mTitleColumn = pDataTable.Columns.IndexOf("ReportTitle")
        If mTitleColumn = -1 Then
            pDataTable.Columns.Add("ReportTitle", GetType(String))
            mTitleColumn = pDataTable.Columns.IndexOf("ReportTitle")
        End If

        mNewTable = pDataTable.Clone()
        mNewRows = mNewTable.Rows

        ' mIndex advances only after the second copy, so each row is visited twice. An empty table
        ' returns an empty clone.
        Do While mIndex <= mLastIndex
            mRow = mRows(mIndex)

            If mCopyIndex = 0 Then
                mTitle = SwitchStrings("نسخة المالك", "Owner Version")
                mCopyIndex = 1
            Else
                mTitle = SwitchStrings("نسخة العميل", "Agent Version")
                mIndex += 1
                mCopyIndex = 0
            End If

            mRow(mTitleColumn) = mTitle
            mNewRows.Add(mRow.ItemArray)
        Loop

        ' The source table loses its ReportTitle column on return, even if it already had one.
        pDataTable.Columns.Remove("ReportTitle")

        Return mNewTable
    End Function

    ''' <summary>
    ''' Sums TheValue over all rows, over the unpaid rows (IsPaid = 0) and over the rest. A null
    ''' Compute result, when no rows match, becomes 0, and each sum is rounded to three decimals and
    ''' written into Section4. Example: 100 paid and 50.1234 unpaid give 150.123, 100 and 50.123.
    ''' </summary>
    Private Sub ManageAllReceiveTotals(ByVal pReport As ReportClass, ByVal pDataTable As DataTable)
        Dim mReportObjects As ReportObjects
        Dim mTextObject As TextObject
        Dim mSumPaid As Double
        Dim mSumUnPaid As Double
        Dim mSumTotal As Double = nvDouble(pDataTable.Compute("SUM(TheValue)", ""), 0)

        mSumUnPaid = nvDouble(pDataTable.Compute("SUM(TheValue)", "IsPaid = 0"), 0)
        mSumPaid = nvDouble(pDataTable.Compute("SUM(TheValue)", "IsPaid <> 0"), 0)

        mReportObjects = pReport.ReportDefinition.Sections(4).ReportObjects

        With pReport.ReportDefinition.Sections("Section4").ReportObjects
            mTextObject = .Item("txtSumTotal")
            mTextObject.Text = CStr(Math.Round(mSumTotal, 3))

            mTextObject = .Item("txtSumPaid")
            mTextObject.Text = CStr(Math.Round(mSumPaid, 3))

            mTextObject = .Item("txtSumUnPaid")
            mTextObject.Text = CStr(Math.Round(mSumUnPaid, 3))
        End With

    End Sub

    ''' <summary>
    ''' Options for receipt reports. The constructor sets the view, the page layout and the flags,
    ''' while AgentName, BuildingName and the dates are assigned separately and printed only by the
    ''' statement report.
    ''' </summary>
    Public Structure ReceiveReportInfo
        Public QueryStatment As String
        Public CardsOnPage As CardsOnPageEnum
        Public PrintOwnerVersion As Boolean
        Public IsCard As Boolean
        Public DataView As DataView
        Public AgentName As String
        Public BuildingName As String
        Public FromDate As String
        Public ToDate As String


        Public Enum CardsOnPageEnum
            OneCard
            TwoCards
            ThreeCards
        End Enum

        Public Sub New(ByVal pQueryStatment As String, ByVal pDataView As DataView, ByVal pCardsOnPage As CardsOnPageEnum, _
        ByVal pOwnerVersion As Boolean, ByVal pIsCard As Boolean)
            QueryStatment = pQueryStatment
            DataView = pDataView
            CardsOnPage = pCardsOnPage
            PrintOwnerVersion = pOwnerVersion
            IsCard = pIsCard

        End Sub
    End Structure

    ''' <summary>
    ''' Period passed to the sales report through the pAdditionalInformation argument of Show; the
    ''' strings are printed unchanged.
    ''' </summary>
    Public Structure FromDateToDate
        Public FromDate As String
        Public ToDate As String

        Public Sub New(ByVal pFromDate As String, ByVal pToDate As String)
            FromDate = pFromDate
            ToDate = pToDate

        End Sub
    End Structure
    ''' <summary>
    ''' Options for the payments receipt: the contract whose details and checks are printed, and
    ''' whether the checks section is shown.
    ''' </summary>
    Public Structure PaymentsReceiptReportInfo
        Public ContractID As Guid
        Public ShowChecks As Boolean

        Public Sub New(ByVal pContractID As Guid, ByVal pShowChecks As Boolean)
            ContractID = pContractID
            ShowChecks = pShowChecks

        End Sub
    End Structure

    ''' <summary>
    ''' Failed must stay the first member, value 0. An opener that lands in its Catch returns that
    ''' default value, and ManageOpenReportResult then disposes the form unshown.
    ''' </summary>
    Private Enum OpenReportReturnEnum
        Failed
        Succeded
        NoData
    End Enum

#End Region

End Class
