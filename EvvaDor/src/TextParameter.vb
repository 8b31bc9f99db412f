''' <summary>
''' One value to put into a contract or document template. The template names the value between
''' angle brackets, as frmTemplateParametersInfo lists and copies them: the parameter "ContractNo"
''' is written "&lt;ContractNo&gt;" in the RTF file, and every such place is replaced by Value.
''' </summary>
Public Class TextParameter
    Private gName As String
    Public Value As String

    Public Sub New(ByVal pName As String, ByVal pValue As String)
        gName = pName
        Value = pValue
    End Sub

    ''' <summary>
    ''' The name as it stands in the template text, e.g. "&lt;ContractNo&gt;".
    ''' </summary>
    Public ReadOnly Property PreparedName() As String
        Get
            Return "<" & gName & ">"
        End Get
    End Property
End Class
