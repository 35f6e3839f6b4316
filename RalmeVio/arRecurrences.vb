''' <summary>
''' Books a recurring appointment series for one patient with one provider, keeping each series
''' definition as a drRecurrence. LoadPatientData appends one item, either read from SCHEDREC or
''' filled with defaults. SavePatientData writes that item to SCHEDREC, then walks forward from
''' RangeFr and books the slot through _Save on each day the provider works and the weekday is
''' ticked. The collection-level IdPatient, IdProvider, ProvFullName and IdColor must be set before
''' saving, because _Save copies them into every booked cell.
''' </summary>
Public Class arRecurrences
  Inherits System.Collections.CollectionBase

  ''' <summary>
  ''' _Save reads this IdPatient, not the IdPatient stored on the drRecurrence.
  ''' </summary>
  Public IdPatient As Integer
  Public IdProvider As Integer
  Public PatFullName As String
  Public PatPAN As String
  Public ProvFullName As String
  ''' <summary>
  ''' SavedSchedules counts the bookings made by the last SavePatientData call, and MaxSchedules
  ''' caps them; the walk stops at the cap even when there is no end rule.
  ''' </summary>
  Public SavedSchedules As Integer = 0
  Public MaxSchedules As Integer = 100
  Public IdColor As Integer = 0

  ''' <summary>
  ''' Appends exactly one item per call. The IdPatient parameter shadows the field of the same name,
  ''' so this sets only the new item's IdPatient. An IdRec of 0, or one with no SCHEDREC row, yields
  ''' a default item.
  ''' </summary>
  Public Sub LoadPatientData(ByVal IdPatient As Integer, ByVal IdRec As Integer)
    Dim IsNew As Boolean = False
    If IdRec = 0 Then
      IsNew = True
    Else
      Dim dvRec As DataView = DM.GetData("select * from SCHEDREC where ID=" & IdRec.ToString)
      If dvRec.Count > 0 Then
        AddRecurrence(CInt(dvRec(0).Item("ID")))
        ' With IsNew False, a later SavePatientData takes the update path instead of inserting.
        ItemLast.IsNew = False
        ItemLast.IdPatient = IdPatient
        ItemLast.IsDaily = CBool(dvRec(0).Item("ISDAILY"))
        ItemLast.IsWeekly = CBool(dvRec(0).Item("ISWEEKLY"))
        ItemLast.IsMonthly = CBool(dvRec(0).Item("ISMONTHLY"))
        ItemLast.IsYearly = CBool(dvRec(0).Item("ISYEARLY"))
        ItemLast.Recur = CInt(dvRec(0).Item("RECUR"))
        ItemLast.IsSun = CBool(dvRec(0).Item("ISSUN"))
        ItemLast.IsMon = CBool(dvRec(0).Item("ISMON"))
        ItemLast.IsTue = CBool(dvRec(0).Item("ISTUE"))
        ItemLast.IsWed = CBool(dvRec(0).Item("ISWED"))
        ItemLast.IsThu = CBool(dvRec(0).Item("ISTHU"))
        ItemLast.IsFri = CBool(dvRec(0).Item("ISFRI"))
        ItemLast.IsSat = CBool(dvRec(0).Item("ISSAT"))
        ItemLast.AppFr = CInt(dvRec(0).Item("APPFR"))
        ItemLast.AppTo = CInt(dvRec(0).Item("APPTO"))
        ItemLast.RangeFr = CDate((dvRec(0).Item("RANGEFR")))
        ItemLast.RangeTo = CDate((dvRec(0).Item("RANGETO")))
        ItemLast.IsNoEnd = CBool(dvRec(0).Item("ISNOEND"))
        ItemLast.IsEndAfter = CBool(dvRec(0).Item("ISENDAFTER"))
        ItemLast.IsEndBy = CBool(dvRec(0).Item("ISENDBY"))
        ItemLast.Occur = CInt(dvRec(0).Item("OCCUR"))
        dvRec.Table.Clear()
        dvRec.Dispose()
        dvRec = Nothing
      Else
        IsNew = True
      End If
    End If
    If IsNew Then
      ' C_ID_EMPTY is replaced by PK.GetNewId in SavePatientData, because IsNew is True.
      AddRecurrence(C_ID_EMPTY)
      ItemLast.IsNew = True
      ItemLast.IdPatient = IdPatient
      ItemLast.IsDaily = True
      ItemLast.Recur = 1
      ' No weekday is ticked by default, so IsWorkDay returns False for every date and nothing is
      ' booked until a day flag is turned on.
      ItemLast.IsSun = False
      ItemLast.IsMon = False
      ItemLast.IsTue = False
      ItemLast.IsWed = False
      ItemLast.IsThu = False
      ItemLast.IsFri = False
      ItemLast.IsSat = False
      ItemLast.AppFr = 600
      ItemLast.AppTo = 615
      ItemLast.RangeFr = Date.Today
      ' The default range is today plus 13 days, 14 days in all, and the walk stops after 3
      ' bookings; IsNoEnd and IsEndBy stay False.
      ItemLast.RangeTo = Date.Today.AddDays(13)
      ItemLast.IsEndAfter = True
      ItemLast.Occur = 3
    End If
  End Sub

  ''' <summary>
  ''' Acts only when the patient id is above zero; the rows are copied to SCHEDPAT_DEL before they
  ''' are deleted.
  ''' </summary>
  Public Sub DeletePatientDataWhole(ByVal r As drRecurrence)
    If r.IdPatient > 0 Then
      DM.Execute("INSERT SCHEDPAT_DEL SELECT * from SCHEDPAT where IDREC=" & r.Id.ToString)
      DM.Execute("delete from SCHEDPAT where IDREC=" & r.Id.ToString)
      DM.Execute("delete from SCHEDREC where ID=" & r.Id.ToString)
    End If
  End Sub

  Public Sub DeletePatientDataForward(ByVal r As drRecurrence)
    If r.IdPatient > 0 Then
      ' With fewer than two booked rows, the whole series goes, including SCHEDREC. Otherwise only
      ' rows dated on or after RangeFr are archived and deleted. Example: with five rows and
      ' RangeFr equal to the third date, the first two rows remain.
      Dim dvCnt As DataView = DM.GetData("select ID from SCHEDPAT where IDREC=" & r.Id.ToString)
      If dvCnt.Count < 2 Then
        DM.Execute("INSERT SCHEDPAT_DEL SELECT * from SCHEDPAT where IDREC=" & r.Id.ToString)
        DM.Execute("delete from SCHEDPAT where IDREC=" & r.Id.ToString)
        DM.Execute("delete from SCHEDREC where ID=" & r.Id.ToString)
      Else
        DM.Execute("INSERT SCHEDPAT_DEL SELECT * from SCHEDPAT where IDREC=" & r.Id.ToString & " and DATE>=" & DtoC(r.RangeFr))
        DM.Execute("delete from SCHEDPAT where IDREC=" & r.Id.ToString & " and DATE>=" & DtoC(r.RangeFr))
      End If
    End If
  End Sub

  Public Sub SavePatientData(ByVal r As drRecurrence)
    If r.IsNew Then
      ' A new item gets its id before the insert. IsNew is not reset here, so calling again with
      ' the same item inserts another row under a fresh id.
      r.Id = PK.GetNewId
      DM.Execute("insert into SCHEDREC (ID, IDPAT,ISDAILY,ISWEEKLY,ISMONTHLY,ISYEARLY,RECUR,ISSUN,ISMON,ISTUE,ISWED,ISTHU,ISFRI,ISSAT,APPFR,APPTO,RANGEFR,RANGETO,ISNOEND,ISENDAFTER,ISENDBY,OCCUR) values (" & r.Id.ToString & "," & r.IdPatient.ToString & "," & bts(r.IsDaily).ToString & "," & bts(r.IsWeekly).ToString & "," & bts(r.IsMonthly).ToString & "," & bts(r.IsYearly).ToString & "," & r.Recur.ToString & "," & bts(r.IsSun).ToString & "," & bts(r.IsMon).ToString & "," & bts(r.IsTue).ToString & "," & bts(r.IsWed).ToString & "," & bts(r.IsThu).ToString & "," & bts(r.IsFri) & "," & bts(r.IsSat) & "," & r.AppFr.ToString & "," & r.AppTo.ToString & "," & DtoC(r.RangeFr) & "," & DtoC(r.RangeTo) & "," & bts(r.IsNoEnd) & "," & bts(r.IsEndAfter) & "," & bts(r.IsEndBy) & "," & r.Occur.ToString & ")")
    Else
      DM.Execute("update SCHEDREC set IDPAT=" & r.IdPatient.ToString & ",ISDAILY=" & bts(r.IsDaily) & ",ISWEEKLY=" & bts(r.IsWeekly) & ",ISMONTHLY=" & bts(r.IsMonthly) & ",ISYEARLY=" & bts(r.IsYearly) & ",RECUR=" & r.Recur.ToString & ",ISSUN=" & bts(r.IsSun) & ",ISMON=" & bts(r.IsMon) & ",ISTUE=" & bts(r.IsTue) & ",ISWED=" & bts(r.IsWed) & ",ISTHU=" & bts(r.IsThu) & ",ISFRI=" & bts(r.IsFri) & ",ISSAT=" & bts(r.IsSat) & ",APPFR=" & r.AppFr.ToString & ",APPTO=" & r.AppTo.ToString & ",RANGEFR=" & DtoC(r.RangeFr) & ",RANGETO=" & DtoC(r.RangeTo) & ",ISNOEND=" & bts(r.IsNoEnd) & ",ISENDAFTER=" & bts(r.IsEndAfter) & ",ISENDBY=" & bts(r.IsEndBy) & ",OCCUR=" & r.Occur.ToString & " where ID=" & r.Id.ToString)
    End If
    Dim [Continue] As Boolean = True
    Dim DateFr As Date
    Dim nextDay As Date
    Dim ProvDay As SchProvDay
    Dim PrevInterval As Integer
    Dim CurInterval As Integer
    Dim NextInterval As Integer
    Dim bFound As Boolean
    DateFr = r.RangeFr
    SavedSchedules = 0
    PrevInterval = GetWeekNumber(DateFr)
    NextInterval = PrevInterval + r.Recur
    Dim FoundOne As Boolean = False
    Dim kk As Integer
    Dim ii As Integer
    ' Allows at most 2001 passes. Each pass first applies the stop rules: the MaxSchedules cap,
    ' Occur bookings when IsEndAfter is set, and passing RangeTo when IsEndBy is set.
    For kk = 0 To 2000
      If SavedSchedules >= MaxSchedules Then
        [Continue] = False
      End If
      If r.IsEndAfter AndAlso SavedSchedules >= r.Occur Then
        [Continue] = False
      End If
      If r.IsEndBy AndAlso DateFr.Date > r.RangeTo Then
        [Continue] = False
      End If
      If Not [Continue] Then Exit For
      bFound = False
      ProvDay = SH.GetSchProvDay(IdProvider, DateFr, -1)
      CurInterval = GetWeekNumber(DateFr)
      nextDay = DateFr.AddDays(1)
      ' The three end-mode blocks compute the same values, and later blocks simply overwrite
      ' earlier ones. bFound is True only when the provider works that day and the weekday is
      ' ticked. The step stays one day for every mode except the weekly jump. If no end flag is
      ' set, nothing is booked and all passes run.
      If r.IsNoEnd Then
        If ProvDay.IsWorkDay Then
          bFound = IsWorkDay(r, DateFr)
        End If
        If r.IsDaily Then
          nextDay = DateFr.AddDays(1)
        End If
        If r.IsWeekly Then
          nextDay = DateFr.AddDays(1)
          'kludge
          If FoundOne AndAlso nextDay.DayOfWeek = 0 Then
            ' Once something has been booked and the next day is a Sunday (DayOfWeek 0), this
            ' jumps ahead in 7-day steps until GetWeekNumber reaches CurInterval + Recur. Example:
            ' with CurInterval 10 and Recur 2, it skips Sundays until the week number is 12 or
            ' more.
            Do While True
              If GetWeekNumber(nextDay) >= CurInterval + r.Recur Then
                Exit Do
              End If
              nextDay = nextDay.AddDays(7)
            Loop
          End If
        End If
      End If
      If r.IsEndAfter Then
        If ProvDay.IsWorkDay Then
          bFound = IsWorkDay(r, DateFr)
        End If
        If r.IsDaily Then
          nextDay = DateFr.AddDays(1)
        End If
        If r.IsWeekly Then
          nextDay = DateFr.AddDays(1)
          'kludge
          If FoundOne AndAlso nextDay.DayOfWeek = 0 Then
            Do While True
              If GetWeekNumber(nextDay) >= CurInterval + r.Recur Then
                Exit Do
              End If
              nextDay = nextDay.AddDays(7)
            Loop
          End If
        End If
      End If

      If r.IsEndBy Then
        If ProvDay.IsWorkDay Then
          bFound = IsWorkDay(r, DateFr)
        End If
        If r.IsDaily Then
          nextDay = DateFr.AddDays(1)
        End If
        If r.IsWeekly Then
          nextDay = DateFr.AddDays(1)
          'kludge
          If FoundOne AndAlso nextDay.DayOfWeek = 0 Then
            Do While True
              If GetWeekNumber(nextDay) >= CurInterval + r.Recur Then
                Exit Do
              End If
              nextDay = nextDay.AddDays(7)
            Loop
          End If
        End If
      End If
      ' Looks for the provider cell that starts at AppFr. A free cell is booked. For a taken cell,
      ' Yes skips only this date and No cancels the whole series. If no cell starts at AppFr, the
      ' date is still booked.
      If bFound Then
        Dim DoSave As Boolean = True
        For ii = 0 To ProvDay.Count - 1
          If ProvDay(ii).TimeFr = r.AppFr Then
            If Not ProvDay(ii).IsAssigned Then
              Exit For
            End If
            If MsgBox(DateFr.ToShortDateString & " " & GetShortTimeFromMinutes(r.AppFr) & " is already booked by patient " & ProvDay(ii).PatLastName & ", " & ProvDay(ii).PatFirstName & vbCr & "Would you like to skip this Ocurrence?", CStl(308), C_ZENTEVEL) = MsgBoxResult.No Then
              DoSave = False
              Exit For
            End If
            bFound = False
            Exit For
          End If
        Next
        If DoSave Then
          If bFound Then
            FoundOne = True
            _Save(ProvDay, r, DateFr)
            SavedSchedules += 1
          End If
        Else
          ' Cancelling removes every SCHEDPAT row of the series, including rows booked earlier in
          ' this call, and the next pass exits because [Continue] stays False.
          [Continue] = False
          DM.Execute("INSERT SCHEDPAT_DEL SELECT * from SCHEDPAT where IDREC=" & r.Id.ToString)
          DM.Execute("delete from SCHEDREC where ID=" & r.Id.ToString)
          DM.Execute("delete from SCHEDPAT where IDREC=" & r.Id.ToString)
          SavedSchedules = 0
        End If
      End If
      DateFr = nextDay
      CurInterval = GetWeekNumber(DateFr)
    Next
    If Not FoundOne Then
      MsgBox("Free time slot not found!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle), C_ZENTEVEL)
    End If
  End Sub

  ''' <summary>
  ''' Maps the date's weekday to the matching day flag on the item.
  ''' </summary>
  Private Function IsWorkDay(ByVal r As drRecurrence, ByVal d As Date) As Boolean
    If d.DayOfWeek = DayOfWeek.Sunday Then
      If r.IsSun Then
        IsWorkDay = True
      Else
        IsWorkDay = False
      End If
    ElseIf d.DayOfWeek = DayOfWeek.Monday Then
      If r.IsMon Then
        IsWorkDay = True
      Else
        IsWorkDay = False
      End If
    ElseIf d.DayOfWeek = DayOfWeek.Tuesday Then
      If r.IsTue Then
        IsWorkDay = True
      Else
        IsWorkDay = False
      End If
    ElseIf d.DayOfWeek = DayOfWeek.Wednesday Then
      If r.IsWed Then
        IsWorkDay = True
      Else
        IsWorkDay = False
      End If
    ElseIf d.DayOfWeek = DayOfWeek.Thursday Then
      If r.IsThu Then
        IsWorkDay = True
      Else
        IsWorkDay = False
      End If
    ElseIf d.DayOfWeek = DayOfWeek.Friday Then
      If r.IsFri Then
        IsWorkDay = True
      Else
        IsWorkDay = False
      End If
    ElseIf d.DayOfWeek = DayOfWeek.Saturday Then
      If r.IsSat Then
        IsWorkDay = True
      Else
        IsWorkDay = False
      End If
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Builds one assigned cell, tagged with the note Recurrence, from the item's slot and id plus
  ''' the collection's provider, patient, name and colour fields.
  ''' </summary>
  Private Sub _Save(ByVal ProvDay As SchProvDay, ByVal r As drRecurrence, ByVal dDate As Date)
    Dim c As New SchProvDay.Cell(r.AppFr)
    c.TimeFr = r.AppFr
    c.TimeTo = r.AppTo
    c.IdColor = IdColor
    c.IdProv = IdProvider
    c.IdPatient = IdPatient
    c.ProvName = ProvFullName
    c.DayDate = dDate
    c.IsNewPatient = False
    c.Notes = "Recurrence"
    c.IsAssigned = True
    c.IdRec = r.Id
    c.IsFirstPatientCell = True
    c.IsVisited = False
    SH.SaveProvTimeCell(c, True)
  End Sub

  Public Sub AddRecurrence(ByVal nId As Integer)
    List.Add(New drRecurrence(nId))
  End Sub

  Default Public Property Item(ByVal Index As Integer) As drRecurrence
    Get
      Item = DirectCast(List(Index), drRecurrence)
    End Get
    Set(ByVal Value As drRecurrence)
      List(Index) = Value
    End Set
  End Property

  ReadOnly Property ItemLast() As drRecurrence
    Get
      If List.Count > 0 Then
        ItemLast = DirectCast(List(List.Count - 1), drRecurrence)
      Else
        ItemLast = Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Only Id is set by the constructor; every other field keeps its type default until it is
  ''' assigned.
  ''' </summary>
  Public Class drRecurrence
    Public Id As Integer
    Public IdPatient As Integer
    Public IsNew As Boolean
    Public IsDeleted As Boolean
    Public IsDaily As Boolean
    Public IsWeekly As Boolean
    Public IsMonthly As Boolean
    Public IsYearly As Boolean
    Public Recur As Integer
    Public IsSun As Boolean
    Public IsMon As Boolean
    Public IsTue As Boolean
    Public IsWed As Boolean
    Public IsThu As Boolean
    Public IsFri As Boolean
    Public IsSat As Boolean
    Public AppFr As Integer
    Public AppTo As Integer
    Public RangeFr As Date
    Public RangeTo As Date
    Public IsNoEnd As Boolean
    Public IsEndAfter As Boolean
    Public IsEndBy As Boolean
    Public Occur As Integer

    Public Sub New(ByVal nId As Integer)
      Id = nId
    End Sub

  End Class
End Class
