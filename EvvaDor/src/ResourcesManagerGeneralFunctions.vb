' Looks up message texts by number in the current interface language. It creates the
' ReportDataSets on the first read and returns that same object afterwards.
Option Explicit On
Option Strict On

Imports System

Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared

Partial Public Class ResourcesManager

    Public Function GetMessageBoxText(ByVal pMessageNo As Integer) As String
        Try
            ' On failure the error is reported and the function returns Nothing.
            Return gMessageBoxResManager.GetString(GetMessageBoxKey(pMessageNo))
        Catch Ex As Exception
            ErrorMessage(Ex, True)
        End Try
    End Function

    Private Shared Function GetMessageBoxKey(ByVal pMessageNo As Integer) As String
        ' Message 12 maps to the key "12-a" in Arabic and to "12-e" otherwise.
        If SLConstants.IsArabic() Then
            Return CStr(pMessageNo) & "-a"
        Else
            Return CStr(pMessageNo) & "-e"
        End If
    End Function
    '============================================================================================
    Public ReadOnly Property ReportDataSets() As ReportDataSets

        Get
            If gReportDataSets Is Nothing Then
                gReportDataSets = New ReportDataSets()
            End If

            Return gReportDataSets
        End Get
    End Property

End Class
