''' <summary>
''' Extends the WinForms DataGrid into a read-only browse grid that selects whole rows, with one
''' table style (TableStyles(0), created in the constructor) holding every column. Columns come from
''' the Add*Column helpers or from a bsBrowseInfo list via InitializeColumns. The custom column
''' types expose minimum and maximum widths through iBsGridColumn so that ResizeColumns can share
''' the usable width between them. Navigation keys go through GoTo, which always ends in the
''' SpecificRow case and SelectRow, while letters and digits build a timed type-ahead string that
''' FindInDataView matches against the DataView's first sort column. OnPaint marks the sorted
''' column, and the nested time-picker and combo columns each host one editing control inside the
''' grid.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class spGridReindex
    Inherits DataGrid

    ''' <summary>
    ''' Type-ahead buffer built by ProcessDialogChar; it is reset after a pause longer than 3000 ms
    ''' and by every GoTo that lands on a specific row.
    ''' </summary>
    Private searchtext As String = ""
    ''' <summary>
    ''' Time of the last character ProcessDialogChar handled; the next keystroke is compared against
    ''' it to decide whether a new search starts.
    ''' </summary>
    Private searchtime As DateTime = DateTime.Now
    ''' <summary>
    ''' Re-entrancy guard for Grid1_CurrentCellChanged, because SelectRow sets CurrentRowIndex,
    ''' which raises CurrentCellChanged again.
    ''' </summary>
    Private bIsProcessingCell As Boolean
    ''' <summary>
    ''' Row last highlighted by SelectRow, kept so it can be unselected before the next row is
    ''' selected; -1 means none yet.
    ''' </summary>
    Private prevSelectedRow As Integer = -1
    ''' <summary>
    ''' Set by OnKeyDown while Alt is held, so the next character skips the type-ahead search and
    ''' goes to the base handler.
    ''' </summary>
    Private PressedAlt As Boolean
    ''' <summary>
    ''' Read by ResizeColumns when deciding whether to leave room for the vertical scroll bar;
    ''' starts True.
    ''' </summary>
    Private IsVertScrollBarVisible As Boolean = True

    ''' <summary>
    ''' Clears the search state and detaches the data source once the grid is disposed.
    ''' </summary>
    Private Sub bsDataGrid_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        searchtext = Nothing
        searchtime = DateTime.MinValue
        Me.DataSource = Nothing
        Dim psyle As DataGridTableStyle
        psyle = Me.TableStyles(0)
    End Sub

    ''' <summary>
    ''' Every other member reads or writes TableStyles(0), so the style added here must stay first
    ''' in the collection; the grid starts read-only and that style hides row headers.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ReadOnly = True

        ' A TableStyle declaration for my DataView. 
        ' The TableStyle links the underlying DataTable to the TableStyle.
        Dim dstyle As New DataGridTableStyle
        dstyle.RowHeadersVisible = False
        Me.TableStyles.Add(dstyle)

    End Sub


    ''taken from web
    Public Sub ScrollToRow(ByVal lnRow As Integer)

        ' Rows 0 through VisibleRowCount - 2 need no scrolling, and a farther row scrolls the grid
        ' by the excess. Example: with VisibleRowCount 12 the limit is 10, so lnRow 25 sends a
        ' scroll value of 15, while lnRow 5 sends nothing.
        Dim alVisibleRows As Integer
        alVisibleRows = VisibleRowCount - 2

        If Not DataSource Is Nothing Then

            If lnRow > alVisibleRows Then
                GridVScrolled(Me, New ScrollEventArgs(ScrollEventType.LargeIncrement, lnRow - alVisibleRows))
            End If

            ' Row 0 sends a scroll event with value 0 to bring the grid back to its first row.
            If lnRow = 0 Then
                GridVScrolled(Me, New ScrollEventArgs(ScrollEventType.LargeIncrement, lnRow))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The getter hit-tests the point one pixel right of the row headers and 24 pixels down and
    ''' returns the row found there, or -1 when that point is not a cell; the setter scrolls by
    ''' sending a LargeIncrement carrying the value, and only while a data source is bound.
    ''' </summary>
    Public Overloads Property TopRowIndex() As Integer
        Get
            Dim ht As DataGrid.HitTestInfo = Me.HitTest(RowHeaderWidth + 1, 24)
            If ht.Type = DataGrid.HitTestType.Cell Then
                Return ht.Row
            Else
                Return -1
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.DataSource Is Nothing Then
                Me.GridVScrolled(Me, New ScrollEventArgs(ScrollEventType.LargeIncrement, Value))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Counts the rows of a DataView or DataTable source; any other source, or none, gives -1,
    ''' which GoTo and SelectRow then treat as having no valid row.
    ''' </summary>
    Public ReadOnly Property RowCount() As Integer
        Get
            If TypeOf Me.DataSource Is DataView Then
                Return CType(Me.DataSource, DataView).Count
            End If
            If TypeOf Me.DataSource Is DataTable Then
                Return CType(Me.DataSource, DataTable).Rows.Count
            End If

            Return -1
        End Get
    End Property


    ''' <summary>
    ''' When the new current cell lies in a read-only column, the whole row is selected instead; the
    ''' flag stops the CurrentCellChanged raised by SelectRow from running this body a second time.
    ''' </summary>
    Private Sub Grid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CurrentCellChanged
        If Me.bIsProcessingCell = False Then
            Me.bIsProcessingCell = True
            If IsCellReadOnly(Me.CurrentCell) Then
                Me.SelectRow(Me.CurrentCell.RowNumber)
            End If

            Me.bIsProcessingCell = False
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests a point and reports the ReadOnly flag of the column style under it; points outside
    ''' any cell give False.
    ''' </summary>
    Private Function IsCellReadOnly(ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim ht As DataGrid.HitTestInfo = Me.HitTest(x, y)
        If ht.Type = DataGrid.HitTestType.Cell Then
            Return Me.TableStyles(0).GridColumnStyles(ht.Column).ReadOnly
        End If
        Return False
    End Function

    ''' <summary>
    ''' Looks up the cell's column by position in TableStyles(0), so the column number must be a
    ''' valid index into that style's columns.
    ''' </summary>
    Private Function IsCellReadOnly(ByVal cell As DataGridCell) As Boolean
        Return Me.TableStyles(0).GridColumnStyles(cell.ColumnNumber).ReadOnly
    End Function

    ''' <summary>
    ''' A click on the cell that is already current is not passed to the base handler, so it changes
    ''' neither the edit state nor the selection; clicks anywhere else behave normally.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Dim ht As DataGrid.HitTestInfo = Me.HitTest(e.X, e.Y)
        If ht.Type = DataGrid.HitTestType.Cell Then
            If Me.CurrentCell.ColumnNumber = ht.Column And Me.CurrentCell.RowNumber = ht.Row Then
                Return
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Appends the list's columns to TableStyles(0) in the order they were added to bi. ColumnCount
    ''' reads the length of the list's array, so bi needs at least one column.
    ''' </summary>
    Public Sub InitializeColumns(ByRef bi As bsBrowseInfo)
        Dim i As Integer, cs As DataGridTableStyle
        cs = Me.TableStyles(0)
        For i = 0 To bi.ColumnCount - 1
            cs.GridColumnStyles.Add(bi.Columns(i).DataGridColumn)
        Next
    End Sub

    ''' <summary>
    ''' Adds a ready-built style to TableStyles(0) as it is, without the GetScrWidth conversion that
    ''' the other Add helpers apply.
    ''' </summary>
    Public Overridable Sub AddColumn(ByRef oColumnStyle As DataGridColumnStyle)
        With Me.TableStyles(0)
            .GridColumnStyles.Add(oColumnStyle)
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Single-width form: minimum and maximum are equal, so ResizeColumns never stretches this
    ''' column, and the column is read-only.
    ''' </summary>
    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal nWidth As Integer)
        AddTextColumn(cField, cCaption, nWidth, nWidth, True)
    End Sub

    ''' <summary>
    ''' Read-only text column whose width ResizeColumns may vary between the two bounds.
    ''' </summary>
    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal nMinWidth As Integer, ByVal nMaxWidth As Integer)
        AddTextColumn(cField, cCaption, nMinWidth, nMaxWidth, True)
    End Sub


    'CHANGED 02/11/2011
    Public Overridable Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim llcoltext As New bsTextColumn
        Dim ctableStyle As DataGridTableStyle

        ctableStyle = Me.TableStyles(0)
        ' Both bounds pass through GetScrWidth before they are stored, and the column starts at
        ' its minimum width until ResizeColumns runs.
        minwidth = GetScrWidth(minwidth)
        maxwidth = GetScrWidth(maxwidth)

        llcoltext.MappingName = cField
        llcoltext.HeaderText = cCaption
        llcoltext.Width = minwidth
        llcoltext.MaxWidth = maxwidth
        llcoltext.MinWidth = minwidth
        ' ReadOnly also decides what bsTextColumn.Edit does: read-only columns show no text box.
        llcoltext.ReadOnly = lReadOnly

        ctableStyle.GridColumnStyles.Add(llcoltext)

        Call llcoltext.Dispose()
        llcoltext = Nothing
        Call ctableStyle.Dispose()
    End Sub

    'changed 20110207
    Public Overridable Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer, ByVal lReadOnly As Boolean)
        ' The same value is used for both bounds, so the column keeps one width under
        ' ResizeColumns.
        AddBoolColumn(cField, cCaption, width, width, lReadOnly)
    End Sub

    'changed 20110207
    Public Overridable Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)

        Dim llColBool As New bsBoolColumn
        Dim ctableStyle As DataGridTableStyle

        ctableStyle = Me.TableStyles(0)
        ' Widths are converted with GetScrWidth here, as in AddTextColumn.
        minwidth = GetScrWidth(minwidth)
        maxwidth = GetScrWidth(maxwidth)

        llColBool.MappingName = cField
        llColBool.HeaderText = cCaption
        llColBool.Width = minwidth
        llColBool.MaxWidth = maxwidth
        llColBool.MinWidth = minwidth
        llColBool.ReadOnly = lReadOnly
        llColBool.Alignment = HorizontalAlignment.Center
        ' With AllowNull False the checkbox cycles only between checked and unchecked, with no
        ' indeterminate state.
        llColBool.AllowNull = False

        ctableStyle.GridColumnStyles.Add(llColBool)

        Call llColBool.Dispose()
        llColBool = Nothing
        Call ctableStyle.Dispose()
    End Sub

    ''' <summary>
    ''' When lReadOnly is True the column never edits: bsTimePickerColumn.Edit returns before
    ''' showing its picker.
    ''' </summary>
    Public Overridable Sub AddTimePickerColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)

        Dim llColTimePicker As New bsTimePickerColumn
        Dim ctableStyle As DataGridTableStyle

        ctableStyle = Me.TableStyles(0)
        minwidth = GetScrWidth(minwidth)
        maxwidth = GetScrWidth(maxwidth)

        llColTimePicker.MappingName = cField
        llColTimePicker.HeaderText = cCaption
        llColTimePicker.Width = minwidth
        llColTimePicker.MaxWidth = maxwidth
        llColTimePicker.MinWidth = minwidth
        llColTimePicker.ReadOnly = lReadOnly
        llColTimePicker.Alignment = HorizontalAlignment.Center

        ctableStyle.GridColumnStyles.Add(llColTimePicker)

        Call llColTimePicker.Dispose()
        llColTimePicker = Nothing
        Call ctableStyle.Dispose()

    End Sub


    Public Overridable Sub AddComboColumn(ByVal cmCombo As bsCombo, ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        ' The column's constructor subscribes to cmCombo's ValueChanged and hides the combo until
        ' a cell is edited.
        Dim llColbsComboBox As New bsComboBoxColumn(cmCombo)
        Dim ctableStyle As DataGridTableStyle

        ctableStyle = Me.TableStyles(0)
        minwidth = GetScrWidth(minwidth)
        maxwidth = GetScrWidth(maxwidth)


        llColbsComboBox.MappingName = cField
        llColbsComboBox.HeaderText = cCaption
        llColbsComboBox.Width = minwidth
        llColbsComboBox.MaxWidth = maxwidth
        llColbsComboBox.MinWidth = minwidth
        llColbsComboBox.ReadOnly = lReadOnly
        llColbsComboBox.Alignment = HorizontalAlignment.Center
        ctableStyle.GridColumnStyles.Add(llColbsComboBox)

    End Sub

    ''' <summary>
    ''' Updates the horizontal scroll bar and then refits the columns with ResizeColumns, which
    ''' keeps their total within the usable width whenever their summed minimums allow it.
    ''' </summary>
    Public Sub HideHorizScrollBar()
        Me.HorizScrollBar.Update()
        ResizeColumns()
    End Sub


    ''' <summary>
    ''' Fits the column widths to the grid's usable width in three numbered steps. It returns at
    ''' once until the grid has a parent, and layout stays suspended until _continue resumes it with
    ''' a layout pass.
    ''' </summary>
    Public Sub ResizeColumns()
        Dim cs As DataGridTableStyle
        Dim gcs As DataGridColumnStyle
        Dim ncolsWidth As Integer
        Dim ncolsMinWidth As Integer = 0
        Dim ncolsMaxWidth As Integer = 0

        If Me.Parent Is Nothing Then Exit Sub

        SuspendLayout()

        cs = Me.TableStyles(0)

        '1. calc available width
        If Me.VertScrollBar Is Nothing Then
            ncolsWidth = Me.ClientSize.Width - 4
        ElseIf IsVertScrollBarVisible Then
            If VisibleRowCount <= RowCount Then
                ncolsWidth = Me.Width - SystemInformation.VerticalScrollBarWidth - 4
            Else
                ncolsWidth = Me.ClientSize.Width - 4
            End If
        Else
            ncolsWidth = Me.ClientSize.Width - 4
        End If

        '2. sum min and max column widths
        For Each gcs In cs.GridColumnStyles
            If TypeOf gcs Is bsTextColumn Then
                ncolsMinWidth += CType(gcs, bsTextColumn).MinWidth
                ncolsMaxWidth += CType(gcs, bsTextColumn).MaxWidth
            ElseIf TypeOf gcs Is bsBoolColumn Then
                ncolsMinWidth += CType(gcs, bsBoolColumn).MinWidth
                ncolsMaxWidth += CType(gcs, bsBoolColumn).MaxWidth
            ElseIf TypeOf gcs Is iBsGridColumn Then
                ncolsMinWidth += CType(gcs, iBsGridColumn).MinWidth
                ncolsMaxWidth += CType(gcs, iBsGridColumn).MaxWidth
            Else
                ncolsMinWidth += gcs.Width
                ncolsMaxWidth += gcs.Width
            End If
        Next

        '3. determine min or max
        If ncolsWidth <= ncolsMinWidth Then
            For Each gcs In cs.GridColumnStyles
                If TypeOf gcs Is bsTextColumn Then
                    gcs.Width = CType(gcs, bsTextColumn).MinWidth
                ElseIf TypeOf gcs Is bsBoolColumn Then
                    gcs.Width = CType(gcs, bsBoolColumn).MinWidth
                ElseIf TypeOf gcs Is iBsGridColumn Then
                    gcs.Width = CType(gcs, iBsGridColumn).MinWidth
                End If
            Next
        ElseIf ncolsWidth >= ncolsMaxWidth Then
            For Each gcs In cs.GridColumnStyles
                If TypeOf gcs Is bsTextColumn Then
                    gcs.Width = CType(gcs, bsTextColumn).MaxWidth
                ElseIf TypeOf gcs Is bsBoolColumn Then
                    gcs.Width = CType(gcs, bsBoolColumn).MaxWidth
                ElseIf TypeOf gcs Is iBsGridColumn Then
                    gcs.Width = CType(gcs, iBsGridColumn).MaxWidth
                End If
            Next
        Else
            Dim nMin As Integer
            Dim nMax As Integer
            Dim nSumColsWidth As Integer = 0
            Dim P As Single = 0
            ' P is where the usable width falls between the two sums, from 0 to 1, and each column
            ' takes that share of its own range, rounded down. Example: width 300 with sums 200
            ' and 400 gives P = 0.5, so a column bounded by 60 and 100 becomes 80. The divisor is
            ' never zero here, since this branch needs the minimum sum below the width and the
            ' width below the maximum sum.
            P = CSng(ncolsWidth - ncolsMinWidth) / CSng(ncolsMaxWidth - ncolsMinWidth)
            For Each gcs In cs.GridColumnStyles
                If TypeOf gcs Is bsTextColumn Then
                    nMin = CType(gcs, bsTextColumn).MinWidth
                    nMax = CType(gcs, bsTextColumn).MaxWidth
                ElseIf TypeOf gcs Is bsBoolColumn Then
                    nMin = CType(gcs, bsBoolColumn).MinWidth
                    nMax = CType(gcs, bsBoolColumn).MaxWidth
                ElseIf TypeOf gcs Is iBsGridColumn Then
                    nMin = CType(gcs, iBsGridColumn).MinWidth
                    nMax = CType(gcs, iBsGridColumn).MaxWidth
                Else
                    nMin = gcs.Width
                    nMax = gcs.Width
                End If
                gcs.Width = nMin + CInt(System.Math.Floor((nMax - nMin) * P))
                nSumColsWidth += gcs.Width
            Next

            'make enough room for all columns to show

            Dim nOstatokWidth As Integer = ncolsWidth - nSumColsWidth
            While True
                For Each gcs In cs.GridColumnStyles
                    If nOstatokWidth <= 0 Then
                        GoTo _continue
                    End If
                    If TypeOf gcs Is bsTextColumn Then
                        nMax = CType(gcs, bsTextColumn).MaxWidth
                    ElseIf TypeOf gcs Is bsBoolColumn Then
                        nMax = CType(gcs, bsBoolColumn).MaxWidth
                    ElseIf TypeOf gcs Is iBsGridColumn Then
                        nMax = CType(gcs, iBsGridColumn).MaxWidth
                    Else
                        nMax = gcs.Width
                    End If

                    If gcs.Width < nMax Then
                        gcs.Width = gcs.Width + 1
                        nOstatokWidth = nOstatokWidth - 1
                    End If
                Next
            End While

        End If
