Public Class RptToDoList
    Implements IDisposable
    Private Params As RptParams
    Private RepSys As RepSys
    ''' <summary>
    ''' Running page number; Print_Init resets it to 0 and each AddPage call increments it first, so
    ''' the first page is numbered 1.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical drawing cursor: Print_PageHeader sets it to 110, each table header adds 30, and
    ''' each row adds its height.
    ''' </summary>
    Private CurY As Integer
    ''' <summary>
    ''' LnX1 to LnX7 are the x positions of the table's vertical rules, and each builder sets them;
    ''' in the day layout they are 50, 280, 520, 570, 620, 700 and 800.
    ''' </summary>
    Private LnX1 As Integer
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private LnX5 As Integer
    Private LnX6 As Integer
    Private LnX7 As Integer
    Private lnX8 As Integer
    ''' <summary>
    ''' Text start positions, each 5 units right of the matching rule so cell text clears the line.
    ''' </summary>
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    Private DnX4 As Integer
    Private DnX5 As Integer
    Private DnX6 As Integer
    Private DnX7 As Integer
    ''' <summary>
    ''' Chooses which table header CheckNewPage repeats on later pages, so each builder must set it
    ''' before any rows are printed.
    ''' </summary>
    Private IsDayLayout As Boolean

    Public Sub New(oParams As RptParams)
        Params = oParams
    End Sub

    Public Sub RunReport()
        ' When both flags are set, the week builder's Print_Init replaces the RepSys built for the
        ' day, so ShowReport previews only the week output.
        If Params.IsDay Then
            If Not CreateReportImageDay() Then Exit Sub
        End If
        If Params.IsWeek Then
            If Not CreateReportImageWeek() Then Exit Sub
        End If
        ShowReport()
    End Sub

    Private Function CreateReportImageDay() As Boolean
        ' Column rules are cumulative offsets: 50, 50+230=280, 280+240=520, 570, 620, 700, and a
        ' fixed right edge at 800.
        IsDayLayout = True
        LnX1 = 50
        LnX2 = LnX1 + 230
        LnX3 = LnX2 + 240
        LnX4 = LnX3 + 50
        LnX5 = LnX4 + 50
        LnX6 = LnX5 + 80
        LnX7 = 800
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        ' Print_Init must run before AddPage, because it creates the RepSys instance that all
        ' later drawing calls use.
        Print_Init()
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeaderDay()
        ' Selects tasks that start on or before the report day and either end after it or have no
        ' end flag set, with the patient name joined in, sorted by task text.
        Dim rwTodo As DataView = DM.GetData("select t.*, concat( trim(p.LASTNAME) , ', ', trim(p.FIRSTNAME)) from TODOLIST T left join patient1 p on p.id = t.IDPAT  where  (" &
                                            " DATE <= " & DtoC(Params.ReportFrom) & " and LASTDATE > " & DtoC(Params.ReportFrom) & ") OR" &
                                            " ( DATE <= " & DtoC(Params.ReportFrom) & " and NOT ISENDAFTER )order by TEXT")
        ' Deleting rows that fail the recurrence test hides them from the view, whose default row
        ' filter leaves deleted rows out, so the print loop below sees only tasks due that day.
        For Each rw As DataRowView In rwTodo
            If Not CheckRecurrencesTasks(rw, Params.ReportFrom) Then
                rw.Delete()
            End If
        Next
        ms(rwTodo)
        If (rwTodo Is Nothing OrElse rwTodo.Count <= 0) Then

        Else
            ' Rows are read through the view, so the deleted rows are skipped.
            For n As Integer = 0 To rwTodo.Count - 1
                Print_TableDetailsDay(rwTodo(n).Row)
            Next
        End If
        Return True
    End Function

    Public Function CheckRecurrencesTasks(rw As DataRowView, TodoDate As Date) As Boolean
        If CBool(rw("ISDAILY")) Then Return True
        If CBool(rw("ISWEEKLY")) Then
            Dim ps As Boolean = False
            ' Tests each of OCCUR weekly windows. For example, with RECUR=2 and OCCUR=3 the
            ' windows start at DATE, DATE+14 and DATE+28 days, and each window is 7 days long.
            For n As Integer = 0 To CInt(rw("OCCUR")) - 1
                Dim curTODO As Date = CDate(rw("DATE")).AddDays(n * CInt(rw("RECUR")) * 7)
                If curTODO <= TodoDate And TodoDate < curTODO.AddDays(7) Then
                    ps = True
                    ' Setting n to OCCUR ends the loop after the first matching window, because
                    ' Next pushes n past the upper bound.
                    n = CInt(rw("OCCUR"))
                End If
            Next
            If ps Then
                If CBool(rw("ISSUN")) And TodoDate.DayOfWeek = DayOfWeek.Sunday Then
                    Return True
                ElseIf CBool(rw("ISMON")) And TodoDate.DayOfWeek = DayOfWeek.Monday Then
                    Return True
                ElseIf CBool(rw("ISTUE")) And TodoDate.DayOfWeek = DayOfWeek.Tuesday Then
                    Return True
                ElseIf CBool(rw("ISWED")) And TodoDate.DayOfWeek = DayOfWeek.Wednesday Then
                    Return True
                ElseIf CBool(rw("ISTHU")) And TodoDate.DayOfWeek = DayOfWeek.Thursday Then
                    Return True
                ElseIf CBool(rw("ISFRI")) And TodoDate.DayOfWeek = DayOfWeek.Friday Then
                    Return True
                ElseIf CBool(rw("ISSAT")) And TodoDate.DayOfWeek = DayOfWeek.Saturday Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If
        ' A monthly task is due when the day of the month equals the MONTHLY column; for example,
        ' MONTHLY=15 matches only the 15th.
        If CBool(rw("ISMONTHLY")) Then
            If TodoDate.Day = CInt(rw("MONTHLY")) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private Function CreateReportImageWeek() As Boolean
        IsDayLayout = False
        ' The week layout widens the task column: the rules are at 50, 120, 630, 680, 730, 800 and
        ' 800.
        LnX1 = 50
        LnX2 = LnX1 + 70
        LnX3 = LnX2 + 510
        LnX4 = LnX3 + 50
        LnX5 = LnX4 + 50
        LnX6 = LnX5 + 70
        LnX7 = 800
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        Print_Init()
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeaderWeek()
        ' Lists every task whose DATE falls between ReportFrom and ReportTo, ordered by date; no
        ' recurrence filtering is applied here.
        Dim rwTodo As DataView = DM.GetData("SELECT * FROM TODOLIST WHERE DATE BETWEEN " & DtoC(Params.ReportFrom) & " AND " & DtoC(Params.ReportTo) & " ORDER BY DATE")
        If (rwTodo Is Nothing OrElse rwTodo.Count <= 0) Then

        Else
            For n As Integer = 0 To rwTodo.Count - 1
                ' Rows are taken from the underlying table by index rather than through the view.
                Print_TableDetailsWeek(rwTodo.Table.Rows(n))
            Next
        End If
        Return True
    End Function

    Private Sub Print_Init()
        ' Creates a new report model each time, which discards any pages built earlier on this
        ' instance.
        RepSys = New RepSys("To Do List")
        CurPage = 0
        ' Registers brush "1", a light grey, which fills the header band and the table header
        ' rectangles.
        RepSys.SetBrush("1", New SolidBrush(Color.FromArgb(235, 235, 235)))
    End Sub

    Private Sub Print_PageHeader(nPage As Integer)
        ' Header band spanning x 50 to 800 and y 25 to 100; the table starts just below it at CurY
        ' 110.
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
        RepSys.AddText(200, 700, 30, "Tasks List", "C", "1")
        If IsDayLayout Then
            RepSys.AddText(200, 700, 55, GetDateAsString224(Params.ReportFrom), "C", "2")
        Else
            RepSys.AddText(200, 700, 55, GetDateAsString224(Params.ReportFrom) & " - " & GetDateAsString224(Params.ReportTo), "C", "2")
        End If
        CurY = 110
    End Sub

    Private Sub Print_TableHeaderDay()
        Const HeadHight As Integer = 30
        ' The day header's filled area ends at LnX6 (700), while row bottom lines run to LnX7
        ' (800).
        RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX1, LnX1, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HeadHight, "1")
        RepSys.AddText(DnX1, DnX1 + 600, CurY + 5, "Task", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "Priority", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 200, CurY + 5, "Status", "L", "4")
        RepSys.AddText(DnX4, DnX4 + 200, CurY + 5, "Date Done", "L", "4")
        CurY += HeadHight
    End Sub

    Private Sub Print_TableHeaderWeek()
        Const HeadHight As Integer = 30
        RepSys.AddRectangle(LnX1, LnX7, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX1, LnX1, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HeadHight, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HeadHight, "1")
        RepSys.AddText(DnX1, DnX1 + 100, CurY + 5, "Date", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 500, CurY + 5, "Task", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 100, CurY + 5, "Priority", "L", "4")
        RepSys.AddText(DnX4, DnX4 + 100, CurY + 5, "Status", "L", "4")
        RepSys.AddText(DnX5, DnX5 + 100, CurY + 5, "Date Done", "L", "4")
        CurY += HeadHight
    End Sub

    ''' <summary>
    ''' Prints one day-layout row. A single-line task makes a row 20 units high. A wrapped task uses
    ''' 15 units per line plus a 5-unit bottom gap, so two lines take 15+15+5=35.
    ''' </summary>
    Private Sub Print_TableDetailsDay(rwTodo As DataRow)
        CheckNewPage(False)
        Dim Line As Integer
        Dim Offset As Integer
        Dim m As Integer = 0
        Dim Text As String = SplitString(CStr(rwTodo("TEXT")).Trim, 40)
        ' The line breaks in the text returned by SplitString decide whether the row uses compact
        ' line spacing.
        If Text.Contains(vbNewLine) Then
            Line = 15
            Offset = 5
        Else
            Line = 20
            Offset = 0
        End If
        RepSys.AddLine(LnX1, LnX1, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + Line, "1")
        RepSys.AddText(DnX1, DnX1 + 560, CurY, Text, "L", "5")
        RepSys.AddText(DnX2, DnX2 + 50, CurY, IIf(CBool(rwTodo("HIGH")), "High", "Low").ToString, "L", "5")
        RepSys.AddText(DnX3 - 2, DnX3 + 60, CurY, IIf(CBool(rwTodo("DONE")), "Done", "Not Done").ToString, "L", "5")
        RepSys.AddText(DnX4, DnX4 + 80, CurY, If(CBool(rwTodo("DONE")), GetDateAsString224(CDate(rwTodo("DATEDONE"))), ""), "L", "5")
        ' Each line break adds one continuation line; m moves past the two-character vbNewLine to
        ' the start of the next line.
        While Text.IndexOf(vbNewLine, m) <> -1
            CurY += Line
            ' Passing True makes a page break draw a closing rule under the part of the row
            ' already printed.
            CheckNewPage(True)
            m = Text.IndexOf(vbNewLine, m) + 2
            RepSys.AddLine(LnX1, LnX1, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX2, LnX2, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX3, LnX3, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX4, LnX4, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX5, LnX5, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX6, LnX6, CurY, CurY + Line, "1")
            ' Draws the text from position m to the end of the string on the continuation line.
            RepSys.AddText(DnX1, DnX1 + 600, CurY, Text.Substring(m), "L", "5")
        End While
        ' Extends the column rules through the bottom gap, which is 0 for single-line rows.
        RepSys.AddLine(LnX1, LnX1, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX2, LnX2, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX3, LnX3, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX4, LnX4, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX5, LnX5, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX6, LnX6, CurY + Line, CurY + Line + Offset, "1")
        ' The closing horizontal rule runs across to x 800, and CurY then moves to the top of the
        ' next row.
        RepSys.AddLine(LnX1, LnX7, CurY + Line + Offset, CurY + Line + Offset, "1")
        CurY += Line + Offset
    End Sub

    ''' <summary>
    ''' Same layout logic as the day row, but wraps at 60 characters and puts the task date in the
    ''' first column.
    ''' </summary>
    Private Sub Print_TableDetailsWeek(rwTodo As DataRow)
        CheckNewPage(False)
        Dim Line As Integer
        Dim Offset As Integer
        Dim m As Integer = 0
        Dim Text As String = SplitString(CStr(rwTodo("TEXT")).Trim, 60)
        If Text.Contains(vbNewLine) Then
            Line = 15
            Offset = 5
        Else
            Line = 20
            Offset = 0
        End If
        RepSys.AddLine(LnX1, LnX1, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + Line, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + Line, "1")
        RepSys.AddText(DnX2, DnX2 + 500, CurY, Text, "L", "5")
        RepSys.AddText(DnX1, DnX1 + 70, CurY, GetDateAsString224(CDate(rwTodo("DATE"))).ToString, "L", "5")
        RepSys.AddText(DnX3, DnX3 + 50, CurY, IIf(CBool(rwTodo("HIGH")), "High", "Low").ToString, "L", "5")
        RepSys.AddText(DnX4 - 2, DnX4 + 60, CurY, IIf(CBool(rwTodo("DONE")), "Done", "Not Done").ToString, "L", "5")
        RepSys.AddText(DnX5, DnX5 + 80, CurY, If(CBool(rwTodo("DONE")), GetDateAsString224(CDate(rwTodo("DATEDONE"))), ""), "L", "5")
        While Text.IndexOf(vbNewLine, m) <> -1
            CurY += Line
            CheckNewPage(True)
            m = Text.IndexOf(vbNewLine, m) + 2
            RepSys.AddLine(LnX1, LnX1, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX2, LnX2, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX3, LnX3, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX4, LnX4, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX5, LnX5, CurY, CurY + Line, "1")
            RepSys.AddLine(LnX6, LnX6, CurY, CurY + Line, "1")
            RepSys.AddText(DnX2, DnX2 + 500, CurY, Text.Substring(m), "L", "5")
        End While
        RepSys.AddLine(LnX1, LnX1, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX2, LnX2, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX3, LnX3, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX4, LnX4, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX5, LnX5, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX6, LnX6, CurY + Line, CurY + Line + Offset, "1")
        RepSys.AddLine(LnX1, LnX7, CurY + Line + Offset, CurY + Line + Offset, "1")
        CurY += Line + Offset
    End Sub

    Private Sub CheckNewPage(IsNewLine As Boolean)
        ' A page break happens only when CurY has passed 950. A row that starts just under that
        ' limit can still be printed below it.
        If CurY > 950 Then
            If IsNewLine Then
                RepSys.AddLine(50, 800, CurY, CurY, "1")
            End If
            ' After the new page, CurY is 110 from the page header plus 30 from the table header,
            ' so it is 140.
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            If IsDayLayout Then
                ' The layout flag set by the current builder picks which header is repeated on each
                ' new page.
                Print_TableHeaderDay()
            Else
                Print_TableHeaderWeek()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always returns True; the preview shows whatever the last builder added to RepSys.
    ''' </summary>
    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function
#Region " IDisposable Support "

    ''' <summary>
    ''' Standard dispose pattern: the overridable Dispose(Boolean) has no resources to release here,
    ''' and finalization is suppressed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub

#End Region
    ''' <summary>
    ''' Carries the report options. RunReport reads IsDay and IsWeek, and the builders and page
    ''' header read ReportFrom and ReportTo.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable
        Public RepType As String = "ToDoList"
        ''' <summary>
        ''' Both range ends default to today, so a default week run covers a single day.
        ''' </summary>
        Public ReportFrom As Date = Date.Today
        Public ReportTo As Date = Date.Today
        Public DateFr As Date
        Public DateTo As Date
        Public DayDate As Date
        ''' <summary>
        ''' By default only the day report runs.
        ''' </summary>
        Public IsDay As Boolean = True
        Public IsWeek As Boolean = False
#Region " IDisposable Support "

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
        End Sub

#End Region
    End Class

End Class
