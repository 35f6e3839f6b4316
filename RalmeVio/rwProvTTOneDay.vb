''' <summary>
''' One day cell of a provider's row; GridTimeTable.PaintData picks the cell's colour and text from
''' these flags and from WorkingMinutesPerDay.
''' </summary>
Public Class rwProvTTOneDay
    Public DayDate As Date = New Date(1899, 12, 30)
    Public WorkingMinutesPerDay As Integer = 0
    Public IsDayOff As Boolean = False
    Public IsWorkDay As Boolean = False
    Public IsAdjusted As Boolean = False
    Public IsHoliday As Boolean = False
    Public IsDisSched As Boolean = False
End Class
