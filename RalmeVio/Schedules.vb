''' <summary>
''' Holds the scheduling settings read from the lowest-ID SCHEDSET row and combines them with
''' per-provider setups (SCHEDPROV), per-date adjustments (SCHEDADJ), holidays and booked visits
''' (SCHEDPAT) to build day and week grids of time-block cells. LoadData fills the settings and the
''' fourteen-color palette, and CalcWorkingHours derives daily and weekly minute totals from them.
''' The tab loaders first cache slot-type assignments for the visible dates. GetSchProvDay then
''' resolves each provider day and builds one cell per block, stamping breaks, slot types and booked
''' visits onto the cells. Many methods read settings through SH rather than through this instance's
''' own fields, and the save methods write edits back as inserts or updates keyed by ID.
''' </summary>
Public Class Schedules

    ''' <summary>
    ''' Set True only after LoadData has read every settings column without an exception. SaveData
    ''' refuses to write while it is False.
    ''' </summary>
    Public IsLoaded As Boolean = False

    ''' <summary>
    ''' Marks which weekdays are working days. CheckIsWorkDay maps DayOfWeek 0 (Sunday) through 6
    ''' (Saturday) onto these flags, and CalcWorkingHours counts the True ones into WorkDaysInWeek.
    ''' </summary>
    Public IsSun As Boolean = False
    Public IsMon As Boolean = False
    Public IsTue As Boolean = False
    Public IsWed As Boolean = False
    Public IsThu As Boolean = False
    Public IsFri As Boolean = False
    Public IsSat As Boolean = False

    ''' <summary>
    ''' Index of the weekday that LoadComboWeekDays lists first. It uses the same 0 = Sunday
    ''' numbering as DayOfWeek.
    ''' </summary>
    Public FirstDayOfWeek As Integer = 0

    ''' <summary>
    ''' Working-day bounds in minutes after midnight, so 9:00 to 18:00 is stored as 540 to 1080.
    ''' LoadData clamps both into 0..1440.
    ''' </summary>
    Public WorkTimeFr As Integer = 0
    Public WorkTimeTo As Integer = 0
    ''' <summary>
    ''' Length of one grid cell in minutes; the 15 here only lasts until LoadData replaces it. It
    ''' sets the step of every day grid, the alignment test in AlignWorkTimesToGlobalBlock and the
    ''' time combo lists. A value of 0 or below makes AlignWorkTimesToGlobalBlock skip its test.
    ''' </summary>
    Public TimeBlockMinutes As Integer = 15

    ''' <summary>
    ''' Default break window in minutes after midnight, copied into new provider setups and day
    ''' adjustments. LoadData only raises BreakFr to 0 and only lowers BreakTo to 1440.
    ''' </summary>
    Public BreakFr As Integer = 0
    Public BreakTo As Integer = 0

    ''' <summary>
    ''' When True, the HOLIDAY table is not consulted, so a holiday date stays a working day if its
    ''' weekday is one.
    ''' </summary>
    Public DisHolidays As Boolean = False

    ''' <summary>
    ''' Derived totals filled by CalcWorkingHours. They stay 0 until it runs, and the constructor
    ''' runs it only when LoadData returns True.
    ''' </summary>
    Public BreakMinutesPerDay As Integer
    Public WorkMinutesPerDay As Integer
    Public WorkMinutesPerWeek As Integer
    Public WorkDaysInWeek As Integer

    ''' <summary>
    ''' The fourteen appointment colors, each with an Id, a name, a brush and a label. Color1 has Id
    ''' 0 and Color2 to Color14 have Ids 2001 to 2013. GetColorLabelFromId matches a stored IDCOLOR
    ''' against these Ids before treating it as a slot-type id.
    ''' </summary>
    Public Color1 As arColors.drColor
    Public Color2 As arColors.drColor
    Public Color3 As arColors.drColor
    Public Color4 As arColors.drColor
    Public Color5 As arColors.drColor
    Public Color6 As arColors.drColor
    Public Color7 As arColors.drColor
    Public Color8 As arColors.drColor
    Public Color9 As arColors.drColor
    Public Color10 As arColors.drColor
    Public Color11 As arColors.drColor
    Public Color12 As arColors.drColor
    Public Color13 As arColors.drColor
    Public Color14 As arColors.drColor
    ''' <summary>
    ''' Read from BREAKCOLOR and written back by SaveData as a plain integer. AppendEmptyRecord
    ''' seeds it as 0.
    ''' </summary>
    Public BreakColor as Integer

    ''' <summary>
    ''' The date the tab loaders build from: that day alone for LoadTabPagesOneDay and
    ''' LoadTabProviders, or that day plus the next six for LoadTabPagesWeek.
    ''' </summary>
    Public FirstDate As Date
    Public AppointmentDate As Date

    ''' <summary>
    ''' Replaced with a fresh GetProviders result by each tab loader. Tab pages are matched to it by
    ''' position.
    ''' </summary>
    Public Providers As SchProviders
    ''' <summary>
    ''' Scratch provider setup created by the constructor. CalcProvTempWorkingMinutes recomputes its
    ''' totals in place.
    ''' </summary>
    Public ProvTemp As rwProvSetup

    ''' <summary>
    ''' Per-color flag stored as the text after the underscore in the matching COLNAME column, for
    ''' example PowderBlue_True. GetIsChColor reads it back and SaveData writes it.
    ''' </summary>
    Public IsChColor1 As Boolean = False
    Public IsChColor2 As Boolean = False
    Public IsChColor3 As Boolean = False
    Public IsChColor4 As Boolean = False
    Public IsChColor5 As Boolean = False
    Public IsChColor6 As Boolean = False
    Public IsChColor7 As Boolean = False
    Public IsChColor8 As Boolean = False
    Public IsChColor9 As Boolean = False
    Public IsChColor10 As Boolean = False
    Public IsChColor11 As Boolean = False
    Public IsChColor12 As Boolean = False
    Public IsChColor13 As Boolean = False
    Public IsChColor14 As Boolean = False

    Public MonthToCopyStart As Date = #1/1/1900#
    Public MonthToCopyEnd As Date = #1/1/1900#

    Public ProviderCopyFrom As Integer = 0
    Public ProviderCopyTo As Integer = 0

    ''' <summary>
    ''' Slot-type assignments for the dates currently on screen, keyed by GetSlotAssignKey.
    ''' LoadVisibleSlotAssignments rebuilds it, and ApplySlotTypeToCell reads it while cells are
    ''' being created.
    ''' </summary>
    Private SlotAssignCache As New Hashtable
    ''' <summary>
    ''' Brushes per slot-type id, created lazily by GetSlotTypeBrushFromId and disposed only by
    ''' ClearSlotTypeColorCache.
    ''' </summary>
    Private SlotTypeBrushCache As New Hashtable

    ''' <summary>
    ''' One cached SCHEDULESLOTASSIGN row joined to its slot type. The time is already converted to
    ''' minutes after midnight so it can be matched against cell start times.
    ''' </summary>
    Private Class rwSlotTypeAssign
        Public ProviderId As Integer
        Public SlotDate As Date
        Public SlotTimeMinutes As Integer
        Public SlotTypeId As Integer
        Public SlotTypeName As String = ""
        Public SlotTypeColor As Color = Color.Empty
    End Class

    ''' <summary>
    ''' Description of an active slot type returned by GetActiveSlotTypes. ColorArgb stays 0 when
    ''' the stored color is NULL.
    ''' </summary>
    Public Class SlotTypeInfo
        Public Id As Integer
        Public Name As String = ""
        Public ColorArgb As Integer = 0
    End Class

    ''' <summary>
    ''' ProvTemp is created before LoadData, so it exists even when the settings cannot be read. The
    ''' derived totals are computed only after a successful load.
    ''' </summary>
    Public Sub New()

        ProvTemp = New rwProvSetup
        If LoadData() Then
            CalcWorkingHours()
        End If
    End Sub

    ''' <summary>
    ''' Turns the provider's stored adjustment for dDate, or a fresh one, into an adjusted working
    ''' day. It takes the hours and a single break from SH. For that date, GetSchProvDay then uses
    ''' these times instead of the provider's own setup.
    ''' </summary>
    Public Sub SetWorkingDay(IdProv As Integer, dDate As Date)

        Dim rwAdj As rwDayAdj
        rwAdj = GetDayAdjustment(IdProv, dDate)

        rwAdj.IsDayAdj = True
        rwAdj.IsBreak1 = False
        rwAdj.IsBreak2 = False
        rwAdj.IsBreak3 = False
        rwAdj.IsDayOff = False
        rwAdj.IsDefault = False
        rwAdj.IsWorkTime = True
        ' The minutes are copied from SH's derived daily total rather than recomputed from the
        ' times set below.
        rwAdj.WorkingMinutesPerDay = SH.WorkMinutesPerDay

        rwAdj.WorkTimeFr = SH.WorkTimeFr
        rwAdj.WorkTimeTo = SH.WorkTimeTo
        rwAdj.IsBreak1 = True
        rwAdj.IsBreak2 = False
        rwAdj.IsBreak3 = False

        rwAdj.Break1Fr = SH.BreakFr
        rwAdj.Break1To = SH.BreakTo

        SaveDayAdjustment(IdProv, rwAdj, dDate)

    End Sub

    ''' <summary>
    ''' Marks the date as a day off for the provider while leaving the stored times as they were.
    ''' GetSchProvDay and GetTimeTableOneDay give a stored ISDAYOFF zero working minutes.
    ''' </summary>
    Public Sub SetDayOff(IdProv As Integer, dDate As Date)

        Dim rwAdj As rwDayAdj

        rwAdj = GetDayAdjustment(IdProv, dDate)

        rwAdj.IsDayAdj = False
        rwAdj.IsBreak1 = False
        rwAdj.IsBreak2 = False
        rwAdj.IsBreak3 = False
        rwAdj.IsDayOff = True
        rwAdj.IsDefault = False
        rwAdj.IsWorkTime = False
        rwAdj.WorkingMinutesPerDay = 0

        SaveDayAdjustment(IdProv, rwAdj, dDate)

    End Sub

    ''' <summary>
    ''' Seeds the settings table with row ID 1: Monday to Friday, 540 to 1080 minutes (9:00 to
    ''' 18:00), 60-minute blocks, a break from 780 to 840, and holidays honoured. Labels and color
    ''' names are left empty, so LoadData falls back to its built-in palette. Returns True only when
    ''' the insert reports success.
    ''' </summary>
    Public Function AppendEmptyRecord() As Boolean

        If DM.Execute("insert into SCHEDSET (ID,ISSUN,ISMON,ISTUE,ISWED,ISTHU,ISFRI,ISSAT,FIRSTDAYW," _
                   & "WTFR,WTTO,TIMEBMINUT,BREAKFR,BREAKTO,DISHOLIDAY,LBCOLOR1,LBCOLOR2,LBCOLOR3,LBCOLOR4,LBCOLOR5," _
                   & "LBCOLOR6,LBCOLOR7,LBCOLOR8,LBCOLOR9,LBCOLOR10,LBCOLOR11,LBCOLOR12,LBCOLOR13,LBCOLOR14," _
                   & "COLNAME1,COLNAME2,COLNAME3,COLNAME4,COLNAME5,COLNAME6,COLNAME7,COLNAME8,COLNAME9,COLNAME10," _
                   & "COLNAME11,COLNAME12,COLNAME13,COLNAME14,BREAKCOLOR) " _
                   & "values (1,0,1,1,1,1,1,0,0,9*60,18*60,60,13*60,14*60,0," _
                   & "'','','','','','','','','','','','','',''," _
                   & "'','','','','','','','','','','','','','',0)") Then Return True

    End Function

    ''' <summary>
    ''' Reads the lowest-ID SCHEDSET row into the fields, first creating that row when the table is
    ''' empty. Returns False when the table is missing, cannot be seeded or yields no row. Once the
    ''' row is found it returns True even if a conversion inside the Try fails. That failure shows
    ''' only as IsLoaded staying False, so callers must check IsLoaded.
    ''' </summary>
    Public Function LoadData() As Boolean

        Dim sColName As String = ""
        IsLoaded = False

        If Not DS.CheckIfTableExists("SCHEDSET", False) Then Return False

        ' The count is checked again after seeding, so an insert that silently adds nothing still
        ' ends the load.
        If DM.GetRecCount("SCHEDSET") < 1 Then
            If Not AppendEmptyRecord() Then Return False
            If DM.GetRecCount("SCHEDSET") < 1 Then Return False
        End If

        Dim rw As DataRow
        rw = DM.GetFirstRow("SCHEDSET order by ID")

        If rw Is Nothing Then Return False

        ' The slot tables are created here, before any grid is built, so ApplySlotTypeToCell and
        ' the slot methods find them in place.
        EnsureScheduleSlotTables()

        Try

            ' Each column is converted implicitly. A NULL or non-numeric value throws and jumps to
            ' the Catch, leaving every later field at its previous value.
            IsSun = rw("ISSUN")
            IsMon = rw("ISMON")
            IsTue = rw("ISTUE")
            IsWed = rw("ISWED")
            IsThu = rw("ISTHU")
            IsFri = rw("ISFRI")
            IsSat = rw("ISSAT")

            FirstDayOfWeek = rw("FIRSTDAYW")
            WorkTimeFr = rw("WTFR")
            WorkTimeTo = rw("WTTO")
            TimeBlockMinutes = rw("TIMEBMINUT")

            BreakFr = rw("BREAKFR")
            BreakTo = rw("BREAKTO")
            BreakColor = rw("BREAKCOLOR")


            '3
            Color1 = New arColors.drColor : Color1.Id = 0
            ' All fourteen color blocks follow this pattern. The name before the underscore is
            ' resolved with Color.FromName, and an empty name falls back to a fixed default
            ' (PowderBlue for this slot). A brush is then built from the result and the label is
            ' trimmed. An unrecognized name is not rejected: Color.FromName yields a color whose
            ' ARGB value is 0.
            sColName = GetColorName(rw("COLNAME1")).Trim
            If sColName <> "" Then
                Color1.ColorName = sColName : Color1.Color = Color.FromName(Color1.ColorName)
            Else
                Color1.Color = Color.PowderBlue : Color1.ColorName = Color.PowderBlue.Name
            End If
            Color1.Brush = New SolidBrush(Color1.Color)
            Color1.Label = CStr(rw("LBCOLOR1")).Trim

            ' For a COLNAME value without an underscore, this returns False.
            IsChColor1 = GetIsChColor(rw("COLNAME1"))

            '-2
            Color2 = New arColors.drColor : Color2.Id = 2001
            sColName = GetColorName(rw("COLNAME2")).Trim
            If sColName <> "" Then
                Color2.ColorName = sColName : Color2.Color = Color.FromName(Color2.ColorName)
            Else
                Color2.Color = Color.Yellow : Color2.ColorName = Color.Yellow.Name
            End If
            Color2.Brush = New SolidBrush(Color2.Color)
            Color2.Label = CStr(rw("LBCOLOR2")).Trim

            IsChColor2 = GetIsChColor(rw("COLNAME2"))

            '-3
            Color3 = New arColors.drColor : Color3.Id = 2002
            sColName = GetColorName(rw("COLNAME3")).Trim
            If sColName <> "" Then
                Color3.ColorName = sColName : Color3.Color = Color.FromName(Color3.ColorName)
            Else
                Color3.Color = Color.LightGreen : Color3.ColorName = Color.LightGreen.Name
            End If
            Color3.Brush = New SolidBrush(Color3.Color)
            Color3.Label = CStr(rw("LBCOLOR3")).Trim

            IsChColor3 = GetIsChColor(rw("COLNAME3"))

            '-4
            Color4 = New arColors.drColor : Color4.Id = 2003
            sColName = GetColorName(rw("COLNAME4")).Trim
            If sColName <> "" Then
                Color4.ColorName = sColName : Color4.Color = Color.FromName(Color4.ColorName)
            Else
                Color4.Color = Color.SteelBlue : Color4.ColorName = Color.SteelBlue.Name
            End If
            Color4.Brush = New SolidBrush(Color4.Color)
            Color4.Label = CStr(rw("LBCOLOR4")).Trim

            IsChColor4 = GetIsChColor(rw("COLNAME4"))

            '-5
            Color5 = New arColors.drColor : Color5.Id = 2004
            sColName = GetColorName(rw("COLNAME5")).Trim
            If sColName <> "" Then
                Color5.ColorName = sColName : Color5.Color = Color.FromName(Color5.ColorName)
            Else
                Color5.Color = Color.Red : Color5.ColorName = Color.Red.Name
            End If
            Color5.Brush = New SolidBrush(Color5.Color)
            Color5.Label = CStr(rw("LBCOLOR5")).Trim

            IsChColor5 = GetIsChColor(rw("COLNAME5"))

            '-6
            Color6 = New arColors.drColor : Color6.Id = 2005
            sColName = GetColorName(rw("COLNAME6")).Trim
            If sColName <> "" Then
                Color6.ColorName = sColName : Color6.Color = Color.FromName(Color6.ColorName)
            Else
                Color6.Color = Color.DodgerBlue : Color6.ColorName = Color.DodgerBlue.Name
            End If
            Color6.Brush = New SolidBrush(Color6.Color)
            Color6.Label = CStr(rw("LBCOLOR6")).Trim

            IsChColor6 = GetIsChColor(rw("COLNAME6"))

            '-7
            Color7 = New arColors.drColor : Color7.Id = 2006
            sColName = GetColorName(rw("COLNAME7")).Trim
            If sColName <> "" Then
                Color7.ColorName = sColName : Color7.Color = Color.FromName(Color7.ColorName)
            Else
                Color7.Color = Color.WhiteSmoke : Color7.ColorName = Color.WhiteSmoke.Name
            End If
            Color7.Brush = New SolidBrush(Color7.Color)
            Color7.Label = CStr(rw("LBCOLOR7")).Trim

            IsChColor7 = GetIsChColor(rw("COLNAME7"))

            '-8
            Color8 = New arColors.drColor : Color8.Id = 2007
            sColName = GetColorName(rw("COLNAME8")).Trim
            If sColName <> "" Then
                Color8.ColorName = sColName : Color8.Color = Color.FromName(Color8.ColorName)
            Else
                Color8.Color = Color.Khaki : Color8.ColorName = Color.Khaki.Name
            End If
            Color8.Brush = New SolidBrush(Color8.Color)
            Color8.Label = CStr(rw("LBCOLOR8")).Trim

            IsChColor8 = GetIsChColor(rw("COLNAME8"))

            '-9
            Color9 = New arColors.drColor : Color9.Id = 2008
            sColName = GetColorName(rw("COLNAME9")).Trim
            If sColName <> "" Then
                Color9.ColorName = sColName : Color9.Color = Color.FromName(Color9.ColorName)
            Else
                Color9.Color = Color.LightSalmon : Color9.ColorName = Color.LightSalmon.Name
            End If
            Color9.Brush = New SolidBrush(Color9.Color)
            Color9.Label = CStr(rw("LBCOLOR9")).Trim

            IsChColor9 = GetIsChColor(rw("COLNAME9"))

            '-10
            Color10 = New arColors.drColor : Color10.Id = 2009
            sColName = GetColorName(rw("COLNAME10")).Trim
            If sColName <> "" Then
                Color10.ColorName = sColName : Color10.Color = Color.FromName(Color10.ColorName)
            Else
                Color10.Color = Color.MediumSeaGreen : Color10.ColorName = Color.MediumSeaGreen.Name
            End If
            Color10.Brush = New SolidBrush(Color10.Color)
            Color10.Label = CStr(rw("LBCOLOR10")).Trim

            IsChColor10 = GetIsChColor(rw("COLNAME10"))

            '-11
            Color11 = New arColors.drColor : Color11.Id = 2010
            sColName = GetColorName(rw("COLNAME11")).Trim
            If sColName <> "" Then
                Color11.ColorName = sColName : Color11.Color = Color.FromName(Color11.ColorName)
            Else
                Color11.Color = Color.Wheat : Color11.ColorName = Color.Wheat.Name
            End If
            Color11.Brush = New SolidBrush(Color11.Color)
            Color11.Label = CStr(rw("LBCOLOR11")).Trim

            IsChColor11 = GetIsChColor(rw("COLNAME11"))

            '-12
            Color12 = New arColors.drColor : Color12.Id = 2011
            sColName = GetColorName(rw("COLNAME12")).Trim
            If sColName <> "" Then
                Color12.ColorName = sColName : Color12.Color = Color.FromName(Color12.ColorName)
            Else
                Color12.Color = Color.LightCoral : Color12.ColorName = Color.LightCoral.Name
            End If
            Color12.Brush = New SolidBrush(Color12.Color)
            Color12.Label = CStr(rw("LBCOLOR12")).Trim

            IsChColor12 = GetIsChColor(rw("COLNAME12"))

            '-13
            Color13 = New arColors.drColor : Color13.Id = 2012
            sColName = GetColorName(rw("COLNAME13")).Trim
            If sColName <> "" Then
                Color13.ColorName = sColName : Color13.Color = Color.FromName(Color13.ColorName)
            Else
                Color13.Color = Color.LightSteelBlue : Color13.ColorName = Color.LightSteelBlue.Name
            End If
            Color13.Brush = New SolidBrush(Color13.Color)
            Color13.Label = CStr(rw("LBCOLOR13")).Trim

            IsChColor13 = GetIsChColor(rw("COLNAME13"))

            '-14
            Color14 = New arColors.drColor : Color14.Id = 2013
            sColName = GetColorName(rw("COLNAME14")).Trim
            If sColName <> "" Then
                Color14.ColorName = sColName : Color14.Color = Color.FromName(Color14.ColorName)
            Else
                Color14.Color = Color.LightPink : Color14.ColorName = Color.LightPink.Name
            End If
            Color14.Brush = New SolidBrush(Color14.Color)
            Color14.Label = CStr(rw("LBCOLOR14")).Trim

            IsChColor14 = GetIsChColor(rw("COLNAME14"))

            '------------------------------------------------------------------
            If WorkTimeFr < 0 Then WorkTimeFr = 0
            ' These clamps keep both work bounds inside one day (0..1440 minutes). For the break,
            ' only the start's lower limit and the end's upper limit are enforced.
            If WorkTimeFr > 1440 Then WorkTimeFr = 1440
            If WorkTimeTo < 0 Then WorkTimeTo = 0
            If WorkTimeTo > 1440 Then WorkTimeTo = 1440
            If BreakFr < 0 Then BreakFr = 0
            If BreakTo > 1440 Then BreakTo = 1440

            ' DisHolidays is read last, so IsLoaded becomes True only after every column, this one
            ' included, has converted.
            DisHolidays = rw("DISHOLIDAY")
            IsLoaded = True

        Catch ex As Exception
            ' The exception is not rethrown. The object stays usable with whatever fields were set
            ' before the failure.
            IsLoaded = False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes every setting back to SCHEDSET. Numbers and flags are concatenated into the statement
    ''' (flags through bts), while labels and color names are passed as parameters. The statement
    ''' has no row filter, so it applies to every SCHEDSET row.
    ''' </summary>
    Public Sub SaveData()

        Dim oSql As SQL

        If Not IsLoaded Then Exit Sub

        oSql = New SQL("update SCHEDSET set BREAKCOLOR =" & BreakColor & ",ISSUN=" & bts(IsSun) & ",ISMON=" & bts(IsMon) & ",ISTUE=" & bts(IsTue) & ",ISWED=" & bts(IsWed) & ",ISTHU=" & bts(IsThu) _
        & ",ISFRI=" & bts(IsFri) & ",ISSAT=" & bts(IsSat) & ",FIRSTDAYW=" & FirstDayOfWeek.ToString & ",WTFR=" & WorkTimeFr.ToString & ",WTTO=" & WorkTimeTo.ToString & ",TIMEBMINUT=" & TimeBlockMinutes.ToString & ",BREAKFR=" & BreakFr.ToString _
        & ",BREAKTO=" & BreakTo.ToString & ",DISHOLIDAY=" & bts(DisHolidays) _
        & ",LBCOLOR1=@LBCOLOR1" _
        & ",LBCOLOR2=@LBCOLOR2" _
        & ",LBCOLOR3=@LBCOLOR3" _
        & ",LBCOLOR4=@LBCOLOR4" _
        & ",LBCOLOR5=@LBCOLOR5" _
        & ",LBCOLOR6=@LBCOLOR6" _
        & ",LBCOLOR7=@LBCOLOR7" _
        & ",LBCOLOR8=@LBCOLOR8" _
        & ",LBCOLOR9=@LBCOLOR9" _
        & ",LBCOLOR10=@LBCOLOR10" _
        & ",LBCOLOR11=@LBCOLOR11" _
        & ",LBCOLOR12=@LBCOLOR12" _
        & ",LBCOLOR13=@LBCOLOR13" _
        & ",LBCOLOR14=@LBCOLOR14" _
        & ",COLNAME1=@COLNAME1" _
        & ",COLNAME2=@COLNAME2" _
        & ",COLNAME3=@COLNAME3" _
        & ",COLNAME4=@COLNAME4" _
        & ",COLNAME5=@COLNAME5" _
        & ",COLNAME6=@COLNAME6" _
        & ",COLNAME7=@COLNAME7" _
        & ",COLNAME8=@COLNAME8" _
        & ",COLNAME9=@COLNAME9" _
        & ",COLNAME10=@COLNAME10" _
        & ",COLNAME11=@COLNAME11" _
        & ",COLNAME12=@COLNAME12" _
        & ",COLNAME13=@COLNAME13" _
        & ",COLNAME14=@COLNAME14")

        oSql.AddString("@LBCOLOR1", Color1.Label.Trim)
        oSql.AddString("@LBCOLOR2", Color2.Label.Trim)
        oSql.AddString("@LBCOLOR3", Color3.Label.Trim)
        oSql.AddString("@LBCOLOR4", Color4.Label.Trim)
        oSql.AddString("@LBCOLOR5", Color5.Label.Trim)
        oSql.AddString("@LBCOLOR6", Color6.Label.Trim)
        oSql.AddString("@LBCOLOR7", Color7.Label.Trim)
        oSql.AddString("@LBCOLOR8", Color8.Label.Trim)
        oSql.AddString("@LBCOLOR9", Color9.Label.Trim)
        oSql.AddString("@LBCOLOR10", Color10.Label.Trim)
        oSql.AddString("@LBCOLOR11", Color11.Label.Trim)
        oSql.AddString("@LBCOLOR12", Color12.Label.Trim)
        oSql.AddString("@LBCOLOR13", Color13.Label.Trim)
        oSql.AddString("@LBCOLOR14", Color14.Label.Trim)
        ' Each COLNAME is stored as the name, an underscore, then True or False from
        ' Boolean.ToString. This is exactly the form that GetColorName and GetIsChColor split
        ' apart on the next load.
        oSql.AddString("@COLNAME1", Color1.ColorName & "_" & IsChColor1.ToString)
        oSql.AddString("@COLNAME2", Color2.ColorName & "_" & IsChColor2.ToString)
        oSql.AddString("@COLNAME3", Color3.ColorName & "_" & IsChColor3.ToString)
        oSql.AddString("@COLNAME4", Color4.ColorName & "_" & IsChColor4.ToString)
        oSql.AddString("@COLNAME5", Color5.ColorName & "_" & IsChColor5.ToString)
        oSql.AddString("@COLNAME6", Color6.ColorName & "_" & IsChColor6.ToString)
        oSql.AddString("@COLNAME7", Color7.ColorName & "_" & IsChColor7.ToString)
        oSql.AddString("@COLNAME8", Color8.ColorName & "_" & IsChColor8.ToString)
        oSql.AddString("@COLNAME9", Color9.ColorName & "_" & IsChColor9.ToString)
        oSql.AddString("@COLNAME10", Color10.ColorName & "_" & IsChColor10.ToString)
        oSql.AddString("@COLNAME11", Color11.ColorName & "_" & IsChColor11.ToString)
        oSql.AddString("@COLNAME12", Color12.ColorName & "_" & IsChColor12.ToString)
        oSql.AddString("@COLNAME13", Color13.ColorName & "_" & IsChColor13.ToString)
        oSql.AddString("@COLNAME14", Color14.ColorName & "_" & IsChColor14.ToString)
        oSql.Execute()

    End Sub

    ''' <summary>
    ''' Builds the effective setup for one provider. With no SCHEDPROV row, the result is marked
    ''' IsNew and copies SH's hours and break into all three break slots, with only break 1 enabled.
    ''' A row with DISSCHED returns at once with zero minutes and all flags cleared, before any
    ''' alignment. A row with ISSETUP supplies its own times, and any other row falls back to SH's.
    ''' Finally, a start or end that is off SH's block grid is reset to SH's value.
    ''' </summary>
    Public Function GetProvSetup(IdProv As Integer) As rwProvSetup

        Dim rw As DataRow
        Dim rwProv As New rwProvSetup(IdProv)

        rw = DM.GetFirstRow("SCHEDPROV where IDPROV=" & IdProv.ToString & " order by ID")

        If rw Is Nothing Then

            rwProv.IsNew = True

            rwProv.WorkTimeFr = SH.WorkTimeFr
            rwProv.WorkTimeTo = SH.WorkTimeTo
            rwProv.WorkMinutesPerDay = SH.WorkMinutesPerDay

            rwProv.IsBreak1 = True
            rwProv.IsBreak2 = False
            rwProv.IsBreak3 = False

            rwProv.Break1Fr = SH.BreakFr
            rwProv.Break1To = SH.BreakTo

            rwProv.Break2Fr = SH.BreakFr
            rwProv.Break2To = SH.BreakTo

            rwProv.Break3Fr = SH.BreakFr
            rwProv.Break3To = SH.BreakTo
        Else
            rwProv.Id = rw("ID")
            rwProv.IsDisSched = rw("DISSCHED")
            rwProv.IsSetup = rw("ISSETUP")
            rwProv.IsWorkTime = rw("ISWT")

            ' IsDefault starts True and is cleared by either the disabled flag or ISSETUP. Only a
            ' default setup takes SH's hours.
            rwProv.IsDefault = True
            If rwProv.IsDisSched Then
                rwProv.IsDefault = False : rwProv.IsSetup = False : rwProv.IsWorkTime = False
                rwProv.WorkMinutesPerDay = 0
                Return rwProv
            End If

            If rwProv.IsSetup Then rwProv.IsDefault = False

            If rwProv.IsDefault Then
                rwProv.WorkTimeFr = SH.WorkTimeFr
                rwProv.WorkTimeTo = SH.WorkTimeTo
                rwProv.WorkMinutesPerDay = SH.WorkMinutesPerDay

                rwProv.IsBreak1 = True
                rwProv.IsBreak2 = False
                rwProv.IsBreak3 = False

                rwProv.Break1Fr = SH.BreakFr
                rwProv.Break1To = SH.BreakTo

                rwProv.Break2Fr = SH.BreakFr
                rwProv.Break2To = SH.BreakTo

                rwProv.Break3Fr = SH.BreakFr
                rwProv.Break3To = SH.BreakTo
            Else
                rwProv.WorkTimeFr = rw("WTFR")
                rwProv.WorkTimeTo = rw("WTTO")
                rwProv.WorkMinutesPerDay = rw("WTMINUTES")

                rwProv.IsBreak1 = rw("ISBREAK1")
                rwProv.IsBreak2 = rw("ISBREAK2")
                rwProv.IsBreak3 = rw("ISBREAK3")

                rwProv.Break1Fr = rw("BR1FR")
                rwProv.Break1To = rw("BR1TO")
                rwProv.Break2Fr = rw("BR2FR")
                rwProv.Break2To = rw("BR2TO")
                rwProv.Break3Fr = rw("BR3FR")
                rwProv.Break3To = rw("BR3TO")

            End If
            ' Any negative stored time falls back to the matching SH value, field by field.
            If rwProv.WorkTimeFr < 0 Then rwProv.WorkTimeFr = SH.WorkTimeFr
            If rwProv.WorkTimeTo < 0 Then rwProv.WorkTimeTo = SH.WorkTimeTo
            If rwProv.Break1Fr < 0 Then rwProv.Break1Fr = SH.BreakFr
            If rwProv.Break1To < 0 Then rwProv.Break1To = SH.BreakTo
            If rwProv.Break2Fr < 0 Then rwProv.Break2Fr = SH.BreakFr
            If rwProv.Break2To < 0 Then rwProv.Break2To = SH.BreakTo
            If rwProv.Break3Fr < 0 Then rwProv.Break3Fr = SH.BreakFr
            If rwProv.Break3To < 0 Then rwProv.Break3To = SH.BreakTo
        End If

        ' This is also reached for the no-row case, but not for a disabled schedule, which has
        ' already returned above.
        AlignWorkTimesToGlobalBlock(rwProv.WorkTimeFr, rwProv.WorkTimeTo)
        Return rwProv
    End Function

    ''' <summary>
    ''' Resets a start or end time to SH's when it is not a whole number of blocks away from SH's
    ''' own start or end. With SH starting at 540 and 15-minute blocks, a start of 510 gives
    ''' (510-540) Mod 15 = 0 and is kept, while 550 gives 10 and becomes 540. The end is measured
    ''' from SH.WorkTimeTo, not from the start. Values of 0 or below mean no work time and are left
    ''' alone.
    ''' </summary>
    Private Sub AlignWorkTimesToGlobalBlock(ByRef nWorkTimeFr As Integer, ByRef nWorkTimeTo As Integer)

        Dim nBase As Integer
        Dim nBlock As Integer
        Dim nValue As Integer

        nBase = SH.WorkTimeFr
        nBlock = SH.TimeBlockMinutes

        If nBlock <= 0 Then Exit Sub
        '0 no work time
        If nWorkTimeFr > 0 Then
            ' Mod on a negative difference yields a non-positive remainder, so Math.Abs lets one
            ' test cover times both before and after the base.
            nValue = Math.Abs((nWorkTimeFr - nBase) Mod nBlock)
            If nValue <> 0 Then nWorkTimeFr = nBase
        End If
        '0 no work time
        If nWorkTimeTo > 0 Then
            nValue = Math.Abs((nWorkTimeTo - SH.WorkTimeTo) Mod nBlock)
            If nValue <> 0 Then nWorkTimeTo = SH.WorkTimeTo
        End If

    End Sub

    ''' <summary>
    ''' Inserts a new SCHEDPROV row under an id from PK.GetNewId when the setup is marked IsNew,
    ''' storing that id back on rw. Otherwise it updates the row with the setup's Id. Booleans are
    ''' written through bts and numbers as plain text.
    ''' </summary>
    Public Sub SaveProvSetup(IdProv As Integer, rw As rwProvSetup)

        'id,IdProv,DisSched,IsSetup,IsDefault,IsWorkTime,WorkTimeFr,WorkTimeTo,
        'IsBreak1,IsBreak2,IsBreak3,Break1Fr,Break1To,Break2Fr,Break2To,
        'Break3Fr,Break3To

        If rw.IsNew Then
            rw.Id = PK.GetNewId()
            DM.Execute("insert into SCHEDPROV (ID,IDPROV,DISSCHED,ISSETUP,ISWT,WTMINUTES,WTFR,WTTO," _
            & "ISBREAK1,ISBREAK2,ISBREAK3,BR1FR,BR1TO,BR2FR,BR2TO,BR3FR,BR3TO) " _
             & "values (" & rw.Id.ToString & "," & IdProv.ToString & "," & bts(rw.IsDisSched) & "," _
            & bts(rw.IsSetup) & "," & bts(rw.IsWorkTime) & "," & rw.WorkMinutesPerDay.ToString & "," & rw.WorkTimeFr.ToString & "," & rw.WorkTimeTo.ToString & "," & bts(rw.IsBreak1) & "," & bts(rw.IsBreak2) & "," & bts(rw.IsBreak3) & "," _
             & rw.Break1Fr.ToString & "," & rw.Break1To.ToString & "," & rw.Break2Fr.ToString & "," & rw.Break2To.ToString & "," & rw.Break3Fr.ToString & "," & rw.Break3To.ToString & ")")

        Else
            DM.Execute("update SCHEDPROV set DISSCHED=" & bts(rw.IsDisSched) & ",ISSETUP=" & bts(rw.IsSetup) & ",ISWT=" & bts(rw.IsWorkTime) & ",WTMINUTES=" & rw.WorkMinutesPerDay.ToString _
                       & ",WTFR=" & rw.WorkTimeFr.ToString & ",WTTO=" & rw.WorkTimeTo.ToString & "," _
            & "ISBREAK1=" & bts(rw.IsBreak1) & ",ISBREAK2=" & bts(rw.IsBreak2) & ",ISBREAK3=" & bts(rw.IsBreak3) & "," _
            & "BR1FR=" & rw.Break1Fr.ToString & ",BR1TO=" & rw.Break1To.ToString & ",BR2FR=" & rw.Break2Fr.ToString _
            & ",BR2TO=" & rw.Break2To.ToString & "," _
            & "BR3FR=" & rw.Break3Fr.ToString & ",BR3TO=" & rw.Break3To.ToString _
            & " where ID=" & rw.Id.ToString)

        End If

    End Sub

    ''' <summary>
    ''' Returns the net working minutes for one SCHEDADJ row: the work span when ISWT is set, minus
    ''' the enabled break spans. Breaks are subtracted only when the work time is positive, so a row
    ''' without ISWT yields 0 rather than a negative number. GetTimeTableOneDay uses this for
    ''' adjusted days.
    ''' </summary>
    Public Function GetWorkingMinutesFromSchedAdj(rw As DataRow) As Integer

        Dim WorkMinut As Integer = 0
        Dim BreakMinut As Integer = 0

        If rw("ISBREAK1") Then BreakMinut = BreakMinut + GetMinutesFromTimes(rw("BR1FR"), rw("BR1TO"))
        If rw("ISBREAK2") Then BreakMinut = BreakMinut + GetMinutesFromTimes(rw("BR2FR"), rw("BR2TO"))
        If rw("ISBREAK3") Then BreakMinut = BreakMinut + GetMinutesFromTimes(rw("BR3FR"), rw("BR3TO"))

        If rw("ISWT") Then WorkMinut = WorkMinut + GetMinutesFromTimes(rw("WTFR"), rw("WTTO"))

        If WorkMinut > 0 Then WorkMinut = WorkMinut - BreakMinut

        Return WorkMinut

    End Function

    ''' <summary>
    ''' Recomputes a setup's break and working minutes in place. With IsWorkTime off, the span comes
    ''' from SH's hours, but the provider's own breaks are still subtracted. The weekly figure uses
    ''' this instance's WorkDaysInWeek, so it is 0 until CalcWorkingHours has run. Example, when
    ''' GetMinutesFromTimes returns end minus start: 540 to 1080 with one 60-minute break and 5 work
    ''' days gives 480 per day and 2400 per week.
    ''' </summary>
    Public Sub CalcProvWorkingMinutesPerDay(rw As rwProvSetup)

        rw.BreakMinutesPerDay = 0
        If rw.IsBreak1 Then rw.BreakMinutesPerDay = rw.BreakMinutesPerDay + GetMinutesFromTimes(rw.Break1Fr, rw.Break1To)
        If rw.IsBreak2 Then rw.BreakMinutesPerDay = rw.BreakMinutesPerDay + GetMinutesFromTimes(rw.Break2Fr, rw.Break2To)
        If rw.IsBreak3 Then rw.BreakMinutesPerDay = rw.BreakMinutesPerDay + GetMinutesFromTimes(rw.Break3Fr, rw.Break3To)

        rw.WorkMinutesPerDay = 0
        If rw.IsWorkTime Then
            rw.WorkMinutesPerDay = rw.WorkMinutesPerDay + GetMinutesFromTimes(rw.WorkTimeFr, rw.WorkTimeTo)
        Else
            rw.WorkMinutesPerDay = rw.WorkMinutesPerDay + GetMinutesFromTimes(SH.WorkTimeFr, SH.WorkTimeTo)
        End If
        If rw.WorkMinutesPerDay > 0 Then rw.WorkMinutesPerDay = rw.WorkMinutesPerDay - rw.BreakMinutesPerDay
        rw.WorkMinutesPerWeek = WorkDaysInWeek * rw.WorkMinutesPerDay

    End Sub

    Public Sub CalcProvTempWorkingMinutes()
        CalcProvWorkingMinutesPerDay(ProvTemp)
    End Sub

    ''' <summary>
    ''' Appends nDays summary entries to rw.aDays, one per date starting at DateFrom; existing
    ''' entries are kept. The setup is read once for the whole range. For a disabled provider each
    ''' entry is only flagged, and no per-date queries run.
    ''' </summary>
    Public Sub GetTimeTable(rw As rwProvTimeTable, DateFrom As Date, nDays As Integer)

        Dim i As Integer

        Dim IdProv As Integer
        Dim rwOneDay As rwProvTTOneDay
        Dim rwProvSetup As rwProvSetup

        IdProv = rw.Id
        rwProvSetup = GetProvSetup(IdProv)
        rw.IsDisSched = rwProvSetup.IsDisSched
        For i = 0 To nDays - 1 Step 1

            rwOneDay = New rwProvTTOneDay
            If rwProvSetup.IsDisSched Then
                rwOneDay.IsDisSched = True
            Else
                GetTimeTableOneDay(IdProv, DateFrom.AddDays(i), rwOneDay, rwProvSetup)
            End If
            rw.aDays.Add(rwOneDay)
        Next i

    End Sub

    ''' <summary>
    ''' Builds a time column that spans SH's hours together with every non-empty day column, using
    ''' the first cell's TimeBlockFr and the last cell's TimeBlockTo. Starts run in
    ''' SH.TimeBlockMinutes steps up to, but not including, the end. Example: with SH at 540 to 1080
    ''' and one column running 480 to 1110 in 15-minute blocks, the starts are 480, 495 ... 1095,
    ''' which is 42 entries. Empty columns are ignored, so seven empty days give SH's own span.
    ''' </summary>
    Public Function GetSchProvDayTimeFrom7Days(Col0 As SchProvDay, Col1 As SchProvDay, Col2 As SchProvDay, Col3 As SchProvDay, _
                        Col4 As SchProvDay, Col5 As SchProvDay, Col6 As SchProvDay) As SchProvDay

        'last cell plus 1 minute == close time

        Dim nFr As Integer = SH.WorkTimeFr
        Dim nTo As Integer = SH.WorkTimeTo
        Dim i As Integer


        If Col0.Count > 0 Then
            If nFr > Col0(0).TimeBlockFr Then nFr = Col0(0).TimeBlockFr
            If nTo < Col0(Col0.Count - 1).TimeBlockTo Then nTo = Col0(Col0.Count - 1).TimeBlockTo
        End If

        If Col1.Count > 0 Then
            If nFr > Col1(0).TimeBlockFr Then nFr = Col1(0).TimeBlockFr
            If nTo < Col1(Col1.Count - 1).TimeBlockTo Then nTo = Col1(Col1.Count - 1).TimeBlockTo
        End If

        If Col2.Count > 0 Then
            If nFr > Col2(0).TimeBlockFr Then nFr = Col2(0).TimeBlockFr
            If nTo < Col2(Col2.Count - 1).TimeBlockTo Then nTo = Col2(Col2.Count - 1).TimeBlockTo
        End If

        If Col3.Count > 0 Then
            If nFr > Col3(0).TimeBlockFr Then nFr = Col3(0).TimeBlockFr
            If nTo < Col3(Col3.Count - 1).TimeBlockTo Then nTo = Col3(Col3.Count - 1).TimeBlockTo
        End If

        If Col4.Count > 0 Then
            If nFr > Col4(0).TimeBlockFr Then nFr = Col4(0).TimeBlockFr
            If nTo < Col4(Col4.Count - 1).TimeBlockTo Then nTo = Col4(Col4.Count - 1).TimeBlockTo
        End If

        If Col5.Count > 0 Then
            If nFr > Col5(0).TimeBlockFr Then nFr = Col5(0).TimeBlockFr
            If nTo < Col5(Col5.Count - 1).TimeBlockTo Then nTo = Col5(Col5.Count - 1).TimeBlockTo
        End If

        If Col6.Count > 0 Then
            If nFr > Col6(0).TimeBlockFr Then nFr = Col6(0).TimeBlockFr
            If nTo < Col6(Col6.Count - 1).TimeBlockTo Then nTo = Col6(Col6.Count - 1).TimeBlockTo
        End If

        GetSchProvDayTimeFrom7Days = New SchProvDay

        For i = nFr To nTo - 1 Step SH.TimeBlockMinutes
            GetSchProvDayTimeFrom7Days.Add(i)
        Next

    End Function

    ''' <summary>
    ''' Returns the block offset between the first cells of two columns, or -999999 when either
    ''' column is empty. Both branches subtract the larger start from the smaller, so the result is
    ''' never positive. A time column starting at 480 and a day starting at 540, with 15-minute
    ''' blocks, gives -4 in either order. Int floors, so a gap that is not a whole number of blocks
    ''' rounds further down.
    ''' </summary>
    Public Function GetDayIndexOffset(ColTime As SchProvDay, Col0 As SchProvDay) As Integer

        Dim nRes As Integer = -999999

        If ColTime.Count > 0 AndAlso Col0.Count > 0 Then
            If ColTime(0).TimeFr <= Col0(0).TimeFr Then
                nRes = Int((ColTime(0).TimeFr - Col0(0).TimeFr) / SH.TimeBlockMinutes)
            Else
                nRes = Int((Col0(0).TimeFr - ColTime(0).TimeFr) / SH.TimeBlockMinutes)
            End If
        End If
        Return nRes

    End Function

    ''' <summary>
    ''' Returns a placeholder day with no cells and no provider, flagged IsEmptyDay and headed Day
    ''' Off. CalcHeaderSpaceX runs after the headers are set.
    ''' </summary>
    Public Function GetSchProvDay(dDate As Date) As SchProvDay
        GetSchProvDay = New SchProvDay() With {.IsEmptyDay = True, .DayDate = dDate, .HeaderDayMonth = dDate.Day.ToString & " " & GetShortMonth(dDate),
                                               .HeaderDayWeek = GetShortDayOfWeek(dDate), .HeaderProvName = "Day Off"}
        GetSchProvDay.CalcHeaderSpaceX()
    End Function

    ''' <summary>
    ''' Returns seven consecutive provider days starting at dDate, in date order. dDate is passed by
    ''' value, so advancing it in the loop leaves the caller's date unchanged. Slot types appear
    ''' only if LoadVisibleSlotAssignments has already cached this range.
    ''' </summary>
    Public Function GetSchProvWeek(IdProv As Integer, dDate As Date, nProvIndex As Integer) As arSchProvDays

        Dim rwDay As SchProvDay
        Dim i As Integer

        GetSchProvWeek = New arSchProvDays

        For i = 0 To 6 Step 1
            rwDay = GetSchProvDay(IdProv, dDate, nProvIndex)
            GetSchProvWeek.AddDay(rwDay)
            dDate = dDate.AddDays(1)
        Next


    End Function

    ''' <summary>
    ''' Resolves one provider day and builds its cells, in this order of precedence. A disabled
    ''' schedule returns headers only, and an ISDAYOFF adjustment returns an empty day off. An
    ''' ISDAYADJ adjustment overrides the hours and breaks. Otherwise the provider's setup applies,
    ''' and the weekday flags and HOLIDAY table decide whether the day is worked. Work days are then
    ''' aligned to the block grid and given one cell per block, marked for breaks, slot type and any
    ''' SCHEDPAT visit that starts in or covers it.
    ''' </summary>
    Public Function GetSchProvDay(IdProv As Integer, dDate As Date, nProvIndex As Integer) As SchProvDay

        Dim oDay As New SchProvDay

        Dim rwProv As rwProvSetup = GetProvSetup(IdProv)
        Dim ProvName As String = DM.Patient.GetFullName(DM.Phys.GetRowById2(IdProv))

        Dim rwDayAdj As rwDayAdj
        Dim dvData As DataView
        Dim IsPat As Boolean
        Dim i As Integer
        Dim rwCell As SchProvDay.Cell

        Dim mB1Fr As Integer
        Dim mB1To As Integer

        Dim mB2Fr As Integer
        Dim mB2To As Integer

        Dim mB3Fr As Integer
        Dim mB3To As Integer

        Dim nPatFr As Integer
        Dim nPatTo As Integer

        Dim nTime As Integer
        Dim nTimeNext As Integer

        ' Index of the most recent first cell, which continuation cells copy into FirstCellIndex.
        ' It stays -1 for a visit that began before the first cell, so that visit's continuation
        ' cells carry -1.
        Dim IdxLastPatientStart As Integer = -1

        oDay.IdProv = IdProv
        oDay.ProvIndex = nProvIndex
        oDay.DayDate = dDate
        If nProvIndex = 0 Then oDay.IsFirstProv = True
        'Set Break Times
        oDay.IsBreak1 = rwProv.IsBreak1
        oDay.IsBreak2 = rwProv.IsBreak2
        oDay.IsBreak3 = rwProv.IsBreak3
        oDay.Break1Fr = rwProv.Break1Fr
        oDay.Break1To = rwProv.Break1To
        oDay.Break2Fr = rwProv.Break2Fr
        oDay.Break2To = rwProv.Break2To
        oDay.Break3Fr = rwProv.Break3Fr
        oDay.Break3To = rwProv.Break3To

        oDay.IsDisSched = rwProv.IsDisSched

        oDay.WorkTimeFr = rwProv.WorkTimeFr
        oDay.WorkTimeTo = rwProv.WorkTimeTo

        oDay.HeaderDayMonth = dDate.Day.ToString & " " & GetShortMonth(dDate)
        oDay.HeaderDayWeek = GetShortDayOfWeek(dDate)
        oDay.HeaderProvName = ProvName
        oDay.CalcHeaderSpaceX()

        ' Set here so that a disabled schedule, which returns on the next line, still reports the
        ' setup's hours. It is recomputed below once the final times are known.
        oDay.RptWorkTime = GetLongTimeCompactFromMinutes(oDay.WorkTimeFr).Trim & "-" & GetLongTimeCompactFromMinutes(oDay.WorkTimeTo).Trim

        If oDay.IsDisSched Then Return oDay

        rwDayAdj = GetDayAdjustment(IdProv, dDate)

        ' Day off is tested before day adjustment, so a row carrying both flags shows here as a
        ' day off.
        If rwDayAdj.IsDayOff Then
            oDay.IsDayOff = True : oDay.IsAdjusted = True
            oDay.IsWorkDay = False : Return oDay
        End If

        ' Without ISWT, the provider's hours set above stay in place. Break 1 is switched on or
        ' off to match the adjustment, but breaks 2 and 3 are only ever switched on. When the
        ' adjustment leaves them off, the provider's own flags and times remain.
        If rwDayAdj.IsDayAdj Then
            oDay.IsAdjusted = True : oDay.IsDayOff = False : oDay.IsWorkDay = True : oDay.IsDefault = False
            If rwDayAdj.IsWorkTime Then
                oDay.WorkTimeFr = rwDayAdj.WorkTimeFr : oDay.WorkTimeTo = rwDayAdj.WorkTimeTo
                oDay.WorkMinutesPerDay = rwDayAdj.WorkingMinutesPerDay
            End If
            If rwDayAdj.IsBreak1 Then
                oDay.IsBreak1 = True : oDay.Break1Fr = rwDayAdj.Break1Fr : oDay.Break1To = rwDayAdj.Break1To
            Else
                oDay.IsBreak1 = False
            End If

            If rwDayAdj.IsBreak2 Then
                oDay.IsBreak2 = True : oDay.Break2Fr = rwDayAdj.Break2Fr : oDay.Break2To = rwDayAdj.Break2To
            End If

            If rwDayAdj.IsBreak3 Then
                oDay.IsBreak3 = True : oDay.Break3Fr = rwDayAdj.Break3Fr : oDay.Break3To = rwDayAdj.Break3To
            End If
        Else
            oDay.IsAdjusted = False
            oDay.WorkTimeFr = rwProv.WorkTimeFr : oDay.WorkTimeTo = rwProv.WorkTimeTo
            oDay.WorkMinutesPerDay = rwProv.WorkMinutesPerDay
        End If
        oDay.RptWorkTime = GetLongTimeCompactFromMinutes(oDay.WorkTimeFr).Trim & "-" & GetLongTimeCompactFromMinutes(oDay.WorkTimeTo).Trim

        ' Only unadjusted days consult the weekday flags and holidays. An adjustment forces a work
        ' day regardless of the weekday.
        If Not oDay.IsAdjusted Then
            Dim IsWorkDay As Boolean = False
            Dim IsHoliday As Boolean = False
            Dim WorkMinutesPerDay As Integer = 0

            IsWorkDay = CheckIsWorkDay(dDate)

            ' Uses the provider's stored minutes when it has its own setup or any break enabled,
            ' and SH's daily total otherwise.
            If rwProv.IsSetup Or rwProv.IsBreak1 Or rwProv.IsBreak2 Or rwProv.IsBreak3 Then
                WorkMinutesPerDay = rwProv.WorkMinutesPerDay
            Else
                WorkMinutesPerDay = SH.WorkMinutesPerDay
            End If

            ' When holidays are honoured, any HOLIDAY row on the date turns the day off and flags
            ' it as a holiday.
            If Not SH.DisHolidays Then
                If DM.GetDataCount("select ID from HOLIDAY where DATE=" & DtoC(dDate)) > 0 Then
                    IsWorkDay = False : IsHoliday = True
                End If
            End If

            If IsWorkDay Then
                oDay.IsWorkDay = True : oDay.WorkMinutesPerDay = WorkMinutesPerDay
            Else
                oDay.IsDayOff = True : oDay.IsWorkDay = False
                ' Zeroing both bounds makes the cell loop below produce no cells for a non-working
                ' day.
                oDay.WorkTimeFr = 0 : oDay.WorkTimeTo = 0 : oDay.WorkMinutesPerDay = 0
                oDay.RptWorkTime = ""
                If IsHoliday Then oDay.IsHoliday = True : oDay.IsWorkDay = False
            End If

        End If
        If oDay.IsWorkDay Then
            ' Off-grid bounds snap back to SH's values, so cell starts fall on SH's block grid.
            ' The report text is rebuilt from the snapped times.
            AlignWorkTimesToGlobalBlock(oDay.WorkTimeFr, oDay.WorkTimeTo)
            oDay.RptWorkTime = GetLongTimeCompactFromMinutes(oDay.WorkTimeFr).Trim & "-" & GetLongTimeCompactFromMinutes(oDay.WorkTimeTo).Trim
        End If

        'get scheduled patients
        IsPat = False
        ' All visits for this provider and date are loaded once, and each cell below scans them.
        dvData = DM.GetData("select * from SCHEDPAT where IDPROV=" & IdProv.ToString & " and DATE=" & DtoC(dDate))
        If dvData.Count > 0 Then IsPat = True
        'break times
        'mB1Fr - Break1 From - minutes
        If oDay.IsBreak1 Then
            mB1Fr = oDay.Break1Fr : mB1To = oDay.Break1To
        Else
            mB1Fr = rwProv.Break1Fr : mB1To = rwProv.Break1To
        End If

        If oDay.IsBreak2 Then
            mB2Fr = oDay.Break2Fr : mB2To = oDay.Break2To
        Else
            mB2Fr = rwProv.Break2Fr : mB2To = rwProv.Break2To
        End If

        If oDay.IsBreak3 Then
            mB3Fr = oDay.Break3Fr : mB3To = oDay.Break3To
        Else
            mB3Fr = rwProv.Break3Fr : mB3To = rwProv.Break3To
        End If

        IdxLastPatientStart = -1

        ' Adds one cell per block from the start up to, but not including, the end: 540 to 1080 in
        ' 15-minute blocks gives 36 cells starting at 540 ... 1065. For a visit from 555 to 600,
        ' the cell at 555 holds the visit's start in [555, 570), so it becomes the first cell. The
        ' cells at 570 and 585 lie after the start and before the end, so they become continuation
        ' cells. The cell at 600 is at the end and stays free.
        For nTime = oDay.WorkTimeFr To oDay.WorkTimeTo - 1 Step SH.TimeBlockMinutes

            nTimeNext = nTime + SH.TimeBlockMinutes

            oDay.Add(nTime)
            rwCell = oDay(oDay.Count - 1)
            rwCell.Duration = SH.TimeBlockMinutes
            rwCell.DayDate = dDate
            rwCell.IdProv = IdProv
            ' The slot type is read from SlotAssignCache, so the visible range must be loaded
            ' before cells are built. A visit assigned below leaves the slot type in place.
            ApplySlotTypeToCell(IdProv, dDate, nTime, rwCell)

            If oDay.IsBreak1 Then
                If nTime >= mB1Fr And nTime < mB1To Then
                    rwCell.IsBreak = True
                End If
            End If

            If oDay.IsBreak2 Then
                If nTime >= mB2Fr And nTime < mB2To Then
                    rwCell.IsBreak = True
                End If
            End If

            If oDay.IsBreak3 Then
                If nTime >= mB3Fr And nTime < mB3To Then
                    rwCell.IsBreak = True
                End If
            End If

            If IsPat Then
                For i = 0 To dvData.Count - 1
                    nPatFr = dvData(i)("SCHEDFR") : nPatTo = dvData(i)("SCHEDTO")

                    ' A start that is off the grid still lands in the block that contains it; for
                    ' example, a visit at 550 becomes the first cell at 540.
                    If nTime <= nPatFr And nPatFr < nTimeNext Then
                        ' AssignedPatients counts covered cells, not visits: a 45-minute visit on
                        ' 15-minute blocks adds 3.
                        oDay.AssignedPatients = oDay.AssignedPatients + 1
                        rwCell.Id = dvData(i)("ID")
                        rwCell.DayDate = dvData(i)("DATE")
                        rwCell.IdPatient = dvData(i)("IDPAT")
                        rwCell.IsAssigned = True : rwCell.IsFirstPatientCell = True
                        rwCell.IsNewPatient = dvData(i)("ISNEWPAT")
                        rwCell.PatPhone = dvData(i)("PHONE")
                        rwCell.Notes = dvData(i)("NOTES")
                        rwCell.TimeFr = nPatFr : rwCell.TimeTo = nPatTo
                        rwCell.IsVisited = dvData(i)("VISITED")
                        rwCell.IdRec = dvData(i)("IDREC")
                        rwCell.IdColor = dvData(i)("IDCOLOR")
                        rwCell.Details = dvData(i)("DETAILS")
                        ' When the result has no VISITTYPE column or the value is NULL, the type
                        ' defaults to OFFICE. MEETINGLINK falls back to empty in the same way.
                        If dvData.Table.Columns.Contains("VISITTYPE") AndAlso Not IsDBNull(dvData(i)("VISITTYPE")) Then
                            rwCell.VisitType = dvData(i)("VISITTYPE")
                        Else
                            rwCell.VisitType = "OFFICE"
                        End If
                        If dvData.Table.Columns.Contains("MEETINGLINK") AndAlso Not IsDBNull(dvData(i)("MEETINGLINK")) Then
                            rwCell.MeetingLink = dvData(i)("MEETINGLINK")
                        Else
                            rwCell.MeetingLink = ""
                        End If
                        rwCell.ColorLabel = GetColorLabelFromId(rwCell.IdColor)

                        IdxLastPatientStart = oDay.Count - 1
                        rwCell.FirstCellIndex = IdxLastPatientStart
                        If rwCell.IsNewPatient Then
                            rwCell.PatFirstName = CStr(dvData(i)("FIRSTNAME")).Trim
                            rwCell.PatLastName = CStr(dvData(i)("LASTNAME")).Trim
                        Else
                            ' Known patients are looked up in two rows: names come from the first,
                            ' group and phones from the second. A missing first row shows ??? for
                            ' both names. A missing second row clears both phones, replacing the
                            ' PHONE value read above.
                            Dim rwPatient As DataRow = DM.Patient.GetRowById1(rwCell.IdPatient)
                            Dim rwPatient2 As DataRow = DM.Patient.GetRowById2(rwCell.IdPatient)

                            If rwPatient Is Nothing Then
                                rwCell.PatFirstName = "???" : rwCell.PatLastName = "???"
                            Else
                                rwCell.PatFirstName = CStr(rwPatient("FIRSTNAME")).Trim : rwCell.PatLastName = CStr(rwPatient("LASTNAME")).Trim
                                If rwPatient2 IsNot Nothing AndAlso CInt(rwPatient2("IDPATGROUP")) > 0 Then rwCell.PatientGroup = DM.PatGroup.GetNameById(rwPatient2("IDPATGROUP"))
                            End If

                            If rwPatient2 Is Nothing Then
                                rwCell.PatPhone = "" : rwCell.PatCellPhone = ""
                            Else
                                rwCell.PatPhone = rwPatient2("HOMEPHONE") : rwCell.PatCellPhone = rwPatient2("CONPHONE")
                            End If
                        End If
                        ' Only the first matching visit in the view is used for a cell. Later
                        ' visits matching the same block are not shown there.
                        Exit For

                    Else
                        ' Continuation cells carry the same visit data. Their label comes from the
                        ' inline chain of the fourteen palette Ids below, which has no slot-type
                        ' fallback, unlike GetColorLabelFromId used for first cells.
                        If nTime > nPatFr And nPatTo > nTime Then
                            oDay.AssignedPatients = oDay.AssignedPatients + 1
                            rwCell.Id = dvData(i)("ID")
                            rwCell.DayDate = dvData(i)("DATE")
                            rwCell.IdPatient = dvData(i)("IDPAT")
                            rwCell.IsAssigned = True : rwCell.IsFirstPatientCell = False
                            rwCell.IsNewPatient = dvData(i)("ISNEWPAT")
                            rwCell.TimeFr = nPatFr : rwCell.TimeTo = nPatTo
                            rwCell.FirstCellIndex = IdxLastPatientStart
                            rwCell.PatPhone = dvData(i)("PHONE")
                            rwCell.Notes = dvData(i)("NOTES")
                            rwCell.IsVisited = dvData(i)("VISITED")
                            rwCell.IdRec = dvData(i)("IDREC")
                            rwCell.IdColor = dvData(i)("IDCOLOR")
                            rwCell.Details = dvData(i)("DETAILS")
                            If dvData.Table.Columns.Contains("VISITTYPE") AndAlso Not IsDBNull(dvData(i)("VISITTYPE")) Then
                                rwCell.VisitType = dvData(i)("VISITTYPE")
                            Else
                                rwCell.VisitType = "OFFICE"
                            End If
                            If dvData.Table.Columns.Contains("MEETINGLINK") AndAlso Not IsDBNull(dvData(i)("MEETINGLINK")) Then
                                rwCell.MeetingLink = dvData(i)("MEETINGLINK")
                            Else
                                rwCell.MeetingLink = ""
                            End If

                            If rwCell.IdColor = SH.Color1.Id Then
                                rwCell.ColorLabel = SH.Color1.Label
                            ElseIf rwCell.IdColor = SH.Color2.Id Then
                                rwCell.ColorLabel = SH.Color2.Label
                            ElseIf rwCell.IdColor = SH.Color3.Id Then
                                rwCell.ColorLabel = SH.Color3.Label
                            ElseIf rwCell.IdColor = SH.Color4.Id Then
                                rwCell.ColorLabel = SH.Color4.Label
                            ElseIf rwCell.IdColor = SH.Color5.Id Then
                                rwCell.ColorLabel = SH.Color5.Label
                            ElseIf rwCell.IdColor = SH.Color6.Id Then
                                rwCell.ColorLabel = SH.Color6.Label
                            ElseIf rwCell.IdColor = SH.Color7.Id Then
                                rwCell.ColorLabel = SH.Color7.Label
                            ElseIf rwCell.IdColor = SH.Color8.Id Then
                                rwCell.ColorLabel = SH.Color8.Label
                            ElseIf rwCell.IdColor = SH.Color9.Id Then
                                rwCell.ColorLabel = SH.Color9.Label
                            ElseIf rwCell.IdColor = SH.Color10.Id Then
                                rwCell.ColorLabel = SH.Color10.Label
                            ElseIf rwCell.IdColor = SH.Color11.Id Then
                                rwCell.ColorLabel = SH.Color11.Label
                            ElseIf rwCell.IdColor = SH.Color12.Id Then
                                rwCell.ColorLabel = SH.Color12.Label
                            ElseIf rwCell.IdColor = SH.Color13.Id Then
                                rwCell.ColorLabel = SH.Color13.Label
                            ElseIf rwCell.IdColor = SH.Color14.Id Then
                                rwCell.ColorLabel = SH.Color14.Label
                            End If

                            If rwCell.IsNewPatient Then
                                rwCell.PatFirstName = CStr(dvData(i)("FIRSTNAME")).Trim
                                rwCell.PatLastName = CStr(dvData(i)("LASTNAME")).Trim
                            Else
                                Dim rwPatient As DataRow = DM.Patient.GetRowById1(rwCell.IdPatient)
                                Dim rwPatient2 As DataRow = DM.Patient.GetRowById2(rwCell.IdPatient)
                                If rwPatient Is Nothing Then
                                    rwCell.PatFirstName = "???" : rwCell.PatLastName = "???"
                                Else
                                    rwCell.PatFirstName = CStr(rwPatient("FIRSTNAME")).Trim : rwCell.PatLastName = CStr(rwPatient("LASTNAME")).Trim
                                End If

                                rwCell.PatCoPay = 0

                                If rwPatient2 Is Nothing Then
                                    rwCell.PatPhone = "" : rwCell.PatCellPhone = ""
                                Else
                                    rwCell.PatPhone = rwPatient2("HOMEPHONE") : rwCell.PatCellPhone = rwPatient2("CONPHONE")
                                End If
                            End If
                            Exit For

                        End If
                    End If
                Next i

            End If

        Next

        Return oDay

    End Function

    ''' <summary>
    ''' Maps DayOfWeek (0 Sunday to 6 Saturday) onto SH's weekday flags. The function value starts
    ''' False, and only a set flag returns True.
    ''' </summary>
    Public Function CheckIsWorkDay(dDate As Date) As Boolean

        CheckIsWorkDay = False

        Select Case dDate.DayOfWeek
            Case 0
                If SH.IsSun Then Return True
            Case 1
                If SH.IsMon Then Return True
            Case 2
                If SH.IsTue Then Return True
            Case 3
                If SH.IsWed Then Return True
            Case 4
                If SH.IsThu Then Return True
            Case 5
                If SH.IsFri Then Return True
            Case 6
                If SH.IsSat Then Return True
            Case Else
                mse("Er243")
        End Select

    End Function

    ''' <summary>
    ''' Fills one summary entry with the date, flags and net working minutes, without building
    ''' cells. A SCHEDADJ row with ISDAYADJ is taken first, with its minutes from
    ''' GetWorkingMinutesFromSchedAdj; ISDAYOFF gives 0. This is the reverse of GetSchProvDay's
    ''' order, so a row with both flags counts here as a work day. Otherwise the weekday flags, the
    ''' setup's minutes and, unless holidays are disabled, the HOLIDAY table decide.
    ''' </summary>
    Public Sub GetTimeTableOneDay(IdProv As Integer, dDate As Date, rwOneDay As rwProvTTOneDay, rwProvSetup As rwProvSetup)

        Dim rw As DataRow
        Dim i As Integer
        Dim IsWorkDay As Boolean = False
        Dim IsHoliday As Boolean = False
        Dim WorkMinutesPerDay As Integer = 0

        If rwProvSetup.IsDisSched Then
            rwOneDay.DayDate = dDate
            rwOneDay.IsDisSched = True
            Exit Sub
        End If

        rw = DM.GetFirstRow("SCHEDADJ where IDPROV=" & IdProv.ToString & " and DATE=" & DtoC(dDate) & " order by ID")
        If Not rw Is Nothing Then
            If rw("ISDAYADJ") Then
                rwOneDay.DayDate = dDate
                rwOneDay.IsAdjusted = True : rwOneDay.IsWorkDay = True
                rwOneDay.WorkingMinutesPerDay = GetWorkingMinutesFromSchedAdj(rw)
                Exit Sub
            End If
            If rw("ISDAYOFF") Then
                rwOneDay.DayDate = dDate
                rwOneDay.IsAdjusted = True : rwOneDay.IsDayOff = True
                rwOneDay.WorkingMinutesPerDay = 0
                Exit Sub
            End If
        End If

        '' wait calc if day off by calendar
        IsWorkDay = CheckIsWorkDay(dDate)

        If rwProvSetup.IsSetup Or rwProvSetup.IsBreak1 Or rwProvSetup.IsBreak2 Or rwProvSetup.IsBreak3 Then
            WorkMinutesPerDay = rwProvSetup.WorkMinutesPerDay
        Else
            WorkMinutesPerDay = SH.WorkMinutesPerDay
        End If

        If Not SH.DisHolidays Then
            If DM.GetDataCount("select ID from HOLIDAY where DATE=" & DtoC(dDate)) > 0 Then
                IsWorkDay = False : IsHoliday = True
            End If
        End If

        rwOneDay.DayDate = dDate

        If IsWorkDay Then
            rwOneDay.IsWorkDay = True
            rwOneDay.WorkingMinutesPerDay = WorkMinutesPerDay
        Else
            rwOneDay.IsDayOff = True
            rwOneDay.WorkingMinutesPerDay = 0
            If IsHoliday Then rwOneDay.IsHoliday = True
        End If

    End Sub

    ''' <summary>
    ''' Counts the working weekdays and derives the totals from this instance's own fields. The
    ''' break is always subtracted, even when the day span is zero. With the seeded row, and
    ''' GetMinutesFromTimes giving end minus start: the break 780 to 840 is 60 minutes, work 540 to
    ''' 1080 minus 60 is 480, and five weekdays give 2400.
    ''' </summary>
    Public Sub CalcWorkingHours()

        WorkDaysInWeek = 0
        If IsSun Then WorkDaysInWeek = WorkDaysInWeek + 1
        If IsMon Then WorkDaysInWeek = WorkDaysInWeek + 1
        If IsTue Then WorkDaysInWeek = WorkDaysInWeek + 1
        If IsWed Then WorkDaysInWeek = WorkDaysInWeek + 1
        If IsThu Then WorkDaysInWeek = WorkDaysInWeek + 1
        If IsFri Then WorkDaysInWeek = WorkDaysInWeek + 1
        If IsSat Then WorkDaysInWeek = WorkDaysInWeek + 1

        BreakMinutesPerDay = GetMinutesFromTimes(BreakFr, BreakTo)
        WorkMinutesPerDay = GetMinutesFromTimes(WorkTimeFr, WorkTimeTo) - BreakMinutesPerDay
        WorkMinutesPerWeek = WorkDaysInWeek * WorkMinutesPerDay

    End Sub

    ''' <summary>
    ''' Returns the stored adjustment for the provider and date. When none exists, it returns a new
    ''' one marked IsNew that copies SH's hours and single break, with 0 minutes. For a stored row,
    ''' IsDefault is True unless the row is a day off or an adjusted day. A day off gives 0 minutes,
    ''' an adjusted day gets its work span minus its enabled breaks, and a default row takes SH's
    ''' daily total. With both flags set, the adjusted-day minutes win because they are computed
    ''' after the day-off zero.
    ''' </summary>
    Public Function GetDayAdjustment(IdProv As Integer, dDate As Date) As rwDayAdj

        Dim rw As DataRow
        Dim rwDayAdj As New rwDayAdj(IdProv)

        rw = DM.GetFirstRow("SCHEDADJ where IDPROV=" & IdProv.ToString & " and DATE=" & DtoC(dDate) & " order by ID")

        If rw Is Nothing Then

            rwDayAdj.IdProv = IdProv
            rwDayAdj.IsNew = True
            rwDayAdj.DayDate = dDate
            rwDayAdj.WorkingMinutesPerDay = 0

            rwDayAdj.IsWorkTime = True
            rwDayAdj.IsBreak1 = True

            rwDayAdj.WorkTimeFr = SH.WorkTimeFr
            rwDayAdj.WorkTimeTo = SH.WorkTimeTo

            rwDayAdj.Break1Fr = SH.BreakFr
            rwDayAdj.Break1To = SH.BreakTo

        Else
            rwDayAdj.Id = rw("ID")
            rwDayAdj.IdProv = IdProv
            rwDayAdj.DayDate = dDate
            rwDayAdj.IsDayOff = rw("ISDAYOFF")
            rwDayAdj.IsDayAdj = rw("ISDAYADJ")
            rwDayAdj.IsWorkTime = rw("ISWT")
            rwDayAdj.WorkTimeFr = rw("WTFR")
            rwDayAdj.WorkTimeTo = rw("WTTO")
            rwDayAdj.IsBreak1 = rw("ISBREAK1")
            rwDayAdj.Break1Fr = rw("BR1FR")
            rwDayAdj.Break1To = rw("BR1TO")
            rwDayAdj.IsBreak2 = rw("ISBREAK2")
            rwDayAdj.Break2Fr = rw("BR2FR")
            rwDayAdj.Break2To = rw("BR2TO")
            rwDayAdj.IsBreak3 = rw("ISBREAK3")
            rwDayAdj.Break3Fr = rw("BR3FR")
            rwDayAdj.Break3To = rw("BR3TO")

            rwDayAdj.IsDefault = True

            If rwDayAdj.IsDayOff Then
                rwDayAdj.IsDefault = False
                rwDayAdj.WorkingMinutesPerDay = 0
            End If

            If rwDayAdj.IsDayAdj Then
                rwDayAdj.IsDefault = False

                rwDayAdj.WorkingMinutesPerDay = 0
                If rwDayAdj.IsWorkTime Then
                    rwDayAdj.WorkingMinutesPerDay = rwDayAdj.WorkingMinutesPerDay + GetMinutesFromTimes(rwDayAdj.WorkTimeFr, rwDayAdj.WorkTimeTo)
                End If

                rwDayAdj.BreakMinutesPerDay = 0
                If rwDayAdj.IsBreak1 Then
                    rwDayAdj.BreakMinutesPerDay = rwDayAdj.BreakMinutesPerDay + GetMinutesFromTimes(rwDayAdj.Break1Fr, rwDayAdj.Break1To)
                End If
                If rwDayAdj.IsBreak2 Then
                    rwDayAdj.BreakMinutesPerDay = rwDayAdj.BreakMinutesPerDay + GetMinutesFromTimes(rwDayAdj.Break2Fr, rwDayAdj.Break2To)
                End If
                If rwDayAdj.IsBreak3 Then
                    rwDayAdj.BreakMinutesPerDay = rwDayAdj.BreakMinutesPerDay + GetMinutesFromTimes(rwDayAdj.Break3Fr, rwDayAdj.Break3To)
                End If

                rwDayAdj.WorkingMinutesPerDay = rwDayAdj.WorkingMinutesPerDay - rwDayAdj.BreakMinutesPerDay
            End If

            If rwDayAdj.IsDefault Then
                rwDayAdj.WorkingMinutesPerDay = SH.WorkMinutesPerDay
            End If

        End If

        Return rwDayAdj

    End Function

    ''' <summary>
    ''' Inserts under a new id from PK.GetNewId when IsNew, storing that id back on rw. Otherwise it
    ''' updates the row matched by both its Id and rw.DayDate, so if DayDate has changed on an
    ''' existing adjustment, the update matches no row.
    ''' </summary>
    Public Sub SaveDayAdjustment(IdProv As Integer, rw As rwDayAdj, DayDate As Date)

        'id,IdProv,DayDate,IsDayOff,IsDayAdj,IsWorkTime,WorkTimeFr,
        'WorkTimeTo,IsBreak1,IsBreak2,IsBreak3,Break1Fr,Break1To,
        'Break2Fr,Break2To,Break3Fr,Break3To

        If rw.IsNew Then
            rw.Id = PK.GetNewId()
            DM.Execute("insert into SCHEDADJ (ID,IDPROV,DATE,ISDAYOFF,ISDAYADJ,ISWT,WTFR,WTTO,ISBREAK1,ISBREAK2,ISBREAK3,BR1FR,BR1TO," _
            & "BR2FR,BR2TO,BR3FR,BR3TO) values (" & rw.Id.ToString & "," & IdProv.ToString & "," & DtoC(rw.DayDate) & "," _
            & bts(rw.IsDayOff) & "," & bts(rw.IsDayAdj) & "," & bts(rw.IsWorkTime) & "," & rw.WorkTimeFr.ToString & "," _
            & rw.WorkTimeTo.ToString & "," & bts(rw.IsBreak1) & "," & bts(rw.IsBreak2) & "," & bts(rw.IsBreak3) & "," _
            & rw.Break1Fr.ToString & "," & rw.Break1To.ToString & "," & rw.Break2Fr.ToString & "," & rw.Break2To.ToString _
            & "," & rw.Break3Fr.ToString & "," & rw.Break3To.ToString & ")")
        Else
            DM.Execute("update SCHEDADJ set ISDAYOFF=" & bts(rw.IsDayOff) & ",ISDAYADJ=" & bts(rw.IsDayAdj) & ",ISWT=" _
            & bts(rw.IsWorkTime) & ",WTFR=" & rw.WorkTimeFr.ToString & ",WTTO=" & rw.WorkTimeTo.ToString & "," _
            & "ISBREAK1=" & bts(rw.IsBreak1) & ",ISBREAK2=" & bts(rw.IsBreak2) & ",ISBREAK3=" & bts(rw.IsBreak3) & "," _
            & "BR1FR=" & rw.Break1Fr.ToString & ",BR1TO=" & rw.Break1To.ToString _
            & ",BR2FR=" & rw.Break2Fr.ToString & ",BR2TO=" & rw.Break2To.ToString & ",BR3FR=" & rw.Break3Fr.ToString & "," _
            & "BR3TO=" & rw.Break3To.ToString & " where ID=" & rw.Id.ToString & " and DATE=" & DtoC(rw.DayDate))
        End If

    End Sub

    ''' <summary>
    ''' Archives the visit into SCHEDPAT_DEL before deleting it. When IdRec is set, every SCHEDPAT
    ''' row sharing that IDREC is copied, yet only the row with the cell's Id is deleted. INSERT ...
    ''' SELECT * relies on matching column lists, and EnsureScheduleTelehealthColumns adds the two
    ''' telehealth columns to both tables.
    ''' </summary>
    Public Sub DeleteProvTimeCell(Cell As SchProvDay.Cell)

        If Cell.IdRec > 0 Then
            DM.Execute("INSERT SCHEDPAT_DEL SELECT * from SCHEDPAT where IDREC=" & Cell.IdRec.ToString)
        Else
            DM.Execute("INSERT SCHEDPAT_DEL SELECT * from SCHEDPAT where ID=" & Cell.Id.ToString)
        End If

        DM.Execute("delete from SCHEDPAT where ID=" & Cell.Id.ToString)

    End Sub

    ''' <summary>
    ''' Writes a cell's visit to SCHEDPAT. When IsNewPat is True it inserts with a new id from
    ''' PK.GetNewId and stores that id on the cell; otherwise it updates by Cell.Id. The telehealth
    ''' columns are ensured first because both statements name VISITTYPE and MEETINGLINK. Text
    ''' fields are trimmed and passed as parameters, and ISHL7 is set on both paths.
    ''' </summary>
    Public Sub SaveProvTimeCell(Cell As SchProvDay.Cell, IsNewPat As Boolean)

        Dim oSql As SQL
        Dim sPhone As String
        Dim sNotes As String
        Dim nLock As Integer
        Dim IsUpdate As Boolean

        EnsureScheduleTelehealthColumns()

        If IsNewPat Then
            Cell.Id = PK.GetNewId()
            oSql = New SQL("insert into SCHEDPAT (ID,IDPROV,IDPAT,IDREC,DATE,ISNEWPAT,PHONE,NOTES,SCHEDFR,SCHEDTO," _
                          & "LASTNAME,FIRSTNAME,VISITED,NLOCK,IDCOLOR,DETAILS,ISHL7,VISITTYPE,MEETINGLINK) " _
                          & "values (@ID,@IDPROV,@IDPAT,@IDREC,@DATE,@ISNEWPAT,@PHONE,@NOTES,@SCHEDFR,@SCHEDTO," _
                          & "@LASTNAME,@FIRSTNAME,@VISITED,@NLOCK,@IDCOLOR,@DETAILS,@ISHL7,@VISITTYPE,@MEETINGLINK)")

            oSql.AddInteger("@ID", Cell.Id)
            oSql.AddInteger("@IDPROV", Cell.IdProv)
            oSql.AddInteger("@IDPAT", Cell.IdPatient)
            oSql.AddInteger("@IDREC", Cell.IdRec)
            oSql.AddDate("@DATE", Cell.DayDate)
            oSql.AddBoolean("@ISNEWPAT", Cell.IsNewPatient)
            oSql.AddString("@PHONE", Cell.PatPhone.Trim)
            oSql.AddString("@NOTES", Cell.Notes.Trim)
            oSql.AddInteger("@SCHEDFR", Cell.TimeFr)
            oSql.AddInteger("@SCHEDTO", Cell.TimeTo)
            oSql.AddString("@LASTNAME", Cell.PatLastName.Trim)
            oSql.AddString("@FIRSTNAME", Cell.PatFirstName.Trim)
            oSql.AddBoolean("@VISITED", Cell.IsVisited)
            oSql.AddInteger("@NLOCK", Cell.NLock)
            oSql.AddInteger("@IDCOLOR", Cell.IdColor)
            oSql.AddString("@DETAILS", Cell.Details.Trim)
            oSql.AddBoolean("@ISHL7", True)
            oSql.AddString("@VISITTYPE", Cell.VisitType.Trim)
            oSql.AddString("@MEETINGLINK", Cell.MeetingLink.Trim)
            oSql.Execute()
        Else
            ' This is read before the update. Afterwards, only a visit that already had a patient
            ' is copied to SCHEDPAT_UPDATE, and the copy also requires the new IDPAT to be
            ' nonzero.
            IsUpdate = DM.GetDataFieldInt("select idpat from schedpat where id = " & Cell.Id.ToString) > 0

            oSql = New SQL("update SCHEDPAT set SCHEDFR=@SCHEDFR,SCHEDTO=@SCHEDTO,IDPAT=@IDPAT,ISNEWPAT=@ISNEWPAT,PHONE=@PHONE,NOTES=@NOTES, LASTNAME=@LASTNAME,FIRSTNAME=@FIRSTNAME,VISITED=@VISITED,IDREC=@IDREC,NLOCK=@NLOCK,DATE=@DATE,IDPROV=@IDPROV, IDCOLOR=@IDCOLOR,DETAILS=@DETAILS,ISHL7=1,VISITTYPE=@VISITTYPE,MEETINGLINK=@MEETINGLINK where ID=@ID")

            oSql.AddInteger("@SCHEDFR", Cell.TimeFr)
            oSql.AddInteger("@SCHEDTO", Cell.TimeTo)
            oSql.AddInteger("@IDPAT", Cell.IdPatient)
            oSql.AddBoolean("@ISNEWPAT", Cell.IsNewPatient)
            oSql.AddString("@PHONE", Cell.PatPhone.Trim)
            oSql.AddString("@NOTES", Cell.Notes.Trim)
            oSql.AddString("@LASTNAME", Cell.PatLastName.Trim)
            oSql.AddString("@FIRSTNAME", Cell.PatFirstName.Trim)
            oSql.AddBoolean("@VISITED", Cell.IsVisited)
            oSql.AddInteger("@IDREC", Cell.IdRec)
            oSql.AddInteger("@NLOCK", Cell.NLock)
            oSql.AddDate("@DATE", Cell.DayDate)
            oSql.AddInteger("@IDPROV", Cell.IdProv)
            oSql.AddInteger("@IDCOLOR", Cell.IdColor)
            oSql.AddString("@DETAILS", Cell.Details.Trim)
            oSql.AddString("@VISITTYPE", Cell.VisitType.Trim)
            oSql.AddString("@MEETINGLINK", Cell.MeetingLink.Trim)
            oSql.AddInteger("@ID", Cell.Id)
            oSql.Execute()

            If IsUpdate Then
                DM.Execute("INSERT SCHEDPAT_UPDATE SELECT * FROM SCHEDPAT WHERE IDPAT <> 0 AND ID = " & Cell.Id)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the text after the first underscore trims to exactly True, as in
    ''' PowderBlue_True. With no underscore, or one at position 0, the default text False is kept.
    ''' The argument is converted to String implicitly, so a DBNull value throws.
    ''' </summary>
    Public Function GetIsChColor(rw As Object) As Boolean

        Dim sColorName As String = "False"
        Dim sLine As String

        sLine = rw

        If sLine.IndexOf("_") > 0 Then sColorName = sLine.Substring(sLine.IndexOf("_") + 1)

        If sColorName.Trim = "True" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the text before the first underscore, or the whole text when there is no underscore
    ''' or the text starts with one. Red_False gives Red, and Red gives Red.
    ''' </summary>
    Public Function GetColorName(rw As Object) As String

        Dim sColorName As String = ""
        Dim sLine As String

        sLine = rw

        If sLine.IndexOf("_") > 0 Then
            sColorName = sLine.Substring(0, sLine.IndexOf("_"))
        Else
            sColorName = sLine
        End If

        Return sColorName

    End Function

    ''' <summary>
    ''' Palette Ids are checked first, including Color1's Id 0, so an IDCOLOR of 0 yields Color1's
    ''' label. Any other id is looked up as a slot-type name, and negative ids give empty text.
    ''' </summary>
    Public Function GetColorLabelFromId(IdColor As Integer) As String
        If IdColor = SH.Color1.Id Then Return SH.Color1.Label
        If IdColor = SH.Color2.Id Then Return SH.Color2.Label
        If IdColor = SH.Color3.Id Then Return SH.Color3.Label
        If IdColor = SH.Color4.Id Then Return SH.Color4.Label
        If IdColor = SH.Color5.Id Then Return SH.Color5.Label
        If IdColor = SH.Color6.Id Then Return SH.Color6.Label
        If IdColor = SH.Color7.Id Then Return SH.Color7.Label
        If IdColor = SH.Color8.Id Then Return SH.Color8.Label
        If IdColor = SH.Color9.Id Then Return SH.Color9.Label
        If IdColor = SH.Color10.Id Then Return SH.Color10.Label
        If IdColor = SH.Color11.Id Then Return SH.Color11.Label
        If IdColor = SH.Color12.Id Then Return SH.Color12.Label
        If IdColor = SH.Color13.Id Then Return SH.Color13.Label
        If IdColor = SH.Color14.Id Then Return SH.Color14.Label
        Return GetSlotTypeNameFromId(IdColor)
    End Function

    ''' <summary>
    ''' Adds the telehealth columns to the live table and both archive tables when absent. This
    ''' keeps the INSERT ... SELECT * copies in DeleteProvTimeCell and SaveProvTimeCell in line with
    ''' SCHEDPAT's columns. Each call queries the schema six times.
    ''' </summary>
    Private Sub EnsureScheduleTelehealthColumns()

        EnsureScheduleColumn("SCHEDPAT", "VISITTYPE", "VARCHAR(10) NOT NULL DEFAULT 'OFFICE'")
        EnsureScheduleColumn("SCHEDPAT", "MEETINGLINK", "VARCHAR(255) NOT NULL DEFAULT ''")
        EnsureScheduleColumn("SCHEDPAT_DEL", "VISITTYPE", "VARCHAR(10) NOT NULL DEFAULT 'OFFICE'")
        EnsureScheduleColumn("SCHEDPAT_DEL", "MEETINGLINK", "VARCHAR(255) NOT NULL DEFAULT ''")
        EnsureScheduleColumn("SCHEDPAT_UPDATE", "VISITTYPE", "VARCHAR(10) NOT NULL DEFAULT 'OFFICE'")
        EnsureScheduleColumn("SCHEDPAT_UPDATE", "MEETINGLINK", "VARCHAR(255) NOT NULL DEFAULT ''")

    End Sub

    ''' <summary>
    ''' Looks in information_schema for the column in the current database (DATABASE()), comparing
    ''' names in upper case. It issues ALTER TABLE ... ADD COLUMN only when the count is zero. Names
    ''' and the definition are spliced into the SQL as given.
    ''' </summary>
    Private Sub EnsureScheduleColumn(ByVal sTableName As String, ByVal sColumnName As String, ByVal sColumnDefinition As String)

        If DM.GetDataFieldInt("SELECT COUNT(*) FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND UPPER(TABLE_NAME) = '" & sTableName.Trim.ToUpper & "' AND UPPER(COLUMN_NAME) = '" & sColumnName.Trim.ToUpper & "'") <= 0 Then
            DM.Execute("ALTER TABLE " & sTableName.Trim & " ADD COLUMN " & sColumnName.Trim & " " & sColumnDefinition)
        End If

    End Sub

    ''' <summary>
    ''' Refreshes a cell's visit fields from SCHEDPAT. A cell without an Id is matched by provider,
    ''' date and a SCHEDFR equal to the cell's TimeFr, taking the first hit; a cell with an Id is
    ''' read by that Id. When the Id no longer exists, RF.RefreshData is called with RF.C_Schedules
    ''' and the cell is left unchanged.
    ''' </summary>
    Public Sub ReLoadCell(Cell As SchProvDay.Cell)

        Dim rw As DataRowView
        Dim dv As DataView
        Dim i As Integer

        If Cell.Id = 0 Then
            dv = DM.GetData("select * from SCHEDPAT where IDPROV=" & Cell.IdProv.ToString & " and DATE=" & DtoC(Cell.DayDate))
            For i = 0 To dv.Count - 1
                rw = dv(i)
                ' Only an exact SCHEDFR match counts. With no match, the cell is left unchanged.
                If CInt(rw("SCHEDFR")) = Cell.TimeFr Then
                    Cell.IsAssigned = True
                    Cell.Id = rw("ID") : Cell.IdPatient = rw("IDPAT")
                    Cell.IsNewPatient = rw("ISNEWPAT")
                    Cell.IdColor = rw("IDCOLOR")
                    Cell.Details = rw("DETAILS")
                    If dv.Table.Columns.Contains("VISITTYPE") AndAlso Not IsDBNull(rw("VISITTYPE")) Then
                        Cell.VisitType = rw("VISITTYPE")
                    Else
                        Cell.VisitType = "OFFICE"
                    End If
                    If dv.Table.Columns.Contains("MEETINGLINK") AndAlso Not IsDBNull(rw("MEETINGLINK")) Then
                        Cell.MeetingLink = rw("MEETINGLINK")
                    Else
                        Cell.MeetingLink = ""
                    End If
                    ' In a single-line If, every colon-separated statement after Then is
                    ' conditional. All three fields are therefore set only for new patients.
                    If Cell.IsNewPatient Then Cell.PatLastName = rw("LASTNAME") : Cell.PatFirstName = rw("FIRSTNAME") : Cell.PatPhone = rw("PHONE")
                    Exit For
                End If
            Next
            rw = Nothing
            dv.Table.Clear()
            dv.Dispose()
            dv = Nothing
            Exit Sub
        End If

        dv = DM.GetData("select * from SCHEDPAT where ID=" & Cell.Id.ToString)

        If dv.Count > 0 Then
            rw = dv(0)
            Cell.IsAssigned = True
            Cell.Id = rw("ID") : Cell.IdPatient = rw("IDPAT")
            Cell.IsNewPatient = rw("ISNEWPAT")
            Cell.IdColor = rw("IDCOLOR")
            Cell.Details = rw("DETAILS")
            If dv.Table.Columns.Contains("VISITTYPE") AndAlso Not IsDBNull(rw("VISITTYPE")) Then
                Cell.VisitType = rw("VISITTYPE")
            Else
                Cell.VisitType = "OFFICE"
            End If
            If dv.Table.Columns.Contains("MEETINGLINK") AndAlso Not IsDBNull(rw("MEETINGLINK")) Then
                Cell.MeetingLink = rw("MEETINGLINK")
            Else
                Cell.MeetingLink = ""
            End If
            If Cell.IsNewPatient Then Cell.PatLastName = rw("LASTNAME") : Cell.PatFirstName = rw("FIRSTNAME") : Cell.PatPhone = rw("PHONE")
        Else
            RF.RefreshData(RF.C_Schedules, 0)
        End If

        rw = Nothing
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

    End Sub

    ''' <summary>
    ''' Builds one tab per provider for FirstDate. Slot assignments for that date are cached before
    ''' any day is built, because GetSchProvDay reads them through ApplySlotTypeToCell. Tab pages
    ''' are then added or removed at the end to match the provider count. Each page is labelled with
    ''' the provider code, tagged with its Id and bound to its day by index.
    ''' </summary>
    Public Sub LoadTabPagesOneDay(Tb As SchTab, oFrSched As FrSchedules)

        Dim i, IdProv As Integer
        Dim dvData As DataView
        Dim rw As DataRow
        Dim col As New arSchProvDays

        SH.Providers = SH.GetProviders()

        'cell links

        Dim d As Date = FirstDate
        Dim SelectedProvList As New ArrayList

        For i = 0 To SH.Providers.Count - 1
            SelectedProvList.Add(SH.Providers(i).Id)
        Next
        LoadVisibleSlotAssignments(d, d, SelectedProvList)
        For i = 0 To SH.Providers.Count - 1
            IdProv = SH.Providers(i).Id

            col.AddDay(GetSchProvDay(IdProv, d, i))
        Next

        Dim TP As SchTabPage
        If col.Count = 0 Then
            Tb.TabPages.Clear()
        Else

            ' Extra pages are added or removed at the end only, and existing pages are reused and
            ' re-initialized, so page i always shows Providers(i).
            If col.Count > Tb.TabPages.Count Then

                For i = 1 To col.Count - Tb.TabPages.Count Step 1
                    TP = New SchTabPage
                    Tb.TabPages.Add(TP)
                Next
            End If

            If col.Count < Tb.TabPages.Count Then
                For i = 1 To Tb.TabPages.Count - col.Count Step 1
                    Tb.TabPages.RemoveAt(Tb.TabPages.Count - 1)
                Next
            End If
        End If

        For i = 0 To col.Count - 1

            TP = Tb.TabPages.Item(i)

            TP.Text = SH.Providers(i).Code
            TP.Tag = SH.Providers(i).Id
            IdProv = SH.Providers(i).Id

            TP.Grid1.Init(TP, Tb, oFrSched)
            TP.Grid1.SetData(col(i).Day)
            TP = Nothing
        Next

        Tb.GridTopIndex = 0

    End Sub

    ''' <summary>
    ''' Follows the same flow as LoadTabPagesOneDay, but each tab holds a seven-day week. The cache
    ''' covers FirstDate to six days later, the exact range GetSchProvWeek walks.
    ''' </summary>
    Public Sub LoadTabPagesWeek(Tb As SchTab, oFrSched As FrSchedules)

        Dim i, IdProv As Integer
        Dim dvData As DataView
        Dim d As Date = FirstDate
        Dim rw As DataRow
        Dim col As New arSchProvidersDays
        Dim Week As arSchProvDays

        SH.Providers = SH.GetProviders()

        'cell links
        Dim SelectedProvList As New ArrayList
        For i = 0 To SH.Providers.Count - 1
            SelectedProvList.Add(SH.Providers(i).Id)
        Next
        LoadVisibleSlotAssignments(d, d.AddDays(6), SelectedProvList)
        For i = 0 To SH.Providers.Count - 1
            IdProv = SH.Providers(i).Id

            Week = GetSchProvWeek(IdProv, d, i)

            col.AddWeek(Week)
        Next

        Dim TP As SchTabPage
        If col.Count = 0 Then
            Tb.TabPages.Clear()
        Else

            If col.Count > Tb.TabPages.Count Then

                For i = 1 To col.Count - Tb.TabPages.Count Step 1
                    TP = New SchTabPage
                    Tb.TabPages.Add(TP)
                Next
            End If

            If col.Count < Tb.TabPages.Count Then
                For i = 1 To Tb.TabPages.Count - col.Count Step 1
                    Tb.TabPages.RemoveAt(Tb.TabPages.Count - 1)
                Next
            End If
        End If

        For i = 0 To col.Count - 1

            TP = Tb.TabPages.Item(i)

            TP.Text = SH.Providers(i).Code
            TP.Tag = SH.Providers(i).Id
            IdProv = SH.Providers(i).Id

            TP.Grid1.Init(TP, Tb, oFrSched)
            TP.Grid1.SetData(col(i).Week)
            TP = Nothing
        Next

        Tb.GridTopIndex = 0

    End Sub

    ''' <summary>
    ''' Shows every provider's FirstDate side by side on a single tab. The tab set is trimmed to one
    ''' page, titled with the month name from Months, the day and the year, and bound to one list
    ''' holding one day per provider.
    ''' </summary>
    Public Sub LoadTabProviders(Tb As SchTab, oFrSched As FrSchedules)


        Dim i, IdProv As Integer
        Dim dvData As DataView
        Dim rw As DataRow
        Dim col As New arSchProvidersDays
        Dim Week As arSchProvDays

        SH.Providers = SH.GetProviders()

        If Tb.TabPages.Count = 0 Then
            Dim TP2 As New SchTabPage
            Tb.TabPages.Add(TP2)
        End If

        Do While Tb.TabPages.Count > 1
            Tb.TabPages.RemoveAt(Tb.TabPages.Count - 1)
        Loop

        Dim d As Date = FirstDate
        Dim TB0 As TabPage = Tb.TabPages.Item(0)
        TB0.Text = Months(d.Month) & " " & d.Day.ToString & ", " & d.Year.ToString

        Week = New arSchProvDays
        col.AddWeek(Week)
        'cell links
        Dim SelectedProvList As New ArrayList
        For i = 0 To SH.Providers.Count - 1
            SelectedProvList.Add(SH.Providers(i).Id)
        Next
        LoadVisibleSlotAssignments(d, d, SelectedProvList)
        For i = 0 To SH.Providers.Count - 1
            IdProv = SH.Providers(i).Id

            col(0).Week.AddDay(GetSchProvDay(IdProv, d, i))
        Next

        Dim TP As SchTabPage
        TP = Tb.TabPages.Item(0)
        TP.Grid1.Init(TP, Tb, oFrSched)
        TP.Grid1.SetData(col(0).Week)
        TP = Nothing

        Tb.GridTopIndex = 0

    End Sub

    'cell links  - for filters
    Public Function GetProviders() As SchProviders

        ' Returns the providers and rooms that the user's filter allows, leaving out any whose
        ' setup disables scheduling. Ids saved under C_ID_SCHEDPROVORDER come first, in their
        ' saved order, and the rest follow sorted by their upper-cased, trimmed code. Each
        ' candidate costs one GetProvSetup query.
        Dim dvData As DataView
        Dim i, Index, IdProv As Integer

        GetProviders = New SchProviders



        dvData = DM.GetData("select ID,CODE,CONCAT(TRIM(LASTNAME), ', ' , TRIM(FIRSTNAME)) as NAME,upper(trim(CODE)) as SORT from PHYS where (PROVIDER or ROOM) and ID" & SC.GetUserFilterIn() & " order by SORT")

        Dim arP As arIds = DM.GetParIds(C_ID_SCHEDPROVORDER)

        ' _SELECTED marks rows already handled by the saved order so the second pass skips them. A
        ' disabled provider is marked as well, so the second pass does not pick it up either.
        dvData.Table.Columns.Add("_SELECTED", GetType(Boolean))
        For i = 0 To dvData.Count - 1
            dvData(i).Item("_SELECTED") = False
        Next

        ' Saved ids that are not in the query result are skipped.
        For Index = 0 To arP.Count - 1

            IdProv = arP(Index).Id

            For i = 0 To dvData.Count - 1
                If IdProv = CInt(dvData(i).Item("ID")) Then
                    If Not SH.GetProvSetup(IdProv).IsDisSched Then
                        GetProviders.Add(IdProv, CStr(dvData(i)("NAME")).Trim, CStr(dvData(i)("CODE")).Trim)
                    End If
                    dvData(i).Item("_SELECTED") = True
                    Exit For
                End If
            Next

        Next

        For i = 0 To dvData.Count - 1
            If Not CBool(dvData(i).Item("_SELECTED")) Then
                IdProv = dvData(i).Item("ID")
                If Not SH.GetProvSetup(IdProv).IsDisSched Then
                    GetProviders.Add(IdProv, CStr(dvData(i)("NAME")).Trim, CStr(dvData(i)("CODE")).Trim)
                End If
            End If
        Next

    End Function

    Public Function SetComboTimeValue(oCmTime As ComboBox, nTime As Integer) As Boolean

        SetComboTimeValue = True

    End Function

    ''' <summary>
    ''' Creates the slot-type and slot-assignment tables when missing, checks that both exist and
    ''' calls DS.GetDataBaseTables. When the type table is empty, it seeds six active slot types
    ''' with fixed colors. Returns False if creation fails or a table is still missing. The unique
    ''' key on provider, date and time allows one slot type per cell, which is why
    ''' SetSlotTypeAssignment looks for an existing row before inserting.
    ''' </summary>
    Private Function EnsureScheduleSlotTables() As Boolean

        If Not DS.CheckIfTableExists("SCHEDULESLOTTYPES", True) Then
            If Not DM.Execute("CREATE TABLE IF NOT EXISTS SCHEDULESLOTTYPES (" _
                            & "ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY," _
                            & "NAME VARCHAR(50) NOT NULL," _
                            & "COLORARGB INT NULL," _
                            & "ISACTIVE TINYINT(1) NOT NULL DEFAULT 1," _
                            & "SORTORDER INT NOT NULL DEFAULT 0)") Then Return False
        End If

        If Not DS.CheckIfTableExists("SCHEDULESLOTASSIGN", True) Then
            If Not DM.Execute("CREATE TABLE IF NOT EXISTS SCHEDULESLOTASSIGN (" _
                            & "ID BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY," _
                            & "PROVIDERID INT NOT NULL," _
                            & "SLOTDATE DATE NOT NULL," _
                            & "SLOTTIME TIME NOT NULL," _
                            & "SLOTTYPEID INT NOT NULL," _
                            & "CREATEDATE TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP," _
                            & "CREATEUSERID INT NULL," _
                            & "UNIQUE KEY UX_SCHEDULESLOTASSIGN (PROVIDERID, SLOTDATE, SLOTTIME)," _
                            & "KEY IX_SCHEDULESLOTASSIGN_DATE_PROVIDER (SLOTDATE, PROVIDERID))") Then Return False
        End If

        If Not DS.CheckIfTableExists("SCHEDULESLOTTYPES", True) Then Return False
        If Not DS.CheckIfTableExists("SCHEDULESLOTASSIGN", True) Then Return False

        DS.GetDataBaseTables()
        ' Seed colors are stored as the signed integers from Color.ToArgb. Color.FromArgb turns
        ' them back into colors when they are read.
        If DM.GetRecCount("SCHEDULESLOTTYPES") = 0 Then
            DM.Execute("INSERT INTO SCHEDULESLOTTYPES (NAME, COLORARGB, ISACTIVE, SORTORDER) " _
                       & "VALUES ('New Patient'," & Color.LightSkyBlue.ToArgb.ToString & ",1,1),('Follow-Up'," & Color.LightGreen.ToArgb.ToString & ",1,2),('Surgery'," & Color.LightCoral.ToArgb.ToString & ",1,3),('WC'," & Color.MediumAquamarine.ToArgb.ToString & ",1,4),('Eval'," & Color.Moccasin.ToArgb.ToString & ",1,5),('Blocked'," & Color.LightGray.ToArgb.ToString & ",1,6)")
        End If
        Return True

    End Function

    ''' <summary>
    ''' Rebuilds SlotAssignCache for the given providers and the inclusive date range. The cache is
    ''' cleared first, so an empty provider list or slot tables that cannot be ensured leave it
    ''' empty rather than stale. Only assignments whose slot type is active are loaded, and a NULL
    ''' color leaves Color.Empty. Times are converted to minutes so the keys match the cell starts
    ''' used in GetSchProvDay.
    ''' </summary>
    Private Sub LoadVisibleSlotAssignments(dateFrom As Date, dateTo As Date, providerIds As ArrayList)

        Dim rw As rwSlotTypeAssign
        Dim dv As DataView
        Dim i, nProvId As Integer
        Dim sProvIds As String

        SlotAssignCache.Clear()
        If providerIds Is Nothing OrElse providerIds.Count = 0 Then Exit Sub
        If Not EnsureScheduleSlotTables() Then Exit Sub

        sProvIds = ""
        ' Provider ids are passed through CInt before joining; for example, 3, 7 and 12 give
        ' 3,7,12 for the IN list.
        For i = 0 To providerIds.Count - 1
            If i > 0 Then sProvIds = sProvIds & ","
            sProvIds = sProvIds & CInt(providerIds(i)).ToString
        Next

        dv = DM.GetData("SELECT SSA.PROVIDERID, SSA.SLOTDATE, SSA.SLOTTIME, SSA.SLOTTYPEID, " _
                       & "SST.NAME AS SLOTTYPENAME, SST.COLORARGB " _
                       & "FROM SCHEDULESLOTASSIGN SSA " _
                       & "INNER JOIN SCHEDULESLOTTYPES SST ON SST.ID = SSA.SLOTTYPEID " _
                       & "WHERE SSA.SLOTDATE BETWEEN " & DtoC(dateFrom) & " AND " & DtoC(dateTo) & " " _
                       & "AND SSA.PROVIDERID IN (" & sProvIds & ") " _
                       & "AND SST.ISACTIVE = 1")

        For i = 0 To dv.Count - 1
            rw = New rwSlotTypeAssign
            rw.ProviderId = dv(i)("PROVIDERID")
            rw.SlotDate = dv(i)("SLOTDATE")
            rw.SlotTimeMinutes = GetSlotTimeMinutes(dv(i)("SLOTTIME"))
            rw.SlotTypeId = dv(i)("SLOTTYPEID")
            rw.SlotTypeName = CStr(dv(i)("SLOTTYPENAME")).Trim
            If Not IsDBNull(dv(i)("COLORARGB")) Then
                rw.SlotTypeColor = Color.FromArgb(CInt(dv(i)("COLORARGB")))
            End If
            SlotAssignCache(GetSlotAssignKey(rw.ProviderId, rw.SlotDate, rw.SlotTimeMinutes)) = rw
        Next

        If Not dv.Table Is Nothing Then dv.Table.Clear()
        dv.Dispose()

    End Sub

    ''' <summary>
    ''' Lists active slot types as SlotTypeInfo objects, ordered by SORTORDER and then NAME. Returns
    ''' an empty list when the tables cannot be ensured.
    ''' </summary>
    Public Function GetActiveSlotTypes() As ArrayList

        Dim sidbSlotType As SlotTypeInfo
        Dim dv As DataView
        Dim arSlotTypes As New ArrayList
        Dim i As Integer

        If Not EnsureScheduleSlotTables() Then Return arSlotTypes
        If Not DS.CheckIfTableExists("SCHEDULESLOTTYPES", False) Then Return arSlotTypes

        dv = DM.GetData("SELECT ID, NAME, COLORARGB FROM SCHEDULESLOTTYPES WHERE ISACTIVE = 1 ORDER BY SORTORDER, NAME")

        For i = 0 To dv.Count - 1
            sidbSlotType = New SlotTypeInfo

            sidbSlotType.Id = dv(i)("ID")
            sidbSlotType.Name = CStr(dv(i)("NAME")).Trim
            If Not IsDBNull(dv(i)("COLORARGB")) Then sidbSlotType.ColorArgb = dv(i)("COLORARGB")

            arSlotTypes.Add(sidbSlotType)
        Next


        If Not dv.Table Is Nothing Then dv.Table.Clear()
        dv.Dispose()

        Return arSlotTypes

    End Function

    ''' <summary>
    ''' Disposes every cached brush before clearing. Any brush handed out earlier by
    ''' GetSlotTypeBrushFromId must not be used afterwards.
    ''' </summary>
    Public Sub ClearSlotTypeColorCache()
        For Each oBrush As Brush In SlotTypeBrushCache.Values
            oBrush.Dispose()
        Next
        SlotTypeBrushCache.Clear()
    End Sub

    ''' <summary>
    ''' Returns a cached solid brush for a slot type's color, querying SCHEDULESLOTTYPES on the
    ''' first request for each id. Nothing is returned for ids of 0 or below, a missing table, a
    ''' missing row or a NULL color, and these misses are not cached, so each repeat queries again.
    ''' The cache owns the brush, so callers must not dispose it.
    ''' </summary>
    Public Function GetSlotTypeBrushFromId(IdColor As Integer) As Brush

        Dim dv As DataView
        Dim oBrush As SolidBrush

        If IdColor <= 0 Then
            GetSlotTypeBrushFromId = Nothing
        ElseIf SlotTypeBrushCache.ContainsKey(IdColor) Then
            GetSlotTypeBrushFromId = SlotTypeBrushCache(IdColor)
        ElseIf Not DS.CheckIfTableExists("SCHEDULESLOTTYPES", False) Then
            GetSlotTypeBrushFromId = Nothing
        Else

            dv = DM.GetData("SELECT COLORARGB FROM SCHEDULESLOTTYPES WHERE ID = " & IdColor.ToString & " LIMIT 1")
            If dv.Count = 0 OrElse IsDBNull(dv(0)("COLORARGB")) Then
                dv.Dispose()
                Return Nothing
            End If

            oBrush = New SolidBrush(Color.FromArgb(CInt(dv(0)("COLORARGB"))))
            SlotTypeBrushCache.Add(IdColor, oBrush)
            dv.Dispose()

            Return oBrush
        End If

    End Function

    ''' <summary>
    ''' Returns a slot type's name for an id, or empty text for ids of 0 or below or when the table
    ''' is missing. GetColorLabelFromId falls back to this.
    ''' </summary>
    Public Function GetSlotTypeNameFromId(IdColor As Integer) As String

        If IdColor <= 0 Then
            Return ""
        ElseIf Not DS.CheckIfTableExists("SCHEDULESLOTTYPES", False) Then
            Return ""
        Else
            Return DM.GetDataFieldString("SELECT NAME FROM SCHEDULESLOTTYPES WHERE ID = " & IdColor.ToString & " LIMIT 1").Trim
        End If

    End Function

    ''' <summary>
    ''' Sets the slot type for one provider, date and start minute. The minute is written as TIME
    ''' text, for example 09:30:00 for 570. An existing row for that slot is updated; otherwise a
    ''' new row is inserted that records US.IdUser in CREATEUSERID. SlotAssignCache is not touched,
    ''' so grids show the change only after LoadVisibleSlotAssignments runs again. Returns False
    ''' only when the slot tables cannot be ensured.
    ''' </summary>
    Public Function SetSlotTypeAssignment(providerId As Integer, slotDate As Date, slotTimeMinutes As Integer, slotTypeId As Integer) As Boolean

        Dim sSlotTime As String
        Dim rw As DataRow
        Dim oSql As SQL

        If Not EnsureScheduleSlotTables() Then Return False

        sSlotTime = GetSlotTimeSqlValue(slotTimeMinutes)
        rw = DM.GetFirstRow("SCHEDULESLOTASSIGN where PROVIDERID = " & providerId.ToString & " and SLOTDATE = " & DtoC(slotDate) & " and SLOTTIME = '" & sSlotTime & "' order by ID")

        If rw Is Nothing Then
            oSql = New SQL("INSERT INTO SCHEDULESLOTASSIGN (PROVIDERID, SLOTDATE, SLOTTIME, SLOTTYPEID, CREATEUSERID) VALUES (@PROVIDERID, @SLOTDATE, @SLOTTIME, @SLOTTYPEID, @CREATEUSERID)")
            oSql.AddInteger("@PROVIDERID", providerId)
            oSql.AddDate("@SLOTDATE", slotDate)
            oSql.AddString("@SLOTTIME", sSlotTime)
            oSql.AddInteger("@SLOTTYPEID", slotTypeId)
            oSql.AddInteger("@CREATEUSERID", US.IdUser)
            oSql.Execute()
        Else
            oSql = New SQL("UPDATE SCHEDULESLOTASSIGN SET SLOTTYPEID = @SLOTTYPEID WHERE ID = @ID")
            oSql.AddInteger("@SLOTTYPEID", slotTypeId)
            oSql.AddInteger("@ID", rw("ID"))
            oSql.Execute()
        End If

        Return True

    End Function

    ''' <summary>
    ''' Deletes the assignment for one slot, matched by provider, date and the same TIME text used
    ''' when saving. Returns False only when the slot tables cannot be ensured.
    ''' </summary>
    Public Function ClearSlotTypeAssignment(providerId As Integer, slotDate As Date, slotTimeMinutes As Integer) As Boolean

        If Not EnsureScheduleSlotTables() Then Return False
        DM.Execute("DELETE FROM SCHEDULESLOTASSIGN WHERE PROVIDERID = " & providerId.ToString & " AND SLOTDATE = " & DtoC(slotDate) & " AND SLOTTIME = '" & GetSlotTimeSqlValue(slotTimeMinutes) & "'")

        Return True

    End Function

    ''' <summary>
    ''' Assigns the type to every cell of day whose start lies in [timeFrom, timeTo), skipping
    ''' booked cells and break cells. With 15-minute cells and a range of 540 to 600, cells 540,
    ''' 555, 570 and 585 are set, and 600 is not.
    ''' </summary>
    Public Function SetSlotTypeAssignmentRange(providerId As Integer, slotDate As Date, timeFrom As Integer, timeTo As Integer, slotTypeId As Integer, day As SchProvDay) As Boolean

        Dim i As Integer

        For i = 0 To day.Count - 1
            With day(i)
                If .TimeFr >= timeFrom AndAlso .TimeFr < timeTo AndAlso Not .IsAssigned AndAlso Not .IsBreak Then
                    SetSlotTypeAssignment(providerId, slotDate, .TimeFr, slotTypeId)
                End If
            End With
        Next

        Return True

    End Function

    ''' <summary>
    ''' Mirrors SetSlotTypeAssignmentRange, clearing assignments for free, non-break cells that
    ''' start in [timeFrom, timeTo). Booked cells keep their slot type.
    ''' </summary>
    Public Function ClearSlotTypeAssignmentRange(providerId As Integer, slotDate As Date, timeFrom As Integer, timeTo As Integer, day As SchProvDay) As Boolean

        Dim i As Integer

        For i = 0 To day.Count - 1
            With day(i)
                If .TimeFr >= timeFrom AndAlso .TimeFr < timeTo AndAlso Not .IsAssigned AndAlso Not .IsBreak Then
                    ClearSlotTypeAssignment(providerId, slotDate, .TimeFr)
                End If
            End With
        Next

        Return True

    End Function

    ''' <summary>
    ''' Copies the id, name and color from SlotAssignCache onto the cell. Without a cache entry, the
    ''' cell's slot fields are left as they are.
    ''' </summary>
    Private Sub ApplySlotTypeToCell(providerId As Integer, slotDate As Date, slotTimeMinutes As Integer, cell As SchProvDay.Cell)

        Dim sKey As String
        Dim rw As rwSlotTypeAssign

        sKey = GetSlotAssignKey(providerId, slotDate, slotTimeMinutes)
        If SlotAssignCache.ContainsKey(sKey) Then
            rw = SlotAssignCache(sKey)
            cell.SlotTypeID = rw.SlotTypeId
            cell.SlotTypeName = rw.SlotTypeName
            cell.SlotTypeColor = rw.SlotTypeColor
        End If

    End Sub

    ''' <summary>
    ''' Builds keys in the form provider|yyyyMMdd|minutes, for example 12|&lt;date&gt;|570 for
    ''' provider 12 at 570. Formatting only the date part lets database dates and grid dates produce
    ''' the same key.
    ''' </summary>
    Private Function GetSlotAssignKey(providerId As Integer, slotDate As Date, slotTimeMinutes As Integer) As String
        Return providerId.ToString & "|" & slotDate.ToString("yyyyMMdd") & "|" & slotTimeMinutes.ToString
    End Function

    ''' <summary>
    ''' Formats minutes after midnight as HH:mm:00. For 570, Int floors 570/60 to 9 hours, leaving
    ''' 30 minutes, so the result is 09:30:00.
    ''' </summary>
    Private Function GetSlotTimeSqlValue(slotTimeMinutes As Integer) As String

        Dim nHours As Integer
        Dim nMinutes As Integer

        nHours = Int(slotTimeMinutes / 60)
        nMinutes = slotTimeMinutes Mod 60

        Return nHours.ToString("00") & ":" & nMinutes.ToString("00") & ":00"

    End Function

    ''' <summary>
    ''' Converts a SLOTTIME value back to minutes after midnight. It accepts a TimeSpan, a Date or
    ''' text such as 09:30:00, and each gives 570 for half past nine. Null values and text without a
    ''' colon give 0, while text with a non-numeric part makes CInt throw.
    ''' </summary>
    Private Function GetSlotTimeMinutes(slotTime As Object) As Integer

        Dim d As Date
        Dim ts As TimeSpan
        Dim arTime As String()

        If slotTime Is Nothing OrElse IsDBNull(slotTime) Then Return 0

        If TypeOf slotTime Is TimeSpan Then
            ts = slotTime
            ' CInt rounds TotalMinutes, so any seconds are rounded into a whole minute rather than
            ' dropped.
            Return CInt(ts.TotalMinutes)
        End If

        If TypeOf slotTime Is Date Then
            d = slotTime
            Return (d.Hour * 60) + d.Minute
        End If

        arTime = CStr(slotTime).Trim.Split(":"c)
        If arTime.Length >= 2 Then
            Return (CInt(arTime(0)) * 60) + CInt(arTime(1))
        End If

        Return 0

    End Function


    ''' <summary>
    ''' The shorter overloads all forward to the full one. They default the selected value to 09:00
    ''' AM, the increment to 0 (meaning SH.TimeBlockMinutes) and, where no range is given, the range
    ''' to 12:00 AM through 11:59 PM.
    ''' </summary>
    Public Sub LoadComboTime(oCmTime As ComboBox, sTimeFr As String, sTimeTo As String, IsAddTimeFr As Boolean, IsAddTimeTo As Boolean)
        LoadComboTime(oCmTime, sTimeFr, sTimeTo, "09:00 AM", IsAddTimeFr, IsAddTimeTo, 0)
    End Sub
    Public Sub LoadComboTime(oCmTime As ComboBox, sTimeFr As String, sTimeTo As String, IsAddTimeFr As Boolean, IsAddTimeTo As Boolean, nIncrement As Integer)
        LoadComboTime(oCmTime, sTimeFr, sTimeTo, "09:00 AM", IsAddTimeFr, IsAddTimeTo, nIncrement)
    End Sub

    Public Sub LoadComboTime(oCmTime As ComboBox, sTimeFr As String, sTimeTo As String, sValue As String, IsAddTimeFr As Boolean, IsAddTimeTo As Boolean)
        LoadComboTime(oCmTime, sTimeFr, sTimeTo, sValue, IsAddTimeFr, IsAddTimeTo, 0)
    End Sub
    ''' <summary>
    ''' Fills the combo with times from sTimeFr to sTimeTo in steps of nIncrement, or
    ''' SH.TimeBlockMinutes when that is 0, optionally leaving out the exact start and end. Negative
    ''' conversions become 0, and a 0-to-0 range leaves the combo empty. If the bounds convert to
    ''' 540 and 600 with 15-minute steps, keeping the start but not the end lists the times for 540,
    ''' 555, 570 and 585. An end that is not on the step grid is never reached, so the end flag then
    ''' has no effect.
    ''' </summary>
    Public Sub LoadComboTime(oCmTime As ComboBox, sTimeFr As String, sTimeTo As String, sValue As String, IsAddTimeFr As Boolean, IsAddTimeTo As Boolean, nIncrement As Integer)

        Dim IsAdd As Boolean
        Dim i, Fr, To1 As Integer
        Dim Incr As Integer

        oCmTime.Items.Clear()

        Fr = GetMinutesFromLongTime(sTimeFr)
        To1 = GetMinutesFromLongTime(sTimeTo)

        If Fr < 0 Then Fr = 0
        If To1 < 0 Then To1 = 0
        If Fr = 0 And To1 = 0 Then Exit Sub

        If nIncrement = 0 Then Incr = SH.TimeBlockMinutes Else Incr = nIncrement


        For i = Fr To To1 Step Incr
            IsAdd = True
            If Not IsAddTimeFr Then
                If i = Fr Then IsAdd = False
            End If
            If Not IsAddTimeTo Then
                If i = To1 Then IsAdd = False
            End If

            If IsAdd Then oCmTime.Items.Add(GetLongTimeFromMinutes(i))
        Next

        ' The first entry is selected by default, and the selection moves to an entry whose text
        ' equals sValue exactly. sValue must therefore match the text GetLongTimeFromMinutes
        ' produces.
        If oCmTime.Items.Count > 0 Then oCmTime.SelectedIndex = 0
        For i = 0 To oCmTime.Items.Count - 1
            If CStr(oCmTime.Items(i)) = sValue Then oCmTime.SelectedIndex = i : Exit For
        Next


    End Sub

    Public Sub LoadComboTime(oCmTime As ComboBox, IsAddTimeFr As Boolean, IsAddTimeTo As Boolean)
        LoadComboTime(oCmTime, "12:00 AM", "11:59 PM", IsAddTimeFr, IsAddTimeTo)
    End Sub

    Public Sub LoadComboTime(oCmTime As ComboBox, sValue As String, IsAddTimeFr As Boolean, IsAddTimeTo As Boolean, nIncrement As Integer)
        LoadComboTime(oCmTime, "12:00 AM", "11:59 PM", sValue, IsAddTimeFr, IsAddTimeTo, nIncrement)
    End Sub
    Public Sub LoadComboTime(oCmTime As ComboBox, IsAddTimeFr As Boolean, IsAddTimeTo As Boolean, nIncrement As Integer)
        LoadComboTime(oCmTime, "12:00 AM", "11:59 PM", IsAddTimeFr, IsAddTimeTo, nIncrement)
    End Sub
    Public Sub LoadComboTime(oCmTime As ComboBox, nIncrement As Integer)
        LoadComboTime(oCmTime, "12:00 AM", "11:59 PM", True, False, nIncrement)
    End Sub

    ''' <summary>
    ''' Lists every block start from 0 to 1440 inclusive in SH.TimeBlockMinutes steps, which is 97
    ''' entries for 15-minute blocks. It selects the entry equal to this instance's WorkTimeFr, or
    ''' the first entry when none matches.
    ''' </summary>
    Public Sub LoadComboTimeBlocks(oCmTime As ComboBox)

        Dim i, nTime, nCur, j, nOver, nSet As Integer

        'temp min  5,15,30 60

        nCur = WorkTimeFr
        nSet = 0
        oCmTime.Items.Clear()
        j = 0
        For i = 0 To 1440 Step SH.TimeBlockMinutes
            oCmTime.Items.Add(GetLongTimeFromMinutes(i))
            If i = nCur Then nSet = j
            j = j + 1
        Next

        oCmTime.SelectedIndex = nSet



    End Sub

    ''' <summary>
    ''' Lists the seven weekday names starting at SH.FirstDayOfWeek and wrapping after Saturday;
    ''' with 1, the list runs Monday through Sunday. The first entry is selected.
    ''' </summary>
    Public Sub LoadComboWeekDays(oCmWeekDays As ComboBox)

        Dim iIndex As Integer = SH.FirstDayOfWeek
        Dim i As Integer
        Dim sDay As String = ""

        oCmWeekDays.Items.Clear()

        For i = 0 To 6
            Select Case iIndex
                Case 0
                    sDay = "Sunday"
                Case 1
                    sDay = "Monday"
                Case 2
                    sDay = "Tuesday"
                Case 3
                    sDay = "Wednesday"
                Case 4
                    sDay = "Thursday"
                Case 5
                    sDay = "Friday"
                Case 6
                    sDay = "Saturday"
            End Select

            iIndex = iIndex + 1
            If iIndex > 6 Then iIndex = 0
            oCmWeekDays.Items.Add(sDay)
        Next

        oCmWeekDays.SelectedIndex = 0

    End Sub


End Class
