''' <summary>
''' Draws a scrollable grid of providers by days as a custom-painted user control, with a fixed name
''' column on the left and DataCols day columns that show hours, days off, holidays and disabled
''' schedules. Init must run first to create and place the two scrollbars. SetData then supplies
''' rows of rwProvTimeTable and a list of rwTtHeader, and turns painting on. GridTopIndex,
''' GridSelectedIndex and CurCol are the shared state: clicks, the mouse wheel and keys change them,
''' the scrollbar handlers copy scrollbar values into them, and each change ends in Invalidate so
''' that Paint redraws from them. Moving past the first or last column asks MyParent to shift the
''' days, and editing keys and double clicks are handed to MyParent.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class GridTimeTable
    Inherits System.Windows.Forms.UserControl
    Public arData As ArrayList
    Public arHeader As ArrayList
    Public MyParent As FrProvidersTime
    ''' <summary>
    ''' Absolute index into arData of the highlighted provider row, not an offset within the visible
    ''' rows.
    ''' </summary>
    Public GridSelectedIndex As Integer = 0
    ''' <summary>
    ''' Zero-based index of the highlighted day column, kept equal to ScrollH.Value - 1 by
    ''' HScrBar_ValueChanged.
    ''' </summary>
    Public CurCol As Integer = 0
    ''' <summary>
    ''' Number of day columns drawn; PaintData reads this many entries from each row's aDays, and
    ''' its vertical-line loop reads DataCols + 1 header entries.
    ''' </summary>
    Public DataCols As Integer = 14
    Private Col1Width As Integer = 100
    Private HeaderHeight As Integer = 40
    ''' <summary>
    ''' Each day column takes DataColWidth + 2 pixels including its separator, so column ix starts
    ''' at Col1Width + 3 + ix * 41.
    ''' </summary>
    Private DataColWidth As Integer = 39
    ''' <summary>
    ''' Rows visible at once; also the vertical scrollbar's LargeChange and the page size for PageUp
    ''' and PageDown.
    ''' </summary>
    Private GridRowsCount As Integer = 14
    Private DataRowHeight As Integer = 17
    Private rw As rwProvTimeTable
    Private rwOneDay As rwProvTTOneDay
    Private rwPaint As rwProvTimeTable
    Private rwOneDayPaint As rwProvTTOneDay
    Private rwHeader As rwTtHeader
    ''' <summary>
    ''' Index in arData of the first visible row; VScrBar_ValueChanged keeps it equal to
    ''' ScrollV.Value while IsLoaded is set.
    ''' </summary>
    Private GridTopIndex As Integer = 0
    Private VScrBarValue As Integer
    Private IsFocus As Boolean = False
    ''' <summary>
    ''' Gates painting and both scrollbar handlers; while False, scrollbar changes do not update
    ''' GridTopIndex or CurCol.
    ''' </summary>
    Private IsLoaded As Boolean = False
    Private NoData As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must run before SetData, which writes ScrollV's range; scrollbar positions and sizes come
    ''' from the control's size at the time of this call.
    ''' </summary>
    Public Sub Init(ByVal oMyParent As FrProvidersTime)
        MyParent = oMyParent

        ' Painting only in WM_PAINT with double buffering keeps the full redraw done on every
        ' Invalidate from flickering.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        Me.BackColor = SystemColors.Window

        'UPDOWN
        Me.ScrollH = New HScrollBar
        Me.ScrollV = New VScrollBar

        ScrollV.Top = HeaderHeight + 3
        ScrollV.Height = Me.Height - HeaderHeight - ScrollH.Height - 5
        ScrollV.Left = Me.Width - ScrollV.Width - 1
        ScrollV.TabIndex = 0
        ScrollV.TabStop = False

        ScrollH.Left = Col1Width + 3
        ScrollH.Width = Me.Width - Col1Width - ScrollV.Width - 5
        ScrollH.Top = Me.Height - ScrollH.Height - 1
        ScrollH.TabIndex = 0
        ScrollH.TabStop = False

        Me.Controls.Add(ScrollH)
        Me.Controls.Add(ScrollV)
        ScrollH.BringToFront()
        ScrollV.BringToFront()

        ScrollV.Minimum = 0
        ' With LargeChange equal to the visible row count and Maximum set to the last row index in
        ' SetData, the highest value the user can scroll to leaves the last page full: 30 rows
        ' give a top index of at most 16.
        ScrollV.LargeChange = GridRowsCount

        ScrollH.Minimum = 0
        ScrollH.LargeChange = 1

        ' Values 1 to DataCols map to columns 0 to DataCols - 1; the extra values 0 and DataCols +
        ' 1 are overshoot positions that HScrBar_ValueChanged turns into day shifts.
        ScrollH.Maximum = DataCols + 1
        ScrollH.Value = 1
    End Sub

    Public Sub StopRefresh()
        IsLoaded = False
    End Sub

    Public Sub StartRefresh()
        IsLoaded = True
    End Sub

    Public Sub SetData(ByVal oData As ArrayList, ByVal oHeader As ArrayList, ByVal lNoData As Boolean)
        arData = oData
        arHeader = oHeader
        NoData = lNoData

        ScrollV.Maximum = arData.Count - 1

        ' A negative selection resets the top row; a top row past the new end is pulled back so
        ' the last page fills, e.g. 30 rows and a top of 35 give Math.Max(0, 16) = 16.
        If GridSelectedIndex < 0 Then GridTopIndex = 0
        If GridTopIndex >= arData.Count Then GridTopIndex = Math.Max(0, arData.Count - GridRowsCount)
        VScrBarValue = GridTopIndex

        ' The value is only written when inside the scrollbar's range, since assigning a value
        ' outside Minimum to Maximum throws.
        If VScrBarValue >= ScrollV.Minimum And VScrBarValue <= ScrollV.Maximum Then
            ScrollV.Value = VScrBarValue
        End If

        IsLoaded = True
    End Sub

    Private Sub VScrBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ScrollV.ValueChanged
        If IsLoaded Then
            GridTopIndex = ScrollV.Value
            Me.Invalidate()
        End If
    End Sub

    Private Sub HScrBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ScrollH.ValueChanged
        Dim nIndex As Integer
        If IsLoaded Then
            ' Scrolling left of column 0 snaps back to the first column and asks MyParent to move
            ' the days back; reassigning Value re-enters this handler with an in-range value, and
            ' the right edge works the same way.
            If ScrollH.Value < 1 Then
                ScrollH.Value = 1
                MyParent.MoveDataDayPrev()
            End If
            If ScrollH.Value > DataCols Then
                ScrollH.Value = DataCols
                MyParent.MoveDataDayNext()
            End If
            ' Example: Value 3 selects CurCol 2.
            nIndex = ScrollH.Value - 1
            CurCol = nIndex
            Me.Invalidate()
        End If

    End Sub

    Private Sub GridTimeTable_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Nothing is drawn until SetData or StartRefresh sets IsLoaded, so before data arrives the
        ' control shows only its background.
        If IsLoaded Then
            PaintBorder(e)
            PaintHeaders(e)
            PaintData(e)
        End If
    End Sub

    Private Sub PaintBorder(ByVal e As PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 0, Me.Width, Me.Height), Border3DStyle.SunkenOuter, Border3DSide.Bottom)
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 0, Me.Width, Me.Height), Border3DStyle.SunkenOuter, Border3DSide.Left)
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 0, Me.Width, Me.Height), Border3DStyle.SunkenOuter, Border3DSide.Right)
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 0, Me.Width, Me.Height), Border3DStyle.SunkenOuter, Border3DSide.Top)
    End Sub

    Private Sub PaintHeaders(ByVal e As PaintEventArgs)
        Dim x As Integer = 2
        Dim y As Integer = 2
        Dim i As Integer
        ' Header cells are filled in the control colour, and their three text lines are placed
        ' with the centring offsets computed in rwTtHeader, at y 2, 15 and 28.
        e.Graphics.FillRectangle(SystemBrushes.Control, x, y, Col1Width - 1, HeaderHeight - 1)
        e.Graphics.DrawString("Providers", FN.FnCombo, SystemBrushes.ControlText, 5, 14)
        'For date columns
        x += Col1Width + 2
        For i = 0 To DataCols - 1
            ' With NoData set, a blank header is drawn so arHeader is not read.
            If NoData Then
                rwHeader = New rwTtHeader
            Else
                rwHeader = arHeader(i)
            End If
            e.Graphics.FillRectangle(SystemBrushes.Control, x, y, DataColWidth - 1, HeaderHeight - 1)
            e.Graphics.DrawString(rwHeader.sDayWeek, FN.FnCombo, SystemBrushes.ControlText, x + rwHeader.sDayWeekSpaceX, 2)
            e.Graphics.DrawString(rwHeader.sDay, FN.FnMsSansSerif825Bold, SystemBrushes.ControlText, x + rwHeader.sDaySpaceX - 1, 15)
            e.Graphics.DrawString(rwHeader.sMonth, FN.FnCombo, SystemBrushes.ControlText, x + rwHeader.sMonthSpaceX, 28)
            x += DataColWidth + 2
        Next

        ' Fills the corner above the vertical scrollbar and the strip left of the horizontal
        ' scrollbar, below the name column.
        e.Graphics.FillRectangle(SystemBrushes.Control, Me.Width - ScrollV.Width - 1, 1, ScrollV.Width, HeaderHeight + 1)
        e.Graphics.FillRectangle(SystemBrushes.Control, 1, Me.Height - ScrollH.Height - 1, Col1Width + 1, ScrollH.Height)

        'Provider horizontal line
        x = Col1Width + 2
        y = Me.Height - ScrollH.Height - 2
        i = Me.Height - 1
        e.Graphics.DrawLine(SystemPens.ControlDark, x, y, x, i)

        'Provider horizontal line
        x = Me.Width - ScrollV.Width - 2
        y = Me.Height - ScrollH.Height - 2
        i = Me.Height - 1
        ' Fills the corner square where the two scrollbars meet.
        e.Graphics.FillRectangle(SystemBrushes.Control, x + 1, y + 1, ScrollV.Width, ScrollH.Height)
        e.Graphics.DrawLine(SystemPens.ControlDark, x, y, x, i)
    End Sub
    Private Sub PaintData(ByVal e As PaintEventArgs)
        Dim x As Integer = 1
        Dim y As Integer
        Dim sX As Integer
        Dim i, ii As Integer
        Dim sName As String
        Dim sData As String

        'Data lines on top and bottom
        y = HeaderHeight + 2
        e.Graphics.DrawLine(SystemPens.ControlDark, x, y, Me.Width - 1, y)
        y = Me.Height - ScrollH.Height - 2
        e.Graphics.DrawLine(SystemPens.ControlDark, x, y, Me.Width - 1, y)

        'DATA
        x = 1
        sX = Me.Width - ScrollV.Width - 3
        y = HeaderHeight + 2
        ' Each of the GridRowsCount rows gets a separator line; rows past the end of arData get
        ' only that line, so a short list leaves the bottom of the grid empty.
        For i = 0 To GridRowsCount - 1
            e.Graphics.DrawLine(SystemPens.ControlDark, x, y, sX, y)
            ii = i + GridTopIndex
            If ii < arData.Count Then
                rwPaint = arData(ii)
                sName = rwPaint.Name

                ' In the name cell the selected row takes priority over a disabled-schedule row,
                ' which is greyed.
                If ii = GridSelectedIndex Then
                    e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, x, y + 1, Col1Width + 1, DataRowHeight - 1)
                    e.Graphics.DrawString(sName, FN.FnCombo, SystemBrushes.ActiveCaptionText, x + 2, y + 3)
                ElseIf rwPaint.IsDisSched Then
                    e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, x, y + 1, Col1Width + 1, DataRowHeight - 1)
                    e.Graphics.DrawString(sName, FN.FnCombo, SystemBrushes.ControlText, x + 2, y + 3)
                Else
                    e.Graphics.DrawString(sName, FN.FnCombo, SystemBrushes.ControlText, x + 2, y + 3)
                End If

                ' DATA
                Dim ix As Integer
                For ix = 0 To DataCols - 1
                    sData = ""
                    rwOneDayPaint = rwPaint.aDays(ix)
                    ' Left edge of day cell ix, e.g. ix 2 gives 100 + 3 + 2 * 41 = 185.
                    sX = Col1Width + 3 + (ix * (DataColWidth + 2))

                    ' The three checks below run in order and each later fill paints over an
                    ' earlier one, so a cell that is both disabled and a work day shows the
                    ' work-day colour; only the cell at the selected row and CurCol uses
                    ' ActiveCaption.
                    If rwOneDayPaint.IsDisSched Then
                        If ii = GridSelectedIndex And ix = CurCol Then
                            e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                        Else
                            e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                        End If

                    End If

                    'Working Day
                    If rwOneDayPaint.IsWorkDay Then
                        ' Hours with two decimals, e.g. 450 minutes give 7.50, and a work day of 0
                        ' minutes shows 0.00.
                        sData = (rwOneDayPaint.WorkingMinutesPerDay / 60).ToString("N2")
                        If ii = GridSelectedIndex And ix = CurCol Then
                            e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                            e.Graphics.DrawString(sData, FN.FnCombo, SystemBrushes.ActiveCaptionText, sX + 2, y + 3)
                        Else
                            e.Graphics.FillRectangle(Brushes.Khaki, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                            e.Graphics.DrawString(sData, FN.FnCombo, SystemBrushes.ControlText, sX + 2, y + 3)
                        End If
                    End If

                    'If DayOff
                    If rwOneDayPaint.IsDayOff Then
                        If rwOneDayPaint.IsHoliday Then
                            sData = "Holiday"
                            If ii = GridSelectedIndex And ix = CurCol Then
                                e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                                e.Graphics.DrawString(sData, FN.FnCombo, SystemBrushes.ActiveCaptionText, sX, y + 3)
                            Else
                                e.Graphics.FillRectangle(Brushes.BlueViolet, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                                e.Graphics.DrawString(sData, FN.FnCombo, SystemBrushes.ActiveCaptionText, sX, y + 3)
                            End If
                        Else
                            ' A day off that is not a holiday gets a plain white cell with no
                            ' text.
                            If ii = GridSelectedIndex And ix = CurCol Then
                                e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                            Else
                                e.Graphics.FillRectangle(Brushes.White, sX, y + 1, DataColWidth + 1, DataRowHeight - 1)
                            End If
                        End If
                    End If

                Next

            End If
            y += DataRowHeight
        Next

        'DATA VERTICAL LINES
        x = Col1Width + 2
        ' Vertical separators run from the top of the header down to the horizontal scrollbar, one
        ' at the left edge of each day column plus one after the last, DataCols + 1 in all, so
        ' arHeader must hold at least DataCols + 1 entries unless NoData is set.
        y = 1
        i = Me.Height - ScrollH.Height - 2
        For ii = 0 To DataCols
            If NoData Then
                rwHeader = New rwTtHeader
            Else
                rwHeader = arHeader(ii)
            End If
            ' A header flagged IsFirstDay (see rwTtHeader) draws its line with PN.PnBlack2 instead
            ' of the dark system pen.
            If rwHeader.IsFirstDay Then
                e.Graphics.DrawLine(PN.PnBlack2, x, y, x, i)
            Else
                e.Graphics.DrawLine(SystemPens.ControlDark, x, y, x, i)
            End If
            x += 2 + DataColWidth
        Next
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        Dim oPoint As Point
        Dim sX As Integer
        Dim sY As Integer

        ' The cell comes from the mouse position: column = Int((X - 103) / 41) and row = Int((Y -
        ' 43) / 17). Int floors, so X 150, Y 80 give column 1, row 2, and any X left of the day
        ' area gives a negative column.
        oPoint = Me.PointToClient(Control.MousePosition)
        sX = Int((oPoint.X - Col1Width - 3) / (DataColWidth + 2))
        sY = Int((oPoint.Y - HeaderHeight - 3) / DataRowHeight)
        If sY > -1 And sY + GridTopIndex < arData.Count Then
            ' A click in the name column only changes the selected row. A click in a day column
            ' also sets the column, and writing ScrollH.Value raises HScrBar_ValueChanged, which
            ' sets CurCol again. Clicks in the header, or right of the last column, are ignored.
            If sX < 0 Then
                GridSelectedIndex = sY + GridTopIndex
                Me.Invalidate()
            ElseIf sX < DataCols Then
                CurCol = sX
                GridSelectedIndex = sY + GridTopIndex
                ScrollH.Value = sX + 1
                Me.Invalidate()
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim offset As Integer
        Dim i As Integer = 0

        ' Repeats the one-row move four times per wheel event, whatever the size of Delta; a
        ' positive Delta moves the selection up, scrolling when it is already on the first visible
        ' row.
        Do
            ' Offset of the selection inside the visible page, recomputed on each pass because the
            ' page may have scrolled.
            offset = GridSelectedIndex - GridTopIndex
            If e.Delta > 0 Then
                If GridSelectedIndex > 0 Then
                    GridSelectedIndex -= 1
                    If offset <= 0 Then
                        GridTopIndex -= 1
                        ScrollV.Value = GridTopIndex
                    End If
                    Me.Invalidate()
                End If
            Else
                If GridSelectedIndex < arData.Count - 1 Then
                    GridSelectedIndex += 1
                    If offset >= GridRowsCount - 1 Then
                        GridTopIndex += 1
                        ScrollV.Value = GridTopIndex
                    End If
                    Me.Invalidate()
                End If
            End If
            i += 1
        Loop Until i > 3
    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        ' The point is taken in the parent's coordinates; double clicks right of the name column
        ' open the day adjustment through MyParent, and others open provider setup.
        Dim p As Point = Me.Parent.PointToClient(Control.MousePosition)
        If p.X > Col1Width + 11 Then
            MyParent.DayAdj()
        Else
            MyParent.ProvSetup()
        End If

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim ix As Integer
        ' Offset of the selection within the visible page before the key is applied; Up and Down
        ' use it to decide whether to scroll the page by one row.
        ix = GridSelectedIndex - GridTopIndex

        Select Case keyData
            ' Left, Right and Tab change the shown column only through ScrollH.Value, whose
            ' handler repaints; at the first or last column the column is kept and MyParent shifts
            ' the days instead.
            Case Keys.Left
                CurCol -= 1
                If CurCol < 0 Then
                    CurCol = 0
                    MyParent.MoveDataDayPrev()
                End If
                ScrollH.Value = CurCol + 1
            Case Keys.Right
                CurCol += 1
                If CurCol > DataCols - 1 Then
                    CurCol = DataCols - 1
                    MyParent.MoveDataDayNext()
                End If
                ScrollH.Value = CurCol + 1
            Case Keys.Tab
                CurCol += 1
                If CurCol > DataCols - 1 Then
                    CurCol = DataCols - 1
                    MyParent.MoveDataDayNext()
                End If
                ScrollH.Value = CurCol + 1
            Case Keys.Up
                If GridSelectedIndex > 0 Then
                    GridSelectedIndex -= 1
                    If ix <= 0 Then
                        GridTopIndex -= 1
                        ScrollV.Value = GridTopIndex
                    End If
                Else
                    ' Up on the first row, or Down on the last row, swallows the key without
                    ' repainting.
                    Return True
                End If
            Case Keys.Down
                If GridSelectedIndex < arData.Count - 1 Then
                    GridSelectedIndex += 1
                    If ix >= GridRowsCount - 1 Then
                        GridTopIndex += 1
                        ScrollV.Value = GridTopIndex
                    End If
                Else
                    Return True
                End If
            Case Keys.PageUp
                ' PageUp from the top visible row jumps a whole page; from anywhere else it moves
                ' to the top visible row. Reaching row 0 also resets the top.
                If ix = 0 Then
                    GridSelectedIndex -= GridRowsCount
                    GridTopIndex -= GridRowsCount
                Else
                    GridSelectedIndex = GridTopIndex
                End If
                If GridSelectedIndex < 0 Then GridSelectedIndex = 0
                If GridSelectedIndex = 0 Then GridTopIndex = 0
                ScrollV.Value = GridTopIndex
            Case Keys.PageDown
                ' PageDown mirrors PageUp, and at the last row the top becomes Count -
                ' GridRowsCount. Example with 30 rows: top 0 and row 5 go to row 13, then to row
                ' 27 with top 14, then to row 29 with top 16.
                If ix = GridRowsCount - 1 Then
                    GridSelectedIndex += GridRowsCount
                    GridTopIndex += GridRowsCount
                Else
                    GridSelectedIndex = GridTopIndex + GridRowsCount - 1
                End If
                If GridSelectedIndex > arData.Count - 1 Then GridSelectedIndex = arData.Count - 1
                If GridSelectedIndex = arData.Count - 1 Then GridTopIndex = arData.Count - GridRowsCount
                If GridTopIndex < 0 Then GridTopIndex = 0
                ScrollV.Value = GridTopIndex
            Case Keys.Home
                CurCol = 0
                GridSelectedIndex = 0
                ' GridTopIndex follows through VScrBar_ValueChanged rather than being set here.
                ScrollV.Value = 0
            Case Keys.End
                CurCol = 0
                ' With 30 rows, End selects row 29 and shows rows 16 to 29.
                GridSelectedIndex = arData.Count - 1
                If GridSelectedIndex < GridRowsCount Then
                    GridTopIndex = 0
                Else
                    GridTopIndex = GridSelectedIndex - GridRowsCount + 1
                End If
                ScrollV.Value = GridTopIndex
            ' Delete and Space both call SetDayOff, while Insert and Enter go to SetWorkingDay and
            ' DayAdj.
            Case Keys.Delete : MyParent.SetDayOff()
            Case Keys.Insert : MyParent.SetWorkingDay()
            Case Keys.Space : MyParent.SetDayOff()
            Case Keys.Enter : MyParent.DayAdj()
            Case Else : Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        ' Every handled key repaints and returns True, so keys such as Tab and the arrows are not
        ' passed on for focus navigation.
        Me.Invalidate()
        Return True
    End Function

    Private Sub CloseCancel()
        MyParent.CloseOk()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        IsFocus = True
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        IsFocus = False
    End Sub

End Class
