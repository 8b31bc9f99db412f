' Fixed drop-down of contract types whose numeric value is compared with EqualTo in a where-type
' criterion. Its three entries are built in code when the control is constructed, not read from a
' table.
Option Explicit On
Option Strict On

Imports System
Imports SharedLibrary
Imports SharedLibrary.DataBinder
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Public Class ContractTypeComboBox
        Inherits eComboBox

        '================================================================
        Public Sub New()
            InitializeOnNew()
        End Sub

        '================================================================
        Private Sub InitializeOnNew()
            Me.CriteriaColumnDataType = DataTypeEnum.dtNumeric
            Me.CriteriaOperator = ComparisonOperatorWithWildCardsEnum.EqualTo
            Me.CriteriaType = CriteriaTypeEnum.ctWhere
            Me.DropDownStyle = ComboBoxStyle.DropDownList
            Me.InvalidationNotification = InvalidationNotification.DisplayErrorIcon
            ' Values 1 and 2 carry Arabic and English captions for a lease and a sale, and value 0
            ' comes first with no caption text.
            Items.AddRange(New Object() {New ValueItem(0, New DualStrings("", "")), _
                                         New ValueItem(1, New DualStrings("عقد إيجار", "Lease")), _
                                         New ValueItem(2, New DualStrings("عقد بيع", "Sell contract"))})

        End Sub

        ''' <summary>
        ''' Hiding Items from designer serialization keeps a form's designer code from repeating
        ''' these entries, which would add them a second time at run time.
        ''' </summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Shadows ReadOnly Property Items() As System.Windows.Forms.ComboBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        '================================================================
    End Class
