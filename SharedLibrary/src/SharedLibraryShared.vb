Imports System.Text
Imports Microsoft.Win32
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports System.Globalization

Public Module SharedLibraryShared
    ''' <summary>
    ''' Each tick calls ModifyMessageBox for the title held in gCurrentMsgBoxExTitle, and the timer
    ''' stops once a box with that title has been found and rewritten; the two fields below are what
    ''' the tick reads, so they are set before the timer runs.
    ''' </summary>
    Dim WithEvents tmrMsgBoxEx As New Timer
    ''' <summary>
    ''' Module-level title and language for the tick handler, so only one pending message box can be
    ''' tracked at a time.
    ''' </summary>
    Private gCurrentMsgBoxExTitle As String
    Private gIsCurrentMsgBoxExArabic As Boolean
    ''' <summary>
    ''' Nothing typed as String. Under VB's = it also equals "", so IncStringByOne treats an empty
    ''' input like Nothing, and ModifyMessageBox passes it where a window search should not filter
    ''' by window text.
    ''' </summary>
    Public Const NullString As String = Nothing
    ''' <summary>
    ''' Opened by LogException through OpenNewExceptionLogFile on the first logged exception and
    ''' reused for later entries; set to StreamWriter.Null when opening fails, which stops later
    ''' entries from retrying the open. ExceptionLogFileName holds the path chosen for it.
    ''' </summary>
    Public ExceptionLog As StreamWriter
    Public ExceptionLogFileName As String
    Private Const SPACE As String = " "
    ''' <summary>
    ''' Space followed by the Arabic conjunction; the Arabic speller puts it between blocks, after a
    ''' hundreds word that has more digits after it, between the ones and tens words, and before the
    ''' fraction.
    ''' </summary>
    Private Const WAW As String = " و"
    ''' <summary>
    ''' Empty text appended by branches that add no word, such as a hundreds word with nothing after
    ''' it or a zero block.
    ''' </summary>
    Private Const FA As String = ""

    ''' <summary>
    ''' Number words indexed by digit, with row 0 for the zero digit holding only empty entries. The
    ''' Arabic block writers use column 0 for a ones word with a male unit, 3 for the female ones
    ''' form, 1 for the tens word, 2 for the hundreds word, and 4 for extra forms; column 4 exists
    ''' only in rows 1, 2 and 8, so only those digits may be asked for it.
    ''' </summary>
    Private ReadOnly SNo()() As String = { _
    New String() {FA, FA, FA, FA}, _
    New String() {"واحد", "عشر", "مئة", "واحدة", "عشرة"}, _
    New String() {"اثنان", "عشرون", "مئتان", "اثنتان", "مئتا"}, _
    New String() {"ثلاثة", "ثلاثون", "ثلاثمئة", "ثلاث"}, _
    New String() {"أربعة", "أربعون", "أربعمئة", "أربع"}, _
    New String() {"خمسة", "خمسون", "خمسمئة", "خمس"}, _
    New String() {"ستة", "ستون", "ستمئة", "ست"}, _
    New String() {"سبعة", "سبعون", "سبعمئة", "سبع"}, _
    New String() {"ثمانية", "ثمانون", "ثمانمئة", "ثماني", "ثمان"}, _
    New String() {"تسعة", "تسعون", "تسعمئة", "تسع"}}
    ''' <summary>
    ''' Scale words indexed by block rank: 0 is the units block and stays empty, then thousands,
    ''' millions and so on up to rank 10. onlyBlock takes Ranks1 for a block of 1, one ending in 00
    ''' or 11 to 99, or a hundreds block ending in 1 or 2; Ranks2 or Ranks22 for a block of exactly
    ''' 2, Ranks22 when it is the lowest non-zero rank; and Ranks3 for blocks ending in 3 to 10.
    ''' </summary>
    Private Ranks1() As String = {"", "ألف", "مليون", "مليار", "ترليون", "ألف ترليون", "مليون ترليون", "مليار ترليون", "ترليون ترليون", "ألف ترليون ترليون", "مليون ترليون ترليون"}
    Private Ranks2() As String = {"", "ألفان", "مليونان", "ملياران", "ترليونان", "ألفا ترليون", "مليونا ترليون", "مليارا ترليون", "ترليونا ترليون", "ألفا ترليون ترليون", "مليونا ترليون ترليون"}
    Private Ranks22() As String = {"", "ألفا", "مليونا", "مليارا", "ترليونا", "ألفا ترليون", "مليونا ترليون", "مليارا ترليون", "ترليونا ترليون", "ألفا ترليون ترليون", "مليونا ترليون ترليون"}
    Private Ranks3() As String = {"", "آلاف", "ملايين", "مليارات", "ترليونات", "آلاف ترليون", "ملايين ترليون", "مليارات ترليون", "ترليونات ترليون", "آلاف ترليون ترليون", "ملايين ترليون ترليون"}
    ''' <summary>
    ''' First words of 11 (row 0) and 12 (row 1); Modafa takes column 0 for a male unit and column 1
    ''' for a female one.
    ''' </summary>
    Private ONETWO()() As String = {New String() {"أحد", "إحدى"}, New String() {"اثنا", "اثنتا"}}
    ''' <summary>
    ''' Set by onlyBlock when the units block ends in 1 or 2 and the caller gave usable unit forms;
    ''' the block then writes no number word, and GetUnit writes the unit's single or dual form
    ''' followed by the number word, resetting this to 0 so nothing carries into the next call.
    ''' </summary>
    Private NoToAppend As Integer = 0
    ''' <summary>
    ''' Last two digits of the block most recently worded; onlyBlock reads it to choose the scale
    ''' word's form, and GetUnit reads it after the integer part to choose between the single and
    ''' plural unit forms.
    ''' </summary>
    Private LastTwo As Integer = 0
    Private Const EWAW As String = " and"
    ''' <summary>
    ''' English words indexed by digit: column 0 ones, 1 tens, 2 hundreds, and 3 the teen whose ones
    ''' digit is the row, so row 1 column 3 is eleven; row 0 is empty, so a zero digit adds only a
    ''' space.
    ''' </summary>
    Private ReadOnly SNoE()() As String = { _
    New String() {FA, FA, FA, FA}, _
    New String() {"one", "ten", "one hundred", "eleven"}, _
    New String() {"two", "twenty", "two hundred", "twelve"}, _
    New String() {"three", "thirty", "three hundred", "thirteen"}, _
    New String() {"four", "forty", "four hundred", "fourteen"}, _
    New String() {"five", "fifty", "five hundred", "fifteen"}, _
    New String() {"six", "sixty", "six hundred", "sixteen"}, _
    New String() {"seven", "seventy", "seven hundred", "seventeen"}, _
    New String() {"eight", "eighty", "eight hundred", "eighteen"}, _
    New String() {"nine", "ninety", "nine hundred", "nineteen"}}
    ''' <summary>
    ''' English scale words by block rank, parallel to Ranks1; rank 0 is empty, so the units block
    ''' ends with a lone space that separates it from the unit OnlyE appends.
    ''' </summary>
    Private Ranks1E() As String = {"", "thousand", "million", "billion", "trillion", "thousand trillion", "million trillion", "billion trillion", "trillion trillion", "thousand trillion trillion", "مليون ترليون ترليون"}
    ''' <summary>
    ''' Rank of the lowest non-zero block, set by CalcLastRank; onlyBlock leaves the scale word of
    ''' that rank without an added diacritic and uses Ranks22 instead of Ranks2 there.
    ''' </summary>
    Private LastRank As Integer = 0

    Public Enum BindingTypesEnum
        ReadWrite
        [WriteOnly]
        [ReadOnly]
    End Enum

    Public Enum DateTimeFormatEnum
        Custom
        GeneralDate
        LongDate
        MediumDate
        ShortDate
        LongTime
        MediumTime
        ShortTime
        LongDateShortTime
        LongDateLongTime
        ShortDateShortTime
    End Enum

    ''' <summary>
    ''' Powers of two so values can be combined as flags, e.g. WD_SPACE Or WD_COMMA is 3.
    ''' </summary>
    Public Enum WordDelemeterEnum
        WD_SPACE = 1
        WD_COMMA = 2
        WD_POINT = 4
        WD_SEMICOLON = 8
    End Enum

    ''' <summary>
    ''' How Only treats the part after the decimal point: Ignore truncates it, Round rounds the
    ''' number to an integer, WriteNumbers appends the fraction digits as numerals, and WriteText
    ''' spells them out with the fraction unit.
    ''' </summary>
    Public Enum FractionBehaviors
        Ignore
        Round
        WriteNumbers
        WriteText
    End Enum

    ''' <summary>
    ''' Words added around a spelled number: فقط puts a prefix in front, لاغير a suffix at the end,
    ''' فقط_لاغير both, and بلا neither; OnlyE writes "only " and " no more" for them.
    ''' </summary>
    Public Enum Affix
        فقط
        لاغير
        فقط_لاغير
        بلا
    End Enum

    Private Enum Diacritics
        منصوب
        مرفوع
        مجرور
    End Enum

    ''' <summary>
    ''' Member order gives the index into a caller's unit array: Single 0, Double 1, Plural 2, so a
    ''' full unit array lists those three forms in that order.
    ''' </summary>
    Private Enum NoType
        [Single]
        [Double]
        Plural
    End Enum

    Private Enum SEX
        Male
        Female
    End Enum

    ''' <summary>
    ''' Result of FindWholeWordEx; Position is 1-based as InStr returns it, and both fields stay 0
    ''' when nothing qualifies.
    ''' </summary>
    Public Structure PosLen
        Public Position As Integer
        Public Length As Integer
    End Structure

    Public Structure ValueListReturn
        Public IsEmpty As Boolean
        Public Value As Object
        Public Row As DataRowView
    End Structure

    ''' <summary>
    ''' Fields declared with Dim in a Structure are public, so callers fill HighWord and LowWord
    ''' directly before calling ToInt32.
    ''' </summary>
    Public Structure DWORD
        Dim HighWord As Int16
        Dim LowWord As Int16
        Public Function ToInt32() As Integer
            Dim iHighWord As Integer
            ' Multiplying by &H10000 moves the high word into the top 16 bits; with HighWord 1 and
            ' LowWord -1 the result is &H10000 Or &HFFFF, which is 131071.
            iHighWord = HighWord * &H10000

            ' LowWord is widened with sign extension, so it is masked to its 16 bits before the Or,
            ' which leaves the high word as computed.
            Return (iHighWord Or (LowWord And &HFFFF)) 'Return the complete DWORD value
        End Function
    End Structure

    ''' <summary>
    ''' Category returned by RecognizeType; the Object overload returns None when IsVoid is true for
    ''' the value.
    ''' </summary>
    Public Enum DataTypeEnum
        None
        dtNumeric
        dtString
        dtDate
        dtGUID
    End Enum

    Public Enum DataGridColumnTypeEnum
        TextBox = 1
        CheckBox
        ComboBox
        Calendar
        Calculator
    End Enum

    ''' <summary>
    ''' Lets a property grid turn typed text into a Double, Date, Boolean or String, and turn such
    ''' values back into a Double or text.
    ''' </summary>
    Public Class SLObjectConverter
        Inherits TypeConverter

        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(String) OrElse sourceType Is GetType(Double) Then
                Return True
            End If
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            ' Tries the most specific reading first: numeric input becomes a Double, then
            ' Date.Parse in the current culture, then Boolean.Parse, and anything else stays a
            ' String. Because IsNumeric runs first, "1" becomes 1.0 and never a Date or Boolean,
            ' while "True" fails the date parse and becomes a Boolean.
            If IsNumeric(value) Then
                Return CDbl(value) 'Numeric values assigned in the Properties window are always converted to Doubles.
            ElseIf TypeOf value Is String Then
                Dim sValue As String = CStr(value)
                ' Each parse failure is swallowed so the next reading can be tried.
                Try
                    Dim dtm As Date = Date.Parse(sValue)
                    ConvertFrom = dtm 'Returns a date value. 
                    Exit Function
                Catch
                End Try
                Try
                    Dim b As Boolean = Boolean.Parse(sValue)
                    ConvertFrom = b 'Returns a boolean value. 
                    Exit Function
                Catch
                End Try
                Return sValue 'Returns a string value.
            Else
                Return MyBase.ConvertFrom(context, culture, value)
            End If
        End Function

        ''' <summary>
        ''' Claims Double and String targets and leaves any other type to the base converter;
        ''' ConvertTo below handles the same two.
        ''' </summary>
        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            If destinationType Is GetType(Double) Then
                Return True
            End If
            If destinationType Is GetType(String) Then
                Return True
            End If
            '// Always call the base to see if it can perform the conversion.
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is GetType(Double) Then
                Return CDbl(value)
            End If
            If destinationType Is GetType(String) Then
                Return value.ToString()
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Lays the values out row by row with tabs between columns and a line break after each row.
    ''' The row count is the value count divided by pColumns with the remainder dropped, so with 7
    ''' values and 3 columns only the first 6 are written; pColumns must be above zero, and fewer
    ''' values than one full row gives Nothing.
    ''' </summary>
    Public Function TabifyText(ByVal pValues() As String, ByVal pColumns As Integer) As String

        Dim lCountX As Integer
        Dim lCountY As Integer
        Dim lRows As Integer

        Dim lIndex As Integer
        Dim lReturnValue As String

        lRows = (UBound(pValues) + 1) \ pColumns

        For lCountY = 0 To lRows - 1
            For lCountX = 0 To pColumns - 1
                ' lReturnValue starts as Nothing, which VB's & treats as empty text.
                lReturnValue = lReturnValue & pValues(lIndex) & vbTab
                lIndex += 1
            Next
            'Remove the last tab
            lReturnValue = lReturnValue.Substring(0, lReturnValue.Length - 1)
            lReturnValue = lReturnValue & vbNewLine
        Next

        Return lReturnValue
    End Function

    ''' <summary>
    ''' Removes the first whole-word occurrence of each listed word, in list order; later words are
    ''' searched in the text left by earlier removals. Only the word goes, not its delimiters, so
    ''' deleting "b" from "a b c" gives "a  c" with two spaces.
    ''' </summary>
    Public Function DeleteFromString(ByVal pSearchIn As String, ByVal pDelete() As String) As String
        Dim lCount As Integer
        Dim lPosition As Integer
        Dim lLast As Integer

        lLast = UBound(pDelete)


        For lCount = 0 To lLast
            lPosition = FindWholeWord(pSearchIn, pDelete(lCount))
            If lPosition > 0 Then
                ' FindWholeWord returns a 1-based position, while String.Remove takes a 0-based
                ' index, hence the minus one.
                pSearchIn = pSearchIn.Remove(lPosition - 1, pDelete(lCount).Length)
            End If
        Next

        Return pSearchIn
    End Function

    ''' <summary>
    ''' Single-word form: removes only the first whole-word occurrence and leaves the string
    ''' unchanged when there is none.
    ''' </summary>
    Public Function DeleteFromString(ByVal pSearchIn As String, ByVal pDelete As String) As String
        Dim lPosition As Integer


        lPosition = FindWholeWord(pSearchIn, pDelete)
        If lPosition > 0 Then
            pSearchIn = pSearchIn.Remove(lPosition - 1, pDelete.Length)
        End If


        Return pSearchIn
    End Function

    ''' <summary>
    ''' Returns the 1-based position of pSearchFor where the characters just before and after it are
    ''' in the delimiter sets or are the string's edges, and 0 when there is no such match. Each
    ''' miss restarts one character past the last hit, so a hit inside a longer word is skipped: in
    ''' "cat concat cat," the search for "cat" returns 1, or 12 with pFindLast. CompareMethod.Text
    ''' by default makes the match ignore case.
    ''' </summary>
    Public Function FindWholeWord(ByVal pSearchIn As String, _
                                  ByVal pSearchFor As String, _
                                  Optional ByVal pFindLast As Boolean = False, _
                                  Optional ByVal pStartFromPos As Integer = 1, _
                                  Optional ByVal pPreDelemeters As String = " ,", _
                                  Optional ByVal pPostDelemeters As String = " ,", _
                                  Optional ByVal pCompareMethod As CompareMethod = CompareMethod.Text) As Integer

        Dim lPreChar As String
        Dim lPostChar As String
        Dim lFoundAt As Integer
        Dim lReturnedValue As Integer
        ' Backing up by one lets the first InStr below start exactly at pStartFromPos.
        lFoundAt = pStartFromPos - 1

        Do
            lFoundAt = InStr(lFoundAt + 1, pSearchIn, pSearchFor, pCompareMethod)
            If lFoundAt > 0 Then 'lFoundAt = 0 means that the search has reached it's end.
                If lFoundAt > 1 Then 'This is to ensure that we are not 
                    'as near as FoundAt = 1, otherwise the following Mid() command would throw an exception.
                    lPreChar = Mid(pSearchIn, lFoundAt - 1, 1)
                Else 'If lFoundAt Then lFoundAt can only be equal to 1, and it is the start of line.
                    lPreChar = ""
                End If

                If InStr(pPreDelemeters, lPreChar) > 0 Or lPreChar = "" Then 'Does the next check only if lPreChar is a delemeter.
                    'Otherwise means it is a character, we should point to the next loop in the search string with different starting position.
                    'Check the character after
                    If lFoundAt + Len(pSearchFor) <= Len(pSearchIn) Then
                        lPostChar = Mid(pSearchIn, lFoundAt + Len(pSearchFor), 1)
                    Else 'This happens if lFoundAt + Len(pSearchFor) > Len(pSearchIn)
                        'which means that the search has reached the end of line.  
                        lPostChar = ""
                    End If
                    If InStr(pPostDelemeters, lPostChar) > 0 Or lPostChar = "" Then 'Does the next check, only if lPostChar is a word delemeter.
                        'Otherwise means it is a character, we should point to the next loop in the search string with different starting position.
                        If Not pFindLast Then Return lFoundAt
                        lReturnedValue = lFoundAt
                    End If
                End If
            Else
                Return lReturnedValue
            End If
        Loop
    End Function

    ''' <summary>
    ''' Same search as FindWholeWord without the find-last option, returning the hit as a position
    ''' and length.
    ''' </summary>
    Public Function FindWholeWordEx(ByVal pSearchIn As String, ByVal pSearchFor As String, Optional ByVal pStartFromPos As Integer = 1, Optional ByVal pPreDelemeters As String = " ,", Optional ByVal pPostDelemeters As String = " ,", Optional ByVal pCompareMethod As CompareMethod = CompareMethod.Text) As PosLen
        Dim lPreChar As String
        Dim lPostChar As String
        Dim lFoundAt As Integer
        Dim lPostCharPos As Integer
        lFoundAt = pStartFromPos - 1

        Do
            lFoundAt = InStr(lFoundAt + 1, pSearchIn, pSearchFor, pCompareMethod)
            If lFoundAt > 0 Then 'lFoundAt = 0 means that the search has reached it's end.
                If lFoundAt > 1 Then 'This is to ensure that we are not 
                    'as near as FoundAt = 1, otherwise the following Mid() command would throw an exception.
                    lPreChar = Mid(pSearchIn, lFoundAt - 1, 1)
                Else 'If lFoundAt Then lFoundAt can only be equal to 1, and it is the start of line.
                    lPreChar = ""
                End If

                If InStr(pPreDelemeters, lPreChar) > 0 Or lPreChar = "" Then 'Does the next check only if lPreChar is a delemeter.
                    'Otherwise means it is a character, we should point to the next loop in the search string with different starting position.
                    'Check the character after
                    If lFoundAt + Len(pSearchFor) <= Len(pSearchIn) Then
                        lPostChar = Mid(pSearchIn, lFoundAt + Len(pSearchFor), 1)
                    Else 'This happens if lFoundAt + Len(pSearchFor) > Len(pSearchIn)
                        'which means that the search has reached the end of line.  
                        lPostChar = ""
                    End If

                    lPostCharPos = InStr(pPostDelemeters, lPostChar)
                    If lPostCharPos > 0 Then 'Does the next check, only if lPostChar is a word delemeter.
                        'Otherwise means it is a character, we should point to the next loop in the search string with different starting position.
                        With FindWholeWordEx
                            .Position = lFoundAt
                            .Length = Len(pSearchFor)
                        End With
                        Return FindWholeWordEx
                    End If
                    If lPostChar = "" Then
                        With FindWholeWordEx
                            .Position = lFoundAt
                            .Length = Len(pSearchFor)
                        End With
                        Return FindWholeWordEx
                    End If

                End If
            Else
                ' Exit Function returns FindWholeWordEx in its default state, Position 0 and
                ' Length 0.
                Exit Function
            End If
        Loop
    End Function

    ''' <summary>
    ''' Collapses each run of equal adjacent characters to one, so "aabccc" becomes "abc"; separate
    ''' runs of the same character stay, so "abca" is unchanged. On an exception, such as for a
    ''' Nothing input, the error is logged and Nothing is returned.
    ''' </summary>
    Public Function RemoveIdenticalChars(ByVal pString As String) As String
        Dim charArray() As Char
        Dim lLast As Integer
        Dim lCounter As Integer
        Dim lDeletedChars As Integer
        Try
            charArray = pString.ToCharArray

            lLast = UBound(charArray)

            For lCounter = 0 To lLast - 1
                If charArray(lCounter).Equals(charArray(lCounter + 1)) Then
                    ' charArray keeps the original characters while pString shrinks, so
                    ' lDeletedChars converts the original index into the current one; in "aabccc"
                    ' the pair at original index 4 is removed at 4 - 2 = 2.
                    pString = pString.Remove(lCounter - lDeletedChars, 1)
                    lDeletedChars += 1
                End If
            Next
            Return pString
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the hit of the earliest entry in pSearchFor that occurs at all, not the earliest hit
    ''' in the text: searching "xyz abc" for {"abc", "x"} gives 5 although "x" is at 1. Returns 0
    ''' when no entry occurs from pStartFrom on.
    ''' </summary>
    Public Function FindFirstString(ByVal pSearchIn As String, ByVal pSearchFor() As String, Optional ByVal pStartFrom As Integer = 1, Optional ByVal pCompareMethod As CompareMethod = CompareMethod.Text) As Integer
        Dim lLast As Integer
        Dim lCount As Integer
        Dim lPosition As Integer

        lLast = UBound(pSearchFor)
        For lCount = 0 To lLast
            lPosition = InStr(pStartFrom, pSearchIn, pSearchFor(lCount), pCompareMethod)
            If lPosition > 0 Then Return lPosition
        Next
    End Function

    ''' <summary>
    ''' Scans positions from pStartFrom to one before the string's length and returns the first
    ''' position from which at least one delimiter no longer occurs at or after it; returns 0 when
    ''' each delimiter is still found from each scanned position.
    ''' </summary>
    Public Function FindFirstDifferentWord(ByVal pString As String, ByVal pDelemeters() As String, Optional ByVal pStartFrom As Integer = 1, Optional ByVal pCompareMethod As CompareMethod = CompareMethod.Text) As Integer
        Dim lPosition As Integer
        Dim lDelemeter As Integer

        Dim lLast As Integer

        lPosition = pStartFrom
        lLast = UBound(pDelemeters)

        For lPosition = pStartFrom To pString.Length - 1
            For lDelemeter = 0 To lLast
                ' InStr below 1 means this delimiter has no occurrence from lPosition onward.
                If InStr(lPosition, pString, pDelemeters(lDelemeter), pCompareMethod) < 1 Then Return lPosition
            Next
        Next

    End Function

    ''' <summary>
    ''' Cuts the string to the 1-based range given by pStartFrom and pLength (-1 meaning the rest),
    ''' then returns True when every entry of pContents occurs in that range as a whole word under
    ''' FindWholeWord's default delimiters; other text in the range does not change the result.
    ''' </summary>
    Public Function IsStringOnlyContains(ByVal pString As String, ByVal pContents() As String, Optional ByVal pStartFrom As Integer = 1, Optional ByVal pLength As Integer = -1) As Boolean
        Dim lReturnValue As Boolean = True
        Dim lCurrentPosition As Integer
        Dim lLast As Integer

        lLast = UBound(pContents)
        pString = pString.Substring(pStartFrom - 1)
        If pLength = -1 Then pLength = pString.Length
        pString = pString.Substring(0, pLength)
        For lCurrentPosition = 0 To lLast
            If FindWholeWord(pString, pContents(lCurrentPosition)) < 1 Then Return False
        Next

        Return lReturnValue
    End Function

    ''' <summary>
    ''' True when the string consists only of pChar, including the empty string, since a run of
    ''' pChar of length 0 equals ""; otherwise the default False is returned, and a Nothing input is
    ''' logged and gives False.
    ''' </summary>
    Public Function IsMonoString(ByVal pString As String, ByVal pChar As Char) As Boolean
        Try
            If pString = New String(pChar, pString.Length) Then
                IsMonoString = True
                Exit Function
            End If
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Equal when the arrays have the same upper bound and each pair of elements has the same
    ''' ToString text, so {1, "1"} and {"1", 1} compare equal. A Nothing element raises an exception
    ''' that is not caught here.
    ''' </summary>
    Public Function CompareArrays(ByVal pArray1() As Object, ByVal pArray2() As Object) As Boolean
        Dim lLast As Integer
        Dim lCount As Integer

        lLast = UBound(pArray1)

        If lLast <> UBound(pArray2) Then
            Return False
        Else
            For lCount = 0 To lLast
                If Not pArray1(lCount).ToString.Equals(pArray2(lCount).ToString) Then
                    Return False
                End If
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Array.Equals is reference equality, so this is True only when both arguments are the same
    ''' array instance; arrays with equal contents give the default False.
    ''' </summary>
    Public Function CompareArrays(ByVal pArray1 As Array, ByVal pArray2 As Array) As Boolean

        If pArray1.Equals(pArray2) Then
            Return True
        End If

    End Function

    ''' <summary>
    ''' Shifts the elements after pDeleteAt one place left and returns a new array one shorter. The
    ''' shift writes into the caller's array, which keeps its length: deleting index 0 from {5, 6,
    ''' 7} returns {6, 7} and leaves the caller's array as {6, 7, 7}.
    ''' </summary>
    Public Function DeleteFromArray(ByVal pDeleteAt As Integer, ByVal pFromArray() As Integer) As Array

        Dim lCount As Integer
        Dim lLast As Integer

        lLast = UBound(pFromArray)

        For lCount = pDeleteAt To lLast - 1
            pFromArray(lCount) = pFromArray(lCount + 1)
        Next

        ReDim Preserve pFromArray(lLast - 1)
        Return pFromArray
    End Function

    ''' <summary>
    ''' Returns the index of the first element whose Equals matches pSearchFor, or -1. Equals also
    ''' compares types, so a boxed Integer 5 is not found in an array of Long. A Nothing element
    ''' throws inside Equals, which is logged and leaves the preset -1.
    ''' </summary>
    Public Function SearchArray(ByVal pArray As Array, ByVal pSearchFor As Object) As Integer
        Dim lCount As Integer
        Dim lLast As Integer

        Try
            SearchArray = -1

            lLast = UBound(pArray)
            For lCount = 0 To lLast
                If pArray.GetValue(lCount).Equals(pSearchFor) Then
                    Return lCount
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' The result starts as one null character per byte, and that same length is the count handed
    ''' to CopyMemory.
    ''' </summary>
    Public Function ByteArrayToString(ByVal pByteArray() As Byte) As String
        Try
            Dim lReturnValue As String
            lReturnValue = New String(Chr(0), UBound(pByteArray) + 1)
            CopyMemory(lReturnValue, pByteArray, Len(lReturnValue))

            Return lReturnValue
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' The buffer gets one byte per character of pString, and Len(pString) is the count handed to
    ''' CopyMemory; an empty string makes an array of length 0.
    ''' </summary>
    Public Function StringToByteArray(ByVal pString As String) As Byte()
        Try
            Dim lReturnValue(Len(pString) - 1) As Byte
            CopyMemory(lReturnValue, pString, Len(pString))

            Return lReturnValue
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' True at the first element equal to pValue under VB's = string comparison; False when none
    ''' match, or when pValues is Nothing, which is logged.
    ''' </summary>
    Public Function IsValueIn(ByVal pValue As String, ByVal pValues() As String) As Boolean
        Dim lLast As Integer
        Dim lCount As Integer

        Try
            lLast = UBound(pValues)

            For lCount = 0 To lLast
                If pValue = pValues(lCount) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Membership test for any array using pValue.Equals, which also compares types; a Nothing
    ''' pValue throws, is logged and gives False, and an empty array gives False.
    ''' </summary>
    Public Function IsValueIn(ByVal pValue As Object, ByVal pValues As Array) As Boolean
        Dim lLast As Integer
        Dim lCount As Integer

        Try
            lLast = UBound(pValues)

            For lCount = 0 To lLast
                If pValue.Equals(pValues.GetValue(lCount)) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The fixed-count overloads combine with Or rather than OrElse, so every Equals call runs even
    ''' after a match; a Nothing pValue throws on the first call, is logged, and gives False.
    ''' </summary>
    Public Function IsValueIn(ByVal pValue As Object, ByVal pValue1 As Object, ByVal pValue2 As Object) As Boolean
        Try

            If pValue.Equals(pValue1) Or pValue.Equals(pValue2) Then
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return False
        End Try
    End Function

    Public Function IsValueIn(ByVal pValue As Object, ByVal pValue1 As Object, ByVal pValue2 As Object, ByVal pValue3 As Object) As Boolean
        Try
            If pValue.Equals(pValue1) Or pValue.Equals(pValue2) Or pValue.Equals(pValue3) Then
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return False
        End Try
    End Function

    Public Function IsValueIn(ByVal pValue As Object, ByVal pValue1 As Object, ByVal pValue2 As Object, ByVal pValue3 As Object, ByVal pValue4 As Object) As Boolean
        Try
            If pValue.Equals(pValue1) Or pValue.Equals(pValue2) Or pValue.Equals(pValue3) Or _
                   pValue.Equals(pValue4) Then
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return False
        End Try
    End Function

    Public Function IsValueIn(ByVal pValue As Object, ByVal pValue1 As Object, ByVal pValue2 As Object, ByVal pValue3 As Object, ByVal pValue4 As Object, ByVal pValue5 As Object) As Boolean
        Try
            If pValue.Equals(pValue1) Or _
               pValue.Equals(pValue2) Or _
               pValue.Equals(pValue3) Or _
               pValue.Equals(pValue4) Or _
               pValue.Equals(pValue5) Then
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return False
        End Try

    End Function

    Public Function IsValueIn(ByVal pValue As Object, ByVal pValue1 As Object, ByVal pValue2 As Object, ByVal pValue3 As Object, ByVal pValue4 As Object, ByVal pValue5 As Object, ByVal pValue6 As Object) As Boolean
        Try
            If pValue.Equals(pValue1) Or _
               pValue.Equals(pValue2) Or _
               pValue.Equals(pValue3) Or _
               pValue.Equals(pValue4) Or _
               pValue.Equals(pValue5) Or _
               pValue.Equals(pValue6) Then
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Matches only the exact runtime type, so a derived type is not found; IsTypeIn below uses
    ''' IsAssignableFrom to accept derived types.
    ''' </summary>
    Public Function IsValueIn(ByVal pValue As Object, ByVal pTypes() As Type) As Boolean
        Dim lLast As Integer
        Dim lCount As Integer

        Try
            lLast = pTypes.Length - 1

            For lCount = 0 To lLast
                If pValue.GetType Is pTypes(lCount) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' True when every element of the shorter array has an Object.Equals match in the longer one,
    ''' so it tests containment in whichever direction the lengths allow. Duplicates are not
    ''' counted: {1, 1} against {1, 2} gives True. Object.Equals lets Nothing elements match each
    ''' other.
    ''' </summary>
    Public Function IsValueIn(ByVal pValues1 As Array, ByVal pValues2 As Array) As Boolean

        Dim v1 As Object
        Dim lCount As Integer
        Dim lViceCount As Integer
        Dim lFound As Boolean
        Dim lLast1 As Integer
        Dim lLast2 As Integer

        lLast1 = UBound(pValues1)
        lLast2 = UBound(pValues2)

        ' The swap makes pValues1 the shorter array; with equal lengths the arguments keep their
        ' order.
        If lLast1 > lLast2 Then
            Swap(pValues1, pValues2)
            lLast1 = UBound(pValues1)
            lLast2 = UBound(pValues2)
        End If

        For lCount = 0 To lLast1
            v1 = pValues1.GetValue(lCount)
            lFound = False
            For lViceCount = 0 To lLast2
                If Object.Equals(v1, pValues2.GetValue(lViceCount)) Then
                    lFound = True
                    Exit For
                End If
            Next
            If Not lFound Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Maps pExpression to pRV1 or pRV2 by the first of pV1, pV2 that it equals; a Nothing
    ''' expression or no match gives Nothing. The next two overloads extend the same pattern to
    ''' three and four pairs.
    ''' </summary>
    Public Function IIFs(ByVal pExpression As Object, ByVal pV1 As Object, ByVal pV2 As Object, ByVal pRV1 As Object, ByVal pRV2 As Object) As Object
        If Not IsNothing(pExpression) Then
            If pExpression.Equals(pV1) Then Return pRV1
            If pExpression.Equals(pV2) Then Return pRV2
        Else
            Return Nothing
        End If
    End Function

    Public Function IIFs(ByVal pExpression As Object, ByVal pV1 As Object, ByVal pV2 As Object, ByVal pV3 As Object, ByVal pRV1 As Object, ByVal pRV2 As Object, ByVal pRV3 As Object) As Object
        If Not IsNothing(pExpression) Then
            If pExpression.Equals(pV1) Then Return pRV1
            If pExpression.Equals(pV2) Then Return pRV2
            If pExpression.Equals(pV3) Then Return pRV3
        Else
            Return Nothing
        End If
    End Function

    Public Function IIFs(ByVal pExpression As Object, ByVal pV1 As Object, ByVal pV2 As Object, ByVal pV3 As Object, ByVal pV4 As Object, ByVal pRV1 As Object, ByVal pRV2 As Object, ByVal pRV3 As Object, ByVal pRV4 As Object) As Object
        If Not IsNothing(pExpression) Then
            If pExpression.Equals(pV1) Then Return pRV1
            If pExpression.Equals(pV2) Then Return pRV2
            If pExpression.Equals(pV3) Then Return pRV3
            If pExpression.Equals(pV4) Then Return pRV4
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Finds pExpression in pArray1 and returns the element at the same index of pArray2, so
    ''' pArray2 must be at least as long; no match or a Nothing expression gives Nothing, and an
    ''' exception is logged before returning Nothing.
    ''' </summary>
    Public Function IIFs(ByVal pExpression As Object, ByVal pArray1 As Array, ByVal pArray2 As Array) As Object
        Dim lCount As Integer
        Dim lLast As Integer

        Try
            If Not IsNothing(pExpression) Then
                lLast = UBound(pArray1)
                For lCount = 0 To lLast
                    If pExpression.Equals(pArray1.GetValue(lCount)) Then
                        Return pArray2.GetValue(lCount)
                    End If
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return Nothing
        End Try
    End Function

    Public Function ReadRegistryValue(ByVal pRegPath As String, ByVal pRegValue As String, Optional ByVal pDefaultValue As Object = Nothing) As Object
        Dim lRegistryKey As RegistryKey
        Try
            ' CreateSubKey opens the key under HKEY_LOCAL_MACHINE and creates it when absent, so
            ' even a read can create a key; a missing value gives pDefaultValue, and so does any
            ' exception, after it is logged.
            lRegistryKey = Registry.LocalMachine.CreateSubKey(pRegPath)
            Return lRegistryKey.GetValue(pRegValue, pDefaultValue)
        Catch ex As Exception
            ErrorMessage(ex)
            Return pDefaultValue
        End Try
    End Function

    ''' <summary>
    ''' Stores pData as a string value under HKEY_LOCAL_MACHINE, creating the key if needed; True on
    ''' success, False after a logged exception.
    ''' </summary>
    Public Function WriteRegistryValue(ByVal pRegPath As String, ByVal pRegValue As String, ByVal pData As String) As Boolean
        Dim lRegistryKey As RegistryKey
        Try
            lRegistryKey = Registry.LocalMachine.CreateSubKey(pRegPath)
            lRegistryKey.SetValue(pRegValue, pData)
            WriteRegistryValue = True
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Clamps negatives to 0, e.g. -3 gives 0 and 5 stays 5.
    ''' </summary>
    Public Function gez(ByVal pValue As Integer) As Integer
        If pValue >= 0 Then
            Return pValue
        Else
            Return 0
        End If
    End Function

    Public Function IsArabic(ByVal pValue As TriState) As Boolean
        ' And binds tighter than Or in VB, so this reads as True, or UseDefault together with the
        ' global Arabic flag; TriState.False gives False whatever the flag.
        If pValue = TriState.True Or pValue = TriState.UseDefault And SLConstants.IsArabic = True Then
            Return True
        End If
    End Function

    Public Function RTLToTriState(ByVal pValue As RightToLeft) As TriState
        Select Case pValue
            Case RightToLeft.Yes
                Return TriState.True
            Case RightToLeft.No
                Return TriState.False
            Case RightToLeft.Inherit
                ' CInt turns True into -1 and False into 0, which are the values of TriState.True
                ' and TriState.False, so Inherit follows the global Arabic flag.
                Return CType(CInt(SLConstants.IsArabic), TriState)
        End Select
    End Function

    ''' <summary>
    ''' Inherit follows the global Arabic flag, as in RTLToTriState.
    ''' </summary>
    Public Function RTLToBoolean(ByVal pValue As RightToLeft) As Boolean
        Select Case pValue
            Case RightToLeft.No
                Return False
            Case RightToLeft.Yes
                Return True
            Case RightToLeft.Inherit
                Return SLConstants.IsArabic
        End Select
    End Function

    Private Function GetMessageBoxOptions() As MessageBoxOptions
        If SLConstants.IsArabic Then
            Const MB_RIGHT = &H80000

            ' &H80000 is the value of MessageBoxOptions.RightAlign; with the Arabic flag off the
            ' function returns 0, meaning no options.
            Return MB_RIGHT
        End If
    End Function

    ''' <summary>
    ''' Builds a text block from the exception's source, type, message, method and stack trace, logs
    ''' it, then shows it in a critical message box only when debug mode is on or pOnlyWhenDebugging
    ''' is False. A Nothing exception does nothing.
    ''' </summary>
    Public Sub ErrorMessage(ByVal pException As Exception, Optional ByVal pOnlyWhenDebugging As Boolean = True)
        Dim lText As String

        ' Resume Next keeps a failure while building the text or logging from raising a new
        ' exception out of the error handler itself.
        On Error Resume Next

        If pException Is Nothing Then Exit Sub

        ' Mono gives no TargetSite for a missing native library or entry point; reading it would
        ' skip the whole line under On Error Resume Next and log an empty entry.
        lText = "Source : " & pException.Source & vbNewLine & _
                "Type : " & pException.GetType().ToString & vbNewLine & _
                "Description : " & pException.Message & vbNewLine & _
                "Method : " & If(pException.TargetSite Is Nothing, "", pException.TargetSite.Name) & vbNewLine & _
                "Place : " & pException.StackTrace

        LogException(lText)

        ' The negated condition is true only when debug mode is off and pOnlyWhenDebugging is
        ' True, the one case that skips the dialog.
        If Not (SLConstants.DebugMode Or Not pOnlyWhenDebugging) Then
            Exit Sub
        Else
            MsgBox(lText, vbCritical, "Error")
        End If
    End Sub

    ''' <summary>
    ''' Writes a header with a running index and the current time, then the message and a blank
    ''' line, and flushes so each entry reaches the file at once. Under Resume Next a failed write
    ''' is skipped rather than raised.
    ''' </summary>
    Private Sub LogException(ByVal pMessage As String)
        On Error Resume Next

        ' Static keeps the counter between calls; it is 0 for the first entry.
        Static lExceptionIndex As Integer

        If ExceptionLog Is Nothing Then OpenNewExceptionLogFile()
        ExceptionLog.WriteLine("--------------------Exception occured, index: " & lExceptionIndex & ", at: " & Now.ToString("dd/MM/yyyy hh:mm:ss") & " --------------------")
        ExceptionLog.WriteLine(pMessage)
        ExceptionLog.WriteLine()
        ExceptionLog.Flush()
        lExceptionIndex += 1
    End Sub

    ''' <summary>
    ''' Opens a log in a Support folder beside the executable, named Errors_ plus the day's date and
    ''' the first free number from 1: if the _1 and _2 files exist, _3 is used.
    ''' </summary>
    Private Sub OpenNewExceptionLogFile()
        Dim lI As Integer
        Dim lFileName As String
        Dim lPath As String
        Dim lBaseFileName As String
        Dim lVersion As String

        Try
            lPath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "Support")
            If Not IO.Directory.Exists(lPath) Then IO.Directory.CreateDirectory(lPath)

            lBaseFileName = IO.Path.Combine(lPath, "Errors_" & Date.Now.ToString("dd_MM_yyyy"))


            ' The loop also stops at 50 even when that file exists, and the StreamWriter opened
            ' with a bare path then replaces it.
            Do
                lI += 1
                lVersion = "_" & lI
                lFileName = lBaseFileName & lVersion & ".log"
            Loop Until lI = 50 Or Not IO.File.Exists(lFileName)

            ExceptionLogFileName = lFileName
            ExceptionLog = New IO.StreamWriter(ExceptionLogFileName)
        Catch ex As Exception
            ' The log that could not be opened takes no entries, so ErrorMessage does not come back
            ' here.
            ExceptionLog = IO.StreamWriter.Null
            ErrorMessage(ex)
        End Try
    End Sub

    Public Function GetControlCaption(ByVal pControl As Control) As String
        If TypeOf pControl Is TextBox Or _
        TypeOf pControl Is ComboBox Then
        ElseIf TypeOf pControl Is CheckBox Or _
        TypeOf pControl Is RadioButton Then
        End If
    End Function

    ''' <summary>
    ''' Shown only while SLConstants.DebugMode is set; answering No clears that flag, which silences
    ''' later DebugMessage calls and the ErrorMessage dialogs that depend on debug mode.
    ''' </summary>
    Public Sub DebugMessage(ByVal pMethodeName As String, ByVal pEventName As String, Optional ByVal pBeforeExecuting As Boolean = True, _
                            Optional ByVal pComments As String = "No Comments", Optional ByVal pMessageCaption As String = "Debugging", _
                            Optional ByVal pMessageIcon As MessageBoxIcon = MessageBoxIcon.Exclamation)
        Dim lText As String
        Dim lUIResponse As DialogResult

        If SLConstants.DebugMode Then
            lText = "Now in debug mode!" & vbNewLine & vbNewLine & _
                    IIf(pBeforeExecuting, "Before", "After") & " Executing method : " & pMethodeName & vbNewLine & _
                    "Invoked by : " & pEventName & vbNewLine & _
                    "Comments :" & pComments & vbNewLine & vbNewLine & _
                    "Continue debugging ?"

            lUIResponse = MessageBox.Show(lText, pMessageCaption, MessageBoxButtons.YesNo, pMessageIcon, MessageBoxDefaultButton.Button1)
            'Reset to false!!!!
            If lUIResponse = DialogResult.No Then
                SLConstants.DebugMode = False
            End If
            lText = vbNullString
        End If
    End Sub

    ''' <summary>
    ''' Free-text form of the overload above, with the same rule that answering No ends debug mode.
    ''' </summary>
    Public Sub DebugMessage(ByVal pMessageText As String, Optional ByVal pMessageIcon As MessageBoxIcon = MessageBoxIcon.Exclamation)
        Dim lText As String
        Dim lUIResponse As DialogResult

        If SLConstants.DebugMode Then
            lText = "Now in debug mode!" & vbNewLine & vbNewLine & _
                    pMessageText & vbNewLine & vbNewLine & _
                    "Continue debugging ?"

            lUIResponse = MessageBox.Show(lText, "Debugging", MessageBoxButtons.YesNo, pMessageIcon, MessageBoxDefaultButton.Button1)
            'Reset to false!!!!
            If lUIResponse = DialogResult.No Then
                SLConstants.DebugMode = False
            End If
            lText = vbNullString
        End If
    End Sub

    ''' <summary>
    ''' ModifyMessageBox returns False while no box with the stored title exists, so the timer keeps
    ''' ticking until the box has appeared and been rewritten.
    ''' </summary>
    Private Sub tmrMsgBoxEx_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMsgBoxEx.Tick
        If ModifyMessageBox(gCurrentMsgBoxExTitle, , , gIsCurrentMsgBoxExArabic) Then
            tmrMsgBoxEx.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Maps known column names to display captions in the chosen language; an unknown name comes
    ''' back unchanged in either language.
    ''' </summary>
    Public Function GetProperColumnName(ByVal pColumnName As String, ByVal pArabic As Boolean) As String
        Dim lColumnName As String
        lColumnName = pColumnName
        Try
            If pArabic Then
                Select Case pColumnName
                    Case "Barcode"
                        Return "الباركود"
                    Case "Name"
                        Return "الاسم"
                    Case "Qty"
                        Return "الكمية"
                    Case "UnitPrice"
                        Return "سعر الوحدة"
                    Case "OriginName"
                        Return "المنشأ"
                    Case "Price"
                        Return "السعر"
                    Case "SaleNo"
                        Return "رقم البيعة"
                    Case "ItemNo"
                        Return "رقم العنصر"
                    Case "ExpDate"
                        Return "تاريخ إنتهاء الصلاحية"
                    Case "SaleDate"
                        Return "تاريخ البيعة"
                    Case "Type"
                        Return "الصنف"
                    Case Else
                        Return pColumnName
                End Select
            Else
                Select Case pColumnName
                    Case "Barcode"
                        Return "Barcode"
                    Case "Name"
                        Return "Name"
                    Case "Qty"
                        Return "Quantity"
                    Case "UnitPrice"
                        Return "Unit price"
                    Case "OriginName"
                        Return "Manufacturer"
                    Case "Price"
                        Return "Price"
                    Case "SaleNo"
                        Return "Sale number"
                    Case "ItemNo"
                        Return "Item number"
                    Case "ExpDate"
                        Return "Expiration date"
                    Case "SaleDate"
                        Return "Sale date"
                    Case "Type"
                        Return "Type"
                    Case Else
                        Return pColumnName
                End Select
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return lColumnName
        End Try
    End Function

    ''' <summary>
    ''' Lets the designer write a DualStrings as a call to its two-string constructor, and lets the
    ''' property grid edit it as "Arabic;English" text or expand it into its two properties.
    ''' </summary>
    Friend Class DualStringsConverter
        Inherits System.ComponentModel.ExpandableObjectConverter

        Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) OrElse sourceType Is GetType(String) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, sourceType)
        End Function

        Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' The InstanceDescriptor names the (String, String) constructor with ArabicString
            ' first and EnglishString second, the order the constructor takes them; True marks the
            ' description as complete.
            If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
                Dim d As DualStrings = CType(value, DualStrings)
                Dim ci As ConstructorInfo = GetType(DualStrings).GetConstructor(New Type() {GetType(String), GetType(String)})
                Dim aValues As New ArrayList
                aValues.Add(d.ArabicString)
                aValues.Add(d.EnglishString)
                Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(ci, aValues, True)

            ElseIf destinationType Is GetType(String) Then
                Dim d As DualStrings = CType(value, DualStrings)
                'SLComment: SLConverts can assign Nothing to an empty string ( vbString = "" )
                If d.Equals(DualStrings.Empty) Then
                    Return Nothing
                Else
                    Return d.ArabicString & ";" & d.EnglishString
                End If
            End If

            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        ''' <summary>
        ''' With GetCreateInstanceSupported returning True, the property grid rebuilds the value
        ''' through this method from its two property values.
        ''' </summary>
        Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal propertyValues As System.Collections.IDictionary) As Object
            Return New DualStrings(CStr(propertyValues("ArabicString")), CStr(propertyValues("EnglishString")))
        End Function

        Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(String) Then
                Return True
            End If
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        ''' <summary>
        ''' Text with exactly one ";" splits into the Arabic and English parts; any other text, such
        ''' as "a;b;c" or "abc", becomes both strings.
        ''' </summary>
        Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                Dim sValue As String = CStr(value)
                ' SLComment: if value is null !
                If sValue <> Nothing Then
                    Dim Values() As String = sValue.Split(";")
                    If (Values Is Nothing) = False Then
                        If Values.Length = 2 Then
                            Return New DualStrings(Values(0), Values(1))
                        Else
                            Return New DualStrings(sValue)
                        End If
                    End If
                Else
                    Return DualStrings.Empty
                End If
            End If

            Return MyBase.ConvertFrom(context, culture, value)
        End Function

    End Class

    ''' <summary>
    ''' Pair of texts, one per language; ToString picks one by the global Arabic flag, and Empty is
    ''' the default value with both strings Nothing.
    ''' </summary>
    <TypeConverter(GetType(DualStringsConverter))> _
    Public Structure DualStrings
        Private gArabicString As String
        Private gEnglishString As String
        Public Shared ReadOnly Empty As DualStrings
        Public Sub New(ByVal pArabicString As String, ByVal pEnglishString As String)
            gArabicString = pArabicString
            gEnglishString = pEnglishString
        End Sub
        Public Sub New(ByVal pDefaultString As String)
            gEnglishString = pDefaultString
            gArabicString = pDefaultString
        End Sub
        Public Property ArabicString() As String
            Get
                Return gArabicString
            End Get
            Set(ByVal Value As String)
                gArabicString = Value
            End Set
        End Property

        Public Property EnglishString() As String
            Get
                Return gEnglishString
            End Get
            Set(ByVal Value As String)
                gEnglishString = Value
            End Set
        End Property

        Public Overloads Overrides Function ToString() As String
            ToString = ToString(SLConstants.IsArabic)

        End Function

        ''' <summary>
        ''' Returns the string for the requested language, falling back to the other one when it is
        ''' Nothing or "", since &lt;&gt; Nothing treats "" as Nothing too.
        ''' </summary>
        Public Overloads Function ToString(ByVal pIsArabic As Boolean) As String
            If pIsArabic Then
                If gArabicString <> Nothing Then
                    Return gArabicString
                Else
                    Return gEnglishString
                End If
            Else
                If gEnglishString <> Nothing Then
                    Return gEnglishString
                Else
                    Return gArabicString
                End If
            End If
        End Function

        ''' <summary>
        ''' Compares both strings with VB's &lt;&gt;, under which Nothing equals "", so New
        ''' DualStrings("", "") equals DualStrings.Empty; an argument that is not a DualStrings
        ''' gives False.
        ''' </summary>
        Public Overloads Overrides Function Equals(ByVal pObject As Object) As Boolean
            If Not (TypeOf pObject Is DualStrings) Then Return False
            Dim lObject As DualStrings
            lObject = CType(pObject, DualStrings)
            If lObject.ArabicString <> gArabicString OrElse lObject.EnglishString <> gEnglishString Then Return False
            Return True

        End Function
    End Structure

    Public Structure MessageBoxInfo
        Public Text As String
        Public Title As String
        Public Icon As MessageBoxIcon
        Public Buttons As MessageBoxButtons
        Public DefaultButton As MessageBoxDefaultButton
        Public Options As MessageBoxOptions
    End Structure

    ''' <summary>
    ''' Exchanges two variables through ByRef parameters; the Array overload below lets IsValueIn
    ''' swap its array parameters.
    ''' </summary>
    Public Sub Swap(ByRef pValue1 As Object, ByRef pValue2 As Object)
        Dim lTemp As Object

        lTemp = pValue1
        pValue1 = pValue2
        pValue2 = lTemp
    End Sub

    Public Sub Swap(ByRef pArray1 As Array, ByRef pArray2 As Array)
        Dim lTemp As Array

        lTemp = pArray1
        pArray1 = pArray2
        pArray2 = lTemp
    End Sub

    Public Function TranslateMessageBoxButtonText(ByVal pButtonText As String, Optional ByVal pIsUseMnemonec As Boolean = True) As String
        Dim lTranslatedText As String
        Try

            ' Strips "&" accelerators so "&Yes" matches the same case as "Yes"; the lookup below
            ' ignores case through ToUpper.
            pButtonText = Replace(pButtonText, "&", "")

            ' An unlisted label is not translated, and with the default pIsUseMnemonec the result
            ' is Nothing.
            Select Case pButtonText.ToUpper
                Case "OK"
                    lTranslatedText = "موافق"
                Case "CANCEL"
                    lTranslatedText = "إلغاء الأمر"
                Case "YES"
                    lTranslatedText = "نعم"
                Case "NO"
                    lTranslatedText = "لا"
                Case "RETRY"
                    lTranslatedText = "إعادة المحاولة"
                Case "ABORT"
                    lTranslatedText = "إحباط"
                Case "IGNORE"
                    lTranslatedText = "تجاهل"
                Case "HELP"
                    lTranslatedText = "تعليمات"
            End Select

            If Not pIsUseMnemonec Then
                lTranslatedText = Replace(lTranslatedText, "&", "")
            End If


            Return lTranslatedText
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Finds an open message box by its title and rewrites it in place: optionally a new title, new
    ''' text on its first left-aligned static control, right alignment of that text when Arabic
    ''' applies, and for Arabic each button label replaced via TranslateMessageBoxButtonText.
    ''' Returns False when no box with pOriginalTitle exists, which lets the timer retry until it
    ''' appears.
    ''' </summary>
    Public Function ModifyMessageBox(ByVal pOriginalTitle As String, Optional ByVal pNewCaption As String = "", Optional ByVal pNewTitle As String = "", Optional ByVal pIsArabic As TriState = TriState.UseDefault) As Boolean
        Const STATIC_CLASS As String = "Static"
        Const BUTTON_CLASS As String = "Button"
        Const GWL_STYLE As Integer = -16

        Const WM_SETTEXT As Integer = 12
        Const SS_LEFT As Integer = &H0
        Const SS_CENTER As Integer = &H1
        Const SS_RIGHT As Integer = &H2
        Const SS_RIGHTJUST As Integer = &H400

        Dim lHandle As Integer
        Dim lTitleHandle As Integer
        Dim lButtonHandle As Integer
        ' Prefilled with 255 characters so GetWindowText has room to write; the label is later cut
        ' at the first null character, which the call places after the text.
        Dim lButtonText As String = New String("-"c, 255)
        Dim lStyle As Integer
        Dim lLoopCount As Integer
        Dim lTempString As String
        Dim lTranslatedText As String

        lHandle = GetMessageBoxHandle(pOriginalTitle)
        If lHandle = Nothing Then
            Exit Function
        End If

        If pNewTitle <> "" Then
            SendMessage(lHandle, WM_SETTEXT, 0, pNewTitle)
        End If

        ' At most 10 static children are examined; passing the previous handle to FindWindowEx
        ' continues the search after it.
        Do While lLoopCount < 10
            lTitleHandle = FindWindowEx(lHandle, lTitleHandle, STATIC_CLASS, NullString)
            lStyle = GetWindowLong(lTitleHandle, GWL_STYLE)

            ' A static whose style has SS_CENTER or SS_RIGHT set, such as an icon static (style
            ' 3), is passed over; the first left-aligned one is taken as the message text.
            If (lStyle And (SS_CENTER Or SS_RIGHT)) = SS_LEFT And lTitleHandle <> Nothing Then
                If pNewCaption <> "" Then
                    SendMessage(lTitleHandle, WM_SETTEXT, 0, pNewCaption)
                End If
                If IsArabic(pIsArabic) Then
                    ' SS_RIGHT plus SS_RIGHTJUST right-aligns the text, and the Or keeps the
                    ' control's other style bits.
                    SetWindowLong(lTitleHandle, GWL_STYLE, lStyle Or SS_RIGHT Or SS_RIGHTJUST)
                End If
                Exit Do
            End If
            lLoopCount += 1
        Loop


        lLoopCount = 0

        lTitleHandle = Nothing
        ' Buttons are translated only for Arabic; the loop ends once the search returns handle 0
        ' or 10 handles have been visited.
        If IsArabic(pIsArabic) Then
            Do
                lButtonHandle = FindWindowEx(lHandle, lButtonHandle, BUTTON_CLASS, NullString)
                GetWindowText(lButtonHandle, lButtonText, 255)
                lTempString = lButtonText.Substring(0, lButtonText.IndexOf(Chr(0)))
                lTranslatedText = TranslateMessageBoxButtonText(lTempString)
                SendMessage(lButtonHandle, WM_SETTEXT, 0, lTranslatedText)
                lLoopCount += 1
            Loop While lButtonHandle <> 0 And lLoopCount < 10
        End If

        ' Reached whenever the box was found, so True means the box existed, not that any text
        ' changed.
        Return True
    End Function

    ''' <summary>
    ''' "#32770" is the Windows dialog class used by message boxes; the result is 0 when no such
    ''' window has this title.
    ''' </summary>
    Public Function GetMessageBoxHandle(ByVal pMessageTitle As String) As Integer
        Const MSGBOX_CLASS As String = "#32770"

        GetMessageBoxHandle = FindWindow(MSGBOX_CLASS, pMessageTitle)
    End Function

    ''' <summary>
    ''' Freezes drawing of the control's window through LockWindowUpdate; Windows allows one locked
    ''' window at a time, and UnLockLayout releases it by passing 0.
    ''' </summary>
    Public Sub SuspendUpdate(ByVal pControl As Control)
        Try
            If Not IsNothing(pControl) Then
                LockWindowUpdate(pControl.Handle.ToInt32)
            End If
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With pFlat False the right-to-left layout bit is added to the current extended style; with
    ''' pFlat True the extended style is replaced by that bit alone, dropping any other extended
    ''' bits.
    ''' </summary>
    Public Sub MakeControlRTL(ByVal pControl As Control, ByVal pFlat As Boolean)
        Const GWL_EXSTYLE As Integer = -20
        Const WS_EX_RTLLayout As Integer = &H400000
        Dim lCurrentState As Integer

        If Not IsNothing(pControl) Then
            If Not pFlat Then lCurrentState = GetWindowLong(pControl.Handle.ToInt32, -20)
            SetWindowLong(pControl.Handle.ToInt32, GWL_EXSTYLE, WS_EX_RTLLayout Or lCurrentState)
        End If
    End Sub

    ''' <summary>
    ''' Window-handle form of the method above with the same pFlat rule.
    ''' </summary>
    Public Sub MakeControlRTL(ByVal phControl As Integer, ByVal pFlat As Boolean)
        Const GWL_EXSTYLE As Integer = -20
        Const WS_EX_RTLLayout As Integer = &H400000
        Dim lCurrentState As Integer

        If Not pFlat Then lCurrentState = GetWindowLong(phControl, GWL_EXSTYLE)
        SetWindowLong(phControl, GWL_EXSTYLE, WS_EX_RTLLayout Or lCurrentState)
    End Sub

    ''' <summary>
    ''' Values IsVoid accepts become Nothing; anything else uses its own ToString.
    ''' </summary>
    Public Function ObjectToString(ByVal pObject As Object) As String
        If IsVoid(pObject) Then
            Return vbNullString
        Else
            Return pObject.ToString
        End If
    End Function

    ''' <summary>
    ''' Collects every descendant of pParentMenu, sets the Text of each eMenuItem from its
    ''' DualStrings Caption in the current language, and then clears the temporary list.
    ''' </summary>
    Public Sub ApplyMenuCaptions(ByVal pParentMenu As Menu)
        Dim lMyLevel As Integer
        Dim lCount As Integer
        Dim lFirstLevel As ArrayList
        Dim lCaption As DualStrings

        lFirstLevel = GetChildMenuItems(pParentMenu)
        lMyLevel = lFirstLevel.Count - 1
        For lCount = 0 To lMyLevel
            If TypeOf lFirstLevel(lCount) Is eMenuItem Then
                lCaption = CType(lFirstLevel(lCount), eMenuItem).Caption
                CType(lFirstLevel(lCount), eMenuItem).Text = lCaption.ToString
            End If
        Next
        lFirstLevel.Clear()
    End Sub

    ''' <summary>
    ''' Breadth-first walk that uses the result list as its own queue: lItemIndex advances through
    ''' it and each parent's children are appended to the end. A root with items A and B, where A
    ''' has A1, gives [A, B, A1]; the root itself is not included, and a Nothing root throws
    ''' ArgumentNullException.
    ''' </summary>
    Public Function GetChildMenuItems(ByVal pParentMenu As Menu) As ArrayList
        Dim lItemCollection As Menu.MenuItemCollection
        Dim lCount As Integer
        Dim lItemIndex As Integer
        Dim lItem As Menu
        Dim lLast As Integer

        If pParentMenu Is Nothing Then Throw New ArgumentNullException("pParentMenu")
        GetChildMenuItems = New ArrayList
        lItemIndex = -1
        lItem = pParentMenu
        Do
            If lItem.IsParent Then
                lItemCollection = lItem.MenuItems
                lLast = lItemCollection.Count - 1
                For lCount = 0 To lLast
                    GetChildMenuItems.Add(lItemCollection(lCount))
                Next
            End If
            lItemIndex += 1
            ' Ends when the index catches up with the list, i.e. every collected item has been
            ' checked for children.
            If lItemIndex = GetChildMenuItems.Count Then Exit Do
            lItem = CType(GetChildMenuItems.Item(lItemIndex), Menu)
        Loop
    End Function

    Public Function SwitchStrings(ByVal pArabicString As String, ByVal pEnglishString As String) As String
        If SLConstants.IsArabic Then
            SwitchStrings = pArabicString
        Else
            SwitchStrings = pEnglishString
        End If
    End Function

    ''' <summary>
    ''' Appends "\" unless the path already ends with one, so "C:\x" becomes "C:\x\"; empty or
    ''' Nothing input returns Nothing.
    ''' </summary>
    Public Function PathAddBackSlash(ByVal pPath As String) As String
        If pPath <> "" Then
            PathAddBackSlash = IIf(Right(pPath, 1) <> "\", pPath & "\", pPath)
        End If

    End Function

    ''' <summary>
    ''' Drops one trailing "\" if present; empty or Nothing input returns Nothing.
    ''' </summary>
    Public Function PathRemoveBackSlash(ByVal pPath As String) As String
        If pPath <> "" Then
            PathRemoveBackSlash = IIf(Right(pPath, 1) = "\", Left(pPath, Len(pPath) - 1), pPath)
        End If
    End Function

    ''' <summary>
    ''' Shows frmValueList modally and returns what its ShowDialog gives; an exception is logged and
    ''' a default ValueListReturn is returned.
    ''' </summary>
    Public Function ShowValueList(ByVal pSelectStatment As String, ByVal pValueMember As String, ByVal pValue As Object, ByVal pColumnCaptions() As String, ByVal pTitle As String, ByVal pNoDataMessage As String, ByVal pAddEmptyRow As Boolean, ByVal pButtonsFlatStyle As FlatStyle) As ValueListReturn
        Try
            Dim lfrmValueList As New frmValueList(pSelectStatment, pValueMember, pValue, pColumnCaptions, pTitle, pNoDataMessage, pAddEmptyRow, pButtonsFlatStyle)

            ShowValueList = lfrmValueList.ShowDialog
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Moves the control's registration from the old binder to the new one; the same binder on both
    ''' sides, including Nothing for both, changes nothing.
    ''' </summary>
    Public Sub ManageControlRegisteration(ByVal pControl As Control, ByVal pPreviousDataBinder As DataBinder, ByVal pCurrentDataBinder As DataBinder)
        If pCurrentDataBinder Is pPreviousDataBinder Then Exit Sub

        If Not IsNothing(pPreviousDataBinder) Then pPreviousDataBinder.UnRegisterRelatedControl(pControl)
        If Not IsNothing(pCurrentDataBinder) Then pCurrentDataBinder.RegisterRelatedControl(pControl)
    End Sub

    Public Function GetApplicationPath() As String
        Return PathAddBackSlash(System.IO.Path.GetDirectoryName(Application.ExecutablePath))
    End Function

    ''' <summary>
    ''' Without pCompareByType: True when pExpr1.Equals(pExpr2) or both are Nothing, and False when
    ''' only pExpr1 is Nothing. With pCompareByType: True only when both are set and have the same
    ''' runtime type, whatever their values.
    ''' </summary>
    Public Function enn(ByVal pExpr1 As Object, ByVal pExpr2 As Object, Optional ByVal pCompareByType As Boolean = False) As Boolean
        If pCompareByType = False Then
            If Not IsNothing(pExpr1) AndAlso pExpr1.Equals(pExpr2) Then Return True
            If IsNothing(pExpr1) And IsNothing(pExpr2) Then Return True
        Else
            If Not IsNothing(pExpr1) AndAlso Not IsNothing(pExpr2) AndAlso pExpr1.GetType().Equals(pExpr2.GetType()) Then Return True
        End If
    End Function

    <System.Diagnostics.DebuggerHidden()> _
    Public Function IsEnhancedControl(ByVal pControl As Control) As Boolean
        If TypeOf pControl Is eTextBox OrElse TypeOf pControl Is eComboBox OrElse TypeOf pControl Is eGUIDBox OrElse TypeOf pControl Is eCheckBox OrElse _
            TypeOf pControl Is eGroupBox OrElse TypeOf pControl Is eRadioButton OrElse TypeOf pControl Is eDataGrid Then

            Return True
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the column collection with the named column moved. Moving right, the later columns
    ''' shift left, so [A, B, C, D] with A moved to 3 gives [B, C, A, D]; moving left, earlier
    ''' columns shift right, so D moved to 1 gives [A, D, B, C]. An exception is logged.
    ''' </summary>
    Public Sub MoveGridColumn(ByVal pGridTableStyle As DataGridTableStyle, ByVal pColumnName As String, ByVal pToPosition As Integer)
        Dim lOldPosition As Integer
        Dim lArray() As DataGridColumnStyle
        Dim lCount As Integer
        Dim lColumn As DataGridColumnStyle

        Try
            lOldPosition = pGridTableStyle.GridColumnStyles.IndexOf(pGridTableStyle.GridColumnStyles.Item(pColumnName))

            ' ReDim gives Count + 1 slots, one more than CopyTo fills; the spare last slot is
            ' skipped when the columns are added back.
            ReDim lArray(pGridTableStyle.GridColumnStyles.Count)
            pGridTableStyle.GridColumnStyles.CopyTo(lArray, 0)
            lColumn = lArray(lOldPosition)

            If lOldPosition < pToPosition Then
                ' Here the target is above lOldPosition and so at least 1, and the IIf subtracts
                ' one.
                pToPosition = IIf(pToPosition > 0, pToPosition - 1, 0)
                For lCount = lOldPosition + 1 To pToPosition
                    lArray(lCount - 1) = lArray(lCount)
                Next
            Else
                For lCount = lOldPosition To pToPosition + 1 Step -1
                    lArray(lCount) = lArray(lCount - 1)
                Next
            End If

            lArray(pToPosition) = lColumn
            pGridTableStyle.GridColumnStyles.Clear()
            ' The upper bound minus one leaves out the spare slot created by the ReDim.
            For lCount = lArray.GetLowerBound(0) To lArray.GetUpperBound(0) - 1
                pGridTableStyle.GridColumnStyles.Add(lArray(lCount))
            Next
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stub for manipulating the culture (Language)
    ''' </summary>
    Public Function ManipulateLanguage() As Boolean
    End Function

    ''' <summary>
    ''' Increments the number at the end of a code while keeping its width and prefix: "INV009"
    ''' gives "INV010", "099" gives "100", and "99" gives "100" since padding never shortens. Text
    ''' not ending in a digit gets "1" appended, so "A" gives "A1", and Nothing or "" gives "1".
    ''' Spaces at either end are trimmed first; a digit run too large for Integer makes CInt throw,
    ''' and that is not caught here.
    ''' </summary>
    Public Function IncStringByOne(ByVal pString As String) As String
        Dim lNo As Integer
        Dim lChar As Char
        Dim lLast As Integer
        Dim lCount As Integer
        Dim lFirstNo As Integer
        Dim lTotalLength As Integer
        Dim lIsNumber As Boolean

        lNo = 1

        If pString = NullString Then
            Return CStr(lNo)
        End If

        pString = pString.Trim
        lLast = pString.Length
        If Not Char.IsNumber(pString(lLast - 1)) Then
            Return pString & lNo
        End If

        lIsNumber = True
        For lCount = lLast - 1 To 0 Step -1
            lChar = pString.Chars(lCount)
            If Not Char.IsNumber(lChar) Then
                lFirstNo = lCount + 1
                lIsNumber = False
                Exit For
            End If
        Next

        If lIsNumber Then
            lTotalLength = pString.Length
            Return (CInt(pString) + 1).ToString.PadLeft(lTotalLength, "0")
        Else
            lTotalLength = pString.Length - lFirstNo
            Return pString.Substring(0, lFirstNo) & (CInt(pString.Substring(lFirstNo)) + lNo).ToString.PadLeft(lTotalLength, "0")
        End If
    End Function

    ''' <summary>
    ''' Tests run in order Guid, date, number, then string, so text that IsDate accepts is reported
    ''' as a date even if it is also numeric. A value IsVoid accepts gives None, and an exception is
    ''' logged and gives dtString.
    ''' </summary>
    Public Function RecognizeType(ByVal pValue As Object) As DataTypeEnum
        Try
            If Not IsVoid(pValue) Then
                If TypeOf pValue Is Guid Then
                    Return DataTypeEnum.dtGUID
                ElseIf IsDate(pValue) Then
                    Return DataTypeEnum.dtDate
                ElseIf IsNumeric(pValue) Then
                    Return DataTypeEnum.dtNumeric
                Else
                    Return DataTypeEnum.dtString
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return DataTypeEnum.dtString
        End Try
    End Function

    ''' <summary>
    ''' Only String, Date and Guid are singled out; every other type, including Boolean and Object,
    ''' is reported as numeric. A Nothing type throws, is logged, and gives dtString.
    ''' </summary>
    Public Function RecognizeType(ByVal pType As System.Type) As DataTypeEnum
        Try
            If pType.Equals(GetType(String)) Then
                Return DataTypeEnum.dtString
            ElseIf pType.Equals(GetType(Date)) Then
                Return DataTypeEnum.dtDate
            ElseIf pType.Equals(GetType(Guid)) Then
                Return DataTypeEnum.dtGUID
            Else
                Return DataTypeEnum.dtNumeric
            End If
        Catch ex As Exception
            ErrorMessage(ex)
            Return DataTypeEnum.dtString
        End Try
    End Function

    Public Sub GetAllChildControls(ByVal pParent As Control, ByRef pCollection As ArrayList, ByVal pOnlyEnhancedControls As Boolean)
        GetAllChildControls(pParent, pCollection, pOnlyEnhancedControls, Nothing)
    End Sub

    ''' <summary>
    ''' Depth-first walk adding each control before its children, optionally only the enhanced ones;
    ''' a non-enhanced parent is left out but its children are still searched. A control whose type
    ''' is, or derives from, one of pDeepestTypes is collected but its children are not visited.
    ''' </summary>
    Public Sub GetAllChildControls(ByVal pParent As Control, ByRef pCollection As ArrayList, ByVal pOnlyEnhancedControls As Boolean, ByVal pDeepestTypes() As Type)
        Dim lControl As Control

        Try
            For Each lControl In pParent.Controls
                If Not pOnlyEnhancedControls OrElse IsEnhancedControl(lControl) Then
                    pCollection.Add(lControl)
                End If
                If pDeepestTypes Is Nothing OrElse Not IsTypeIn(lControl.GetType, pDeepestTypes) Then
                    If lControl.HasChildren Then GetAllChildControls(lControl, pCollection, pOnlyEnhancedControls, pDeepestTypes)
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    Private Function IsTypeIn(ByVal pType As System.Type, ByVal pTypes() As Type) As Boolean
        Dim lCount As Integer
        Dim lLast As Integer

        lLast = pTypes.Length - 1

        For lCount = 0 To lLast
            If pTypes(lCount).IsAssignableFrom(pType) Then
                Return True
            End If
        Next
    End Function

    Public Sub GetAllChildControls(ByVal pParent As Control, ByRef pCollection As Collection)
        Dim lControl As Control

        Try
            For Each lControl In pParent.Controls
                pCollection.Add(lControl)
                If lControl.HasChildren Then GetAllChildControls(lControl, pCollection)
            Next
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by the short type name only, so names in pOfTypes omit the namespace, and two types
    ''' with the same short name both match.
    ''' </summary>
    Public Sub GetAllChildControls(ByVal pParent As Control, ByRef pCollection As Collection, ByVal pOfTypes() As String)
        Dim lControl As Control

        Try
            For Each lControl In pParent.Controls
                If IsValueIn(lControl.GetType.Name, pOfTypes) Then
                    pCollection.Add(lControl)
                End If
                If lControl.HasChildren Then GetAllChildControls(lControl, pCollection, pOfTypes)
            Next
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Locks drawing like SuspendUpdate and does nothing for Nothing; UnLockLayout releases the
    ''' lock.
    ''' </summary>
    Public Sub LockLayout(ByVal pControl As Control)
        If IsNothing(pControl) Then Exit Sub
        Try
            LockWindowUpdate(pControl.Handle.ToInt32)
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    Public Sub UnLockLayout()
        Try
            LockWindowUpdate(0)
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    Public Sub SetRedraw(ByVal pControl As Control, ByVal pRedrawState As Boolean)
        Const WM_SETREDRAW As Integer = &HB
        If IsNothing(pControl) Then Exit Sub
        ' CInt(True) is -1, a non-zero wParam that turns redrawing back on, while False sends 0 to
        ' stop it.
        SendMessage(pControl.Handle.ToInt32, WM_SETREDRAW, CInt(pRedrawState), 0)
    End Sub

    ''' <summary>
    ''' Returns .NET standard date and time format letters; Custom has no case and returns Nothing.
    ''' </summary>
    Public Function FormatToString(ByVal pFormat As DateTimeFormatEnum) As String
        Select Case pFormat
            Case DateTimeFormatEnum.GeneralDate
                Return "G"
            Case DateTimeFormatEnum.LongDate
                Return "D"
            Case DateTimeFormatEnum.MediumDate
                ' This and "Medium Time" are VB named formats that Strings.Format accepts, not
                ' .NET format letters.
                Return "Medium Date"
            Case DateTimeFormatEnum.ShortDate
                Return "d"
            Case DateTimeFormatEnum.LongTime
                Return "T"
            Case DateTimeFormatEnum.MediumTime
                Return "Medium Time"
            Case DateTimeFormatEnum.ShortTime
                Return "t"
            Case DateTimeFormatEnum.LongDateShortTime
                Return "f"
            Case DateTimeFormatEnum.LongDateLongTime
                Return "F"
            Case DateTimeFormatEnum.ShortDateShortTime
                Return "g"
        End Select
    End Function

    Public Function SaveFormSettings(ByVal pForm As Form, ByVal pRegistryPath As String) As Boolean
        Try
            With pForm
                ' Stores "left;top;width;height" under the form's name plus ".Location_Size";
                ' returns WriteRegistryValue's result, or False after a logged exception.
                SaveFormSettings = WriteRegistryValue(pRegistryPath, .Name & ".Location_Size", CStr(.Left) & ";" & CStr(.Top) & ";" & CStr(.Width) & ";" & CStr(.Height))
            End With
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads back what SaveFormSettings wrote; with no stored value the form is left as it is and
    ''' False is returned.
    ''' </summary>
    Public Function LoadFormSettings(ByVal pForm As Form, ByVal pRegistryPath As String) As Boolean
        Dim lFormSize As Size
        Dim lFormLocation As Point

        Dim lVars(3) As String
        Dim lStr As String
        Try
            lStr = ReadRegistryValue(pRegistryPath, pForm.Name & ".Location_Size")
            If lStr = "" Then Exit Function

            lVars = lStr.Split(";")
            With pForm
                ' The four text parts are converted to Integer implicitly, so a malformed value
                ' throws, is logged, and gives False.
                .Location = New Point(lVars(0), lVars(1))
                .Size = New Size(lVars(2), lVars(3))

            End With
            LoadFormSettings = True

        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    Public Function GetUserDefaultCultureInfo() As CultureInfo
        Try
            Return New CultureInfo(GetUserDefaultLCID)
        Catch ex As Exception
            ' kernel32 is absent under Mono: Nothing then formats in the current culture.
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Spells the integer part with no unit or affix, dropping any fraction, in Arabic when the
    ''' global Arabic flag is set and in English otherwise. For 1234 in English the result is "One
    ''' thousand two hundred thirty four" followed by a space.
    ''' </summary>
    Public Function Only(ByVal pValue As Object) As String
        Return Only(pValue, Nothing, Nothing, FractionBehaviors.Ignore, Not SLConstants.IsArabic, Affix.بلا)
    End Function

    ''' <summary>
    ''' A single currency name gives a one-element unit array, which NotSupplied treats as having no
    ''' dual or plural form, so the name is written as given after the number.
    ''' </summary>
    Public Function Only(ByVal pValue As Object, ByVal pCurrencyName As String, ByVal pAffix As Affix) As String
        Dim Values() As String = New String() {pCurrencyName}
        Return Only(pValue, Values, Nothing, FractionBehaviors.Ignore, Not SLConstants.IsArabic, pAffix)
    End Function

    ''' <summary>
    ''' Converts pValue to Decimal and passes everything to OnlyA or OnlyE. Resolution sets the
    ''' fraction precision: its digit count minus one is the number of decimal places kept, so 100
    ''' keeps two. A value IsVoid accepts gives Nothing.
    ''' </summary>
    Public Function Only(ByVal pValue As Object, ByVal Unit() As String, ByVal FractionUnit() As String, ByVal FractionBehavior As FractionBehaviors, ByVal pIsEnglish As Boolean, Optional ByVal O As Affix = Affix.فقط_لاغير, Optional ByVal Resolution As Decimal = 100) As String
        If IsVoid(pValue) Then Return Nothing

        If Not pIsEnglish Then
            Return OnlyA(CDec(pValue), Unit, FractionUnit, FractionBehavior, O, Resolution)
        Else
            Return OnlyE(CDec(pValue), Unit, FractionUnit, FractionBehavior, O, Resolution)
        End If
    End Function

    ''' <summary>
    ''' Splits the integer No into three-digit blocks from the left and words each with onlyBlock,
    ''' passing its rank and whether it is the first and the units block. For 1234, Ln is 4 and R
    ''' starts at 1: the leading partial block 1 is worded at rank 1, then 234 at rank 0 as the
    ''' units block.
    ''' </summary>
    Private Function CalcBlock(ByVal No As Decimal, ByVal IsFraction As Boolean, ByVal S As SEX, ByVal NoFormsSupplied As Boolean) As String
        Dim No1 As Decimal

        Dim No2 As Decimal

        Dim Ln As Integer

        Dim R As Integer
        Dim lFirst As Boolean

        No1 = No
        No2 = No
        Ln = GetLength(No)

        ' With the default Resolution of 100 a fraction of .34 arrives as 34.00, whose text has
        ' five characters; subtracting 2 leaves 3, so it is worded as one block at rank 0.
        If IsFraction Then Ln = Ln - 2

        Dim strb As New System.Text.StringBuilder

        ' R is the rank of the leading block, ceil(Ln / 3) - 1: 4 digits give 1, 6 give 1, 7 give
        ' 2.
        R = CInt(Math.Floor(Ln / 3)) + CInt(IIf(Ln Mod 3 = 0, 0, 1)) - 1

        lFirst = True

        If Ln Mod 3 > 0 Then
            ' GetNo removes the leading Ln Mod 3 digits from No1 and returns them; the last flag
            ' is true only when at most three digits remain, i.e. this is the units block.
            strb.Append(onlyBlock(GetNo(No1, Ln Mod 3, Ln), R, lFirst, Ln <= 3, S, IsFraction, NoFormsSupplied))

            lFirst = False

            Ln = Ln - (Ln Mod 3)

            R = R - 1

        End If

        ' Each pass takes the next three digits; Ln and R both step down so the rank stays aligned
        ' with the digits left in No1.
        While Ln >= 3
            strb.Append(onlyBlock(GetNo(No1, 3, Ln), R, lFirst, Ln <= 3, S, IsFraction, NoFormsSupplied))

            lFirst = False

            Ln = Ln - 3

            R = R - 1

        End While

        Return strb.ToString

    End Function

    ''' <summary>
    ''' True when the caller gave no usable dual form: Unit is Nothing, its first entry is empty, it
    ''' has a single entry, or its second entry is empty. Only an array with two non-empty leading
    ''' entries gives False, and only then do GetUnit and onlyBlock choose among single, dual and
    ''' plural forms.
    ''' </summary>
    Private Function NotSupplied(ByVal Unit() As String) As Boolean
        If Unit Is Nothing OrElse Unit(0) = "" Then
            Return True
        ElseIf Unit.Length > 1 Then
            If Unit(1) = "" Then
                Return True
            End If
        Else : Return True
        End If
    End Function

    ''' <summary>
    ''' Arabic speller: works out the unit's gender and whether unit forms were supplied, sets
    ''' LastRank, takes the absolute value, rounds or truncates per FractionBehavior, writes zero or
    ''' the integer blocks, the unit, then the fraction and its unit, and finally the negative word
    ''' and the affixes before RemoveBadChars tidies the spaces.
    ''' </summary>
    Private Function OnlyA(ByVal No As Decimal, ByVal Unit() As String, ByVal FractionUnit() As String, ByVal FractionBehavior As FractionBehaviors, Optional ByVal O As Affix = Affix.فقط_لاغير, Optional ByVal Resolution As Decimal = 100) As String
        Dim S As SEX

        Dim No2 As Decimal
        Dim negative As Boolean
        Dim noSingleOrPlural As Boolean
        Dim NoFractionSingle As Boolean

        Dim FractionNo As Decimal

        'Resolution, which is the resolution of the fraction number.

        If Not Unit Is Nothing Then S = DetermineSex(Unit(0)) Else S = SEX.Male

        negative = False

        noSingleOrPlural = NotSupplied(Unit)
        NoFractionSingle = NotSupplied(FractionUnit)

        'This is used to determine the sex of the unit and to check for negativity, and at the same time,
        'it checks whether a number can be expressed in words or not.

        Dim strb As New System.Text.StringBuilder

        ' Runs before CalcBlock so onlyBlock can tell which block is the lowest non-zero one; it
        ' gets the integer part after the chosen rounding or truncation.
        CalcLastRank(IIf(FractionBehavior = FractionBehaviors.Round, Decimal.Round(No, 0), Decimal.Truncate(No)))
        'Performs this calculation to calculate the index of the last rank, so that the last unit is added

        If No < 0 Then

            No2 = Math.Abs(No)

            No = Math.Abs(No)

            negative = True

        End If

        ' With Ignore the fraction is dropped; otherwise No is rounded to the places set by
        ' Resolution using Decimal.Round's round-half-to-even, so 12.345 becomes 12.34 and 12.355
        ' becomes 12.36.
        No2 = IIf(FractionBehavior = FractionBehaviors.Ignore, Decimal.Truncate(No), Decimal.Round(No, GetLength(Resolution) - 1))

        'This is done to strip any fraction part in double, currency, or a single.

        Dim ShowFraction As Boolean
        Dim FractionNoToBeWrittenAsText As Decimal
        ' Integer part used for the zero check and, under Round, for the unit: 0.6 rounds to 1 and
        ' is not zero, while under Ignore it truncates to 0.
        Dim OnlyText As Decimal = IIf(FractionBehavior = FractionBehaviors.Ignore, Decimal.Truncate(No2), Decimal.Round(No2, 0))
        If FractionBehavior = FractionBehaviors.Ignore Then
            If No2 = 0 Then
                'This is done to enter a zero if no number is there, or if the number is truncated.
                strb.Append("صفر")
            End If
        ElseIf FractionBehavior = FractionBehaviors.Round Then
            If OnlyText = 0 Then
                strb.Append("صفر")
            End If
        End If

        If FractionBehavior = FractionBehaviors.Round Then
            strb.Append(CalcBlock(Decimal.Round(No2, 0), False, S, noSingleOrPlural))
        Else : strb.Append(CalcBlock(Decimal.Truncate(No2), False, S, noSingleOrPlural))
        End If

        If FractionBehavior = FractionBehaviors.Ignore Then
            strb.Append(GetUnit(Unit, No2, S, noSingleOrPlural))
        ElseIf FractionBehavior = FractionBehaviors.Round Then
            strb.Append(GetUnit(Unit, OnlyText, S, noSingleOrPlural))
        Else : strb.Append(GetUnit(Unit, No2, S, noSingleOrPlural))
        End If

        ' The conjunction precedes the fraction only when there is a whole part of at least one
        ' and the fraction will be spelled out.
        If HaveFractionPart(No2) AndAlso (No2 >= 1 And FractionBehavior = FractionBehaviors.WriteText) Then strb.Append(WAW)
        'This is used to add wa in case of having fraction number as text.

        FractionNo = GetFractionPart(No2)

        'This is the fraction part only
        CalcLastRank(FractionNo)

        ShowFraction = True

        ' With no fraction unit at all, WriteText is downgraded to WriteNumbers and ShowFraction
        ' cleared, so the fraction is appended as a decimal such as 0.34 instead of being spelled.
        If (NoFractionSingle And (FractionUnit Is Nothing OrElse FractionUnit(0) = "")) AndAlso (FractionBehavior <> FractionBehaviors.Ignore And FractionBehavior <> FractionBehaviors.Round) Then
            FractionBehavior = FractionBehaviors.WriteNumbers
            ShowFraction = False
        End If

        Select Case FractionBehavior

            Case FractionBehaviors.WriteNumbers

                If FractionNo > 0 Then

                    If No2 > 1 Then strb.Append(WAW)
                    If ShowFraction Then
                        ' With a fraction unit the fraction is scaled by Resolution and truncated,
                        ' so 12.34 writes 34 followed by FractionUnit(0).
                        FractionNoToBeWrittenAsText = Decimal.Truncate(GetFractionPartAsFraction(No2) * Resolution)
                        strb.Append(FractionNoToBeWrittenAsText.ToString)
                        strb.Append(FractionUnit(0))
                    Else
                        strb.Append(GetFractionPartAsFraction(No2).ToString)
                    End If
                End If

            Case FractionBehaviors.WriteText

                If FractionNo > 0 Then

                    FractionNoToBeWrittenAsText = GetFractionPartAsFraction(No2) * Resolution

                    ' CalcLastRank(FractionNo) above has set LastRank for this block; the number
                    ' words take their gender from FractionUnit(0).
                    strb.Append(CalcBlock(FractionNoToBeWrittenAsText, True, DetermineSex(FractionUnit(0)), True))

                    strb.Append(GetUnit(FractionUnit, FractionNoToBeWrittenAsText, S, NoFractionSingle))

                End If

        End Select

        If negative = True Then strb.Append(" ناقص")
        'This is added in case the number is negative vus. positive.

        If O = Affix.فقط Or O = Affix.فقط_لاغير Then strb.Insert(0, "فقط ")

        'This is added to add only to the beginning of the result string.
        If O = Affix.لاغير Or O = Affix.فقط_لاغير Then strb.Append(" لاغير")

        'This is added to add to the remainder of the string, "laghair".
        Return RemoveBadChars(strb).ToString

    End Function

    ''' <summary>
    ''' Picks the unit text that follows the integer part. Without usable forms it writes Unit(0) as
    ''' given. A pending NoToAppend writes the single form for 1 or the dual form for 2, followed by
    ''' the number word in the unit's gender. Otherwise LastTwo decides for values above 1, and a
    ''' value of 0 takes the single form; a Nothing unit gives Nothing.
    ''' </summary>
    Private Function GetUnit(ByVal Unit() As String, ByVal No2 As Decimal, ByVal S As SEX, ByVal NoFormsSupplied As Boolean) As String
        If Unit Is Nothing Then Return Nothing

        If NoFormsSupplied = True Then

            Return " " & Unit(0)
            'This is added to concatenate the unit if no units are not expressed in singles or plural.

        ElseIf NoToAppend <> 0 Then
            Dim N As Integer
            N = NoToAppend
            ' Cleared before returning so a later call, such as the fraction's, does not reuse the
            ' pending number.
            NoToAppend = 0
            Return " " & GetForm(Unit, CInt(IIf(N = 1, NoType.Single, NoType.Double))) & " " & OT(N, S)

        ElseIf No2 > 1 Then
            Dim Noo As NoType
            ' E.g. 5 takes the plural form, while 15 and 100 take the single form.
            If LastTwo = 0 Then
                Noo = NoType.Single
            ElseIf LastTwo <= 10 Then
                Noo = NoType.Plural
            Else : Noo = NoType.Single
            End If
            Return " " & GetForm(Unit, Noo)

        ElseIf No2 = 0 Then
            Return " " & GetForm(Unit, NoType.Single)
        End If
    End Function

    ''' <summary>
    ''' Words one block of up to three digits and appends the scale word for its rank; outside the
    ''' units block the gender is forced to male. Outside a fraction, blocks of 1 and 2 write no
    ''' number word unless this is the units block and the unit has no forms: in higher blocks the
    ''' scale word's form carries the count, and in the units block the word is deferred through
    ''' NoToAppend. Each block after the first gets the conjunction in front.
    ''' </summary>
    Private Function onlyBlock(ByVal No As Integer, ByVal Rank As Integer, ByVal first As Boolean, ByVal last As Boolean, ByVal S As SEX, ByVal IsFraction As Boolean, ByVal NoFormsSupplied As Boolean) As String
        Dim Str As System.Text.StringBuilder
        Dim R, T, L, LT As Integer

        'No: is the number in question, Rank: current index of the rank, first and last: is whether or not this is the first or last block
        'respectively, S: is the sex of the currency unit.

        Str = New Text.StringBuilder

        If last = False Then S = SEX.Male

        If No <= 2 Then


            If IsFraction Then

                Str.Append(OT(No, S))

                LastTwo = No
            Else
                If last Then
                    If NoFormsSupplied Then
                        Str.Append(OT(No, S))
                    Else : NoToAppend = No
                    End If
                End If

                LastTwo = No
            End If

        ElseIf No <= 10 Then

            Str.Append(Mofrada(No, S))

            LastTwo = No

        ElseIf No >= 11 And No <= 19 Then

            Str.Append(Modafa(No, S))

            LastTwo = No

        ElseIf No <= 99 Then

            Str.Append(Maatofa(No, S))

            LastTwo = No

        ElseIf No <= 999 Then

            R = CInt(Math.Floor(No / 100))

            T = CInt(Math.Floor(No / 10)) - R * 10

            ' L is the ones digit: No is (R * 10 + T) * 10 + L, and R * 10 + T is at least 10
            ' here, so No Mod (R * 10 + T) leaves L; for 234 that is 234 Mod 23 = 4.
            L = No Mod (R * 10 + T * 1)

            LT = (T * 10) + L

            LastTwo = LT

            ' A block of exactly 200 takes the form from column 4 of row 2, any other hundreds
            ' value the column-2 form; the conjunction follows only when the last two digits are
            ' not zero.
            If LastTwo = 0 And R = 2 Then
                Str.Append(SNo(R)(4) & IIf(LT = 0, FA, WAW))
            Else
                Str.Append(SNo(R)(2) & IIf(LT = 0, FA, WAW))
            End If


            If LT <= 2 Then
                If last Then
                    If NoFormsSupplied Then
                        Str.Append(OT(LT, S))
                    Else : NoToAppend = LT
                    End If
                Else : Str.Append(OT(LT, S))
                End If
            ElseIf LT <= 10 Then
                Str.Append(Mofrada(LT, S))
            ElseIf LT >= 11 And LT <= 19 Then
                Str.Append(Modafa(LT, S))
            Else : Str.Append(Maatofa(LT, S))
            End If

        End If

        If first = False Then Str.Insert(0, WAW)

        ' The scale word's form follows the block's last two digits and whether this is the lowest
        ' non-zero rank; at that rank no diacritic is added.
        If LastTwo = 1 Then
            If No < 99 Then
                If LastRank = Rank Then

                    Return Str.Append(" " & Ranks1(Rank)).ToString

                Else : Return Str.Append(" " & AddDoubleDiacritic(Ranks1(Rank), Diacritics.مرفوع)).ToString
                End If
            Else
                If LastRank = Rank Then

                    Return Str.Append(" " & Ranks1(Rank)).ToString
                Else : Return Str.Append(" " & AddDoubleDiacritic(Ranks1(Rank), Diacritics.منصوب)).ToString
                End If
            End If

        ElseIf LastTwo = 2 Then
            If No < 99 Then
                If LastRank = Rank Then
                    ' IIf evaluates both arguments, so the Append runs even when No is 0, though
                    ' FA is what is returned then.
                    Return IIf(No = 0, FA, Str.Append(" " & Ranks22(Rank)).ToString)
                Else : Return IIf(No = 0, FA, Str.Append(" " & Ranks2(Rank)).ToString)
                End If
            Else
                Return IIf(No = 0, FA, Str.Append(" " & Ranks1(Rank)).ToString)
            End If
        ElseIf LastTwo > 2 And LastTwo <= 10 Then
            If LastRank = Rank Then
                Return IIf(No = 0, FA, Str.Append(" " & Ranks3(Rank)).ToString)
            Else : Return IIf(No = 0, FA, Str.Append(" " & AddDoubleDiacritic(Ranks3(Rank), Diacritics.مجرور)).ToString)
            End If
        Else
            If No Mod 100 = 0 Then
                If LastRank = Rank Then
                    Return IIf(No = 0, FA, Str.Append(" " & Ranks1(Rank)).ToString)
                Else : Return IIf(No = 0, FA, Str.Append(" " & AddDoubleDiacritic(Ranks1(Rank), Diacritics.مجرور)).ToString)
                End If
            Else
                If LastRank = Rank Then
                    Return IIf(No = 0, FA, Str.Append(" " & Ranks1(Rank)).ToString)
                Else : Return IIf(No = 0, FA, Str.Append(" " & AddDoubleDiacritic(Ranks1(Rank), Diacritics.منصوب)).ToString)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Words 11 to 19: 11 and 12 from ONETWO plus the ten word, others from the ones digit's row
    ''' plus row 1's ten word; gender picks the columns, so 13 with a female unit takes SNo(3)(3)
    ''' and SNo(1)(4).
    ''' </summary>
    Private Function Modafa(ByVal No As Integer, ByVal S As SEX) As String
        Dim Str As String
        If No = 11 Then
            If S = SEX.Male Then
                Str = ONETWO(0)(0) & " " & SNo(1)(1)

            Else
                Str = ONETWO(0)(1) & " " & SNo(1)(4)

            End If
        ElseIf No = 12 Then
            If S = SEX.Male Then
                Str = ONETWO(1)(0) & " " & SNo(1)(1)

            Else
                Str = ONETWO(1)(1) & " " & SNo(1)(4)

            End If
        Else

            Dim T As Integer = CInt(Math.Floor(No / 10))

            Dim L As Integer = No - (T * 10)

            If S = SEX.Male Then
                Str = SNo(L)(0) & " " & SNo(T)(1)

            Else
                Str = SNo(L)(3) & " " & SNo(T)(4)

            End If
        End If
        Return Str
    End Function

    ''' <summary>
    ''' Ones word for 1 or 2, and for 0 whose entries are empty: column 0 for male, 3 for female.
    ''' </summary>
    Private Function OT(ByVal No As Integer, ByVal S As SEX) As String
        Dim Str As String
        If S = SEX.Male Then
            Str = SNo(No)(0)

        Else
            Str = SNo(No)(3)

        End If

        Return Str
    End Function

    ''' <summary>
    ''' Ones word for 3 to 10 by gender; 10 takes column 4 for male and column 1 for female, and 8
    ''' takes column 4 for female.
    ''' </summary>
    Private Function Mofrada(ByVal No As Integer, ByVal S As SEX) As String
        Dim Str As String

        If No = 10 Then
            If S = SEX.Male Then
                Str = SNo(1)(4)

            Else
                Str = SNo(1)(1)

            End If

        ElseIf No = 8 Then
            If S = SEX.Male Then
                Str = SNo(No)(0)

            Else
                Str = SNo(No)(4)

            End If

        Else
            If S = SEX.Male Then
                Str = SNo(No)(0)


            Else
                Str = SNo(No)(3)

            End If
        End If

        Return Str

    End Function

    ''' <summary>
    ''' Words 20 to 99 as ones word, conjunction, tens word; for 40 the ones digit is 0, so the ones
    ''' word is empty and no conjunction is added.
    ''' </summary>
    Private Function Maatofa(ByVal No As Integer, ByVal S As SEX) As String
        Dim Str As String
        Dim T As Integer
        Dim L As Integer
        T = CInt(Math.Floor(No / 10))

        L = No - T * 10
        'Divides the number to operands for calculating and adding.

        Str = Mofrada(L, S) & IIf(L <> 0, WAW, FA)

        'Adds the wa.

        Str = Str & SNo(T)(1)
        Return Str
    End Function

    ''' <summary>
    ''' English counterpart of CalcBlock with the same block split and ranks but no gender.
    ''' </summary>
    Private Function CalcBlockE(ByVal No As Decimal, ByVal IsFraction As Boolean, ByVal NoFormsSupplied As Boolean) As String
        Dim No1 As Decimal

        Dim No2 As Decimal

        Dim Ln As Integer

        Dim R As Integer
        Dim lFirst As Boolean

        No1 = No
        No2 = No
        Ln = GetLength(No)

        If IsFraction Then Ln = Ln - 2

        Dim strb As New System.Text.StringBuilder

        R = CInt(Math.Floor(Ln / 3)) + CInt(IIf(Ln Mod 3 = 0, 0, 1)) - 1

        lFirst = True

        If Ln Mod 3 > 0 Then
            strb.Append(onlyBlockE(GetNo(No1, Ln Mod 3, Ln), R, lFirst, Ln <= 3, IsFraction, NoFormsSupplied))

            lFirst = False

            Ln = Ln - (Ln Mod 3)

            R = R - 1

        End If

        While Ln >= 3
            strb.Append(onlyBlockE(GetNo(No1, 3, Ln), R, lFirst, Ln <= 3, IsFraction, NoFormsSupplied))

            lFirst = False

            Ln = Ln - 3

            R = R - 1

        End While

        Return strb.ToString

    End Function

    ''' <summary>
    ''' English speller in the same order as OnlyA: LastRank, sign, rounding, zero or integer
    ''' blocks, unit, fraction, sign word and affixes, then space cleanup and a capital first
    ''' letter.
    ''' </summary>
    Private Function OnlyE(ByVal No As Decimal, ByVal Unit() As String, ByVal FractionUnit() As String, ByVal FractionBehavior As FractionBehaviors, Optional ByVal O As Affix = Affix.فقط_لاغير, Optional ByVal Resolution As Decimal = 100) As String

        Dim negative As Boolean = False
        Dim No2 As Decimal
        Dim noSingleOrPlural As Boolean = NotSupplied(Unit)
        Dim NoFractionSingle As Boolean = NotSupplied(FractionUnit)
        Dim FractionNo As Decimal
        'Resolution, which is the resolution of the fraction number.
        Dim strb As New Text.StringBuilder

        CalcLastRank(IIf(FractionBehavior = FractionBehaviors.Round, Decimal.Round(No, 0), Decimal.Truncate(No)))
        'Performs this calculation to calculate the index of the last rank, so that the last unit is added

        If No < 0 Then
            No2 = Math.Abs(No)
            No = Math.Abs(No)
            negative = True
        End If

        No2 = IIf(FractionBehavior = FractionBehaviors.Ignore, Decimal.Truncate(No), Decimal.Round(No, GetLength(Resolution) - 1))

        'This is done to strip any fraction part in double, currency, or a single.
        Dim ShowFraction As Boolean
        Dim FractionNoToBeWrittenAsText As Decimal
        Dim OnlyText As Decimal = IIf(FractionBehavior = FractionBehaviors.Ignore, Decimal.Truncate(No2), Decimal.Round(No2, 0))
        If FractionBehavior = FractionBehaviors.Ignore Then
            If No2 = 0 Then
                'This is done to enter a zero if no number is there, or if the number is truncated.
                strb.Append("zero")
            End If
        ElseIf FractionBehavior = FractionBehaviors.Round Then
            If OnlyText = 0 Then
                strb.Append("zero")
            End If
        End If

        If FractionBehavior = FractionBehaviors.Round Then
            strb.Append(CalcBlockE(Decimal.Round(No2, 0), False, noSingleOrPlural))
        Else : strb.Append(CalcBlockE(Decimal.Truncate(No2), False, noSingleOrPlural))
        End If


        ' Unit(0) is appended without a leading space; the units block ends with a space from its
        ' empty words, which separates them. With WriteNumbers or WriteText the unit is left out
        ' when the integer part is 0.
        If Unit IsNot Nothing Then
            If FractionBehavior = FractionBehaviors.Ignore Or FractionBehavior = FractionBehaviors.Round Then
                strb.Append(Unit(0))
            ElseIf Decimal.Truncate(No2) > 0 Then
                strb.Append(Unit(0))
            End If
        End If

        If HaveFractionPart(No2) AndAlso (No2 >= 1 And FractionBehavior = FractionBehaviors.WriteText) Then strb.Append(EWAW)
        'This is used to add wa in case of having fraction number as text.
        'NOTES:
        '1)Not a fraction, already added correct.
        '2)If No2 < 1 And FractionBehavior = "WriteText" then this is also no more a fraction.
        FractionNo = GetFractionPart(No2)

        'This is the fraction part only
        CalcLastRank(FractionNo)

        ShowFraction = True

        ' Same downgrade as in OnlyA when no fraction unit is given.
        If (NoFractionSingle And (FractionUnit Is Nothing OrElse FractionUnit(0) = "")) AndAlso (FractionBehavior <> FractionBehaviors.Ignore And FractionBehavior <> FractionBehaviors.Round) Then
            FractionBehavior = FractionBehaviors.WriteNumbers
            ShowFraction = False
        End If

        Select Case FractionBehavior

            Case FractionBehaviors.WriteNumbers
                If FractionNo > 0 Then
                    If No2 > 1 Then strb.Append(EWAW)
                    If ShowFraction Then
                        FractionNoToBeWrittenAsText = Decimal.Truncate(GetFractionPartAsFraction(No2) * Resolution)
                        strb.Append(" " & FractionNoToBeWrittenAsText.ToString)
                        strb.Append(" " & FractionUnit(0))
                    Else
                        strb.Append(" " & GetFractionPartAsFraction(No2).ToString)
                    End If
                End If

            Case FractionBehaviors.WriteText
                If FractionNo > 0 Then
                    FractionNoToBeWrittenAsText = GetFractionPartAsFraction(No2) * Resolution

                    strb.Append(CalcBlockE(FractionNoToBeWrittenAsText, True, True))
                    strb.Append(FractionUnit(0))
                End If

        End Select

        ' The sign word goes at the end, after the fraction.
        If negative = True Then strb.Append(" negative")
        'This is added in case the number is negative vus. positive.

        If O = Affix.فقط Or O = Affix.فقط_لاغير Then strb.Insert(0, "only ")
        'This is added to add only to the beginning of the result string.
        If O = Affix.لاغير Or O = Affix.فقط_لاغير Then strb.Append(" no more")
        'This is added to add to the remainder of the string, "laghair".
        Return CapitalizeFirst(RemoveBadChars(strb))
    End Function

    ''' <summary>
    ''' Inserts the upper-case copy after the first character and then removes the original. An
    ''' empty builder gives empty text.
    ''' </summary>
    Private Function CapitalizeFirst(ByVal strb As System.Text.StringBuilder) As String
        If strb.Length = 0 Then Return ""
        ' For "only" this gives "oOnly", and removing index 0 leaves "Only".
        strb.Insert(1, Char.ToUpper(strb.Chars(0)))
        strb.Remove(0, 1)
        Return strb.ToString
    End Function

    ''' <summary>
    ''' Writes ones, ten, a teen, tens plus ones, or hundreds plus the rest, each word with a
    ''' leading space, then the scale word for Rank unless the block is 0; for 234 this gives " two
    ''' hundred thirty four" before the rank word.
    ''' </summary>
    Private Function onlyBlockE(ByVal No As Integer, ByVal Rank As Integer, ByVal first As Boolean, ByVal last As Boolean, ByVal IsFraction As Boolean, ByVal NoFormsSupplied As Boolean) As String
        Dim Str As Text.StringBuilder
        Dim R, T, L, LT As Integer

        Str = New Text.StringBuilder

        If No < 10 Then

            Str.Append(" " & SNoE(No)(0))

            LastTwo = No

        ElseIf No = 10 Then
            Str.Append(" " & SNoE(1)(1))

        ElseIf No >= 11 And No <= 19 Then

            T = CInt(Math.Floor(No / 10))

            L = No - (T * 10)

            Str.Append(" " & SNoE(L)(3))

            LastTwo = No

        ElseIf No <= 99 Then

            T = CInt(Math.Floor(No / 10))

            L = No - (T * 10)

            Str.Append(" " & SNoE(T)(1))

            Str.Append(" " & SNoE(L)(0))

            LastTwo = No

        ElseIf No <= 999 Then

            R = CInt(Math.Floor(No / 100))

            T = CInt(Math.Floor(No / 10)) - R * 10

            ' Same ones-digit arithmetic as onlyBlock: 234 Mod 23 = 4.
            L = No Mod (R * 10 + T * 1)

            LT = (T * 10) + L

            LastTwo = LT

            If R > 0 Then

                Str.Append(" " & SNoE(R)(2))

            End If

            If LT >= 11 And LT <= 19 Then

                Str.Append(" " & SNoE(L)(3))

            Else

                If T > 0 Then

                    Str.Append(" " & SNoE(T)(1))

                End If

                If L > 0 Then

                    Str.Append(" " & SNoE(L)(0))

                End If

            End If
        End If

        ' A zero block, as in the thousands of 1000005, gets no scale word.
        If No <> 0 Then

            Str.Append(" " & Ranks1E(Rank))

        End If

        Return Str.ToString

    End Function

    ''' <summary>
    ''' Sets LastRank to the rank of the lowest non-zero block by peeling blocks off the front with
    ''' GetNo until the remainder is 0. For 5000 the leading 5 leaves 0, so LastRank is 1; for 5001
    ''' the walk reaches the units block and LastRank is 0.
    ''' </summary>
    Private Sub CalcLastRank(ByVal No As Decimal)
        Dim No1 As Decimal
        Dim Ln As Integer

        No1 = No

        Ln = GetLength(No)

        ' Starts one above the leading block's rank; each block peeled lowers it by one.
        LastRank = CInt(Math.Floor(Ln / 3)) + CInt(IIf(Ln Mod 3 = 0, 0, 1))
        'This function is used to calculate the index of the rank of the unit to be added.
        'The following code is the same as in the Only() function.
        If Ln Mod 3 > 0 Then

            GetNo(No1, Ln Mod 3, Ln)

            Ln = Ln - (Ln Mod 3)


            LastRank = LastRank - 1

            If No1 = 0 Then

                Exit Sub

            End If

        End If

        While Ln >= 3

            GetNo(No1, 3, Ln)

            Ln = Ln - 3

            LastRank = LastRank - 1

            If No1 = 0 Then

                Exit Sub

            End If
        End While
    End Sub

    ''' <summary>
    ''' Divides by 10 while the result stays whole, so 1200 becomes 12; 0 is returned at once
    ''' because dividing it would stay whole forever.
    ''' </summary>
    Private Function RemoveFractionRightZeros(ByVal No As Decimal) As Decimal
        Dim No1 As Decimal

        No1 = No

        If No1 = 0 Then Return No1
        'Quick Return.

        While Decimal.Truncate(No1 / 10) = No1 / 10
            No1 = No1 / 10
        End While

        Return No1

    End Function

    ''' <summary>
    ''' Length of the Decimal's text, which counts a minus sign, the decimal separator and trailing
    ''' zeros of its scale: 12.50 gives 5 and -7 gives 2.
    ''' </summary>
    Private Function GetLength(ByVal No As Decimal) As Integer
        'This function determines the length of a number.
        Return No.ToString.Length
    End Function

    ''' <summary>
    ''' Returns the digits after the point as a whole number: 12.34 leaves 0.34, whose text has four
    ''' characters, so it is multiplied by 10^2 to give 34. Leading zeros are lost, so 12.05 gives
    ''' 5. Callers use it for greater-than-zero checks and CalcLastRank.
    ''' </summary>
    Private Function GetFractionPart(ByVal No As Decimal) As Decimal
        Dim No1 As Decimal
        'This is used to determine the fraction part.
        No1 = Decimal.Truncate(No)
        No1 = Decimal.Subtract(No, No1)
        No1 = No1 * Math.Pow(10, GetLength(No1) - 2)
        Return No1
        'The above is done to determine the fraction part.
    End Function

    ''' <summary>
    ''' The bare fractional part, e.g. 0.34 from 12.34, which callers scale by Resolution.
    ''' </summary>
    Private Function GetFractionPartAsFraction(ByVal No As Decimal) As Decimal
        'This function returns the fraction as math fraction. 
        Dim No1 As Decimal
        No1 = Decimal.Truncate(No)
        No1 = Decimal.Subtract(No, No1)
        Return No1
    End Function

    ''' <summary>
    ''' Counts fraction digits without trailing zeros: 3.1400 leaves 0.1400, which is cut to "0.14",
    ''' and its length minus the "0." gives 2.
    ''' </summary>
    Private Function GetFractionLength(ByVal No As Decimal) As Integer
        Dim No1 As Decimal
        No1 = Decimal.Truncate(No)
        No1 = Decimal.Subtract(No, No1)
        Dim lString As String
        Dim lLast, lZerosCount As Integer
        lString = No1.ToString

        For lLast = lString.Length - 1 To 0 Step -1
            If lString(lLast) <> "0" Then
                Exit For
            End If
            lZerosCount += 1
        Next

        lString = lString.Substring(0, lString.Length - lZerosCount)
        ' - 2 is done because of in every fraction, there is a zero and a dot.
        Return lString.Length - 2

        'The above code is done to calculate the length of the fraction from right to left excluding zeros.
    End Function

    ''' <summary>
    ''' Takes the leading off digits of a len-digit number, returns them and leaves the rest in No:
    ''' with No 1234, off 1 and len 4 the divisor is 1000, 1 is returned and No becomes 234. A zero
    ''' No returns 0 at once.
    ''' </summary>
    Private Function GetNo(ByRef No As Decimal, ByVal off As Integer, ByVal len As Integer) As Integer
        If No = 0 Then Return 0
        'Quick return

        Dim Ln As Integer
        Dim Div, No1 As Decimal
        Ln = len - off
        No1 = No
        Div = CDec(Math.Pow(10, Ln))
        If Div = 0 Then Div = 1
        No1 = Decimal.Truncate(No1 / Div)

        No = Decimal.Subtract(No, (No1 * Div))
        GetNo = CInt(No1)

        'This is done to obtain a block of numbers: off is the number of numbers to be removed from the string, len: the length of the original string
        'and No is the original no. string.

    End Function

    ''' <summary>
    ''' True when truncation changes the value, so 2.0 has no fraction part and 2.5 has one.
    ''' </summary>
    Private Function HaveFractionPart(ByVal No As Decimal) As Boolean
        'This is to check whether a number has a fraction part or not.
        'If the number to be passed in FX is not double, single or currency, there is no need for an if statement.
        If Decimal.Truncate(No) = No Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Collapses doubled spaces and drops one leading space. An empty builder is returned as it is.
    ''' </summary>
    Private Function RemoveBadChars(ByVal strb As System.Text.StringBuilder) As System.Text.StringBuilder
        'This function is used to remove extra spaces.
        Dim lCount As Integer

        ' The loop bound is fixed when the loop starts while removals shrink the builder, so the
        ' extra length check keeps each index pair inside the current text.
        For lCount = 0 To strb.Length - 1
            If lCount <= strb.Length - 2 AndAlso (strb.Chars(lCount) = " " And strb.Chars(lCount + 1) = " ") Then strb.Remove(lCount, 1)
        Next
        'This loop is to remove duplicate spaces.
        If strb.Length > 0 AndAlso strb.Chars(0) = " " Then strb.Remove(0, 1)

        Return strb

    End Function

    ''' <summary>
    ''' Indexes the unit array by NoType: 0 single, 1 dual, 2 plural.
    ''' </summary>
    Private Function GetForm(ByVal A() As String, ByVal form As NoType) As String
        'This is used to calculate the form of the units: GetForm(MalesUnit,FarseFemaleUnits.NoType_.Single) for example.
        Return A(form)

    End Function

    ''' <summary>
    ''' Female when the unit text ends with ة, male otherwise.
    ''' </summary>
    Private Function DetermineSex(ByVal Str As String) As SEX
        Dim Tmp As String
        'This function determines whether the sex of the unit is male or female.

        'Used only when a string is passed as a unit to be written.

        'Adds male for one in case of ONES only. Doesn't add anything in case of ADD
        'Does not represent the sex of the number which is always male in ours.
        Tmp = Str.Trim
        If Str.EndsWith("ة") Then
            Return SEX.Female
        Else : Return SEX.Male
        End If
    End Function

    ''' <summary>
    ''' Appends one short vowel mark chosen by the case.
    ''' </summary>
    Private Function AddDiacritic(ByVal Str As String, ByVal H As Diacritics) As String
        Select Case H
            Case Diacritics.منصوب
                Return Str & "َ"
            Case Diacritics.مرفوع
                Return Str & "ُ"
            Case Diacritics.مجرور
                Return Str & "ِ"
        End Select
        Return Str
    End Function

    ''' <summary>
    ''' Appends a doubled mark chosen by the case; for منصوب an alef comes before the mark unless
    ''' the word ends in ة. onlyBlock uses it on scale words above the lowest non-zero rank.
    ''' </summary>
    Private Function AddDoubleDiacritic(ByVal Str As String, ByVal H As Diacritics) As String
        Select Case H
            Case Diacritics.منصوب
                If Str.Chars(Str.Length - 1) = "ة" Then
                    Return Str & "ً"
                Else : Return Str & "اً"
                End If
            Case Diacritics.مرفوع
                Return Str & "ٌ"
            Case Diacritics.مجرور
                Return Str & "ٍ"
        End Select
        Return Str
    End Function

    ''' <summary>
    ''' Prefixes ال unless the word already starts with it.
    ''' </summary>
    Private Function AddDefinitionAL(ByVal Str As String) As String
        If Str.StartsWith("ال") Then
            Return Str
        Else : Return "ال" & Str
        End If
    End Function

End Module
