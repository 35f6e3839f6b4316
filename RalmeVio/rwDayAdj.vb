''' <summary>
''' Holds one provider's settings for a single day: date, day-off and adjustment flags, work time
''' bounds, up to three breaks, and minute totals per day. Both constructors copy the work time
''' bounds and the first break's bounds from SH when SH is set, and leave the other breaks at zero;
''' only the one with an argument records the provider id.
''' </summary>
Public Class rwDayAdj
    Public Id As Integer
    Public IdProv As Integer
    Public DayDate As Date = New Date(1899, 12, 30)
    Public WorkingMinutesPerDay As Integer = 0
    Public BreakMinutesPerDay As Integer = 0
    Public IsNew As Boolean = False
    Public IsDayOff As Boolean = False
    Public IsDayAdj As Boolean = False
    ''' <summary>
    ''' IsDefault starts True while the other flags start False.
    ''' </summary>
    Public IsDefault As Boolean = True
    Public IsWorkTime As Boolean = False
    Public WorkTimeFr As Integer = 0
    Public WorkTimeTo As Integer = 0
    Public IsBreak1 As Boolean = False
    Public Break1Fr As Integer = 0
    Public Break1To As Integer = 0
    Public IsBreak2 As Boolean = False
    Public Break2Fr As Integer = 0
    Public Break2To As Integer = 0
    Public IsBreak3 As Boolean = False
    Public Break3Fr As Integer = 0
    Public Break3To As Integer = 0
    Public Sub New(ByVal nIdProv As Integer)
        IdProv = nIdProv
        If SH IsNot Nothing Then
            WorkTimeFr = SH.WorkTimeFr
            WorkTimeTo = SH.WorkTimeTo
            Break1Fr = SH.BreakFr
            Break1To = SH.BreakTo
        End If
    End Sub

    Public Sub New()
        If SH IsNot Nothing Then
            WorkTimeFr = SH.WorkTimeFr
            WorkTimeTo = SH.WorkTimeTo
            Break1Fr = SH.BreakFr
            Break1To = SH.BreakTo
        End If
    End Sub
End Class
