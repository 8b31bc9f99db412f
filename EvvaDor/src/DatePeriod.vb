''' <summary>
''' A span between two dates counted in whole years, then whole months, then the days left over,
''' as SubtractDates gives it. For example 2024/1/15 to 2025/3/20 is 1 year, 2 months, 5 days.
''' </summary>
Public Class DatePeriod
    Public Years As Integer
    Public Months As Integer
    Public Days As Integer
End Class
