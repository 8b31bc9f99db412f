' Edits warning types through the data binder dbWarningTypes, with a name field and a subject box
' that can hold report parameters. The constructor runs Initializer, which loads the parameter
' list into both the subject box and the parameter combo box. Before a row is saved, the name and
' subject are checked, and the subject's parameterized form is written into the row. Database
' errors on delete, or on a duplicate name during insert or update, are turned into bilingual
' messages.
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData

Partial Public Class frmWarningTypes

#Region "Fields"

    Private gTextChangedByMe As Boolean

#End Region

#Region "Constructors"

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call Initializer()

    End Sub

#End Region

#Region "My Functions"

    Private Sub LoadParameters()

        Try

            rtbSubject.Parameters = GetWarningReportParameters()
            Dim I As Integer

            ' Adds exactly the first six parameters, so the list must hold at least six; if
            ' reading one fails, the catch skips setting the default selection.
            For I = 0 To 5
                cboParameters.Items.Add(rtbSubject.Parameters(I).Text)
            Next

            ' Selecting the first item gives the Insert button a parameter text even before the
            ' user picks one.
            cboParameters.SelectedIndex = 0

        Catch Ex As Exception

            ErrorMessage(Ex, True)

        End Try

    End Sub

    Private Sub Initializer()

        Call LoadParameters()

    End Sub

    Private Function ValidateEntries() As Boolean

        Try

            ValidateEntries = True

            ' The name is checked before the subject, so focus lands on the first empty field and
            ' only one message is shown.
            If txtNameA.Text = "" Then
                MsgBoxEx("يجب إدخال اسم الإنذار", "You should select warning name", MsgBoxStyle.Information)

                txtNameA.Focus()
                ValidateEntries = False
                Exit Function
            End If

            If rtbSubject.Text = "" Then
                MsgBoxEx("يجب تحديد موضوع للإنذار", "You should select warning subject", MsgBoxStyle.Information)

                rtbSubject.Focus()
                ValidateEntries = False
                Exit Function
            End If


        Catch Ex As Exception

            ErrorMessage(Ex, True)

        End Try

    End Function

#End Region

#Region "Data Binder"

    Private Sub dbWarningTypes_BeforeUpdateRow(ByVal CurrentRow As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbWarningTypes.BeforeUpdateRow

        ' A failed check sets Cancel to True, so the binder does not write the row.
        Cancel = (Not ValidateEntries())

        If Cancel = False Then
            ' The row stores the parameterized form of the subject, passed through CDBNull, not
            ' the plain Text of the box.
            CurrentRow("Subject") = CDBNull(rtbSubject.FormatParameterizedText)
        End If

    End Sub

    Private Sub dbWarningTypes_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbWarningTypes.DataExceptionOccured

        Select Case DataOperation

            ' Every delete failure is reported as the type still having warnings, whatever the
            ' actual cause.
            Case DataOperationsEnum.Delete
                MsgBoxEx("لا يمكن حذف نوع الإنذار هذا لأن هناك إنذارات تنتمي لهذا النوع, احذف تلك الإنذارات أولاً", _
                                    "You cannot delete this warning type because it has one or more warnings, " & _
                                    "you must delete theme first", MsgBoxStyle.Critical)
                Exit Sub

            Case DataOperationsEnum.Insert, DataOperationsEnum.Update

                ' Only unique constraint violations get a custom message here; other insert or
                ' update errors add nothing.
                If SharedLibrary.DataExceptionServer.GetExceptionType(DataException) = SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation Then
                    MsgBoxEx("هناك نوع من الإنذارات يحمل هذا الاسم مسبقاً", "There is already a warning type with this name, use another name", MsgBoxStyle.Critical)
                End If

        End Select

    End Sub

#End Region

    Private Sub btnInsertParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertParameter.Click

        ' Focus is moved first so the parameter is inserted into the subject box.
        rtbSubject.Focus()
        rtbSubject.InsertParameter(cboParameters.Text)

    End Sub

    Private Sub cboParameters_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboParameters.SelectionChangeCommitted

        rtbSubject.Focus()

    End Sub

#Region "Overriden Methods"

    Protected Overrides ReadOnly Property FormType() As FormEnum
        Get
            Return FormEnum.WarningTypes
        End Get
    End Property

    ''' <summary>
    ''' Tells the base form that dbWarningTypes is the binder driving this form.
    ''' </summary>
    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return dbWarningTypes
        End Get
    End Property

#End Region

End Class
