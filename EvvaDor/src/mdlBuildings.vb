' Turns building records into display text. One helper formats a building's name, one maps a
' building type to a label in the current language, one maps a stored view code to an Arabic
' phrase, and one finds a realty's floor name. Each helper builds SQL with IDs formatted by
' PrepareValue and reads through DlookupTable or DLookUp.
Option Explicit On

Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Public Module mdlBuildings

    Public Enum OpenBuildingsFormModesEnum
        CardExisting = 1
        CardAddNew = 2
        Normal = 3
    End Enum

    ''' <summary>
    ''' Values skip 6. BuildingTypeToString has no label for None, so it returns Nothing for it.
    ''' </summary>
    Public Enum BuildingTypeEnum
        None = 0
        Building = 1
        Flat = 2
        Shop = 3
        Office = 4
        Floor = 5
        Land = 7
    End Enum

    Public Function FormatBuildingName(ByVal pBuildingID As System.Guid) As String
        Dim BuildingID As String
        Dim RealtyDataRow As DataRow
        Dim RealtyDataTable As DataTable
        Dim BuildingNumber As String

        Try
            ' Nothing converts to Guid.Empty here, so an empty Guid returns Nothing without
            ' querying.
            If pBuildingID = Nothing Then
                Return Nothing
            End If

            ' Formatted for the MDB target because the result is spliced straight into the SQL
            ' text.
            BuildingID = PrepareValue(pBuildingID, ConditionTargetEnum.ctMDB)
            RealtyDataTable = DlookupTable("SELECT * FROM Q_BuildingInfo WHERE BuildingID = " & BuildingID)

            If RealtyDataTable.Rows.Count <> 0 Then
                RealtyDataRow = RealtyDataTable.Rows(0)

                BuildingNumber = _
                    nvString(RealtyDataRow("ParentBuildingNameA"), "")

                ' With a parent name, three parts are joined, e.g. name "12", floor "3" and parent
                ' "Tower A" give "12 - 3 - Tower A". Without one, only the unit's own name is
                ' returned.
                If BuildingNumber <> "" Then

                    Return nvString(RealtyDataRow("BuildingNameA")) & " - " & _
                           nvString(RealtyDataRow("FloorNumber")) & " - " & _
                           nvString(RealtyDataRow("ParentBuildingNameA"))
                Else
                    Return nvString(RealtyDataRow("BuildingNameA"))
                End If
            Else
                ' Fallback when the info query has no row. If this query is empty too, Rows(0)
                ' throws, the error is reported, and the function returns Nothing.
                RealtyDataTable = DlookupTable("SELECT * FROM Q_Buildings" & _
                                               " WHERE ID = " & BuildingID)
                RealtyDataRow = RealtyDataTable.Rows(0)

                Return nvString(RealtyDataRow("NameA"))
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Public Function BuildingTypeToString(ByVal pBuildingType As BuildingTypeEnum) As String

        ' SwitchStrings takes the Arabic text first and the English text second. None, or any
        ' value not listed, falls through and returns Nothing.
        Select Case pBuildingType
            Case BuildingTypeEnum.Building
                Return SwitchStrings("بناء", "Building")
            Case BuildingTypeEnum.Land
                Return SwitchStrings("أرض", "Land")
            Case BuildingTypeEnum.Flat
                Return SwitchStrings("شقة", "Flat")
            Case BuildingTypeEnum.Floor
                Return SwitchStrings("دور", "Floor")
            Case BuildingTypeEnum.Office
                Return SwitchStrings("مكتب", "Office")
            Case BuildingTypeEnum.Shop
                Return SwitchStrings("محل", "Shop")
        End Select
    End Function

    Public Function GetBuildingView(ByVal pID As System.Guid) As String
        Dim BuildingViewType As Object

        ' TheView is a code from 1 to 4 for how many streets the property faces. The phrases are
        ' Arabic whatever the language setting.
        BuildingViewType = DLookUp("SELECT TheView FROM RCON0BLD" & _
                                   " WHERE ID = " & PrepareValue(pID))

        ' A void value, and any code outside 1 to 4, both end in Nothing.
        If IsVoid(BuildingViewType) Then Return Nothing

        Select Case CType(BuildingViewType, Integer)
            Case 1
                Return "على شارع"
            Case 2
                Return "على شارعين"
            Case 3
                Return "على ثلاثة شوارع"
            Case 4
                Return "على أربعة شوارع"
        End Select
    End Function

    Public Function GetRealtyFloortName(ByVal pRealtyID As Guid) As String
        Dim FieldSuffix As String
        Dim Realty_FloorID As Object

        If SharedLibrary.SLConstants.IsArabic Then
            FieldSuffix = "NameA"
        Else
            FieldSuffix = "NameE"
        End If

        ' Two-step lookup: first the floor ID on the realty row, then that floor's name from
        ' RCON0LVL in the column for the current language. A missing floor ID stops before the
        ' second query.
        Realty_FloorID = DLookUp("SELECT RCON0LVL_ID FROM RCON0BLD" & _
                                 " WHERE ID = " & PrepareValue(pRealtyID))

        If IsVoid(Realty_FloorID) Then Return Nothing

        Return CStr(nz(DLookUp("SELECT " & FieldSuffix & _
                                " FROM RCON0LVL" & _
                                " WHERE ID = " & _
                                PrepareValue(Realty_FloorID))))
    End Function

    ''' <summary>
    ''' No explicit values, so these run from 0 (None) to 3 (Other).
    ''' </summary>
    Public Enum BuildingStateEnum
        None
        Free
        Hired
        Other
    End Enum

End Module