_continue:
        ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Type-ahead lookup that works only on a DataView source whose Sort begins with a bracketed
    ''' column name, as in "[Name] DESC", and only when that column holds strings; otherwise it
    ''' returns -1. It returns the view position of the first row whose value starts with text,
    ''' ignoring case and skipping DBNull. Empty text gives 0, and no match gives -1.
    ''' </summary>
    Private Function FindInDataView(ByRef text As String) As Integer
        Dim dv As DataView, i As Integer, nret As Integer
        Dim idxCol As Integer = -1, col As DataColumn

        If TypeOf Me.DataSource Is DataView Then
            dv = CType(Me.DataSource, DataView)
        Else
            Return -1
        End If

        If dv.Count <= 0 Then Return -1
        If dv.Sort = "" Then Return -1

        ' Names are compared in upper case against the start of the sort expression, so only the
        ' first sort key is considered.
        For i = 0 To dv.Table.Columns.Count - 1
            col = dv.Table.Columns(i)
            If dv.Sort.ToUpper.StartsWith("[" + col.ColumnName.ToUpper + "]") Then
                idxCol = i
                Exit For
            End If
        Next
        If idxCol = -1 Then Return -1
        ' The type is compared by its full name, so only columns typed exactly as String qualify.
        If dv.Table.Columns(idxCol).DataType.FullName <> "System.String" Then Return -1

        nret = -1

        If text.Length = 0 Then
            nret = 0
        Else
            ' Linear scan in view order. Because the view is sorted on this column, the first hit
            ' is the first matching row in that order.
            For i = 0 To dv.Count - 1
                If Not IsDBNull(dv(i).Row(idxCol)) AndAlso CType(dv(i).Row(idxCol), String).ToUpper.StartsWith(text.ToUpper) Then
                    nret = i
                    Exit For
                End If
            Next
        End If
        Return nret
    End Function

    'added 29/12/2018
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean

        If Me.ReadOnly = False Then
            Return MyBase.ProcessDialogChar(charCode)
        End If

        ' The Alt flag lets exactly one character through before it is cleared.
        If PressedAlt = True Then
            PressedAlt = False
            Return MyBase.ProcessDialogChar(charCode)
        End If

        Dim s As String, dv As DataView, bProcessed As Boolean
        s = ""
        bProcessed = False

        If TypeOf Me.DataSource Is DataView Then
            dv = CType(Me.DataSource, DataView)
        Else
            Return MyBase.ProcessDialogChar(charCode)
        End If

        Dim dtnow As DateTime = DateTime.Now

        ' A gap of more than 3000 ms starts a fresh search. Example: typing S then M within three
        ' seconds searches for SM, while a longer pause before M searches for M alone.
        If dtnow.Subtract(searchtime).TotalMilliseconds > 3000 Then
            searchtext = ""
        End If
        searchtime = dtnow

        If Char.IsLetterOrDigit(charCode) Then
            s = searchtext + CType(charCode, String)
            bProcessed = True
        ElseIf Asc(charCode) = 8 Then       'backspace
            ' Backspace on an empty buffer searches for the empty string, which FindInDataView
            ' answers with row 0.
            If searchtext.Length > 0 Then
                s = searchtext.Substring(0, searchtext.Length - 1)
            Else
                s = ""
            End If

            bProcessed = True
        End If

        ' The buffer keeps the new text only when it matches a row, so a keystroke that matches
        ' nothing is dropped and the earlier text remains. Handled characters return False without
        ' calling the base handler.
        If bProcessed = True Then
            Dim nret As Integer
            nret = FindInDataView(s)
            If nret >= 0 Then
                Me.UnSelect(Me.CurrentRowIndex)
                Me.CurrentRowIndex = nret
                Me.Select(nret)
                searchtext = s
            End If
            Return False
        End If

        Return MyBase.ProcessDialogChar(charCode)
    End Function


    'added 29/12/2018
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If Me.ReadOnly = False Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        'Ctrl+Shift
        If ((keyData And Keys.Shift) = Keys.Shift) And ((keyData And Keys.Control) = Keys.Control) Then
            Return True
        End If

        Select Case keyData
            ' Enter returns False without calling the base dialog-key handling.
            Case Keys.Enter
                Return False

            'CMD-BUG KeyData when combined Alt
            'http://www.dotnet247.com/247reference/msgs/43/217937.aspx
            Case Keys.Shift Or Keys.Alt
                Return True

                ' because of base.Focus puts it in a eternal loop on the second time
                ' it has gotten the focus and the user clicks in the grid.
            Case Keys.Shift Or Keys.Tab
                Dim f As Form = Me.FindForm()
                f.SelectNextControl(Me, False, True, True, True)
                Return True
            Case Keys.Tab
                Me.FindForm.SelectNextControl(Me, True, True, True, True)
                Return True

            ' Page keys and Home/End move by rows through GoTo rather than through the grid's own
            ' scrolling, so each move ends in SelectRow.
            Case Keys.Prior
                Me.GoTo(GoToOperation.PageUp, 0)
                Return True
            Case Keys.Home
                Me.GoTo(GoToOperation.FirstRow, 0)
                Return True
            Case Keys.Next
                Me.GoTo(GoToOperation.PageDown, 0)
                Return True
            Case Keys.End
                Me.GoTo(GoToOperation.LastRow, 0)
                Return True

            Case Keys.Up
                Me.GoTo(GoToOperation.PrevRow, 0)
                Return True
            ' Left and Right are swallowed, so the grid moves only between rows.
            Case Keys.Right, Keys.Left
                Return True
            Case Keys.Up Or Keys.Control
                Me.GoTo(GoToOperation.PrevRow, 0)
                Return True
            Case Keys.Down
                Me.GoTo(GoToOperation.NextRow, 0)
                Return True
            Case Keys.Home Or Keys.Control
                Me.GoTo(GoToOperation.FirstRow, 0)
                Return True
            Case Keys.Down Or Keys.Control
                Me.GoTo(GoToOperation.NextRow, 0)
                Return True
            Case Keys.End Or Keys.Control
                Me.GoTo(GoToOperation.LastRow, 0)
                Return True

            Case Keys.Left Or Keys.Control, Keys.Right Or Keys.Control, Keys.A Or Keys.Control
                Return True
            Case Keys.Left Or Keys.Shift, Keys.Right Or Keys.Shift, Keys.Up Or Keys.Shift, Keys.Down Or Keys.Shift, _
                 Keys.Home Or Keys.Shift, Keys.End Or Keys.Shift, Keys.Prior Or Keys.Shift, Keys.Next Or Keys.Shift
                Return True
            Case Keys.Left Or Keys.Alt, Keys.Right Or Keys.Alt, Keys.Up Or Keys.Alt, Keys.Down Or Keys.Alt, _
                 Keys.Home Or Keys.Alt, Keys.End Or Keys.Alt, Keys.Prior Or Keys.Alt, Keys.Next Or Keys.Alt
                Return True

            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function

    ''' <summary>
    ''' Records that Alt is down so ProcessDialogChar passes the next character on; OnKeyUp clears
    ''' the flag once a key is released without Alt.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal ke As KeyEventArgs)
        If ke.Alt Then
            PressedAlt = True
        End If
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        If e.Alt = False Then
            PressedAlt = False
        End If
    End Sub

    Enum GoToOperation
        FirstRow
        LastRow
        PrevRow
        NextRow
        PageUp
        PageDown
        SpecificRow
    End Enum


    ''' <summary>
    ''' Every operation works out a target row and calls itself with SpecificRow, the only case that
    ''' clamps the row, moves the current row, clears the type-ahead text and selects the row.
    ''' </summary>
    Public Overridable Sub [GoTo](ByVal where As GoToOperation, ByVal nRow As Integer)
        Select Case where
            Case GoToOperation.FirstRow
                Me.GoTo(GoToOperation.SpecificRow, 0)
            Case GoToOperation.LastRow
                Me.GoTo(GoToOperation.SpecificRow, RowCount - 1)
            Case GoToOperation.PrevRow
                Me.GoTo(GoToOperation.SpecificRow, CurrentRowIndex - 1)
            Case GoToOperation.NextRow
                Me.GoTo(GoToOperation.SpecificRow, CurrentRowIndex + 1)
            Case GoToOperation.PageUp
                'check if the first row!
                If Me.TopRowIndex <> Me.CurrentRowIndex Then
                    Me.GoTo(GoToOperation.SpecificRow, TopRowIndex)
                Else
                    Me.GoTo(GoToOperation.SpecificRow, TopRowIndex - VisibleRowCount)
                End If
            Case GoToOperation.PageDown
                'check if the last row!
                If Me.CurrentRowIndex < Me.RowCount - 1 Then
                    If (TopRowIndex + VisibleRowCount - 2) <> Me.CurrentRowIndex Then
                        Me.GoTo(GoToOperation.SpecificRow, TopRowIndex + VisibleRowCount - 2)
                    Else
                        Me.GoTo(GoToOperation.SpecificRow, Me.CurrentRowIndex + VisibleRowCount)
                    End If
                Else
                    Return
                End If

            Case GoToOperation.SpecificRow
                ' Out-of-range targets are clamped to the first or last row. With no rows the
                ' clamp yields -1 or lower, which the range check rejects, so the call does
                ' nothing.
                If nRow < 0 Then
                    nRow = 0
                ElseIf nRow >= Me.RowCount Then
                    nRow = Me.RowCount - 1
                End If
                If nRow >= 0 And nRow < Me.RowCount Then
                    Me.CurrentRowIndex = nRow
                    searchtext = ""
                    Me.SelectRow(nRow)
                End If
                Return

        End Select
    End Sub

    ''' <summary>
    ''' Ignores rows outside 0 to RowCount - 1, which covers every call while RowCount is 0 or -1.
    ''' It unselects prevSelectedRow if that row is still in range, then selects the new row, makes
    ''' it current and records it for the next call.
    ''' </summary>
    Public Overridable Sub SelectRow(ByVal nRow As Integer)
        If RowCount = 0 Then
            Return
        End If
        If nRow < 0 Then Return
        If nRow > RowCount - 1 Then Return

        If (Me.prevSelectedRow > -1 And Me.prevSelectedRow < Me.RowCount) Then
            Me.UnSelectRow(Me.prevSelectedRow)
        End If
        ' An exception from Select or from setting CurrentRowIndex is reported through
        ' Debug.Assert, which fails for any exception, and the row is still recorded as selected.
        Try
            Me.Select(nRow)
            Me.CurrentRowIndex = nRow
        Catch ex As Exception
            Debug.Assert(IsNothing(ex), ex.ToString)
        End Try
        Me.prevSelectedRow = nRow

    End Sub

    ''' <summary>
    ''' Unselects a row and reports any exception through Debug.Assert instead of passing it on.
    ''' </summary>
    Public Overridable Sub UnSelectRow(ByVal row As Integer)
        Try
            Me.UnSelect(row)
        Catch ex As Exception
            Debug.Assert(IsNothing(ex), ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After normal painting, draws an ascending or descending image near the right edge of the
    ''' sorted column when the DataView's Sort names a column in TableStyles(0).
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        MyBase.OnPaint(pe)
        Dim nOffset As Integer = 0
        Dim bHasSort As Boolean = False
        Dim bDESC As Boolean
        If TypeOf Me.DataSource Is DataView Then
            Dim psort As String
            Dim dv As DataView = CType(Me.DataSource, DataView)
            ' The Substring calls drop the opening bracket and either the closing bracket or the
            ' six characters "] DESC". Example: "[NAME] DESC" has length 11, so Substring(1, 4)
            ' gives NAME, and "[NAME]" has length 6, so Substring(1, 4) gives NAME as well.
            If dv.Sort.Length > 2 Then
                If dv.Sort.EndsWith("DESC") Then
                    bDESC = True
                    psort = dv.Sort.Substring(1, dv.Sort.Length - 7).ToUpper
                Else
                    psort = dv.Sort.Substring(1, dv.Sort.Length - 2).ToUpper
                End If

                Dim dg As DataGridColumnStyle

                ' nOffset adds up the widths up to and including the matching column, so it ends
                ' at that column's right edge.
                For Each dg In Me.TableStyles(0).GridColumnStyles
                    nOffset += dg.Width
                    If dg.MappingName.ToUpper = psort Then
                        bHasSort = True
                        Exit For
                    End If
                Next
            End If
        End If
        ' The image is drawn 15 pixels left of that edge and 4 pixels down.
        If bHasSort Then
            nOffset = nOffset - 15
            If bDESC Then
                pe.Graphics.DrawImage(Main.IC.ImSortDESC, nOffset, 4)
            Else
                pe.Graphics.DrawImage(Main.IC.ImSortASC, nOffset, 4)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text column with its own width bounds (60 by default) and a Visible switch. Hiding it makes
    ''' both bounds read 0 and blanks the header, so ResizeColumns shrinks it to width 0.
    ''' </summary>
    Public Class bsTextColumn
        Inherits DataGridTextBoxColumn
        Implements iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Right-aligned columns store the header with a two-character suffix, a space and an
        ''' apostrophe, which this getter strips, and hidden columns read as empty. Because it is
        ''' declared Overloads rather than Overrides, it runs only for callers that hold a
        ''' bsTextColumn reference.
        ''' </summary>
        Public Overloads Property HeaderText() As String
            Get
                If _visible Then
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
            Set(ByVal Value As String)
                'added 07/03/2018
                If Me.Alignment = HorizontalAlignment.Right Then
                    ' Example: "Sum" on a right-aligned column is stored as "Sum '" and reads back
                    ' as "Sum".
                    MyBase.HeaderText = Value & " '"
                Else
                    MyBase.HeaderText = Value
                End If
                ' Kept as set, so Visible can put it back after hiding.
                _headertext = MyBase.HeaderText
            End Set
        End Property
        ''' <summary>
        ''' Bounds read by ResizeColumns; both read 0 while the column is hidden, and the stored
        ''' values are kept for when it is shown again.
        ''' </summary>
        Public Property MaxWidth() As Integer Implements iBsGridColumn.MaxWidth
            Get
                If _visible Then
                    Return _maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _maxwidth = Value
            End Set
        End Property
        Public Property MinWidth() As Integer Implements iBsGridColumn.MinWidth
            Get
                If _visible Then
                    Return _minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _minwidth = Value
            End Set
        End Property

        ''' <summary>
        ''' Hiding blanks the base header; showing it restores the header last set through
        ''' HeaderText, suffix included.
        ''' </summary>
        Public Property Visible() As Boolean Implements iBsGridColumn.Visible
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
                If _visible Then
                    MyBase.HeaderText = _headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns the column itself, which InitializeColumns adds to the grid's table style.
        ''' </summary>
        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property

        Private SelectedRow As Integer = -1

        ''' <summary>
        ''' Read-only columns never show the text box, and only editable columns reach the base
        ''' Edit.
        ''' </summary>
        Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal lreadOnly As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            If Me.ReadOnly Then
                If (Me.SelectedRow > -1 And Me.SelectedRow < source.List.Count + 1 And Me.SelectedRow <> rowNum) Then
                    Me.DataGridTableStyle.DataGrid.UnSelect(Me.SelectedRow)
                    Me.SelectedRow = rowNum
                    Me.DataGridTableStyle.DataGrid.Select(Me.SelectedRow)
                End If
            Else
                MyBase.Edit(source, rowNum, bounds, lreadOnly, instantText, cellIsVisible)
            End If
        End Sub

        'must use because when property HeaderText changed Alignment props reset
        'changed 20110207
        Public Overrides Property Alignment() As HorizontalAlignment
            Get
                Return MyBase.Alignment
            End Get
            Set(ByVal Value As HorizontalAlignment)
                ' Reads the header through the getter, which strips the suffix for the old
                ' alignment, then writes it back so the setter adds or omits the suffix for the
                ' new one. Example: "Sum" set to Right becomes "Sum '", and set back to Left
                ' becomes "Sum" again.
                Dim sHeaderText As String = Me.HeaderText
                MyBase.Alignment = Value
                Me.HeaderText = sHeaderText
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Checkbox column with the same width bounds and Visible switch as bsTextColumn but no header
    ''' suffix. It is Protected, so only spGridReindex and its subclasses can name the type.
    ''' </summary>
    Protected Class bsBoolColumn
        Inherits DataGridBoolColumn
        Implements iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Keeps a copy of the header so Visible can restore it after hiding.
        ''' </summary>
        Public Overloads Property HeaderText() As String
            Get
                If _visible Then
                    Return MyBase.HeaderText
                Else
                    Return ""
                End If
            End Get
            Set(ByVal Value As String)
                _headertext = Value
                MyBase.HeaderText = Value
            End Set
        End Property
        Public Property MaxWidth() As Integer Implements iBsGridColumn.MaxWidth
            Get
                If _visible Then
                    Return _maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _maxwidth = Value
            End Set
        End Property
        Public Property MinWidth() As Integer Implements iBsGridColumn.MinWidth
            Get
                If _visible Then
                    Return _minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _minwidth = Value
            End Set
        End Property

        Public Property Visible() As Boolean Implements iBsGridColumn.Visible
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
                If _visible Then
                    MyBase.HeaderText = _headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Ordered list of column definitions, built apart from any grid and later copied into one with
    ''' InitializeColumns. Unlike the grid's own Add helpers, it stores widths as given, without
    ''' GetScrWidth.
    ''' </summary>
    Public Class bsBrowseInfo
        Private ci() As iBsGridColumn

        ''' <summary>
        ''' Goes straight to the array by position, so an index outside 0 to ColumnCount - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Columns(ByVal index As Integer) As iBsGridColumn
            Get
                Return ci(index)
            End Get
        End Property

        ''' <summary>
        ''' Finds the first column whose MappingName equals columnname, ignoring case, and returns
        ''' Nothing when none does.
        ''' </summary>
        Default Public ReadOnly Property Columns(ByVal columnname As String) As iBsGridColumn
            Get
                Dim i As Integer, k As Integer = -1
                For i = 0 To ci.Length - 1
                    If ci(i).DataGridColumn.MappingName.ToUpper.Equals(columnname.ToUpper) Then
                        k = i
                        Exit For
                    End If
                Next
                If k >= 0 Then
                    Return ci(k)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Reads the array's length, so at least one column must have been added first.
        ''' </summary>
        ReadOnly Property ColumnCount() As Integer
            Get
                Return ci.Length
            End Get
        End Property

        ''' <summary>
        ''' Grows the array by one slot per call and copies the old entries across. Example: with
        ''' three columns, a new array with upper bound 3 (four slots) receives the copies, and the
        ''' new column goes in slot 3.
        ''' </summary>
        Public Sub AddColumn(ByRef column As iBsGridColumn)
            Dim arci() As iBsGridColumn
            If (ci Is Nothing) Then
                ReDim ci(0)
            Else
                arci = New iBsGridColumn(ci.Length) {}
                System.Array.Copy(ci, arci, ci.Length)
                ci = arci
            End If
            ci(ci.Length - 1) = column
        End Sub


        Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer) As iBsGridColumn
            Return AddTextColumn(cField, cCaption, minwidth, maxwidth, True)
        End Function

        ''' <summary>
        ''' Single width used as both bounds; the column is read-only.
        ''' </summary>
        Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer) As iBsGridColumn
            Return AddTextColumn(cField, cCaption, minwidth, minwidth, True)
        End Function
        'CHECKED
        Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean) As iBsGridColumn
            Dim llcoltext As New bsTextColumn
            llcoltext.MappingName = cField
            llcoltext.HeaderText = cCaption
            llcoltext.Width = minwidth
            llcoltext.MaxWidth = maxwidth
            llcoltext.MinWidth = minwidth
            llcoltext.ReadOnly = lReadOnly
            ' Stored through the interface, but the concrete column is returned so callers can set
            ' more properties on it.
            Dim xtend As iBsGridColumn = llcoltext
            AddColumn(xtend)
            Return llcoltext

        End Function
        'CHECKED
        Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer) As iBsGridColumn
            ' Read-only checkbox column with equal bounds.
            Return AddBoolColumn(cField, cCaption, width, width, True)
        End Function
        'CHECKED
        Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer) As iBsGridColumn
            Return AddBoolColumn(cField, cCaption, minwidth, maxwidth, True)
        End Function
        'CHECKED
        Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean) As iBsGridColumn
            Dim llColBool As New bsBoolColumn
            llColBool.MappingName = cField
            llColBool.HeaderText = cCaption
            llColBool.Width = minwidth
            llColBool.MaxWidth = maxwidth
            llColBool.MinWidth = minwidth
            llColBool.ReadOnly = lReadOnly
            llColBool.Alignment = HorizontalAlignment.Center
            llColBool.AllowNull = False
            Dim xtend As iBsGridColumn = llColBool
            AddColumn(xtend)
            Return llColBool
        End Function

        ''' <summary>
        ''' Time-picker column whose widths, like every width in this list, are stored unconverted.
        ''' </summary>
        Public Function AddTimePickerColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean) As iBsGridColumn
            Dim llColTimePicker As New bsTimePickerColumn
            llColTimePicker.MappingName = cField
            llColTimePicker.HeaderText = cCaption
            llColTimePicker.Width = minwidth
            llColTimePicker.MaxWidth = maxwidth
            llColTimePicker.MinWidth = minwidth
            llColTimePicker.ReadOnly = lReadOnly
            llColTimePicker.Alignment = HorizontalAlignment.Center

            Dim xtend As iBsGridColumn = llColTimePicker
            AddColumn(xtend)
            Return llColTimePicker
        End Function
    End Class

    ''' <summary>
    ''' Date column that paints values as short dates and edits them with a DateTimePicker hosted
    ''' inside the grid. Edit places and shows the picker over the cell, the picker's ValueChanged
    ''' marks an edit, and Commit writes the picker's value to the row only after that has happened;
    ''' Abort drops the edit.
    ''' </summary>
    Public Class bsTimePickerColumn
        Inherits DataGridColumnStyle
        Implements iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        Public Overloads Property HeaderText() As String
            Get
                If _visible Then
                    Return MyBase.HeaderText
                Else
                    Return ""
                End If
            End Get
            Set(ByVal Value As String)
                _headertext = Value
                MyBase.HeaderText = Value
            End Set
        End Property

        Public Property MaxWidth() As Integer Implements iBsGridColumn.MaxWidth
            Get
                If _visible Then
                    Return _maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _maxwidth = Value
            End Set
        End Property

        Public Property MinWidth() As Integer Implements iBsGridColumn.MinWidth
            Get
                If _visible Then
                    Return _minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _minwidth = Value
            End Set
        End Property

        Public Property Visible() As Boolean Implements iBsGridColumn.Visible
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
                If _visible Then
                    MyBase.HeaderText = _headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property

        'Created for use it like native GridControl
        'http://www.codeproject.com/Articles/9789/Improved-DataGridColumnStyles-for-NET
        'Improved DataGridColumnStyles for .NET – Part 2

        Private timePicker As DateTimePicker
        ''' <summary>
        ''' Becomes True only when the picker's value changes during the current edit; Commit uses
        ''' it to skip writing cells that were not changed.
        ''' </summary>
        Private isEditing As Boolean

        ''' <summary>
        ''' The picker starts hidden; SetDataGridInColumn adds it to the grid's controls.
        ''' </summary>
        Sub New()
            timePicker = New DateTimePicker
            timePicker.Visible = False
        End Sub

        Protected Overrides Sub Abort(ByVal rowNum As Integer)
            ' End the edit procedure (when the user presses Esc)
            isEditing = False
            ' Detaching the handler means a later change to the picker's value is no longer taken
            ' as an edit.
            RemoveHandler timePicker.ValueChanged, AddressOf TimePickerValueChanged
            Me.Invalidate()
        End Sub

        ''' <summary>
        ''' Hides the picker by giving it empty bounds and detaches the handler before deciding
        ''' whether anything needs saving.
        ''' </summary>
        Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
            ' Hide the timePicker
            timePicker.Bounds = Rectangle.Empty
            RemoveHandler timePicker.ValueChanged, AddressOf TimePickerValueChanged
            If Not isEditing Then
                Return True
            End If

            isEditing = False

            ' Set the new value (care not to throw exceptions in Format())
            Try
                ' Any exception while writing is swallowed, so Commit always reports success.
                Dim newValue As DateTime = timePicker.Value
                SetColumnValueAtRow(dataSource, rowNum, newValue)
            Catch
            End Try

            Me.Invalidate()
            Return True
        End Function

        ''' <summary>
        ''' Returns at once for read-only columns. A DBNull cell starts the picker at today's date.
        ''' </summary>
        Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal lreadOnly As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

            If Me.ReadOnly = True Then
                Return
            End If

            Dim cellValue As Object = GetColumnValueAtRow(source, rowNum)
            Dim currentValue As DateTime = If(IsDBNull(cellValue), DateTime.Today, CType(cellValue, DateTime))
            ' The handler is detached while Value is set and attached only afterwards, so loading
            ' the cell's value does not count as an edit.
            RemoveHandler timePicker.ValueChanged, AddressOf TimePickerValueChanged

            If cellIsVisible Then
                ' The picker sits 2 pixels inside the cell on every side.
                timePicker.Bounds = New Rectangle(bounds.X + 2, bounds.Y + 2, bounds.Width - 4, bounds.Height - 4)
                timePicker.Value = currentValue
                timePicker.Visible = True
                AddHandler timePicker.ValueChanged, AddressOf TimePickerValueChanged

            Else
                ' For a cell out of view, the picker takes the value but stays hidden and gets no
                ' handler, so no edit can start.
                timePicker.Value = currentValue
                timePicker.Visible = False
            End If

            If timePicker.Visible Then
                DataGridTableStyle.DataGrid.Invalidate(bounds)
            End If
        End Sub

        ''' <summary>
        ''' Preferred width is fixed at 100, and each height is the picker's preferred height plus
        ''' 4, matching the 2-pixel inset used in Edit.
        ''' </summary>
        Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
            Return New Size(100, timePicker.PreferredHeight + 4)
        End Function

        Protected Overrides Function GetMinimumHeight() As Integer
            Return timePicker.PreferredHeight + 4
        End Function

        Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
            Return timePicker.PreferredHeight + 4
        End Function

        ''' <summary>
        ''' The shorter Paint overloads fall back to a red background brush and a blue text brush.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
            Paint(g, bounds, source, rowNum, False)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
            Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
            ' Get the current value, use today if it's null
            Dim cellValue As Object = GetColumnValueAtRow(source, rowNum)
            ' DBNull cells are drawn as today's date.
            Dim currentValue As Date = If(IsDBNull(cellValue), Date.Today, CDate(cellValue))
            Dim r As Rectangle = bounds

            ' Draw
            g.FillRectangle(backBrush, r)
            r.Offset(0, 2)
            r.Height -= 2

            ' The value is drawn in the short date pattern "d", 2 pixels below the cell's top, in
            ' the grid's font.
            g.DrawString(currentValue.ToString("d"), DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(r.X, r.Y, r.Right, r.Bottom))
        End Sub

        ''' <summary>
        ''' Moves the picker from any earlier parent into the grid that now owns the column, so it
        ''' can be shown over that grid's cells.
        ''' </summary>
        Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
            MyBase.SetDataGridInColumn(value)
            If timePicker.Parent IsNot Nothing Then
                timePicker.Parent.Controls.Remove(timePicker)
            End If
            If value IsNot Nothing Then
                value.Controls.Add(timePicker)
            End If
        End Sub

        ''' <summary>
        ''' Any value change after Edit marks the column as editing and tells the grid that an edit
        ''' has started.
        ''' </summary>
        Private Sub TimePickerValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            isEditing = True
            MyBase.ColumnStartedEditing(timePicker)
        End Sub

    End Class

    ''' <summary>
    ''' Integer id column shown as text through a caller-supplied bsCombo, which is placed over the
    ''' cell while it is edited. ComboValueChanged writes the combo's value into the grid through
    ''' its cell indexer as soon as it changes, and Paint gets the text for each cell's id from
    ''' GetTextById.
    ''' </summary>
    Public Class bsComboBoxColumn
        Inherits DataGridColumnStyle
        Implements iBsGridColumn

        Private _maxwidth As Integer = 60
        Private _minwidth As Integer = 60
        Private _visible As Boolean = True
        Private _headertext As String

        Public Overloads Property HeaderText() As String
            Get
                If _visible Then
                    Return MyBase.HeaderText
                Else
                    Return ""
                End If
            End Get
            Set(ByVal Value As String)
                _headertext = Value
                MyBase.HeaderText = Value
            End Set
        End Property

        Public Property MaxWidth() As Integer Implements iBsGridColumn.MaxWidth
            Get
                If _visible Then
                    Return _maxwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _maxwidth = Value
            End Set
        End Property

        Public Property MinWidth() As Integer Implements iBsGridColumn.MinWidth
            Get
                If _visible Then
                    Return _minwidth
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Integer)
                _minwidth = Value
            End Set
        End Property

        Public Property Visible() As Boolean Implements iBsGridColumn.Visible
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
                If _visible Then
                    MyBase.HeaderText = _headertext
                Else
                    MyBase.HeaderText = ""
                End If
            End Set
        End Property

        Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements iBsGridColumn.DataGridColumn
            Get
                Return Me
            End Get
        End Property

        Private cmCombo As bsCombo
        Private isEditing As Boolean

        ''' <summary>
        ''' Subscribes to the combo's ValueChanged for the life of the column and hides the combo
        ''' until Edit shows it.
        ''' </summary>
        Public Sub New(ByVal cmCombo As bsCombo)
            Me.cmCombo = cmCombo
            AddHandler cmCombo.ValueChanged, AddressOf ComboValueChanged
            cmCombo.Visible = False
        End Sub

        Protected Overrides Sub Abort(ByVal rowNum As Integer)
            ' End the edit procedure (when the user presses Esc)
            isEditing = False
            Me.Invalidate()
        End Sub

        ''' <summary>
        ''' Hides the combo by giving it empty bounds; the write below runs only while isEditing is
        ''' True.
        ''' </summary>
        Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
            ' Hide combo
            cmCombo.Bounds = Rectangle.Empty
            If Not isEditing Then
                Return True
            End If

            isEditing = False

            ' Set the new value (care not to throw exceptions in Format())
            Try
                Dim newValue As Integer = cmCombo.Value
                SetColumnValueAtRow(dataSource, rowNum, newValue)
            Catch

            End Try

            Me.Invalidate()
            Return True
        End Function

        Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal lreadOnly As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            If Me.ReadOnly = True Then
                Exit Sub
            End If

            Dim cellValue As Object = GetColumnValueAtRow(source, rowNum)
            ' A null cell shows and edits as the combo's empty id, as a new row's 0 does.
            Dim checkValue As Integer = If(IsDBNull(cellValue), Main.C_ID_EMPTY, CInt(cellValue))
            ' The combo covers the cell exactly, and ColumnStartedEditing is called as soon as it
            ' is shown.
            If cellIsVisible Then
                cmCombo.Bounds = New Rectangle(bounds.X + 0, bounds.Y + 0, bounds.Width - 0, bounds.Height - 0)
                cmCombo.Value = checkValue
                cmCombo.Visible = True
                MyBase.ColumnStartedEditing(cmCombo)
            Else
                cmCombo.Value = checkValue
                cmCombo.Visible = False
            End If

            If cmCombo.Visible Then
                DataGridTableStyle.DataGrid.Invalidate(bounds)
            End If
        End Sub

        ''' <summary>
        ''' Preferred width is the column's MinWidth, which is 0 while hidden; heights follow the
        ''' combo's preferred height.
        ''' </summary>
        Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
            Return New Size(Me.MinWidth, cmCombo.PreferredHeight)

        End Function

        Protected Overrides Function GetMinimumHeight() As Integer
            Return cmCombo.PreferredHeight
        End Function

        Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
            Return cmCombo.PreferredHeight
        End Function

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
            Paint(g, bounds, source, rowNum, False)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
            ' As in the time-picker column, the shorter overloads fall back to red and blue
            ' brushes.
            Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
            ' Get the current value
            Dim cellValue As Object = GetColumnValueAtRow(source, rowNum)
            ' DBNull gets the same empty id as in Edit, so both show the same text.
            Dim checkValue As Integer = If(IsDBNull(cellValue), Main.C_ID_EMPTY, CInt(cellValue))

            Dim r As Rectangle = bounds

            ' Draw
            g.FillRectangle(backBrush, r)
            r.Offset(0, 2)
            r.Height -= 2

            ' The text starts 3 pixels in and 2 pixels down and is kept to one line by NoWrap.
            g.DrawString(cmCombo.GetTextById(checkValue), DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(r.X + 3, r.Y, r.Right, r.Bottom), New StringFormat(StringFormatFlags.NoWrap))

        End Sub


        ''' <summary>
        ''' Moves the combo from any earlier parent into the grid that now owns the column.
        ''' </summary>
        Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
            MyBase.SetDataGridInColumn(value)
            If cmCombo.Parent IsNot Nothing Then
                cmCombo.Parent.Controls.Remove(cmCombo)
            End If
            If value IsNot Nothing Then
                value.Controls.Add(cmCombo)
            End If
        End Sub

        ''' <summary>
        ''' Finds this column's position by counting the styles before it in its table style, then
        ''' writes the combo's value into that column of the grid's current row. Example: as the
        ''' third style in TableStyles(0), it writes to column 2.
        ''' </summary>
        Private Sub ComboValueChanged()

            Dim newValue As Integer = cmCombo.Value
            Dim col As Integer = 0
            Dim cs As DataGridColumnStyle
            For Each cs In Me.DataGridTableStyle.GridColumnStyles
                If Me Is cs Then Exit For
                col = col + 1
            Next cs
            Me.DataGridTableStyle.DataGrid(Me.DataGridTableStyle.DataGrid.CurrentRowIndex, col) = newValue

        End Sub


    End Class

    ''' <summary>
    ''' Shared view of the custom column types: ResizeColumns reads the bounds through it,
    ''' bsBrowseInfo stores columns as it, and DataGridColumn gives InitializeColumns the style to
    ''' add, which each implementation returns as itself.
    ''' </summary>
    Public Interface iBsGridColumn
        ReadOnly Property DataGridColumn() As DataGridColumnStyle
        Property MinWidth() As Integer
        Property MaxWidth() As Integer
        Property Visible() As Boolean
    End Interface
End Class
