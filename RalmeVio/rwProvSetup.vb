''' <summary>
''' Holds a provider's scheduling setup: disabled-schedule and default flags, working hours, up to
''' three breaks, and minute totals per day and per week. As in rwDayAdj, both constructors take the
''' work time and first break bounds from SH when SH is set, and only the one with an argument
''' stores the provider id.
''' </summary>
Public Class rwProvSetup
    Public Id As Integer
    Public IdProv As Integer
    Public IsNew As Boolean = False
    Public IsDisSched As Boolean = False
    Public IsDefault As Boolean = True
    Public IsSetup As Boolean = False
    Public IsWorkTime As Boolean = False
    Public WorkTimeFr As Integer = 0
    Public WorkTimeTo As Integer = 0
    Public WorkMinutesPerDay As Integer = 0
    Public IsBreak1 As Boolean = False
    Public Break1Fr As Integer = 0
    Public Break1To As Integer = 0
    Public IsBreak2 As Boolean = False
    Public Break2Fr As Integer = 0
    Public Break2To As Integer = 0
    Public IsBreak3 As Boolean = False
    Public Break3Fr As Integer = 0
    Public Break3To As Integer = 0
    ''' <summary>
    ''' BreakMinutesPerDay and WorkMinutesPerWeek have no initializer and start at the Integer
    ''' default of 0.
    ''' </summary>
    Public BreakMinutesPerDay As Integer
    Public WorkMinutesPerWeek As Integer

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
