' Lists, in a read-only two-column grid, the placeholders a user can put in each kind of document
' template. Each row pairs a caption with the text that stands for that value in the template
' file. Picking a template in the combo box rebuilds the shared table through FillParameters. The
' copy button puts every placeholder on the clipboard, one per line. The constructor must create
' the table before it selects the first combo item, because that selection is what first fills it.
Imports SharedLibrary.SharedLibraryShared

Partial Public Class frmTemplateParametersInfo

    ''' <summary>
    ''' Builds the table and the grid style, then selects the first template. The table has to exist
    ''' before the selection, since the selection handler writes into it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        gDataTable = New DataTable
        gDataTable.Columns.Add("Name", GetType(String))
        gDataTable.Columns.Add("Value", GetType(String))
        ' Blocking delete, edit and add on the default view makes the grid read-only. Rows added
        ' straight to the table by FillParameters still show through the view.
        gDataTable.DefaultView.AllowDelete = False
        gDataTable.DefaultView.AllowEdit = False
        gDataTable.DefaultView.AllowNew = False

        ' A custom table style sets the header text and widths that the grid would not give when
        ' it binds to the view on its own.
        Dim lDataGridTableStyle As New DataGridTableStyle
        Dim lDataGridTextBoxColumn As DataGridTextBoxColumn
        lDataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim lDataGridTextBoxColumn1 As New DataGridTextBoxColumn
        ' Each header and caption passes an Arabic and an English text to SwitchStrings, so the
        ' grid follows the interface language.
        lDataGridTextBoxColumn.HeaderText = SwitchStrings("المتحول", "Variable")
        lDataGridTextBoxColumn.MappingName = "Name"
        lDataGridTextBoxColumn.Width = 100
        lDataGridTextBoxColumn1.HeaderText = SwitchStrings("الاسم في الملف", "Name in the file")
        lDataGridTextBoxColumn1.MappingName = "Value"
        lDataGridTextBoxColumn1.Width = 150

        ' The style's colors are copied from the grid so that putting the style in place does not
        ' change how the grid looks.
        lDataGridTableStyle.AlternatingBackColor = dgMain.AlternatingBackColor
        lDataGridTableStyle.BackColor = dgMain.BackColor
        With lDataGridTableStyle.GridColumnStyles
            .Add(lDataGridTextBoxColumn)
            .Add(lDataGridTextBoxColumn1)
        End With

        ' Moving from no selection to index 0 raises SelectedIndexChanged, which runs
        ' FillParameters and fills gDataTable before the grid binds to it.
        cboTemplates.SelectedIndex = 0

        dgMain.DataSource = gDataTable.DefaultView
        ' Clearing first leaves the new style as the only one, so it is the one the grid uses.
        dgMain.TableStyles.Clear()
        dgMain.TableStyles.Add(lDataGridTableStyle)

    End Sub

    ''' <summary>
    ''' Template kinds that FillParameters knows. The combo box handler only picks RentContract,
    ''' Document or RentReceipt.
    ''' </summary>
    Private Enum TemplateType
        RentContract
        SellContract
        Alienation
        RentReceipt
        Document
    End Enum

    ''' <summary>
    ''' Shared by the constructor, FillParameters and the copy button. It holds one row per
    ''' placeholder, with the caption in Name and the file text in Value.
    ''' </summary>
    Private gDataTable As DataTable
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Combo positions do not follow enum order: position 1 maps to Document and position 2 to
    ''' RentReceipt.
    ''' </summary>
    Private Sub cboTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTemplates.SelectedIndexChanged
        Dim lTemplateType As TemplateType
        Select Case cboTemplates.SelectedIndex
            Case 0 : lTemplateType = TemplateType.RentContract
            Case 1 : lTemplateType = TemplateType.Document
            Case 2 : lTemplateType = TemplateType.RentReceipt
        End Select
        FillParameters(lTemplateType)
    End Sub

    ''' <summary>
    ''' Replaces every row with the placeholders for the chosen template, with painting switched off
    ''' while it works.
    ''' </summary>
    Private Sub FillParameters(ByVal pTemplateType As TemplateType)
        Try
            ' Painting is switched off during the many single-row adds. The Finally block turns it
            ' back on even when the method leaves early or fails.
            SetRedraw(dgMain, False)
            gDataTable.Clear()
            With gDataTable.Rows
                Select Case pTemplateType
                    Case TemplateType.RentContract
                        ' Two-value Rows.Add fills columns in order, so the first value goes to
                        ' Name (caption) and the second to Value (file text).
                        .Add(SwitchStrings("رقم العقد", "Contract No."), "ContractNo")
                        .Add(SwitchStrings("تاريخ العقد", "Contract date"), "ContractDate")
                        .Add(SwitchStrings("تاريخ بداية العقد", "Contract start date"), "ContractFromDate")
                        .Add(SwitchStrings("تاريخ نهاية العقد", "Contract end date"), "ContractToDate")
                        .Add(SwitchStrings("يوم العقد", "Contract day"), "ContractDay")
                        .Add(SwitchStrings("مدة العقد", "Contract period"), "ContractPeriod")
                        .Add(SwitchStrings("القيمة", "Value"), "TheValue")
                        .Add(SwitchStrings("الدفعة الشهرية", "Monthly payment"), "MonthlyValue")
                        .Add(SwitchStrings("الاستخدام", "Usage"), "Usage")
                        .Add(SwitchStrings("الملاحظات", "Remarks"), "Remarks")

                        ' It gets the same row collection, so any rows it adds appear here among
                        ' the contract rows, and the bracket loop below wraps them too.
                        AddAgentParameterCaptions(gDataTable.Rows)

                        .Add(SwitchStrings("اسم الكفيل", "Sponsor name"), "SponsorName")
                        .Add(SwitchStrings("رقم بطاقة الكفيل", "Sponsor ID No."), "SponsorIDNo")
                        .Add(SwitchStrings("موبايل الكفيل", "Sponsor mobile phone"), "SponsorMobilePhone")
                        .Add(SwitchStrings("هاتف منزل الكفيل", "Sponsor home phone"), "SponsorHomePhone")
                        .Add(SwitchStrings("هاتف عمل الكفيل", "Sponsor work phone"), "SponsorWorkPhone")
                        .Add(SwitchStrings("فاكس الكفيل", "Sponsor fax"), "SponsorFax")
                        .Add(SwitchStrings("عنوان الكفيل", "Sponsor address"), "SponsorAddress")

                        .Add(SwitchStrings("رقم العقار", "Realty No."), "RealtyNo")
                        .Add(SwitchStrings("اسم العقار", "Realty name"), "RealtyName")
                        .Add(SwitchStrings("مساحة العقار", "Realty area"), "RealtyArea")
                        .Add(SwitchStrings("دور العقار", "Realty floor"), "RealtyFloor")

                        .Add(SwitchStrings("رقم البناء", "Building No."), "BuildingNo")
                        .Add(SwitchStrings("اسم البناء", "Building name"), "BuildingName")
                        .Add(SwitchStrings("عنوان البناء", "Building address"), "BuildingAddress")
                        .Add(SwitchStrings("مساحة البناء", "Building area"), "BuildingArea")
                        .Add(SwitchStrings("موقع البناء", "Building site"), "BuildingSite")
                        .Add(SwitchStrings("إطلالة البناء", "Building view"), "BuildingView")
                        .Add(SwitchStrings("رقم تسجيل البناء", "Building registeration code"), "RegCode")
                        .Add(SwitchStrings("عدد الأدوار", "Building floors"), "BuildingFloorsCount")
                        .Add(SwitchStrings("رقم عداد الماء", "Water gauge No."), "BuildingWaterGaugeNo")
                        .Add(SwitchStrings("رقم عداد الكهرباء", "Electricity gauge No."), "BuildingElectricityGaugeNo")
                        .Add(SwitchStrings("رقم مقسم الهاتف", "Phone exchange No."), "BuildingPhoneExchangeNo")

                        .Add(SwitchStrings("اسم المالك", "Owner name"), "OwnerName")
                        .Add(SwitchStrings("عنوان المالك", "Owner address"), "OwnerAddress")
                        .Add(SwitchStrings("جنسية المالك", "Owner nationality"), "OwnerNationality")
                        .Add(SwitchStrings("نوع الملكية", "Ownership type"), "OwnershipType")

                        .Add(SwitchStrings("اسم الموكل", "Delegate name"), "DelegateName")
                    Case TemplateType.Document
                        .Add(SwitchStrings("رقم الوثيقة", "Document No."), "DocumentNo")
                        .Add(SwitchStrings("تاريخ الوثيقة", "Document date"), "DocumentDate")

                        .Add(SwitchStrings("رقم العقد", "Contarct No."), "ContractNo")
                        .Add(SwitchStrings("تاريخ بداية العقد", "Contract start date"), "ContractFromDate")
                        .Add(SwitchStrings("تاريخ نهاية العقد", "Contract end date"), "ContractToDate")

                        .Add(SwitchStrings("القيمة", "Value"), "ContractValue")
                        .Add(SwitchStrings("تفقيط القيمة", "Value as text"), "ContractValueAsText")

                        AddAgentParameterCaptions(gDataTable.Rows)

                        .Add(SwitchStrings("رقم تسجيل العقار", "Realty registeration code"), "RealtyRegCode")
                        .Add(SwitchStrings("اسم العقار", "Realty name"), "RealtyName")
                        .Add(SwitchStrings("عنوان العقار", "Realty address"), "RealtyAddress")
                        .Add(SwitchStrings("مساحة العقار", "Realty area"), "RealtyArea")
                        .Add(SwitchStrings("موقع العقار", "Realty site"), "RealtySite")
                        .Add(SwitchStrings("إطلالة العقار", "Realty view"), "RealtyView")
                        .Add(SwitchStrings("دور العقار", "Realty floor"), "RealtyFloor")

                        .Add(SwitchStrings("رقم الشيك", "Check No."), "CheckNo")
                        .Add(SwitchStrings("اسم البنك", "Bank name"), "BankName")
                        Dim lId As Integer
                        For lId = 1 To 10
                            ' Adds ten numbered custom fields. For example, lId = 3 gives the
                            ' caption "Custom field 3" and the value "CustomField3", which later
                            ' becomes "<CustomField3>".
                            .Add(SwitchStrings("حقل مخصص ", "Custom field ") & lId, "CustomField" & lId)
                        Next
                    Case TemplateType.RentReceipt
                        ' Receipt templates use numbered #n# tokens rather than names. #17# comes
                        ' right after #5#, so the list is not in token order.
                        .Add(SwitchStrings("رقم العقد", "Contract No."), "#1#")
                        .Add(SwitchStrings("رقم الوصل", "Receipt No."), "#2#")
                        .Add(SwitchStrings("تاريخ الوصل", "Receipt date"), "#3#")
                        .Add(SwitchStrings("قيمة الدفعة", "Payment value"), "#4#")
                        .Add(SwitchStrings("المبلغ المدفوع", "Receipt value"), "#5#")
                        .Add(SwitchStrings("تفقيط المبلغ المدفوع", "Receipt value as text"), "#17#")
                        .Add(SwitchStrings("اسم العميل", "Agent name"), "#6#")
                        .Add(SwitchStrings("الوصف", "Description"), "#7#")
                        .Add(SwitchStrings("اسم البناء", "Building name"), "#8#")
                        .Add(SwitchStrings("الدور", "Floor"), "#9#")
                        .Add(SwitchStrings("رقم العقار", "Realty No."), "#10#")
                        .Add(SwitchStrings("رقم الدفعة", "Payment No."), "#11#")
                        .Add(SwitchStrings("من تاريخ", "From date"), "#12#")
                        .Add(SwitchStrings("إلى تاريخ", "To date"), "#13#")
                        .Add(SwitchStrings("طريقة الدفع", "Payment type"), "#14#")
                        .Add(SwitchStrings("رقم الشيك", "Check No."), "#15#")
                        .Add(SwitchStrings("اسم البنك", "Bank name"), "#16#")
                        ' Leaving here skips the bracket loop, so receipt tokens keep their #n#
                        ' form. The Finally block still turns painting back on.
                        Exit Sub
                End Select
                ' Wraps each named placeholder in angle brackets, e.g. "ContractNo" becomes
                ' "<ContractNo>". This bracketed form is what the grid shows and what the copy
                ' button copies.
                For Each lDataRow As DataRow In gDataTable.Rows
                    lDataRow!Value = "<" & CStr(lDataRow!Value) & ">"
                Next
            End With
        Finally
            SetRedraw(dgMain, True)
            ' Refresh repaints the grid once with the finished rows after painting is turned back
            ' on.
            dgMain.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Joins the Value column in row order, putting a carriage-return/line-feed pair after each
    ''' value. For example, two rows give "&lt;DocumentNo&gt;", a line break,
    ''' "&lt;DocumentDate&gt;", and a final line break.
    ''' </summary>
    Private Sub btnCpoy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCpoy.Click
        Dim lText As String
        For Each lDataRow As DataRow In gDataTable.Rows
            lText = lText & CStr(lDataRow!Value) & ControlChars.NewLine
        Next
        ' Passing True asks for the text to stay on the clipboard after the application exits.
        System.Windows.Forms.Clipboard.SetDataObject(lText, True)
    End Sub
End Class
