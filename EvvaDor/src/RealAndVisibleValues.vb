''' <summary>
''' A stored value and the text that stands for it on screen and in reports, in both languages:
''' for example PaymentType 1 shows as "نقداً" / "Cash". AddValueColumnToDataTable takes a list of
''' them to add a visible-text column beside the stored one.
''' </summary>
Public Class RealAndVisibleValues
    ''' <summary>
    ''' Kept as given (Byte or Integer), so it compares with the column value as a number.
    ''' </summary>
    Public RealValue As Object
    Public ArabicValue As String
    Public EnglishValue As String

    Public Sub New(ByVal pRealValue As Object, ByVal pArabicValue As String, ByVal pEnglishValue As String)
        RealValue = pRealValue
        ArabicValue = pArabicValue
        EnglishValue = pEnglishValue
    End Sub

    ''' <summary>
    ''' The text of the current language, read at call time.
    ''' </summary>
    Public ReadOnly Property VisibleValue() As String
        Get
            Return SharedLibrary.SharedLibraryShared.SwitchStrings(ArabicValue, EnglishValue)
        End Get
    End Property
End Class
