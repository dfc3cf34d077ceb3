' Stand-in for PeterBlum.PetersDatePackage.QuickDateItem, QuickRange and DateType: one entry of
' a QuickDateMenu and the range it puts into the date boxes.
Public Enum QuickRange
    [Date] = 0
    All
    Today
    Yesterday
    ThisMonth
    LastMonth
    ThisYear
    LastYear
End Enum

Public Enum DateType
    Actual = 0
End Enum

Public Class QuickDateItem

    Private ReadOnly _startDate As New QuickDateSpec()
    Private ReadOnly _endDate As New QuickDateSpec()

    Public Property xName() As String = ""
    Public Property xQuickRange() As QuickRange = QuickRange.Date

    ' Start of the range when xQuickRange is QuickRange.Date.
    Public ReadOnly Property xStartDate() As QuickDateSpec
        Get
            Return _startDate
        End Get
    End Property

    ' End of the range when xQuickRange is QuickRange.Date.
    Public ReadOnly Property xEndDate() As QuickDateSpec
        Get
            Return _endDate
        End Get
    End Property

    ' The first and last day of the range counted from today; Nothing for All (no limits).
    Public Function GetRange(ByVal today As DateTime) As DateTime()
        Select Case xQuickRange
            Case QuickRange.All
                Return Nothing
            Case QuickRange.Today
                Return New DateTime() {today, today}
            Case QuickRange.Yesterday
                Return New DateTime() {today.AddDays(-1), today.AddDays(-1)}
            Case QuickRange.ThisMonth
                Dim first As New DateTime(today.Year, today.Month, 1)
                Return New DateTime() {first, first.AddMonths(1).AddDays(-1)}
            Case QuickRange.LastMonth
                Dim first As DateTime = New DateTime(today.Year, today.Month, 1).AddMonths(-1)
                Return New DateTime() {first, first.AddMonths(1).AddDays(-1)}
            Case QuickRange.ThisYear
                Return New DateTime() {New DateTime(today.Year, 1, 1), New DateTime(today.Year, 12, 31)}
            Case QuickRange.LastYear
                Return New DateTime() {New DateTime(today.Year - 1, 1, 1), New DateTime(today.Year - 1, 12, 31)}
            Case Else
                Return New DateTime() {xStartDate.xActualDate, xEndDate.xActualDate}
        End Select
    End Function

End Class

' Stand-in: one end of a QuickDateItem's range.
Public Class QuickDateSpec

    Public Property xDateType() As DateType = DateType.Actual
    Public Property xActualDate() As DateTime = DateTime.MinValue

End Class
