''' <summary>
''' Tells what a database error means from the provider's message, so that a form's
''' DataExceptionOccured handler can show its own text for a duplicate or a referenced row.
''' </summary>
Public Class DataExceptionServer

    Public Enum DataExceptionTypesEnum
        Unknown
        ' A unique index or the primary key already holds the value.
        UniqueConstraintViolation
        ' The row is referred to by rows of another table, or refers to a row that is missing.
        ReferentialIntegrityViolation
    End Enum

    Public Shared Function GetExceptionType(ByVal pException As Exception) As DataExceptionTypesEnum
        If TypeOf pException Is ConstraintException Then Return DataExceptionTypesEnum.UniqueConstraintViolation
        If IsNothing(pException) OrElse IsNothing(pException.Message) Then Return DataExceptionTypesEnum.Unknown
        If InStr(pException.Message, "duplicate", CompareMethod.Text) > 0 Then
            Return DataExceptionTypesEnum.UniqueConstraintViolation
        ElseIf InStr(pException.Message, "related record", CompareMethod.Text) > 0 Then
            Return DataExceptionTypesEnum.ReferentialIntegrityViolation
        End If
        Return DataExceptionTypesEnum.Unknown
    End Function

    ''' <summary>
    ''' The table named in quotes in the message ("... because table 'RDAT0CNT' includes related
    ''' records."); an empty string when the message names none.
    ''' </summary>
    Public Shared Function GetRelatedTableName(ByVal pException As Exception) As String
        Dim lMatch As System.Text.RegularExpressions.Match = _
            System.Text.RegularExpressions.Regex.Match(pException.Message, "table '([^']+)'", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If lMatch.Success Then Return lMatch.Groups(1).Value
        Return ""
    End Function

End Class
