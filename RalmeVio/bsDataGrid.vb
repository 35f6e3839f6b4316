' Extends the Windows Forms DataGrid into a read-only browse grid over a bound DataView or
' DataTable. It adds keyboard row navigation, type-ahead search on the sort column, a "_SELECT"
' mark column toggled by mouse or Space, and column widths fitted to the grid between per-column
' limits. The nested column styles for text, date, integer, check, time-picker and combo cells
' implement iBsGridColumn so that ResizeColumns can read their width limits; bsBrowseInfo gathers
' such columns for InitializeColumns. The constructor adds the single table style that each column
' method reaches as TableStyles(0), so that style must exist before any column is added. Row
' highlighting goes through SelectRow, which tracks SelectedRowIndexPrev so it can unselect the
' previous row, and SaveCurRowId with RestoreCurRowId carry the current row across a rebind by its
' "ID" column. Several overrides guard empty lists, selection and sorting so the grid behaves on
' Mono as on .NET.
Option Explicit On
Option Strict On

Imports System.ComponentModel


''' <summary>
''' DesignerCategory("code") makes Visual Studio open this file in the code editor instead of a
''' designer surface.
''' </summary>
<DesignerCategory("code")>
Public Class bsDataGrid : Inherits DataGrid

#Region "Public Properties"

    ''' <summary>
    ''' The designer files add empty table styles after the grid's own TableStyles(0); Mono refuses
    ''' a second style under a mapping name already held, so AddRange leaves those out.
    ''' </summary>
    Public Shadows ReadOnly Property TableStyles() As bsTableStyles
        Get
            ' Each read builds a fresh wrapper over the base collection, so Add and AddRange
            ' called through it change the grid's real styles; the wrapper holds no state of its
            ' own.
            Return New bsTableStyles(MyBase.TableStyles)
        End Get
    End Property

    ''' <summary>-1 with no row, as on .NET (Mono keeps row 0 of an empty list current).</summary>
    Public Shadows Property CurrentRowIndex() As Integer
        Get
            ' An unbound grid (no ListManager) falls through to the base value; only a bound,
            ' empty list reads as -1, which SaveCurRowId and the select-mode handlers test with >
            ' -1 or >= 0 before touching a row.
            If Me.ListManager IsNot Nothing AndAlso Me.ListManager.Count = 0 Then Return -1
            Return MyBase.CurrentRowIndex
        End Get
        Set(ByVal value As Integer)
            MyBase.CurrentRowIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the base collection without state of its own: Item and Count read through, Add passes
    ''' through, and AddRange is the only member that filters.
    ''' </summary>
    Public Class bsTableStyles
        Private ReadOnly st As GridTableStylesCollection
        Sub New(ByVal st As GridTableStylesCollection)
            Me.st = st
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As DataGridTableStyle
            Get
                Return st(index)
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return st.Count
            End Get
        End Property
        Public Function Add(ByVal table As DataGridTableStyle) As Integer
            Return st.Add(table)
        End Function
        Public Sub AddRange(ByVal tables() As DataGridTableStyle)
            For Each table As DataGridTableStyle In tables
                ' Styles are tested one at a time against the collection as it grows, so a
                ' duplicate within the same array is also dropped: passing two styles mapped to
                ' "Orders" to a collection without one adds the first and skips the second.
                If Not st.Contains(table.MappingName) Then st.Add(table)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Reading it hit-tests a fixed point just right of the row header to find the topmost visible
    ''' data row. The result is -1 when that point is not over a cell, for example in an empty grid.
    ''' Setting it scrolls so that the given row index is on top, and only when a source is bound;
    ''' an index below 0 (no row chosen) scrolls to the top, as on Windows (Mono's DataGrid would
    ''' take it as its first visible row and fail).
    ''' </summary>
    Public Property TopRowIndex() As Integer
        Get
            Dim lc As HitTestInfo = Me.HitTest(Me.RowHeaderWidth + 1, 24)

            If lc.Type = DataGrid.HitTestType.Cell Then
                ' With the grid scrolled so that row 12 is drawn first, the probe lands in row 12
                ' and 12 is returned; GoTo builds its PageUp and PageDown targets from this value.
                Return lc.Row
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (Me.DataSource Is Nothing) Then
                ' GridVScrolled is DataGrid's protected vertical scroll handler, and the event's
                ' new value is the row to put on top; Math.Max turns -1 into 0 and leaves 5 as 5.
                GridVScrolled(Me, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.LargeIncrement, Math.Max(0, value)))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only DataView and DataTable sources are counted; any other source, and an unbound grid, give
    ''' -1. Because -1 fails their range checks, SelectRow then returns at once and GoTo does
    ''' nothing, so row navigation works only for those two source types.
    ''' </summary>
    Public ReadOnly Property RowCount() As Integer
        Get
            If TypeOf Me.DataSource Is DataView Then
                Return CType(Me.DataSource, DataView).Count
            ElseIf TypeOf Me.DataSource Is DataTable Then
                Return CType(Me.DataSource, DataTable).Rows.Count
            Else
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' When set, a mouse down with Shift held marks the rows from the current row to the clicked
    ''' row through SelectShiftRows instead of letting the grid handle the press.
    ''' </summary>
    Public IsUseShiftSelectMode As Boolean = False
    ''' <summary>
    ''' Enables the mark column: column 0 is not left current, and a click or double click in it, or
    ''' Space, flips the current row's "_SELECT" value.
    ''' </summary>
    Public IsUseSelectMode As Boolean = False
    ''' <summary>
    ''' True after CheckAll marked every row, so its next call clears them. A single toggle or any
    ''' mouse down in select mode resets it, so the following CheckAll marks all rows again.
    ''' </summary>
    Public IsLastCheckAsSelectAll As Boolean = False
    Public IsSelectRows As Boolean = False

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' Type-ahead text built by ProcessDialogChar; emptied after a pause longer than
    ''' Main.DelayIncSearch and by GoTo's SpecificRow case.
    ''' </summary>
    Private SearchText As String = ""
    ''' <summary>
    ''' Time of the last searched character, compared with the current time to decide whether the
    ''' next one extends the search or starts a new one.
    ''' </summary>
    Private SearchTime As Date = Date.Now
    ''' <summary>
    ''' Re-entry guard for GridCurrentCellChanged, whose SelectRow call sets CurrentRowIndex and can
    ''' raise CurrentCellChanged again.
    ''' </summary>
    Private bIsProcessingCell As Boolean = False
    ''' <summary>
    ''' Set in OnKeyDown and cleared in OnKeyUp; while set, ProcessDialogChar hands characters to
    ''' the base, and SelectShiftRows flips marks instead of setting them.
    ''' </summary>
    Private IsPressedAlt As Boolean
    ''' <summary>
    ''' Set and cleared the same way as IsPressedAlt; OnMouseDown reads it in shift-select mode.
    ''' </summary>
    Private IsPressedShift As Boolean
    Private IsNotEntered As Boolean = True
    ''' <summary>
    ''' Cleared by HideVertScrollBar; while True, ResizeColumns reserves room for the vertical bar
    ''' whenever rows overflow the visible area.
    ''' </summary>
    Private IsVertScrollBarVisible As Boolean = True
    ''' <summary>
    ''' Set by GridMouseDown when the press hit a cell of column 0, then read and cleared by
    ''' GridClick and GridDoubleClick.
    ''' </summary>
    Private IsClickInFirstColumn As Boolean = False
    ''' <summary>
    ''' One-shot flag: the first VisibleChanged after the handle exists sets the current cell and
    ''' clears it.
    ''' </summary>
    Private IsNotCurrentCell As Boolean = True
    ''' <summary>
    ''' Row that SelectRow highlighted last, so that the next SelectRow can unselect it; -1 means
    ''' none.
    ''' </summary>
    Private SelectedRowIndexPrev As Integer = -1
    ''' <summary>
    ''' "ID" value saved by SaveCurRowId; -1 means no row was saved, which makes RestoreCurRowId
    ''' fall back to row 0.
    ''' </summary>
    Private SelectedRowIdPrev As Integer = -1

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Pairs with RestoreCurRowId: the current row is remembered by its "ID" column rather than its
    ''' position, so it can be found again after the view is refilled, filtered or re-sorted. Once
    ''' rows exist the source must be a DataView with an "ID" column convertible to Integer.
    ''' </summary>
    Public Sub SaveCurRowId()
        If Me.DataSource Is Nothing Then
            Me.SelectedRowIdPrev = -1
            Exit Sub
        End If

        ' A RowCount of -1, from a source that is neither DataView nor DataTable, passes this test
        ' and goes on to the row check.
        If Me.RowCount = 0 Then
            Me.SelectedRowIdPrev = -1
            Exit Sub
        End If
        If Me.CurrentRowIndex > -1 Then
            With CType(Me.DataSource, DataView)
                Me.SelectedRowIdPrev = CInt(.Item(Me.CurrentRowIndex)("ID"))
            End With
        Else
            Me.SelectedRowIdPrev = -1
        End If
    End Sub

    ''' <summary>
    ''' Finds the saved ID by a linear scan of the view in its current order, so the cost grows with
    ''' the row count; on a match both CurrentRowIndex and SelectedRowIndexPrev are set to that row.
    ''' </summary>
    Public Sub RestoreCurRowId()
        'Target: Restore current record index retrieved with SaveCurRowId method
        Dim ln As Integer

        If Me.DataSource Is Nothing Then
            Me.SelectedRowIdPrev = -1
            Exit Sub
        End If

        ' An empty list leaves SelectedRowIdPrev untouched, so a later call, once rows are back,
        ' can still find the saved record.
        If Me.RowCount = 0 Then Exit Sub
        ' Nothing was saved: the first row becomes current and its ID is stored for the next
        ' restore.
        If Me.SelectedRowIdPrev < 0 Then
            Me.SelectRow(0)
            Me.SaveCurRowId()
            Exit Sub
        End If

        With CType(Me.DataSource, DataView)
            For ln = 0 To .Count - 1
                ' The first row whose ID equals the saved one wins; if IDs repeat, later matches
                ' are not reached.
                If CInt(.Item(ln)("ID")) = Me.SelectedRowIdPrev Then
                    ' An exception from SelectRow is swallowed so that the two assignments below
                    ' still move the position.
                    Try
                        Me.SelectRow(ln)
                    Catch ex As Exception
                    End Try
                    Me.CurrentRowIndex = ln
                    Me.SelectedRowIndexPrev = ln
                    Exit Sub
                End If
            Next
        End With

        ' The saved record is no longer in the view: row 0 is selected and its ID replaces the
        ' saved one. Example: saved ID 57 was deleted and row 0 holds ID 12, so SelectedRowIdPrev
        ' becomes 12.
        Me.SelectRow(0)
        Me.SaveCurRowId()
        Me.CurrentRowIndex = 0
        Me.SelectedRowIndexPrev = 0
    End Sub

    ''' <summary>
    ''' Switches between marking and unmarking every row of the view's underlying table, rows hidden
    ''' by the view's filter included, and the flag records which was done last. Example: with
    ''' IsLastCheckAsSelectAll False, a call sets all marks and the flag True; the next call clears
    ''' all marks and sets the flag False. The source must be a DataView over a table with a Boolean
    ''' "_SELECT" column.
    ''' </summary>
    Public Sub CheckAll()
        With CType(Me.DataSource, DataView)
            If Me.IsLastCheckAsSelectAll Then
                For Each lr As DataRow In .Table.Rows
                    lr.Item("_SELECT") = False
                Next
                Me.IsLastCheckAsSelectAll = False
            Else
                For Each lr As DataRow In .Table.Rows
                    lr.Item("_SELECT") = True
                Next
                Me.IsLastCheckAsSelectAll = True
            End If
        End With
        ' Mono's DataGrid redraws a changed row only while its list manager edits one.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Scrolls only when needed: a row past VisibleRowCount - 2 is brought in near the bottom, row
    ''' 0 scrolls back to the top, and rows from 1 to VisibleRowCount - 2 leave the scroll as it is.
    ''' Example: VisibleRowCount 12 gives a limit of 10, so row 25 puts row 15 on top with row 25
    ''' ten rows below it.
    ''' </summary>
    Public Sub ScrollToRow(ByVal lnRow As Integer)
        Dim lnVisRowCount As Integer = Me.VisibleRowCount - 2

        If Not (Me.DataSource Is Nothing) Then
            If lnRow > lnVisRowCount Then
                GridVScrolled(Me, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.LargeIncrement, lnRow - lnVisRowCount))
            End If

            If lnRow = 0 Then
                GridVScrolled(Me, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.LargeIncrement, lnRow))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the columns gathered in bi into the single table style in bi's order; each entry
    ''' supplies its own DataGridColumnStyle through DataGridColumn.
    ''' </summary>
    Public Sub InitializeColumns(ByRef bi As bsBrowseInfo)
        Dim ln As Integer
        Dim ts As DataGridTableStyle = Me.TableStyles(0)
        Dim c As iBsGridColumn

        For ln = 0 To bi.ColumnCount - 1
            c = bi(ln)
            ts.GridColumnStyles.Add(c.DataGridColumn)
        Next
    End Sub

    ' Mono's DataGrid counts the columns it paints when it is laid out or bound, not when they change:
    ' cleared after its list was dropped, it painted the old count and failed.
    Public Overridable Sub Clear()
        ' Removes every column style from the single table style, and PerformLayout makes the grid
        ' lay itself out again at once.
        Me.TableStyles(0).GridColumnStyles.Clear()
        Me.PerformLayout()
    End Sub

    Public Overridable Sub AddColumn(ByRef oColumnStyle As DataGridColumnStyle)
        With Me.TableStyles(0)
            .GridColumnStyles.Add(oColumnStyle)
            .Dispose()
        End With
    End Sub

    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal nWidth As Integer)
        ' Width serves as both minimum and maximum, so ResizeColumns keeps this column at one
        ' width; the column is read-only.
        AddTextColumn(cField, cCaption, nWidth, nWidth, True)
    End Sub

    Public Overridable Sub AddIntegerColumn(ByVal cField As String, ByVal cCaption As String, ByVal nWidth As Integer)
        ' Integer counterpart of the fixed-width overload above: one width for both limits,
        ' read-only.
        AddIntegerColumn(cField, cCaption, nWidth, nWidth, True)
    End Sub

    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal nMinWidth As Integer, ByVal nMaxWidth As Integer)
        ' A read-only text column that ResizeColumns may widen from nMinWidth up to nMaxWidth.
        AddTextColumn(cField, cCaption, nMinWidth, nMaxWidth, True)
    End Sub

    ''' <summary>
    ''' Always read-only. Alignment is set after HeaderText, so bsTextColumn's Alignment setter
    ''' writes the header again under the new alignment and adds the right-alignment marker when
    ''' nAlignment is Right.
    ''' </summary>
    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal nAlignment As System.Windows.Forms.HorizontalAlignment)
        Dim gc As New bsTextColumn
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        ' Columns start at their minimum width; ResizeColumns later spreads spare width up to the
        ' maximum.
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = True
        gc.Alignment = nAlignment

        ts.GridColumnStyles.Add(gc)
        gc.Dispose()
        gc = Nothing

        ts.Dispose()
    End Sub

    ''' <summary>
    ''' lReadOnly is stored on the column; bsTextColumn.Edit passes to the base text-box editor only
    ''' when the column is not read-only.
    ''' </summary>
    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim gc As New bsTextColumn
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = lReadOnly

        ts.GridColumnStyles.Add(gc)
        gc.Dispose()

        ts.Dispose()
    End Sub

    Public Overridable Sub AddDateColumn(ByVal cField As String, ByVal cCaption As String, ByVal nWidth As Integer)
        AddDateColumn(cField, cCaption, nWidth, nWidth, True)
    End Sub

    Public Overridable Sub AddDateColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim gc As New bsDateColumn
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = lReadOnly
        ' The display format is fixed to month/day/year whatever the current culture.
        gc.Format = "MM/dd/yyyy"

        ts.GridColumnStyles.Add(gc)
        gc.Dispose()
        gc = Nothing

        ts.Dispose()
    End Sub

    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean, ByVal nTextBoxMaxLen As Integer)
        Dim gc As New bsTextColumn
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = lReadOnly
        ' Limits how many characters can be typed into the column's editing TextBox.
        gc.TextBox.MaxLength = nTextBoxMaxLen

        ts.GridColumnStyles.Add(gc)
        gc.Dispose()
        gc = Nothing

        ts.Dispose()
    End Sub

    Public Overridable Sub AddIntegerColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim gc As New bsIntegerColumn
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = lReadOnly

        ts.GridColumnStyles.Add(gc)
        gc.Dispose()
        gc = Nothing

        ts.Dispose()
    End Sub

    Public Overridable Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer, ByVal lReadOnly As Boolean)
        ' Width is both the minimum and the maximum, so the check column keeps a single width.
        AddBoolColumn(cField, cCaption, width, width, lReadOnly)
    End Sub

    Public Overridable Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim gc As New bsBoolColumn
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = lReadOnly
        gc.Alignment = HorizontalAlignment.Center
        ' AllowNull False keeps the check box to two states, true and false, with no null state.
        gc.AllowNull = False

        ts.GridColumnStyles.Add(gc)
        gc.Dispose()
        gc = Nothing

        ts.Dispose()
    End Sub

    Public Overridable Sub AddTimePickerColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim gc As New bsTimePickerColumn
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = lReadOnly
        gc.Alignment = HorizontalAlignment.Center

        ts.GridColumnStyles.Add(gc)
        gc.Dispose()
        gc = Nothing

        ts.Dispose()
    End Sub

    ''' <summary>
    ''' The caller's bsCombo becomes the column's editor: the column's constructor hooks its
    ''' ValueChanged and hides it, and SetDataGridInColumn moves it into this grid, so the combo
    ''' belongs to this one column.
    ''' </summary>
    Public Overridable Sub AddComboColumn(ByVal cmCombo As bsCombo, ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim gc As New bsComboBoxColumn(cmCombo)
        Dim ts As DataGridTableStyle = Me.TableStyles(0)

        gc.MappingName = cField
        gc.HeaderText = cCaption
        gc.Width = minwidth
        gc.MaxWidth = maxwidth
        gc.MinWidth = minwidth
        gc.ReadOnly = lReadOnly
        gc.Alignment = HorizontalAlignment.Center

        ts.GridColumnStyles.Add(gc)
    End Sub

    ''' <summary>
    ''' Repaints the horizontal bar, then lets ResizeColumns fit the columns to the client width;
    ''' whenever that width exceeds the sum of the minimum widths, the columns end up no wider than
    ''' the grid.
    ''' </summary>
    Public Sub HideHorizScrollBar()
        Me.HorizScrollBar.Update()
        Me.ResizeColumns()
    End Sub

    Public Sub HideVertScrollBar()
        ' Clearing the flag makes later ResizeColumns calls stop reserving room for the bar.
        Me.IsVertScrollBarVisible = False
        Me.VertScrollBar.Visible = False
    End Sub

    ''' <summary>
    ''' Fits the columns of the single table style to the available width in three ways: at or below
    ''' the sum of the minimums each known column takes its minimum, at or above the sum of the
    ''' maximums each takes its maximum, and in between each column gets the same fraction of its
    ''' own min-to-max range, with rounding leftovers handed out a pixel at a time. Hidden columns
    ''' report 0 for both limits and shrink to width 0.
    ''' </summary>
    Public Sub ResizeColumns()
        Dim ts As DataGridTableStyle = Me.TableStyles(0)
        Dim gc As DataGridColumnStyle
        Dim nGridWidth As Integer
        Dim nMinWidth As Integer = 0
        Dim nMaxWidth As Integer = 0

        ' An unparented grid keeps its current widths.
        If Me.Parent Is Nothing Then Exit Sub

        Me.SuspendLayout()

        ' The bar's width is subtracted only when rows overflow the visible area and the bar has
        ' not been hidden. Example: Width 400 with a 17-pixel system scroll bar gives 400 - 17 - 4
        ' = 379.
        If (Me.VertScrollBar Is Nothing) Then
            nGridWidth = Me.ClientSize.Width - 4
        ElseIf (Me.IsVertScrollBarVisible) Then
            If Me.VisibleRowCount <= Me.RowCount Then
                nGridWidth = Me.Width - SystemInformation.VerticalScrollBarWidth - 4
            Else
                nGridWidth = Me.ClientSize.Width - 4
            End If
        Else
            nGridWidth = Me.ClientSize.Width - 4
        End If

        ' bsTextColumn and bsBoolColumn are tested first, but both also implement iBsGridColumn,
        ' so each of the first three branches reads the same MinWidth and MaxWidth; a plain
        ' DataGridColumnStyle counts its current Width as both.
        For Each gc In ts.GridColumnStyles
            If TypeOf gc Is bsTextColumn Then
                nMinWidth += CType(gc, bsTextColumn).MinWidth
                nMaxWidth += CType(gc, bsTextColumn).MaxWidth
            ElseIf TypeOf gc Is bsBoolColumn Then
                nMinWidth += CType(gc, bsBoolColumn).MinWidth
                nMaxWidth += CType(gc, bsBoolColumn).MaxWidth
            ElseIf TypeOf gc Is iBsGridColumn Then
                nMinWidth += CType(gc, iBsGridColumn).MinWidth
                nMaxWidth += CType(gc, iBsGridColumn).MaxWidth
            Else
                nMinWidth += gc.Width
                nMaxWidth += gc.Width
            End If
        Next

        ' Too narrow even for the minimums: each known column drops to its minimum and the grid
        ' scrolls sideways; plain styles keep their width.
        If (nGridWidth <= nMinWidth) Then
            For Each gc In ts.GridColumnStyles
                If TypeOf gc Is bsTextColumn Then
                    gc.Width = CType(gc, bsTextColumn).MinWidth
                ElseIf TypeOf gc Is bsBoolColumn Then
                    gc.Width = CType(gc, bsBoolColumn).MinWidth
                ElseIf TypeOf gc Is iBsGridColumn Then
                    gc.Width = CType(gc, iBsGridColumn).MinWidth
                End If
            Next
        ElseIf (nGridWidth >= nMaxWidth) Then
            For Each gc In ts.GridColumnStyles
                If TypeOf gc Is bsTextColumn Then
                    gc.Width = CType(gc, bsTextColumn).MaxWidth
                ElseIf TypeOf gc Is bsBoolColumn Then
                    gc.Width = CType(gc, bsBoolColumn).MaxWidth
                ElseIf TypeOf gc Is iBsGridColumn Then
                    gc.Width = CType(gc, iBsGridColumn).MaxWidth
                End If
            Next
        Else
            Dim ratio As Single
            Dim minWidth As Integer
            Dim maxWidth As Integer
            Dim delta As Integer
            Dim totalWidth As Integer = 0


            ' Here nMinWidth < nGridWidth < nMaxWidth, so the ratio lies strictly between 0 and 1
            ' and the divisor is not zero. Example: three columns each ranging 10 to 20 and a
            ' width of 35 give (35 - 30) / (60 - 30), about 0.167.
            ratio = CSng(nGridWidth - nMinWidth) / CSng(nMaxWidth - nMinWidth)

            For Each gc In ts.GridColumnStyles
                If TypeOf gc Is bsTextColumn Then
                    minWidth = CType(gc, bsTextColumn).MinWidth
                    maxWidth = CType(gc, bsTextColumn).MaxWidth
                ElseIf TypeOf gc Is bsBoolColumn Then
                    minWidth = CType(gc, bsBoolColumn).MinWidth
                    maxWidth = CType(gc, bsBoolColumn).MaxWidth
                ElseIf TypeOf gc Is iBsGridColumn Then
                    minWidth = CType(gc, iBsGridColumn).MinWidth
                    maxWidth = CType(gc, iBsGridColumn).MaxWidth
                Else
                    minWidth = gc.Width
                    maxWidth = gc.Width
                End If

                ' Math.Floor rounds each share down, so totalWidth does not exceed nGridWidth.
                ' Continuing the example, each column gets 10 + Floor(1.67) = 11, a total of 33.
                gc.Width = minWidth + CInt(Math.Floor((maxWidth - minWidth) * ratio))
                totalWidth += gc.Width
            Next

            ' Continuing the example, delta is 2, so the loop below widens the first two columns
            ' to 12 and leaves the third at 11, filling exactly 35.
            delta = nGridWidth - totalWidth
            ' Each pass walks the columns in order, adding one pixel to any column below its
            ' maximum, and stops as soon as delta reaches 0, even mid-pass. It ends because, for
            ' columns whose minimum does not exceed their maximum, the room left below the
            ' maximums (nMaxWidth - totalWidth) exceeds delta (nGridWidth - totalWidth), and each
            ' step lowers both by one.
            While True
                For Each gc In ts.GridColumnStyles
                    If delta <= 0 Then Exit While
                    If TypeOf gc Is bsTextColumn Then
                        maxWidth = CType(gc, bsTextColumn).MaxWidth
                    ElseIf TypeOf gc Is bsBoolColumn Then
                        maxWidth = CType(gc, bsBoolColumn).MaxWidth
                    ElseIf TypeOf gc Is iBsGridColumn Then
                        maxWidth = CType(gc, iBsGridColumn).MaxWidth
                    Else
                        maxWidth = gc.Width
                    End If

                    If gc.Width < maxWidth Then
                        gc.Width += 1
                        delta -= 1
                    End If
                Next
            End While
        End If

        ' ResumeLayout(True) applies the layout held back since SuspendLayout, so the new widths
        ' are laid out once.
        Me.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Every operation ends in the SpecificRow case, which clamps the target to the list; nRow is
    ''' read only there. RowCount below 1 covers both an empty list and a source that RowCount
    ''' cannot count.
    ''' </summary>
    Public Overridable Sub [GoTo](ByVal where As bsDataGrid.GoToOperation, ByVal nRow As Integer)
        If Me.RowCount < 1 Then Exit Sub

        Select Case where
            Case bsDataGrid.GoToOperation.FirstRow
                Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, 0)

            Case bsDataGrid.GoToOperation.LastRow
                Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, Me.RowCount - 1)

            Case bsDataGrid.GoToOperation.PrevRow
                ' From row 0 this asks for -1, which SpecificRow clamps back to 0.
                Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, Me.CurrentRowIndex - 1)

            Case bsDataGrid.GoToOperation.NextRow
                Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, Me.CurrentRowIndex + 1)

            Case bsDataGrid.GoToOperation.PageUp
                ' PageUp first jumps to the topmost visible row; pressed again from there it moves
                ' up a page. Example: top row 20, current row 20 and VisibleRowCount 10 give row
                ' 10, and a result below 0 is clamped to 0.
                If Me.TopRowIndex <> Me.CurrentRowIndex Then
                    Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, Me.TopRowIndex)
                Else
                    Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, Me.TopRowIndex - Me.VisibleRowCount)
                End If

            Case bsDataGrid.GoToOperation.PageDown
                ' On the last row PageDown does nothing.
                If Me.CurrentRowIndex >= Me.RowCount - 1 Then Exit Sub
                ' TopRowIndex + VisibleRowCount - 2 is taken as the bottom visible row, the same
                ' offset ScrollToRow uses. Example: top 20 with 10 visible gives 28; from 28 the
                ' next press targets 38, clamped to RowCount - 1.
                If Me.TopRowIndex + Me.VisibleRowCount - 2 <> Me.CurrentRowIndex Then
                    Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, Me.TopRowIndex + Me.VisibleRowCount - 2)
                Else
                    Me.GoTo(bsDataGrid.GoToOperation.SpecificRow, Me.CurrentRowIndex + Me.VisibleRowCount)
                End If

            Case bsDataGrid.GoToOperation.SpecificRow
                ' Out-of-range targets are clamped rather than ignored: with 30 rows, -3 becomes 0
                ' and 45 becomes 29.
                If nRow < 0 Then
                    nRow = 0
                ElseIf nRow >= Me.RowCount Then
                    nRow = Me.RowCount - 1
                End If

                If nRow >= 0 And nRow < Me.RowCount Then
                    Me.CurrentRowIndex = nRow
                    ' Explicit navigation makes the next typed character start a new search.
                    Me.SearchText = ""
                    Me.SelectRow(nRow)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Among rows highlighted through this method only the latest stays selected: the previous row
    ''' is unselected before the new one is selected and made current, and SelectedRowIndexPrev
    ''' records the new row even if selecting failed. Indexes outside 0 to RowCount - 1 are ignored.
    ''' </summary>
    Public Overridable Sub SelectRow(ByVal nRowIndex As Integer)
        If Me.RowCount = 0 OrElse nRowIndex < 0 OrElse nRowIndex > (Me.RowCount - 1) Then Return

        ' The previous index is checked against the current RowCount because the list may have
        ' shrunk since it was recorded.
        If (Me.SelectedRowIndexPrev > -1 And Me.SelectedRowIndexPrev < Me.RowCount) Then
            Me.UnSelectRow(Me.SelectedRowIndexPrev)
        End If
        ' Exceptions from Select or the index change are swallowed; if Select throws,
        ' CurrentRowIndex is not moved.
        Try
            Me.Select(nRowIndex)
            Me.CurrentRowIndex = nRowIndex
        Catch ex As Exception
        End Try
        Me.SelectedRowIndexPrev = nRowIndex
    End Sub

    Public Overridable Sub UnSelectRow(ByVal row As Integer)
        Try
            ' Any exception from UnSelect is ignored.
            Me.UnSelect(row)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Private Methods"

    Private Function IsCellReadOnly(ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim hti As HitTestInfo = Me.HitTest(x, y)

        If hti.Type = HitTestType.Cell Then
            Return Me.TableStyles(0).GridColumnStyles.Item(hti.Column).ReadOnly
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Used by GridCurrentCellChanged; the cell's column number indexes the styles of the single
    ''' table style directly, which assumes the grid shows those styles in that order.
    ''' </summary>
    Private Function IsCellReadOnly(ByVal cell As DataGridCell) As Boolean
        Return Me.TableStyles(0).GridColumnStyles.Item(cell.ColumnNumber).ReadOnly
    End Function

    ''' <summary>
    ''' Decides whether the base sees the press, then adjusts header sorting. lcSort records the
    ''' view's sort before the base runs, because a header click lets the base change dv.Sort;
    ''' comparing afterwards shows whether the base left it as it was.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim hti As HitTestInfo = Me.HitTest(e.X, e.Y)
        Dim dv As DataView = TryCast(Me.DataSource, DataView)
        ' lcSort is empty unless the source is a DataView and the press landed on a column header,
        ' which keeps the sort adjustment below out of every other press.
        Dim lcSort As String = If(dv Is Nothing OrElse hti.Type <> HitTestType.ColumnHeader, "", dv.Sort)

        ' A press on the cell that is already current does not reach the base, so the MouseDown
        ' event is not raised and GridMouseDown does not see it; shift-select mode with Shift held
        ' also keeps the press from the base.
        If Not (hti.Type = HitTestType.Cell AndAlso (Me.CurrentCell.ColumnNumber = hti.Column And Me.CurrentCell.RowNumber = hti.Row)) Then
            If Me.IsUseShiftSelectMode Then
                If Me.IsPressedShift Then
                    ' hti.Row is -1 off the cells, for example on a header, and SelectShiftRows
                    ' then does nothing.
                    Me.SelectShiftRows(Me.CurrentRowIndex, hti.Row)
                Else
                    MyBase.OnMouseDown(e)
                End If
            Else
                MyBase.OnMouseDown(e)
            End If
        End If

        ' Mono's DataGrid sorts a header descending only when the view hands back the very descriptor it
        ' sorts on, and a DataView makes a new one each time: it sorted the ascending column ascending again,
        ' and drew its own (internal) header arrow ascending.
        If Me.AllowSorting AndAlso lcSort <> "" AndAlso lcSort = dv.Sort AndAlso lcSort.ToUpper = "[" & Me.TableStyles(0).GridColumnStyles(hti.Column).MappingName.ToUpper & "]" Then
            ' Reached only when the click left the sort string unchanged and it names the clicked
            ' column alone, ascending: "[Name]" becomes "[Name] DESC". A column already sorted
            ' descending fails the test, so its next click is left to the base.
            dv.Sort = lcSort & " DESC"
            ' ArrowDrawingMode is not public, so it is found by reflection and set from the enum
            ' member named "Descending" through Enum.Parse, without referring to the enum type by
            ' name.
            Dim lpArrow As Reflection.PropertyInfo = GetType(DataGridColumnStyle).GetProperty("ArrowDrawingMode", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            lpArrow.SetValue(Me.TableStyles(0).GridColumnStyles(hti.Column), [Enum].Parse(lpArrow.PropertyType, "Descending"), Nothing)
            ' Repaints so that the re-sorted rows and the changed arrow show.
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Marks the "_SELECT" column of every row between the two view indexes, inclusive, in
    ''' whichever order they come. With Alt held each row's mark is flipped instead of set, so
    ''' Alt+Shift+click can clear a range. Example: current row 8 and a click on row 3 touch rows 3
    ''' to 8.
    ''' </summary>
    Private Sub SelectShiftRows(ByVal RowFrom As Integer, ByVal RowTo As Integer)
        Dim ln As Integer

        ' Either end outside the current list makes the call do nothing rather than mark a partial
        ' range.
        If RowFrom <= -1 OrElse RowTo <= -1 OrElse RowFrom >= Me.RowCount OrElse RowTo >= Me.RowCount Then Exit Sub

        If RowFrom > RowTo Then
            ln = RowFrom
            RowFrom = RowTo
            RowTo = ln
        End If

        With DirectCast(Me.DataSource, DataView)
            For ln = RowFrom To RowTo
                If Me.IsPressedAlt Then
                    .Item(ln).Item("_SELECT") = Not CBool(.Item(ln).Item("_SELECT"))
                Else
                    .Item(ln).Item("_SELECT") = True
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Finds the first row, in view order, whose value in the view's primary sort column starts
    ''' with text, ignoring case; -1 when nothing matches or the search cannot run. Only String and
    ''' DateTime sort columns are searched. Because text is ByRef, the caller's string comes back
    ''' trimmed.
    ''' </summary>
    Private Function FindInDataView(ByRef text As String) As Integer
        Dim dv As DataView

        If TypeOf Me.DataSource Is DataView Then
            dv = CType(Me.DataSource, DataView)
        Else
            Return -1
        End If

        text = text.Trim
        Dim loColumn As DataColumn

        ' An unsorted view has no column to search, so type-ahead works only after the view is
        ' sorted.
        If dv.Count <= 0 Then
            Return -1
        ElseIf dv.Sort = "" Then
            Return -1
        End If

        Dim sortColumn As Integer = -1
        Dim Col As Integer

        For Col = 0 To dv.Table.Columns.Count - 1
            'get current datacolumn
            loColumn = dv.Table.Columns(Col)
            ' The sort column is the one whose bracketed, upper-cased name starts dv.Sort, so for
            ' "[Name] DESC, [Id]" it is Name; a sort written without brackets matches no column.
            If dv.Sort.ToUpper.StartsWith("[" & loColumn.ColumnName.ToUpper & "]") Then
                sortColumn = Col
                Exit For
            End If
        Next

        Dim Row As Integer

        If sortColumn = -1 Then
            Return -1
        Else
            Dim ln As Integer
            Dim lType As Type = dv.Table.Columns(sortColumn).DataType

            ' Types are compared by full name, so a sort column of any other type, such as Int32,
            ' returns -1.
            If lType.FullName = "System.String" Then
                ln = -1

                ' Empty search text, as after backspacing away the last character, goes to row 0.
                If text.Length = 0 Then
                    ln = 0
                Else
                    ' A linear scan from the top rather than a binary search, so a prefix is also
                    ' found under a descending sort.
                    For Row = 0 To dv.Count - 1
                        ' Both sides are compared in upper case and the cell text is trimmed as
                        ' well, so typing "smi" finds " Smith".
                        If Convert.ToString(dv(Row).Row(sortColumn)).ToUpper.Trim.StartsWith(text.ToUpper) Then
                            ln = Row
                            Exit For
                        End If
                    Next
                End If
                Return ln

            ElseIf lType.FullName = "System.DateTime" Then
                ln = -1

                If text.Length = 0 Then
                    ln = 0
                Else
                    For Row = 0 To dv.Count - 1
                        ' The date is written in the culture's short form with "/" and "."
                        ' removed, so digits typed without separators match it digit for digit;
                        ' ProcessDialogChar adds only letters and digits to the search text.
                        If CDate(dv(Row).Row(sortColumn)).ToShortDateString.Replace("/", "").Replace(".", "").StartsWith(text.ToUpper) Then
                            ln = Row
                            Exit For
                        End If
                    Next
                End If
                Return ln

            Else
                Return -1
            End If
        End If

    End Function

    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean

        ' While Alt is held the character goes to the base for mnemonic handling, and the flag is
        ' cleared so that the next character searches again.
        If Me.IsPressedAlt Then
            Me.IsPressedAlt = False
            Return MyBase.ProcessDialogChar(charCode)
        End If

        Dim lcSearchText As String = ""
        Dim llInsert As Boolean = False
        Dim leDV As DataView

        If TypeOf Me.DataSource Is DataView Then
            leDV = CType(Me.DataSource, DataView)
        Else
            Return MyBase.ProcessDialogChar(charCode)
        End If

        Dim ldNow As Date = Date.Now

        If ldNow.Subtract(Me.SearchTime).TotalMilliseconds > Main.DelayIncSearch Then
            Me.SearchText = ""
        End If

        ' The clock restarts on every character, whether it is searched or not.
        Me.SearchTime = ldNow

        If Char.IsLetterOrDigit(charCode) Then
            lcSearchText = Me.SearchText + CStr(charCode)
            llInsert = True
        ElseIf Asc(charCode) = 8 Then
            If Me.SearchText.Length > 0 Then
                lcSearchText = Me.SearchText.Substring(0, Me.SearchText.Length - 1)
            Else
                lcSearchText = ""
            End If

            llInsert = True
        End If

        If llInsert Then
            Dim ln As Integer = Me.FindInDataView(lcSearchText)

            ' With no match the row and the stored SearchText stay as they were, so the unmatched
            ' character is dropped: after "SMI" found a row, a Q that matches nothing leaves the
            ' search at "SMI".
            If ln >= 0 Then
                ' Select and UnSelect are called directly here, not through SelectRow, so this
                ' step itself does not update SelectedRowIndexPrev.
                Me.UnSelect(Me.CurrentRowIndex)

                Me.CurrentRowIndex = ln
                Me.Select(ln)
                Me.SearchText = lcSearchText
            End If

            ' Returning False reports the character as not processed here, so it continues into
            ' normal key handling after the search moved the row.
            Return False
        End If

        ' Other characters, such as punctuation and Space, take the base path.
        Return MyBase.ProcessDialogChar(charCode)

    End Function

    ''' <summary>
    ''' Turns the grid into a row browser: vertical keys go through GoTo, Tab and Shift+Tab move
    ''' focus to the neighbouring control, and sideways or range-selection keys are consumed by
    ''' returning True. Cases match the whole keyData value, so a key with an unlisted set of
    ''' modifiers falls to the base.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Any combination holding both Shift and Control is consumed before the Select Case,
        ' whatever the key.
        If (keyData And (Keys.Shift Or Keys.Control)) = (Keys.Shift Or Keys.Control) Then
            Return True
        End If

        Select Case keyData

            Case Keys.Enter

                ' Enter returns False without calling the base, so the grid does nothing with it
                ' here and it goes on as unprocessed.
                Return False

            Case Keys.Alt Or Keys.Shift

                Return True

            Case Keys.Shift Or Keys.Tab

                ' With forward False, SelectNextControl moves focus to the previous control on the
                ' form, counting only tab stops, searching nested containers and wrapping at the
                ' ends.
                Me.FindForm().SelectNextControl(Me, False, True, True, True)
                Return True


            Case Keys.Tab

                ' Same as Shift+Tab but forward, to the next tab stop, wrapping after the last.
                Me.FindForm().SelectNextControl(Me, True, True, True, True)
                Return True


            Case Keys.Up

                ' Up moves through GoTo, which clamps at the first row and highlights the row
                ' through SelectRow.
                Me.GoTo(bsDataGrid.GoToOperation.PrevRow, 0)

                Return True

            Case Keys.PageUp

                ' PageUp and PageDown use GoTo's two-step rule: first to the edge of the visible
                ' rows, then a page further.
                Me.GoTo(bsDataGrid.GoToOperation.PageUp, 0)
                Return True

            Case Keys.Up Or Keys.Control

                Me.GoTo(bsDataGrid.GoToOperation.PrevRow, 0)
                Return True

            Case Keys.Home

                Me.GoTo(bsDataGrid.GoToOperation.FirstRow, 0)
                Return True

            Case Keys.Home Or Keys.Control

                Me.GoTo(bsDataGrid.GoToOperation.FirstRow, 0)
                Return True

            Case Keys.Down

                Me.GoTo(bsDataGrid.GoToOperation.NextRow, 0)
                Return True

            Case Keys.PageDown

                Me.GoTo(bsDataGrid.GoToOperation.PageDown, 0)
                Return True

            Case Keys.End

                Me.GoTo(bsDataGrid.GoToOperation.LastRow, 0)
                Return True

            Case Keys.Down Or Keys.Control

                Me.GoTo(bsDataGrid.GoToOperation.NextRow, 0)
                Return True

            Case Keys.End Or Keys.Control

                Me.GoTo(bsDataGrid.GoToOperation.LastRow, 0)
                Return True

            ' Sideways movement, shifted ranges, Control+A and Alt combinations are consumed
            ' without action, so these keys do not move the current cell between columns or start
            ' a range selection.
            Case Keys.Left Or Keys.Shift

                Return True

            Case Keys.Right Or Keys.Shift

                Return True

            Case Keys.Right

                Return True

            Case Keys.Left

                Return True

            Case Keys.Left Or Keys.Control

                Return True

            Case Keys.Right Or Keys.Control

                Return True

            Case Keys.Home Or Keys.Shift

                Return True

            Case Keys.End Or Keys.Shift

                Return True

            Case Keys.Up Or Keys.Shift

                Return True

            Case Keys.Down Or Keys.Shift

                Return True

            Case Keys.PageUp Or Keys.Shift

                Return True

            Case Keys.PageDown Or Keys.Shift

                Return True

            Case Keys.Control Or Keys.A

                Return True

            Case Keys.Left Or Keys.Alt

                Return True

            Case Keys.Right Or Keys.Alt

                Return True

            Case Keys.Home Or Keys.Alt

                Return True

            Case Keys.End Or Keys.Alt

                Return True

            Case Keys.Up Or Keys.Alt

                Return True

            Case Keys.Down Or Keys.Alt

                Return True

            Case Keys.PageUp Or Keys.Alt

                Return True

            Case Keys.PageDown Or Keys.Alt

                Return True

            Case Else
                ' Keys not listed keep the DataGrid's own behaviour.
                Return MyBase.ProcessDialogKey(keyData)

        End Select

    End Function

    ' Mono's DataGrid.OnLeave ends the edit on its list manager without asking whether one is bound,
    ' and a check column's Abort there takes the current cell's bounds, row 0, which an empty list lacks.
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' Unlike OnEnter below, an unbound grid also skips the base here: the base runs only when
        ' a list with rows is bound.
        If Me.ListManager IsNot Nothing AndAlso Me.ListManager.Count > 0 Then MyBase.OnLeave(e)
    End Sub

    ' Mono's DataGrid.OnEnter starts an edit in the cell bounds of row 0, which an empty read-only list lacks.
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' An unbound grid still gets the base OnEnter; only a bound but empty list skips it.
        If Me.ListManager Is Nothing OrElse Me.ListManager.Count > 0 Then MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Records Alt and Shift for ProcessDialogChar, OnMouseDown and SelectShiftRows. The base is
    ''' not called, so the DataGrid's own KeyDown processing and the KeyDown event do not happen
    ''' through this override.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Shift Then
            Me.IsPressedShift = True
        End If

        If e.Alt Then
            Me.IsPressedAlt = True
        End If
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Each flag clears on a key release once its modifier is no longer down, whichever key was
        ' released; the base is not called here either.
        If Not e.Shift Then
            Me.IsPressedShift = False
        End If

        If Not e.Alt Then
            Me.IsPressedAlt = False
        End If
    End Sub

    Private Sub Grid_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Mono refuses a CurrentCell before the handle exists: the cell is set when the grid shows.
        If Me.IsNotCurrentCell AndAlso Me.IsHandleCreated Then
            Me.IsNotCurrentCell = False

            ' Column 1 rather than 0 keeps the current cell off the mark column; the highlight
            ' then goes to row 0.
            If Me.CurrentRowIndex >= 0 Then
                Me.CurrentCell = New DataGridCell(Me.CurrentRowIndex, 1)
                Me.SelectRow(0)
            End If
        End If
    End Sub

    ' Mono's DataGrid keeps the numbers of the rows selected in the old list (a click on a cell then failed on
    ' one past the new list's end), and makes cell (0, 0) current without raising CurrentCellChanged, so the
    ' check column stayed current: a click on row 0's box was a click on the current cell.
    Protected Overrides Sub OnDataSourceChanged(ByVal e As System.EventArgs)
        ' Reads DataGrid's non-public Hashtable "selected_rows", whose keys are row numbers,
        ' through reflection; that field must exist on the DataGrid in use.
        Dim lhSelected As Hashtable = CType(GetType(DataGrid).GetField("selected_rows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Me), Hashtable)
        ' The keys are copied into an ArrayList first because a Hashtable cannot be changed while
        ' its keys are being enumerated. Example: entries for rows 3 and 45 with a 20-row list
        ' keep 3 and drop 45; with no list manager every entry goes.
        For Each lnRow As Integer In New ArrayList(lhSelected.Keys)
            If Me.ListManager Is Nothing OrElse lnRow >= Me.ListManager.Count Then lhSelected.Remove(lnRow)
        Next
        ' The stale entries are removed before the base runs, so the base works with the trimmed
        ' table.
        MyBase.OnDataSourceChanged(e)
        ' After the base, in select mode, the current cell moves to column 1 of the current row,
        ' so CurrentCellChanged is raised for the new current cell.
        If Me.IsUseSelectMode AndAlso Me.IsHandleCreated AndAlso Me.CurrentRowIndex >= 0 Then Me.CurrentCell = New DataGridCell(Me.CurrentRowIndex, 1)
    End Sub

    ''' <summary>
    ''' After the base has painted, draws a sort arrow image over the header of the view's sort
    ''' column, found by matching each column's MappingName with the field name taken from dv.Sort.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(pe)

        Dim llAsc As Boolean
        Dim llFound As Boolean = False
        Dim lnX As Integer = 0

        If TypeOf Me.DataSource Is DataView Then
            Dim lcField As String
            Dim lc As DataGridColumnStyle
            Dim dv As DataView = CType(Me.DataSource, DataView)

            ' A length above 2 means the sort string holds at least "[", one name character and
            ' "]".
            If dv.Sort.Length > 2 Then
                ' llAsc is set for a descending sort and selects the ImSortDESC image below.
                If dv.Sort.EndsWith("DESC") Then
                    llAsc = True
                    ' Substring(1, Length - 7) drops the leading "[" and the trailing "] DESC":
                    ' "[NAME] DESC" has length 11 and gives Substring(1, 4), "NAME".
                    lcField = dv.Sort.Substring(1, dv.Sort.Length - 7).ToUpper
                Else
                    ' "[NAME]" has length 6 and gives Substring(1, 4), "NAME". A sort on several
                    ' columns yields a name no column has, and no arrow is drawn.
                    lcField = dv.Sort.Substring(1, dv.Sort.Length - 2).ToUpper
                End If

                For Each lc In Me.TableStyles(0).GridColumnStyles
                    ' Widths are summed through the matching column, so lnX ends at that column's
                    ' right edge; the constructor hides row headers, so the sum starts at the
                    ' grid's left edge.
                    lnX += lc.Width
                    If lc.MappingName.ToUpper = lcField Then
                        llFound = True
                        Exit For
                    End If
                Next
            End If
        End If

        If llFound Then
            ' The image is drawn 15 pixels left of that edge and 4 pixels down from the top of the
            ' grid.
            lnX = lnX - 15
            If llAsc Then
                pe.Graphics.DrawImage(Main.IC.ImSortDESC, lnX, 4)
            Else
                pe.Graphics.DrawImage(Main.IC.ImSortASC, lnX, 4)
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Makes the grid read-only and adds the one table style, without row headers, that
    ''' TableStyles(0) refers to everywhere else; Me.TableStyles here is the shadowing wrapper,
    ''' whose Add passes straight to the base.
    ''' </summary>
    Sub New()
        MyBase.New()
        Me.ReadOnly = True

        Dim ts As New DataGridTableStyle
        ts.RowHeadersVisible = False

        Me.TableStyles.Add(ts)
        Me.BackgroundColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Second half of the mark toggle: GridMouseDown recorded whether the press hit column 0, and
    ''' the click then flips the current row's "_SELECT" and moves the current cell to column 1. The
    ''' flag is cleared after each click in select mode, so a later click needs its own press in
    ''' column 0.
    ''' </summary>
    Private Sub GridClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        If Me.IsUseSelectMode Then
            If Me.IsClickInFirstColumn AndAlso Me.CurrentRowIndex >= 0 Then
                Dim dv As DataView

                dv = DirectCast(Me.DataSource, DataView)
                dv.Item(Me.CurrentRowIndex).Row.Item("_SELECT") = _
                    Not CBool(dv.Item(Me.CurrentRowIndex).Row.Item("_SELECT"))
                ' Column 1 keeps the mark column from staying current.
                Me.CurrentCell = New DataGridCell(Me.CurrentRowIndex, 1)
                Me.IsLastCheckAsSelectAll = False
                dv = Nothing
            End If
            Me.IsClickInFirstColumn = False
        End If
    End Sub

    Private Sub GridMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Me.IsUseSelectMode Then
            ' A press counts as a column-0 click only when it lands on a cell; headers and empty
            ' space clear the flag.
            Dim hti As HitTestInfo = Me.HitTest(e.X, e.Y)

            If hti.Type = HitTestType.Cell Then
                Me.IsClickInFirstColumn = (hti.Column = 0)
            Else
                Me.IsClickInFirstColumn = False
            End If

            ' Any press in select mode forgets that the last CheckAll marked everything.
            Me.IsLastCheckAsSelectAll = False
        End If
    End Sub

    ''' <summary>
    ''' When a read-only cell becomes current, its row is highlighted through SelectRow, and the
    ''' guard stops the CurrentCellChanged that SelectRow's index change may raise from re-entering.
    ''' In select mode a current cell in column 0 is moved to column 1 of the same row; that move
    ''' raises the event once more, now on column 1, which ends the chain.
    ''' </summary>
    Private Sub GridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CurrentCellChanged

        If Not Me.bIsProcessingCell Then
            Me.bIsProcessingCell = True

            If Me.IsCellReadOnly(Me.CurrentCell) Then
                Me.SelectRow(Me.CurrentCell.RowNumber)
            End If

            Me.bIsProcessingCell = False

        End If

        If Me.IsUseSelectMode Then
            If Me.CurrentCell.ColumnNumber = 0 Then
                Me.CurrentCell = New DataGridCell(Me.CurrentCell.RowNumber, 1)
                Me.IsLastCheckAsSelectAll = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats GridClick's toggle for the double-click event, under the same flag from
    ''' GridMouseDown.
    ''' </summary>
    Private Sub GridDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        If Me.IsUseSelectMode Then
            If Me.IsClickInFirstColumn AndAlso Me.CurrentRowIndex >= 0 Then
                Dim dv As DataView

                dv = DirectCast(Me.DataSource, DataView)
                dv.Item(Me.CurrentRowIndex).Row.Item("_SELECT") = _
                    Not CBool(dv.Item(Me.CurrentRowIndex).Row.Item("_SELECT"))
                Me.CurrentCell = New DataGridCell(Me.CurrentRowIndex, 1)
                Me.IsLastCheckAsSelectAll = False
                dv = Nothing
            End If
            Me.IsClickInFirstColumn = False
        End If
    End Sub

    ''' <summary>
    ''' In select mode Space flips the current row's mark; only the mark cell in column 0 is
    ''' invalidated, and Handled keeps the grid from treating Space as input.
    ''' </summary>
    Private Sub GridKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Me.IsUseSelectMode AndAlso e.KeyChar = " "c AndAlso Me.CurrentRowIndex >= 0 Then
            Dim dv As DataView

            dv = DirectCast(Me.DataSource, DataView)
            dv.Item(Me.CurrentRowIndex).Row.Item("_SELECT") = _
                Not CBool(dv.Item(Me.CurrentRowIndex).Row.Item("_SELECT"))
            Me.IsLastCheckAsSelectAll = False
            dv = Nothing
            ' Mono's DataGrid redraws a changed row only while its list manager edits one.
            Me.Invalidate(Me.GetCellBounds(Me.CurrentRowIndex, 0))

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Empties the search state and unbinds the data source when the grid is disposed.
    ''' </summary>
    Private Sub bsDataGrid_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.SearchText = Nothing
        Me.SearchTime = Date.MinValue
        Me.DataSource = Nothing
        Dim ts As DataGridTableStyle = Me.TableStyles(0)
    End Sub

    ''' <summary>
    ''' Targets for GoTo; only SpecificRow uses the row number argument, and every other member
    ''' resolves to SpecificRow.
    ''' </summary>
    Public Enum GoToOperation
        FirstRow
        LastRow
        PrevRow
        NextRow
        PageUp
        PageDown
        SpecificRow
    End Enum

#Region "Interface iBsGridColumn"

    ''' <summary>
    ''' Common face of the nested column styles: ResizeColumns reads the width limits through it,
    ''' and bsBrowseInfo stores columns as it. The implementations here return 0 for both limits
    ''' while hidden.
    ''' </summary>
    Public Interface iBsGridColumn

        ''' <summary>
        ''' Returns the column style object itself, so it can be added to a table style.
        ''' </summary>
        ReadOnly Property DataGridColumn() As DataGridColumnStyle

        Property MinWidth() As Integer

        Property MaxWidth() As Integer

        Property Visible() As Boolean

    End Interface


#End Region

#Region "Class bsTextColumn"

    ''' <summary>
    ''' Text column whose header marks right alignment: for a right-aligned column the base
    ''' HeaderText carries a trailing " '" that this class's HeaderText adds on write and strips on
    ''' read. Width limits and visibility follow iBsGridColumn, and a read-only column does not open
    ''' the base text box on Edit.
    ''' </summary>
    Public Class bsTextColumn : Inherits DataGridTextBoxColumn : Implements bsDataGrid.iBsGridColumn

        ''' <summary>
        ''' Unset limits default to 60 pixels, so such a column stays at 60 in ResizeColumns.
        ''' </summary>
        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String
        Private _Alignment As HorizontalAlignment

        Private SelectedRow As Integer = -1

        ''' <summary>
        ''' Declared Overloads, this hides rather than overrides the base HeaderText: only code
        ''' holding a bsTextColumn reference gets the stripped text, while the grid and
        ''' DataGridColumnStyle references see the base text with its marker. Example: "Amount" set
        ''' on a right-aligned column is stored as "Amount '" and read back as "Amount".
        ''' </summary>
        Public Overloads Property HeaderText() As String
            Get
                If Me._visible Then
                    If Me.Alignment = HorizontalAlignment.Right Then
                        If MyBase.HeaderText.EndsWith(" '") Then
                            Return MyBase.HeaderText.Substring(0, MyBase.HeaderText.Length - 2)
                        Else
                            Return MyBase.HeaderText
                        End If
                    Else
                        Return MyBase.HeaderText
                    End If
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If Me.Alignment = HorizontalAlignment.Right Then
                    MyBase.HeaderText = value & " '"
                Else
                    MyBase.HeaderText = value
                End If
                ' Kept as set, so Visible can put it back after hiding.
                Me._headertext = MyBase.HeaderText
            End Set
        End Property

        ''' <summary>
        ''' Reads 0 while hidden, so ResizeColumns shrinks the column to width 0; the stored limit
        ''' comes back once the column is shown again.
        ''' </summary>
        Public Property MaxWidth() As Integer Implements bsDataGrid.iBsGridColumn.MaxWidth
            Get
                If Me._visible Then
                    Return Me._maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._maxwidth = value

            End Set
        End Property

        Public Property MinWidth() As Integer Implements bsDataGrid.iBsGridColumn.MinWidth
            Get
                If Me._visible Then
                    Return Me._minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._minwidth = value
            End Set
        End Property

        Public Property Visible() As Boolean Implements bsDataGrid.iBsGridColumn.Visible
            Get
                Return Me._visible
            End Get
            Set(ByVal value As Boolean)
                ' Hiding blanks the base header; showing restores the text last set, marker
                ' included, from _headertext.
                Me._visible = value
                If Me._visible Then
                    MyBase.HeaderText = Me._headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements bsDataGrid.iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Only a column that is not read-only reaches the base editor; for a read-only column the
        ''' edit request shows no text box.
        ''' </summary>
        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal lreadOnly As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            If Me.ReadOnly Then
                If Me.SelectedRow > -1 And Me.SelectedRow < source.List.Count + 1 AndAlso Me.SelectedRow <> rowNum Then
                    Me.DataGridTableStyle.DataGrid.UnSelect(Me.SelectedRow)
                    Me.SelectedRow = rowNum
                    Me.DataGridTableStyle.DataGrid.Select(Me.SelectedRow)
                End If
            Else
                MyBase.Edit(source, rowNum, bounds, lreadOnly, instantText, cellIsVisible)
            End If
        End Sub

        Public Overrides Property Alignment() As HorizontalAlignment
            Get
                Return MyBase.Alignment
            End Get
            Set(ByVal Value As HorizontalAlignment)
                ' The header is read under the old alignment, marker stripped, and written again
                ' under the new one, so the marker follows the alignment: switching "Amount" from
                ' Right to Left turns the base text from "Amount '" into "Amount".
                Dim ltext As String = Me.HeaderText

                MyBase.Alignment = Value
                Me.HeaderText = ltext
            End Set

        End Property

    End Class

#End Region

#Region "Class bsDateColumn"

    ''' <summary>
    ''' Same header marker, width limits, visibility and read-only edit rule as bsTextColumn, for
    ''' date cells; bsDataGrid.AddDateColumn sets its Format, bsBrowseInfo.AddDateColumn does not.
    ''' </summary>
    Public Class bsDateColumn : Inherits DataGridTextBoxColumn : Implements bsDataGrid.iBsGridColumn

        Private _MaxWidth As Integer = 60
        Private _MinWidth As Integer = 60
        Private _Visible As Boolean = True
        Private _HeaderText As String
        Private _Alignment As HorizontalAlignment

        Private SelectedRow As Integer = -1

        Public Overloads Property HeaderText() As String
            Get
                If Me._Visible Then
                    If Me.Alignment = HorizontalAlignment.Right Then
                        If MyBase.HeaderText.EndsWith(" '") Then
                            Return MyBase.HeaderText.Substring(0, MyBase.HeaderText.Length - 2)
                        Else
                            Return MyBase.HeaderText
                        End If
                    Else
                        Return MyBase.HeaderText
                    End If
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If Me.Alignment = HorizontalAlignment.Right Then
                    MyBase.HeaderText = value & " '"
                Else
                    MyBase.HeaderText = value
                End If
                ' Kept as set, so Visible can put it back after hiding.
                Me._HeaderText = MyBase.HeaderText
            End Set
        End Property

        Public Property MaxWidth() As Integer Implements bsDataGrid.iBsGridColumn.MaxWidth
            Get
                If Me._Visible Then
                    Return Me._MaxWidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._MaxWidth = value
            End Set
        End Property

        Public Property MinWidth() As Integer Implements bsDataGrid.iBsGridColumn.MinWidth
            Get
                If Me._Visible Then
                    Return Me._MinWidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._MinWidth = value
            End Set
        End Property

        Public Property Visible() As Boolean Implements bsDataGrid.iBsGridColumn.Visible
            Get
                Return Me._Visible
            End Get
            Set(ByVal value As Boolean)
                Me._Visible = value
                If Me._Visible Then
                    MyBase.HeaderText = Me._HeaderText
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements bsDataGrid.iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property

        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal lreadOnly As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            If Me.ReadOnly Then
                If Me.SelectedRow > -1 And Me.SelectedRow < source.List.Count + 1 AndAlso Me.SelectedRow <> rowNum Then
                    Me.DataGridTableStyle.DataGrid.UnSelect(Me.SelectedRow)
                    Me.SelectedRow = rowNum
                    Me.DataGridTableStyle.DataGrid.Select(Me.SelectedRow)

                End If
            Else
                MyBase.Edit(source, rowNum, bounds, lreadOnly, instantText, cellIsVisible)
            End If
        End Sub

        Public Overrides Property Alignment() As HorizontalAlignment
            Get
                Return MyBase.Alignment
            End Get
            Set(ByVal Value As HorizontalAlignment)
                Dim ltext As String = Me.HeaderText

                MyBase.Alignment = Value
                Me.HeaderText = ltext
            End Set

        End Property

    End Class

#End Region

#Region "Class bsIntegerColumn"

    ''' <summary>
    ''' Integer column with the same width limits, visibility and read-only edit rule as
    ''' bsTextColumn; its HeaderText writes the text unchanged under either alignment but still
    ''' strips a trailing " '" when read on a right-aligned column.
    ''' </summary>
    Public Class bsIntegerColumn : Inherits DataGridTextBoxColumn : Implements bsDataGrid.iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        Private SelectedRow As Integer = -1

        Public Overloads Property HeaderText() As String
            Get
                If Me._visible Then
                    If Me.Alignment = HorizontalAlignment.Right Then
                        If MyBase.HeaderText.EndsWith(" '") Then
                            Return MyBase.HeaderText.Substring(0, MyBase.HeaderText.Length - 2)
                        Else
                            Return MyBase.HeaderText
                        End If
                    Else
                        Return MyBase.HeaderText
                    End If
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                ' Both branches store the value as given, so no marker is added here.
                If Me.Alignment = HorizontalAlignment.Right Then
                    MyBase.HeaderText = value
                Else
                    MyBase.HeaderText = value
                End If
                ' Kept as set, so Visible can put it back after hiding.
                Me._headertext = MyBase.HeaderText
            End Set
        End Property

        Public Property MaxWidth() As Integer Implements bsDataGrid.iBsGridColumn.MaxWidth
            Get
                If Me._visible Then
                    Return Me._maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._maxwidth = value
            End Set
        End Property

        Public Property MinWidth() As Integer Implements bsDataGrid.iBsGridColumn.MinWidth
            Get
                If Me._visible Then
                    Return Me._minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._minwidth = value
            End Set
        End Property

        Public Property Visible() As Boolean Implements bsDataGrid.iBsGridColumn.Visible
            Get
                Return Me._visible
            End Get
            Set(ByVal value As Boolean)
                Me._visible = value
                If Me._visible Then
                    MyBase.HeaderText = Me._headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements bsDataGrid.iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property


        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal lreadOnly As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            If Me.ReadOnly Then
                If Me.SelectedRow > -1 And Me.SelectedRow < source.List.Count + 1 AndAlso Me.SelectedRow <> rowNum Then
                    Me.DataGridTableStyle.DataGrid.UnSelect(Me.SelectedRow)
                    Me.SelectedRow = rowNum
                    Me.DataGridTableStyle.DataGrid.Select(Me.SelectedRow)
                End If
            Else
                MyBase.Edit(source, rowNum, bounds, lreadOnly, instantText, cellIsVisible)
            End If
        End Sub

        Public Overrides Property Alignment() As HorizontalAlignment
            Get
                Return MyBase.Alignment
            End Get
            Set(ByVal Value As HorizontalAlignment)
                Dim ltext As String = Me.HeaderText

                MyBase.Alignment = Value
                Me.HeaderText = ltext
            End Set

        End Property

    End Class

#End Region

#Region "Class bsBoolColumn"

    ''' <summary>
    ''' Check-box column with width limits and visibility; its header carries no alignment marker,
    ''' and _headertext keeps the caption for Visible to restore.
    ''' </summary>
    Public Class bsBoolColumn : Inherits DataGridBoolColumn : Implements bsDataGrid.iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        Public Overloads Property HeaderText() As String
            Get
                If Me._visible Then
                    Return MyBase.HeaderText

                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                Me._headertext = value
                MyBase.HeaderText = value
            End Set
        End Property

        Public Property MaxWidth() As Integer Implements bsDataGrid.iBsGridColumn.MaxWidth
            Get
                If Me._visible Then
                    Return Me._maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._maxwidth = value
            End Set
        End Property

        Public Property MinWidth() As Integer Implements bsDataGrid.iBsGridColumn.MinWidth
            Get
                If Me._visible Then
                    Return Me._minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._minwidth = value
            End Set
        End Property

        Public Property Visible() As Boolean Implements bsDataGrid.iBsGridColumn.Visible
            Get
                Return Me._visible
            End Get
            Set(ByVal value As Boolean)
                Me._visible = value
                If Me._visible Then
                    MyBase.HeaderText = Me._headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements bsDataGrid.iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property

    End Class

#End Region

#Region "Class bsBrowseInfo"

    ''' <summary>
    ''' Ordered list of columns prepared before binding; the grid's InitializeColumns copies them
    ''' into its table style in the order added. Each Add method builds, configures and stores a
    ''' column, then returns it so the caller can adjust it further, for example hide it.
    ''' </summary>
    Public Class bsBrowseInfo

        Private ci() As bsDataGrid.iBsGridColumn
        Public IsSelected As Boolean = False

        ''' <summary>
        ''' Lookup by position in insertion order; an index outside the array throws as any array
        ''' access does.
        ''' </summary>
        Default Public ReadOnly Property Columns(ByVal index As Integer) As bsDataGrid.iBsGridColumn
            Get
                Return ci(index)
            End Get
        End Property

        ''' <summary>
        ''' Compares MappingName case-insensitively and returns the first match, or Nothing when no
        ''' column maps that field, so callers need a Nothing check.
        ''' </summary>
        Default Public ReadOnly Property Columns(ByVal columnname As String) As bsDataGrid.iBsGridColumn
            Get
                Dim ln, lnr As Integer
                lnr = -1

                For ln = 0 To Me.ci.Length - 1
                    If Me.ci(ln).DataGridColumn.MappingName.ToUpper.Equals(columnname.ToUpper) Then
                        lnr = ln
                        Exit For
                    End If
                Next

                If lnr >= 0 Then
                    Return Me.ci(lnr)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public ReadOnly Property ColumnCount() As Integer
            Get
                Return ci.Length
            End Get
        End Property

        ''' <summary>
        ''' Grows the array by exactly one per column by copying into a new array. Example: with 3
        ''' columns, oldci is declared with upper bound 3, giving 4 slots; the 3 old entries are
        ''' copied and the new column lands at index 3.
        ''' </summary>
        Public Sub AddColumn(ByRef column As bsDataGrid.iBsGridColumn)
            If ci Is Nothing Then
                ' ReDim ci(0) creates one slot, index 0, for the first column.
                ReDim ci(0)
            Else
                Dim oldci(ci.Length) As bsDataGrid.iBsGridColumn

                Array.Copy(ci, oldci, ci.Length)
                ci = oldci
            End If

            Me.ci(ci.Length - 1) = column
        End Sub

        Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer) As bsDataGrid.iBsGridColumn
            ' Read-only text column ranging from minwidth to maxwidth.
            Return AddTextColumn(cField, cCaption, minwidth, maxwidth, True)
        End Function

        Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer) As bsDataGrid.iBsGridColumn
            ' Read-only text column of one width, used as both limits.
            Return AddTextColumn(cField, cCaption, minwidth, minwidth, True)
        End Function

        Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal nAlignment As System.Windows.Forms.HorizontalAlignment) As bsDataGrid.iBsGridColumn
            Dim gc As New bsTextColumn
            gc.MappingName = cField
            gc.HeaderText = cCaption
            gc.Width = minwidth
            gc.MaxWidth = maxwidth
            gc.MinWidth = minwidth
            ' Always read-only, with Alignment set after HeaderText so that the header marker
            ' matches the alignment.
            gc.ReadOnly = True
            gc.Alignment = nAlignment

            Dim column As bsDataGrid.iBsGridColumn = gc
            Me.AddColumn(column)
            Return gc
        End Function

        Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean) As bsDataGrid.iBsGridColumn
            Dim gc As New bsTextColumn

            gc.MappingName = cField
            gc.HeaderText = cCaption
            gc.Width = minwidth
            gc.MaxWidth = maxwidth
            gc.MinWidth = minwidth
            gc.ReadOnly = lReadOnly

            Dim column As bsDataGrid.iBsGridColumn = gc
            Me.AddColumn(column)
            Return gc
        End Function

        Public Function AddDateColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer) As bsDataGrid.iBsGridColumn
            ' Read-only date column of one width; no Format is set here, unlike the grid's own
            ' AddDateColumn.
            Return AddDateColumn(cField, cCaption, minwidth, minwidth, True)
        End Function

        Public Function AddDateColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean) As bsDataGrid.iBsGridColumn
            Dim gc As New bsDateColumn

            gc.MappingName = cField
            gc.HeaderText = cCaption
            gc.Width = minwidth
            gc.MaxWidth = maxwidth
            gc.MinWidth = minwidth
            gc.ReadOnly = lReadOnly

            Dim column As bsDataGrid.iBsGridColumn = gc
            Me.AddColumn(column)
            Return gc
        End Function

        Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer) As bsDataGrid.iBsGridColumn
            ' Read-only check column of one width.
            Return AddBoolColumn(cField, cCaption, width, width, True)
        End Function

        Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer) As bsDataGrid.iBsGridColumn
            Return AddBoolColumn(cField, cCaption, minwidth, maxwidth, True)
        End Function

        Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean) As bsDataGrid.iBsGridColumn
            Dim gc As New bsBoolColumn

            gc.MappingName = cField
            gc.HeaderText = cCaption
            gc.Width = minwidth
            gc.MaxWidth = maxwidth
            gc.MinWidth = minwidth
            gc.ReadOnly = lReadOnly
            gc.Alignment = HorizontalAlignment.Center
            gc.AllowNull = False

            Dim column As bsDataGrid.iBsGridColumn = gc
            Me.AddColumn(column)
            Return gc
        End Function

        Public Function AddTimePickerColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean) As bsDataGrid.iBsGridColumn
            Dim gc As New bsTimePickerColumn

            gc.MappingName = cField
            gc.HeaderText = cCaption
            gc.Width = minwidth
            gc.MaxWidth = maxwidth
            gc.MinWidth = minwidth
            gc.ReadOnly = lReadOnly
            gc.Alignment = HorizontalAlignment.Center

            Dim column As bsDataGrid.iBsGridColumn = gc
            Me.AddColumn(column)
            Return gc
        End Function

    End Class

