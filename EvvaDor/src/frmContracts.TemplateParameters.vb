' Fills a contract template and supports the contract form around it.
' AssembleContractParametersValues reads the selected realty, its parent building, the owner and
' the agent from the database and from the form's controls. It turns them into a list of named
' TextParameter values. AssignContractFileParameters then replaces each parameter's prepared name
' in rtbContract, putting a fill-in line where a value is empty. The same partial class also
' derives the contract period text, looks up rows by ID, opens the receipt dialog for the selected
' payment and validates the form's entries in a fixed order.
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryData.DBConnectionData
Imports SharedLibrary.UsersData
Imports SharedLibrary.FormsShared
Imports SharedLibrary.ShowForm
Imports SharedLibrary.ControlsHelperLib
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared


Partial Public Class frmContracts
    Inherits MRForm

#Region "Report Data"


    ''' <summary>
    ''' Assembles the contract parameters values.
    ''' </summary>
    Private Function AssembleContractParametersValues() As ArrayList

        Try


            ' row is the selected realty; drParent is the building it belongs to, and most
            ' building-level parameters below prefer drParent and fall back to row when there is
            ' no parent.
            Dim row, drParent, drOwner As DataRow
            Dim columnsJoin As String

            row = GetBuildingInfoRow(CType(gidRCON0BLD_ID.Value, Guid))

            ' The realty row's own RCON0BLD_ID column points at its parent building; when that ID
            ' is void, GetParentBuildingInfoRow returns Nothing and drParent stays Nothing.
            drParent = GetParentBuildingInfoRow(nz(row("RCON0BLD_ID")))

            ' Owners are read from the same RCON0AGN table as agents; see GetOwnerInfo.
            drOwner = GetOwnerInfo(CType(row("RCON0OWN_ID"), Guid))

            Dim col As New ArrayList

            Dim lvAgentID As Guid = CType(cboRCON0AGN_ID.Value, Guid)

            'Fill Agent Parameters
            AddAgentParameters(col, lvAgentID)

            'Fill Parent Building Parameters For Realty Contract Type
            'and if the realty has no parent, uses the realty's own data
            If Not (drParent Is Nothing) Then

                col.Add(New TextParameter("BuildingAddress", nvString(drParent("Address"), "")))

            Else

                col.Add(New TextParameter("BuildingAddress", nvString(row("Address"), "")))

            End If

            'Fill number of floors
            Dim lvBuildingID As Guid

            If Not (drParent Is Nothing) Then

                ' The floor count below is taken for the parent building when there is one, so a
                ' unit inside a building reports the building's floors.
                lvBuildingID = nz(drParent("ID"))

            Else

                lvBuildingID = nz(row("ID"))

            End If

            ' Counts RCON0LVL rows linked to the building; a building with no level rows gives
            ' "0".
            col.Add(New TextParameter("BuildingFloorsCount", CType(nvInteger(DLookUp("SELECT COUNT(*) FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(lvBuildingID))), String)))

            Dim lvRealtyNameParent As String
            Dim lvRealtySite As String

            If Not (drParent Is Nothing) Then

                lvRealtyNameParent = nvString(drParent("NameA"), "")

            Else

                lvRealtyNameParent = nvString(row("NameA"), "")

            End If


            col.Add(New TextParameter("RealtyNo", nvString(row("Code"))))
            col.Add(New TextParameter("RealtyName", nvString(row("NameA"))))
            col.Add(New TextParameter("RealtyArea", nvString(row("Area"))))
            col.Add(New TextParameter("RealtyFloor", GetRealtyFloortName(CType(row("ID"), Guid))))
            col.Add(New TextParameter("BuildingName", lvRealtyNameParent))
            If Not (drParent Is Nothing) Then
                col.Add(New TextParameter("BuildingNo", nvString(drParent("Code"), "")))
            Else
                col.Add(New TextParameter("BuildingNo", nvString(row("Code"), "")))
            End If

            ' The contract date is the moment the template is filled, not a date typed on the
            ' form; ContractDay is its weekday name in the user's default culture.
            Dim ContractDate As Date = Date.Now()
            col.Add(New TextParameter("ContractDate", ContractDate.ToString(mdlShared.StandardDateFormat)))
            col.Add(New TextParameter("ContractDay", ContractDate.ToString("dddd", GetUserDefaultCultureInfo())))
            col.Add(New TextParameter("ContractFromDate", txtFromDate.Text))
            col.Add(New TextParameter("ContractNo", txtContractNo.Text))
            col.Add(New TextParameter("ContractPeriod", txtPeriod.Text))
            col.Add(New TextParameter("TheValue", txtTheValue.Text))
            ' When the value is numeric, a second TheValue entry holding the value in words is
            ' appended after the plain one.
            If IsNumeric(txtTheValue.Text) Then
                col.Add(New TextParameter("TheValue", NumberToText(txtTheValue.Text)))
            End If

            col.Add(New TextParameter("ContractToDate", txtToDate.Text))

            'fill owner parameters

            col.Add(New TextParameter("OwnerAddress", nvString(drOwner("Address"), "")))
            col.Add(New TextParameter("OwnerName", nvString(drOwner("NameA"), "")))

            Dim nationality As String = nvString(DLookUp("SELECT NameA FROM RCON0NAT WHERE ID = " & PrepareValue(drOwner("RCON0NAT_ID"))))

            col.Add(New TextParameter("OwnerNationality", nationality))

            'fill usage
            col.Add(New TextParameter("Usage", IIf(cboUsage.Text <> vbNullString, cboUsage.Text, "          ")))

            Dim lvMontlyRent As String = lblMonthlyRent.Text

            ' The monthly rent label's first and last characters are stripped, e.g. "(1500)"
            ' becomes "1500"; the label text needs at least two characters when not empty.
            If lvMontlyRent <> vbNullString Then

                lvMontlyRent = lvMontlyRent.Remove(0, 1)
                lvMontlyRent = lvMontlyRent.Remove(lvMontlyRent.Length - 1, 1)

            End If

            col.Add(New TextParameter("MonthlyValue", lvMontlyRent))

            'remarks
            col.Add(New TextParameter("Remarks", txtRemarks.Text))

            'add building registration code

            columnsJoin = nvString(row("RegCode"))

            ' The realty's own registration code wins; the parent's code is used only when the
            ' realty has none and a parent exists.
            If (columnsJoin = vbNullString) AndAlso (Not drParent Is Nothing) Then

                columnsJoin = nvString(drParent("RegCode"))

            End If

            col.Add(New TextParameter("RegCode", columnsJoin))

            'add area
            col.Add(New TextParameter("BuildingArea", nvString(row("Area"))))

            Dim lvSiteID As Object

            If Not (drParent Is Nothing) Then

                lvSiteID = drParent("RCON0SIT_ID")

            Else

                lvSiteID = row("RCON0SIT_ID")

            End If

            ' When the site ID is void, lvRealtySite stays Nothing, and PrepareParameterValue
            ' later treats Nothing like an empty string and writes the underscore line.
            If Not IsVoid(lvSiteID) Then

                lvRealtySite = CStr(DLookUp("SELECT NameA FROM RCON0SIT WHERE ID = " & PrepareValue(lvSiteID)))

            End If

            col.Add(New TextParameter("BuildingSite", lvRealtySite))

            col.Add(New TextParameter("BuildingView", GetBuildingView(CType(gidRCON0BLD_ID.Value, Guid))))

            'add water gauge
            col.Add(New TextParameter("BuildingWaterGaugeNo", nvString(row("WaterGaugeNo"))))

            'add electricity gauge
            col.Add(New TextParameter("BuildingElectricityGaugeNo", nvString(row("ElectricityGaugeNo"))))

            'add phone exchange

            col.Add(New TextParameter("BuildingPhoneExchangeNo", nvString(row("PhoneExchangeNo"))))

            'add sponsor data
            Dim sponsor As DataRow = DLookUpRow("SELECT * FROM RCON0AGN WHERE ID = " & PrepareValue(lvAgentID))

            col.Add(New TextParameter("SponsorName", nvString(sponsor("SPN_Name"))))
            col.Add(New TextParameter("SponsorIDNo", nvString(sponsor("SPN_ID_NO"))))
            col.Add(New TextParameter("SponsorMobilePhone", nvString(sponsor("SPN_Mobile"))))
            col.Add(New TextParameter("SponsorHomePhone", nvString(sponsor("SPN_Phone1"))))
            col.Add(New TextParameter("SponsorWorkPhone", nvString(sponsor("SPN_Phone2"))))
            col.Add(New TextParameter("SponsorFax", nvString(sponsor("SPN_Fax"))))
            col.Add(New TextParameter("SponsorAddress", nvString(sponsor("SPN_Address"))))

            'add ownerhip type

            col.Add(New TextParameter("OwnershipType", cboOwnerShipType.Text))

            'add delegate data
            col.Add(New TextParameter("DelegateName", txtDelegate.Text))

            ' On any exception the error is reported and the function falls out of the Try, so
            ' callers receive Nothing instead of a list.
            Return col

        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Gets the contract period.
    ''' </summary>
    Private Function GetContractPeriod() As String


        Try

            ' Returns an empty string unless both date boxes hold valid dates.
            If Not IsDate(txtFromDate.Text) OrElse Not IsDate(txtToDate.Text) Then Return ""

            Dim lvFromDate As Date = CDate(txtFromDate.Text)
            Dim lvToDate As Date = CDate(txtToDate.Text)

            ' A period that is zero or negative returns an error sentence instead of a period, so
            ' callers showing the result display the error text.
            If lvFromDate >= lvToDate Then Return "خطأ: تاريخ نهاية العقد أصغر أو يساوي تاريخ بدايته"

            Dim lvPeriod As DatePeriod = SubtractDates(lvFromDate, lvToDate, True)

            Dim lvYearText As String
            Dim lvMonthText As String
            Dim lvDayText As String

            ' Each unit uses the first text of its SwitchStrings pair or the second: 1 and 2 have
            ' their own phrases, 3 to 10 use the plural noun, and above 10 use the form counted in
            ' the singular, e.g. 12 years gives the number words plus "سنة".
            If lvPeriod.Years > 0 Then

                Select Case lvPeriod.Years

                    Case 1
                        lvYearText = SwitchStrings("سنة واحدة", "one year")
                    Case 2
                        lvYearText = SwitchStrings("سنتان", "two years")
                    Case Else
                        lvYearText = NumberToText(lvPeriod.Years)
                        If lvPeriod.Years > 10 Then
                            lvYearText &= " " & SwitchStrings("سنة", "years")
                        Else
                            lvYearText &= " " & SwitchStrings("سنوات", "years")
                        End If

                End Select

            End If

            ' Months follow the same 1, 2, 3–10 and over-10 rules as years; a zero count leaves
            ' lvMonthText as Nothing.
            If lvPeriod.Months > 0 Then

                Select Case lvPeriod.Months

                    Case 1
                        lvMonthText = SwitchStrings("شهر واحد", "one month")
                    Case 2
                        lvMonthText = SwitchStrings("شهران", "two months")
                    Case Else
                        lvMonthText = NumberToText(lvPeriod.Months)
                        If lvPeriod.Months > 10 Then
                            lvMonthText &= " " & SwitchStrings("شهراً", "months")
                        Else
                            lvMonthText &= " " & SwitchStrings("أشهر", "months")
                        End If

                End Select

            End If

            ' Days follow the same rules; zero days leave lvDayText as Nothing.
            If lvPeriod.Days > 0 Then

                Select Case lvPeriod.Days

                    Case 1
                        lvDayText = SwitchStrings("يوم واحد", "one day")
                    Case 2
                        lvDayText = SwitchStrings("يومان", "two days")
                    Case Else
                        lvDayText = NumberToText(lvPeriod.Days)
                        If lvPeriod.Days > 10 Then
                            lvDayText &= " " & SwitchStrings("يوماً", "days")
                        Else
                            lvDayText &= " " & SwitchStrings("أيام", "days")
                        End If

                End Select

            End If

            Dim lvReturn As String

            ' Unset parts are Nothing, which VB compares equal to "", so they are skipped; each
            ' present year or month part gets a trailing separator, e.g. 1 year, 3 months, 0 days
            ' builds "one year and <words for 3> months and ".
            lvReturn = IIf(lvYearText <> "", lvYearText & SwitchStrings(" و ", " and "), "") & _
                        IIf(lvMonthText <> "", lvMonthText & SwitchStrings(" و ", " and "), "") & lvDayText

            Dim lvSeparator As String = SwitchStrings(" و ", " and ")

            ' Trims the separator left behind when the day part is empty, so the example above
            ' ends as "one year and <words for 3> months".
            If lvReturn <> "" AndAlso lvReturn.EndsWith(lvSeparator, StringComparison.Ordinal) Then

                lvReturn = lvReturn.Substring(0, lvReturn.Length - lvSeparator.Length)


            End If

            Return lvReturn


        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Gets the data row for an agent ID.
    ''' </summary>
    Private Function GetAgentInfoRow(ByVal pAgentID As Guid) As DataRow

        Try

            If Not IsVoid(pAgentID) Then

                ' Returns Nothing for a void ID, and also after reporting an exception.
                Return DLookUpRow("SELECT * FROM RCON0AGN WHERE ID = " & PrepareValue((pAgentID), ConditionTargetEnum.ctMDB))

            End If



        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Gets the data row for a building ID.
    ''' </summary>
    Private Function GetBuildingInfoRow(ByVal pBuildingID As Guid) As DataRow

        Try

            If Not IsVoid(pBuildingID) Then

                ' Looks the building up by its own ID; a void ID or a failed lookup yields
                ' Nothing, which AssembleContractParametersValues does not guard against before
                ' reading row.
                Return DLookUpRow("SELECT * FROM RCON0BLD WHERE ID = " & _
                                  PrepareValue(pBuildingID, ConditionTargetEnum.ctMDB))


            End If

        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Gets the data row for a parent ID.
    ''' </summary>
    Private Function GetParentBuildingInfoRow(ByVal pParentBuildingID As Guid) As DataRow

        Try

            If Not IsVoid(pParentBuildingID) Then

                ' Same query as GetBuildingInfoRow; a void parent ID is the normal case for a
                ' realty with no parent and returns Nothing.
                Return DLookUpRow("SELECT * FROM RCON0BLD WHERE ID = " & _
                                  PrepareValue(pParentBuildingID, ConditionTargetEnum.ctMDB))

            End If

        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Gets the data row for an owner ID.
    ''' </summary>
    Private Function GetOwnerInfo(ByVal pOwnerID As Guid) As DataRow

        Try

            If Not IsVoid(pOwnerID) Then

                ' Owners and agents share the RCON0AGN table, so an owner ID is resolved there.
                Return DLookUpRow("SELECT * FROM RCON0AGN WHERE ID = " & _
                                  PrepareValue(pOwnerID, ConditionTargetEnum.ctMDB))

            End If

        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Replaces every parameter's PreparedName in the contract rich text box, in list order; one
    ''' failure stops the loop after reporting it, leaving earlier replacements in place.
    ''' </summary>
    Private Sub AssignContractFileParameters(ByVal pFileName As String, ByVal pParameters As ArrayList)

        Dim param As TextParameter

        Try

            For Each param In pParameters

                rtbContract.ReplaceText(param.PreparedName, PrepareParameterValue(param.Value))

            Next

        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Empty or Nothing values become a visible underscore line in the contract, giving a blank to
    ''' fill in by hand.
    ''' </summary>
    Private Function PrepareParameterValue(ByVal pValue As String) As String

        If pValue = vbNullString Then

            Return "___________________"

        End If

        Return pValue

    End Function

    ''' <summary>
    ''' Opens receive form.
    ''' </summary>
    Private Sub OpenReceiveForm()

        ' CurrentRowIndex is -1 when the payments grid has no current row, which takes the Else
        ' branch and its hint message.
        Try

            If dgPayments.CurrentRowIndex > -1 Then

                'Gets the selected row.
                Dim dr As DataRow = GetDataView(dgPayments.DataSource)(dgPayments.CurrentRowIndex).Row

                'Checks permission on receipt form

                If IsNull(dr("RDAT0RCV_ID")) Then

                    'Receiving form is going to add a new receipt
                    If Not IsActionAllowed(GetReceiptFormByContractType(), ActionEnum.Add) Then

                        MsgBoxEx("المستخدم الحالي لا يملك سماحية إضافة وصل", "Current user doesn't have the permission to add MsgBoxStyle.AbortRetryIgnore new receipt", MsgBoxStyle.Critical)
                        Exit Sub

                    End If

                Else

                    'Receiving form is going to show a receipt
                    If Not IsActionAllowed(GetReceiptFormByContractType(), ActionEnum.Show) Then

                        MsgBoxEx("المستخدم الحالي لا يملك سماحية عرض وصل", "Current user doesn't have the permission to view the receipt", MsgBoxStyle.Critical)
                        Exit Sub

                    End If

                End If

                Dim lvID As Guid = nz(dr("ID"), Nothing)
                Dim lvIsPaid As Boolean = nvBoolean(dr("IsPaid"), False)

                Cursor.Current = Cursors.WaitCursor

                Dim lvReceiptType As frmReceiveSpend.ReceiptType

                ' Only Rent and Sell contract types set a receipt type; any other type passes the
                ' enum's default value to the dialog.
                Select Case gContractType

                    Case mdlShared.ContractTypesEnum.Rent

                        lvReceiptType = frmReceiveSpend.ReceiptType.Rent

                    Case mdlShared.ContractTypesEnum.Sell

                        lvReceiptType = frmReceiveSpend.ReceiptType.Sell

                End Select


                Dim frm As New frmReceiveSpend(dr, CType(cboRCON0AGN_ID.SelectedValue, Guid), lvReceiptType)

                Dim DialogRes As frmReceiveSpend.DialogResultInfo = frm.ShowDialog()

                'Synchronizes Paid Property

                If DialogRes.DialogResult = System.Windows.Forms.DialogResult.OK Then

                    If Not IsDBNull(DialogRes.DataRow("RDAT0PAY_ID")) Then

                        dr("IsPaid") = DialogRes.DataRow("IsPaid")
                        dr("BillNo") = DialogRes.DataRow("BillNo")

                    Else

                        dr("IsPaid") = False
                        dr("BillNo") = DBNull.Value

                    End If

                    ' Accepting changes keeps these copied values from appearing as pending edits
                    ' of the payments table.
                    Me.dgPayments.GridBinder.DataTable.AcceptChanges()

                End If


            Else

                MsgBoxEx("لا يوجد دفعات, تسطيع توزيع الدفعات بسهولة باختيار زر توزيع الدفعات, أو أدخلها وعدلها بنفسك", "There isn't any payments, press 'Distribute Payments' or add payments manually", MsgBoxStyle.Information)
                Exit Sub

            End If

        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Returns Guid.Empty for a void building ID, and also when the lookup fails or returns a value
    ''' CType cannot turn into a Guid, since the exception is caught.
    ''' </summary>
    Private Function GetOwnerID(ByVal pBuildingID As Guid) As Guid

        Try

            If Not IsVoid(pBuildingID) Then

                Return CType(DLookUp("SELECT RCON0OWN_ID FROM RCON0BLD WHERE ID = " & PrepareValue(pBuildingID, ConditionTargetEnum.ctMDB)), Guid)

            End If


        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Requires a to-date and a period for every contract type except Sell.
    ''' </summary>
    Private Function ValidateEntries() As Boolean

        Return ValidateEntries(gContractType <> mdlShared.ContractTypesEnum.Sell)

    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message, moves the user to
    ''' the offending control and returns False.
    ''' </summary>
    Private Function ValidateEntries(ByVal pValidateToDateExistance As Boolean) As Boolean

        Try

            ' The result starts as True, so reaching the end, or an exception reported in the
            ' Catch, returns True.
            ValidateEntries = True

            If txtContractNo.Text = vbNullString Then

                MsgBoxEx("يجب إدخال رقم العقد", "Please enter contract No.", MsgBoxStyle.Exclamation)

                Me.txtContractNo.Focus()

                Return False

            End If

            If IsVoid(Me.gidRCON0BLD_ID.Value) Then

                MsgBoxEx("يجب تحديد العقار", "Please specify realty", MsgBoxStyle.Exclamation)
                ' With no realty chosen, the realty browser is opened so the user can pick one.
                rbMain.Browse()
                Return False

            End If

            If cboRCON0AGN_ID.SelectedIndex = -1 Then

                MsgBoxEx("يجب تحديد العميل", "Please specify agent", MsgBoxStyle.Exclamation)

                ' Dropping the agent list open prompts the user to choose an agent.
                Me.cboRCON0AGN_ID.DroppedDown = True

                Return False

            End If

            If txtTheValue.Text = vbNullString Then

                ' gKeyword is appended to the Arabic message so it names what kind of value is
                ' missing.
                MsgBoxEx("يجب تحديد قيمة ال" & gKeyword, "Please enter value", MsgBoxStyle.Exclamation)

                Me.txtTheValue.Focus()

                Return False

            End If

            If Not ValidateFromToDate(pValidateToDateExistance) Then Return False

            ' The period text is only required when the to-date is required too.
            If pValidateToDateExistance AndAlso txtPeriod.Text = vbNullString Then

                MsgBoxEx("يجب تحديد مدة العقد", "Please specify contract period", MsgBoxStyle.Exclamation)

                Me.txtPeriod.Focus()

                Return False

            End If

            ' The delegate is required only for Sell contracts whose delegate box is enabled.
            If (gContractType = mdlShared.ContractTypesEnum.Sell AndAlso txtDelegate.Enabled) And txtDelegate.Text = Nothing Then

                MsgBoxEx("يجب تحديد الموكل", "Please specify the delegate", MsgBoxStyle.Exclamation)

                Me.txtDelegate.Focus()

                Return False

            End If


        Catch ex As Exception

            ErrorMessage(ex, True)

        End Try

    End Function

#End Region


#Region "Designer"
#End Region

End Class
