' A user control for picking a building or unit, or a contract when ContractMode is on, that shows
' the chosen item's name in its text box. Browse opens the building tree or the contract lookup
' dialog. A returned building row goes to SetBuildingInfo, which caches the type, ID, owner name
' and rent value and raises BuildingChanged. Setting BuildingID from outside looks the row up by
' ID and takes the same path. Empty clears every cached value and also raises the event.
' PrepareLayout places the lookup button and text box according to whether the clear button is
' visible.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Resources
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Partial Public Class RealtyBrowser
	Inherits System.Windows.Forms.UserControl

#Region " Members Defintion "

    Private gBuildingType As BuildingTypeEnum = BuildingTypeEnum.None
    Private gOnlyFreeRealities As Boolean
    Private gBuildingSelectionAllowed As Boolean
    Private gUnitSelectionAllowed As Boolean = True
    Private gContractMode As Boolean
#End Region

#Region " Constructor / Destructor "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Call PrepareLayout()

	End Sub

#End Region

#Region " Events "

	Public Event BuildingChanged(ByVal sender As Object)

	<DefaultValue(False)> _
	Property ContractMode() As Boolean
		Get
			Return gContractMode
		End Get
		Set(ByVal Value As Boolean)
			gContractMode = Value
		End Set
	End Property

    Private gContractID As Guid
    Public Property ContractID() As Guid
		Get
			Return gContractID
        End Get
        Set(ByVal Value As Guid)
            gContractID = Value
			' The event is raised on every assignment, even when the same ID is set again.
			txtTheBuilding.Text = FormatContractName(gContractID)
			RaiseEvent BuildingChanged(Me)
        End Set
	End Property

	<DefaultValue(False)> _
	Property OnlyFreeRealities() As Boolean
		Get
			Return gOnlyFreeRealities
		End Get
		Set(ByVal Value As Boolean)
			gOnlyFreeRealities = Value
		End Set
	End Property

	<DefaultValue(False)> _
	Property BuildingSelectionAllowed() As Boolean
		Get
			Return gBuildingSelectionAllowed
		End Get
		Set(ByVal Value As Boolean)
			gBuildingSelectionAllowed = Value
		End Set
	End Property

	<DefaultValue(True)> _
	Property UnitSelectionAllowed() As Boolean
		Get
			Return gUnitSelectionAllowed
		End Get
		Set(ByVal Value As Boolean)
			gUnitSelectionAllowed = Value
		End Set
	End Property

	Private Sub btnLookupBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookupBuilding.Click
		Call Browse()
    End Sub

	Public Sub Browse()

        Try

            ' ContractMode alone chooses between the building tree and the contract lookup.
            If gContractMode = False Then

				Dim LastBuildingID As Guid
				LastBuildingID = BuildingID

                ' The current ID and the selection flags are passed to the tree dialog, and a
                ' Nothing result leaves the cached values untouched.
                Dim bldr As DataRow = frmBuildingsTree.ShowBuildingTree(LastBuildingID, gOnlyFreeRealities, gBuildingSelectionAllowed, gUnitSelectionAllowed, gContractMode)
                If Not bldr Is Nothing Then
                    ' bldr is typed DataRow, so this call binds to the row overload rather than
                    ' the ID overload.
                    Call SetBuildingInfo(bldr)
                End If

            Else

                Dim frmX As New frmLookupContracts(frmLookupContracts.OpenModesEnum.ByForm)
                Dim LookupResult As frmLookupContracts.LookupContractReturnStructure
                LookupResult = frmX.ShowDialog

                If LookupResult.DialogResult = Windows.Forms.DialogResult.OK Then
                    ' Going through the ContractID property updates the text box and raises
                    ' BuildingChanged.
                    ContractID = LookupResult.ContractID
                End If

            End If

        Catch ex As Exception
            Call ErrorMessage(ex, True)
        End Try
    End Sub


    Private Sub SetBuildingInfo(ByVal pID As Object)
        Dim bldr As DataRow
        ' When IsVoid accepts the ID, bldr stays Nothing, so the row overload falls through to
        ' Empty.
        If Not IsVoid(pID) Then
            bldr = frmBuildingsTree.GetBuildingInfo(pID)
        End If
        Call SetBuildingInfo(bldr)
    End Sub

	Private Sub SetBuildingInfo(ByVal pRow As DataRow)

        Try

            If Not pRow Is Nothing Then
				gBuildingType = nvInteger(pRow!BuildingType, 0)
				' The backing field is written directly so the BuildingID setter's lookup is not
				' re-entered.
				_BuildingID = pRow!BuildingID
				txtTheBuilding.Text = FormatBuildingName(BuildingID)
				gOwnerName = nvString(pRow!OwnerNameA, "")
				gRentValue = pRow!RentValue
				RaiseEvent BuildingChanged(Me)
			Else
				Empty()
            End If

        Catch ex As Exception
            Call ErrorMessage(ex, True)
        End Try
    End Sub

	''' <summary>
	''' gContractID is cleared through its field, so only this method's single BuildingChanged event
	''' is raised.
	''' </summary>
	Public Sub Empty()
        gBuildingType = BuildingTypeEnum.None
        txtTheBuilding.Text = ""
        gOwnerName = ""
        gRentValue = Nothing
        _BuildingID = Nothing
        gContractID = Guid.Empty
        RaiseEvent BuildingChanged(Me)
	End Sub

	ReadOnly Property BuildingType() As BuildingTypeEnum
		Get
			Return gBuildingType
		End Get
	End Property

    Private _BuildingID As Object

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	<Browsable(False)>
    Property BuildingID() As Object
        Get
            Return _BuildingID
        End Get
        Set(ByVal Value As Object)

            ' An unchanged value returns early, which skips the repeat lookup and the duplicate
            ' BuildingChanged event.
            If Object.Equals(_BuildingID, Value) Then
                Exit Property
            End If

            _BuildingID = Value

            ' Value is typed Object, so this binds to the overload that fetches the row by ID.
            Call SetBuildingInfo(Value)

        End Set
	End Property

	ReadOnly Property BuildingName() As String
		Get
            Return txtTheBuilding.Text
        End Get
    End Property

    <DefaultValue(True)> _
    Property DeleteVisible() As Boolean
        Get
            Return btnEmptyBuilding.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnEmptyBuilding.Visible = Value
            PrepareLayout()
        End Set
    End Property

	''' <summary>
	''' For example, if the clear button ends at x=20, the lookup button starts at 22. The text box
	''' then starts 2 pixels after the lookup button and fills the rest of the client width.
	''' </summary>
	Private Sub PrepareLayout()
		If DeleteVisible Then
			btnLookupBuilding.Left = btnEmptyBuilding.Right + 2
		Else
			btnLookupBuilding.Left = 0
		End If
		txtTheBuilding.Left = btnLookupBuilding.Right + 2
		txtTheBuilding.Width = Me.ClientRectangle.Width - txtTheBuilding.Left
	End Sub

    Private gOwnerName As String

	ReadOnly Property OwnerName() As String
		Get
            Return gOwnerName
        End Get
    End Property

    Private gRentValue As Object

    ReadOnly Property RentValue() As Object
        Get
            Return gRentValue
        End Get
    End Property

    Private Sub btnEmptyBuilding_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmptyBuilding.Click
        Call Empty()
    End Sub

    ''' <summary>
    ''' Reads and writes only the displayed text, leaving the cached IDs unchanged and raising no
    ''' event.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return txtTheBuilding.Text
        End Get
        Set(ByVal Value As String)
            txtTheBuilding.Text = Value
        End Set
    End Property

#End Region

End Class