#End Region

#Region "Class bsTimePickerColumn"

    ''' <summary>
    ''' Column that edits dates with one DateTimePicker laid over the cell being edited and draws
    ''' the other cells as short-date text. The picker stays hidden until Edit, tracks user changes
    ''' through ValueChanged, and Commit writes its value back only when a change was made since
    ''' editing began.
    ''' </summary>
    Public Class bsTimePickerColumn
        Inherits DataGridColumnStyle : Implements bsDataGrid.iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        ''' <summary>
        ''' One picker per column, reused for whichever row is edited; SetDataGridInColumn makes it
        ''' a child of the grid.
        ''' </summary>
        Private timePicker As New DateTimePicker
        ''' <summary>
        ''' True once the user changes the picker during an edit; Commit writes only then.
        ''' </summary>
        Private isEditing As Boolean

        Public Overloads Property HeaderText() As String
            Get
                If Me._visible Then
                    Return MyBase.HeaderText
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                Me._headertext = value
                MyBase.HeaderText = value
            End Set
        End Property

        Public Property MaxWidth() As Integer Implements bsDataGrid.iBsGridColumn.MaxWidth
            Get
                If Me._visible Then
                    Return Me._maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._maxwidth = value
            End Set
        End Property

        Public Property MinWidth() As Integer Implements bsDataGrid.iBsGridColumn.MinWidth
            Get
                If Me._visible Then
                    Return Me._minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._minwidth = value
            End Set
        End Property

        Public Property Visible() As Boolean Implements bsDataGrid.iBsGridColumn.Visible
            Get
                Return Me._visible
            End Get
            Set(ByVal value As Boolean)
                Me._visible = value
                If Me._visible Then
                    MyBase.HeaderText = Me._headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements bsDataGrid.iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property


        Sub New()
            Me.timePicker.Visible = False
        End Sub

        Protected Overrides Sub Abort(ByVal rowNum As Integer)
            Me.isEditing = False
            ' Detaching ValueChanged ends edit tracking, so later changes to the picker's value do
            ' not mark the column as edited.
            RemoveHandler Me.timePicker.ValueChanged, AddressOf Me.TimePickerValueChanged
            Me.Invalidate()
        End Sub

        Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
            ' Empty bounds take the picker off the cell without changing Visible.
            Me.timePicker.Bounds = Rectangle.Empty
            RemoveHandler Me.timePicker.ValueChanged, AddressOf Me.TimePickerValueChanged
            ' No change since Edit means nothing to write, and True reports success.
            If Not Me.isEditing Then
                Return True
            End If
            Me.isEditing = False

            ' An exception from the write is swallowed, and the method returns True either way.
            Try
                Dim val As DateTime = Me.timePicker.Value
                Me.SetColumnValueAtRow(dataSource, rowNum, val)
            Catch
            End Try

            Me.Invalidate()
            Return True

        End Function

        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            ' Read-only columns show no picker.
            If Me.ReadOnly Then
                Return
            End If

            Dim showNewTime As DateTime
            showNewTime = CDate(Me.GetColumnValueAtRow(source, rowNum))
            ' The handler is detached before Value is assigned, so loading the cell's own value is
            ' not taken for a user change; it is attached again only once the picker shows.
            RemoveHandler Me.timePicker.ValueChanged, AddressOf Me.TimePickerValueChanged

            If cellIsVisible Then
                ' The picker sits 2 pixels inside each edge of the cell: a 100 by 24 cell gives a
                ' 96 by 20 picker at (X + 2, Y + 2).
                Me.timePicker.Bounds = New Rectangle(bounds.X + 2, bounds.Y + 2, bounds.Width - 4, bounds.Height - 4)
                Me.timePicker.Value = showNewTime
                Me.timePicker.Visible = True
                AddHandler Me.timePicker.ValueChanged, AddressOf Me.TimePickerValueChanged
            Else
                Me.timePicker.Value = showNewTime
                Me.timePicker.Visible = False
            End If

            If Me.timePicker.Visible Then
                ' Invalidating the cell's bounds makes the grid repaint that cell.
                Me.DataGridTableStyle.DataGrid.Invalidate(bounds)
            End If
        End Sub

        Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
            ' The preferred width is a fixed 100 pixels; heights add 4 to the picker's own,
            ' matching the 2-pixel inset on each side that Edit uses.
            Return New Size(100, Me.timePicker.PreferredHeight + 4)
        End Function

        Protected Overrides Function GetMinimumHeight() As Integer
            Return Me.timePicker.PreferredHeight + 4
        End Function

        Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
            Return Me.timePicker.PreferredHeight + 4
        End Function

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
            ' The shorter Paint overloads fall through to the full one with a red background brush
            ' and a blue text brush.
            Me.Paint(g, bounds, source, rowNum, False)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
            Me.Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

            Dim showNewTime As DateTime
            showNewTime = CDate(Me.GetColumnValueAtRow(source, rowNum))

            Dim rect As Rectangle = bounds
            ' The cell is filled with the background brush, then the date is drawn in the short
            ' date pattern "d", 2 pixels below the top edge.
            g.FillRectangle(backBrush, rect)
            rect.Offset(0, 2)
            rect.Height -= 2
            g.DrawString(showNewTime.ToString("d"), Me.DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom))
        End Sub

        Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
            ' The picker moves with the column: it is removed from its old parent and added to the
            ' new grid's Controls; a Nothing grid leaves it without a parent.
            MyBase.SetDataGridInColumn(value)

            If Me.timePicker.Parent IsNot Nothing Then
                Me.timePicker.Parent.Controls.Remove(Me.timePicker)
            End If
            If value IsNot Nothing Then
                value.Controls.Add(Me.timePicker)
            End If
        End Sub

        Private Sub TimePickerValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' A change while the handler is attached marks the edit and tells the grid through
            ' ColumnStartedEditing that this column is now editing.
            Me.isEditing = True
            MyBase.ColumnStartedEditing(Me.timePicker)
        End Sub

    End Class

#End Region

#Region "Class bsComboBoxColumn"

    ''' <summary>
    ''' Column that edits integer ids through a caller-supplied bsCombo laid over the current cell
    ''' and draws the other cells as the text the combo gives for each id. The combo's ValueChanged
    ''' writes the chosen id straight into the grid's current row through ComboValueChanged.
    ''' </summary>
    Public Class bsComboBoxColumn
        Inherits DataGridColumnStyle : Implements bsDataGrid.iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        ''' <summary>
        ''' Editor control, hooked and hidden in the constructor and moved into the grid by
        ''' SetDataGridInColumn.
        ''' </summary>
        Private cmCombo As bsCombo
        Private isEditing As Boolean

        ''' <summary>
        ''' Gets and sets the column header text.
        ''' </summary>
        Public Overloads Property HeaderText() As String
            Get
                If Me._visible Then
                    Return MyBase.HeaderText
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                Me._headertext = value
                MyBase.HeaderText = value
            End Set
        End Property

        Public Property MaxWidth() As Integer Implements bsDataGrid.iBsGridColumn.MaxWidth
            Get
                If Me._visible Then
                    Return Me._maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._maxwidth = value
            End Set
        End Property

        Public Property MinWidth() As Integer Implements bsDataGrid.iBsGridColumn.MinWidth
            Get
                If Me._visible Then
                    Return Me._minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                Me._minwidth = value
            End Set
        End Property

        Public Property Visible() As Boolean Implements bsDataGrid.iBsGridColumn.Visible
            Get
                Return Me._visible
            End Get
            Set(ByVal value As Boolean)
                Me._visible = value
                If Me._visible Then
                    MyBase.HeaderText = Me._headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements bsDataGrid.iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property


        Public Sub New(ByVal cmCombo As bsCombo)
            MyBase.New()
            Me.cmCombo = cmCombo
            ' The handler stays attached for the column's lifetime, so each ValueChanged the combo
            ' raises writes to the grid's current row.
            AddHandler cmCombo.ValueChanged, AddressOf ComboValueChanged

            Me.cmCombo.Visible = False
        End Sub

        Protected Overrides Sub Abort(ByVal rowNum As Integer)
            Me.isEditing = False
            Me.Invalidate()
        End Sub

        Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
            ' Empty bounds take the combo off the cell.
            Me.cmCombo.Bounds = Rectangle.Empty
            If Not Me.isEditing Then
                Return True
            End If
            Me.isEditing = False

            Try
                Dim val As Integer = Me.cmCombo.Value
                Me.SetColumnValueAtRow(dataSource, rowNum, val)
            Catch
            End Try

            Me.Invalidate()

            Return True
        End Function

        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            If Me.ReadOnly Then
                Return
            End If

            Dim showChecked As Integer
            Dim cellValue As Object = Me.GetColumnValueAtRow(source, rowNum)
            ' A null cell shows and edits as the combo's empty id, as a new row's 0 does.
            showChecked = If(IsDBNull(cellValue), Main.C_ID_EMPTY, CInt(cellValue))

            If cellIsVisible Then
                ' Unlike the time picker, the combo covers the whole cell with no inset.
                Me.cmCombo.Bounds = New Rectangle(bounds.X + 0, bounds.Y + 0, bounds.Width - 0, bounds.Height - 0)
                Me.cmCombo.Value = showChecked
                Me.cmCombo.Visible = True
                ' ColumnStartedEditing is called as soon as the combo shows, telling the grid that
                ' this column is editing.
                MyBase.ColumnStartedEditing(Me.cmCombo)
            Else
                Me.cmCombo.Value = showChecked
                Me.cmCombo.Visible = False
            End If

            If Me.cmCombo.Visible Then
                Me.DataGridTableStyle.DataGrid.Invalidate(bounds)
            End If
        End Sub

        Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
            ' The width comes from MinWidth, so a hidden column prefers width 0; heights follow
            ' the combo's PreferredHeight.
            Return New Size(Me.MinWidth, Me.cmCombo.PreferredHeight)
        End Function


        Protected Overrides Function GetMinimumHeight() As Integer
            Return Me.cmCombo.PreferredHeight
        End Function


        Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
            Return Me.cmCombo.PreferredHeight
        End Function


        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)

            Me.Paint(g, bounds, source, rowNum, False)
        End Sub


        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)

            Me.Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
        End Sub


        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

            Dim showChecked As Integer
            Dim cellValue As Object = Me.GetColumnValueAtRow(source, rowNum)
            ' A DBNull cell is drawn as the text for Main.C_ID_EMPTY, the same id Edit loads for
            ' it.
            showChecked = If(IsDBNull(cellValue), Main.C_ID_EMPTY, CInt(cellValue))

            Dim rect As Rectangle = bounds
            g.FillRectangle(backBrush, rect)
            rect.Offset(0, 2)
            rect.Height -= 2
            ' The text starts 3 pixels in from the left and 2 down, and NoWrap keeps it on one
            ' line inside the cell.
            g.DrawString(Me.cmCombo.GetTextById(showChecked), Me.DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(rect.X + 3, rect.Y, rect.Right, rect.Bottom), New StringFormat(StringFormatFlags.NoWrap))
        End Sub


        Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
            MyBase.SetDataGridInColumn(value)

            If Me.cmCombo.Parent IsNot Nothing Then
                Me.cmCombo.Parent.Controls.Remove(Me.cmCombo)
            End If
            If value IsNot Nothing Then
                value.Controls.Add(Me.cmCombo)
            End If
        End Sub


        ''' <summary>
        ''' Pushes the combo's id into the grid: the column's own index is found by identity among
        ''' its table style's columns, then the grid's indexer writes that cell of the current row.
        ''' Example: as the third style, columnNum is 2 and the value goes to Item(CurrentRowIndex,
        ''' 2).
        ''' </summary>
        Private Sub ComboValueChanged()
            Dim value As Integer
            value = Me.cmCombo.Value

            ' Search for the datagridcolumn which is use for polling for
            ' editing within the datagrid.
            Dim col As DataGridColumnStyle
            Dim columnNum As Integer = 0
            For Each col In Me.DataGridTableStyle.GridColumnStyles
                If Me Is col Then
                    Exit For
                End If
                columnNum += 1
            Next

            Dim grid As DataGrid
            grid = Me.DataGridTableStyle.DataGrid
            grid.Item(grid.CurrentRowIndex, columnNum) = value
        End Sub

    End Class

#End Region


    Public Delegate Sub BoolValueChangedEventHandler(ByVal sender As Object, ByVal e As BoolValueChangedEventArgs)

End Class
