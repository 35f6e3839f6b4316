''' <summary>
''' Holds the three text lines of one day-column header and the x offsets that centre each line in a
''' 40-pixel cell. The dated constructor fills them and sets IsFirstDay when the day of week equals
''' SH.FirstDayOfWeek; the empty one gives the blank header drawn when there is no data.
''' </summary>
Public Class rwTtHeader
    Public IsFirstDay As Boolean = False
    Public DayDate As Date = New Date(1899, 12, 30)
    Public sDay As String = ""
    Public sDaySpaceX As Integer = 0
    Public sDayWeek As String = ""
    Public sDayWeekSpaceX As Integer = 0
    Public sMonth As String = ""
    Public sMonthSpaceX As Integer = 0
    Public Sub New(ByVal dDate As Date)
        If SH.FirstDayOfWeek = dDate.DayOfWeek Then IsFirstDay = True

        DayDate = dDate
        sDay = dDate.Day.ToString
        sDayWeek = GetShortDayOfWeek(dDate)
        sMonth = GetShortMonth(dDate)

        ' Offset = Int((40 - width) / 2), so a measured width of 14 gives 13, and text wider than
        ' 40 gives a negative offset.
        sDaySpaceX = Int((40 - GetStringLengthForPrint(sDay, FN.FnMsSansSerif825Bold)) / 2)
        sDayWeekSpaceX = Int((40 - GetStringLengthForPrint(sDayWeek, FN.FnCombo)) / 2)
        sMonthSpaceX = Int((40 - GetStringLengthForPrint(sMonth, FN.FnCombo)) / 2)
    End Sub

    Public Sub New()
    End Sub
End Class
