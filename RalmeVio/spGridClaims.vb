'The Grid1 class provides a simple Grid1 in which
'auto-sizing columns proportional to the relative
'sizes specified in amount-type columns.
<System.ComponentModel.DesignerCategory("code")> _
Public Class spGridClaims
    Inherits DataGrid

    'There is only a rudimentary solution to searching
    'the visible columns in this Grid1 for the user's
    'keystrokes.
        Private searchtext As String = ""
        ''' <summary>
        ''' searchtext holds the characters typed so far for keyboard search, and searchtime holds
        ''' when the last key reached ProcessDialogChar. ProcessDialogChar uses both to start a new
        ''' search after more than three seconds without a key. The CurrentCellChanged handler also
        ''' empties searchtext.
        ''' </summary>
        Private searchtime As DateTime = DateTime.Now


        ''' <summary>
        ''' Read-only text column with its own minimum and maximum width, used by ResizeColumns. It
        ''' can also be hidden: while Visible is False its header reads as empty and both width
        ''' limits read as zero, so the next ResizeColumns shrinks it to nothing. Its Edit override
        ''' selects the whole row instead of opening a cell editor.
        ''' </summary>
        Protected Class bsTextColumn
                Inherits DataGridTextBoxColumn
                Implements iBsGridColumn

                ''' <summary>
                ''' Both limits start at 60, so a column made without the Add helpers stays fixed at
                ''' 60 pixels until the limits are set.
                ''' </summary>
                Private _maxwidth As Integer = 60
                Private _minwidth As Integer = 60
                Private _visible As Boolean = True
                Private _headertext As String ' Backup and switchout for hide/show

                ''' <summary>
                ''' The row this column last selected in Edit; -1 means none yet. Each column
                ''' instance keeps its own value.
                ''' </summary>
                Private SelectedRow As Integer = -1
                ''' <summary>
                ''' Hides the base HeaderText. A read gives an empty caption while the column is
                ''' hidden. A write also stores the caption in _headertext, so the Visible setter
                ''' can put it back later.
                ''' </summary>
                Public Overloads Property HeaderText() As String
                        Get
                                If _visible Then
                                        Return MyBase.HeaderText
                                Else : Return ""
                                End If
                        End Get
                        Set(ByVal Value As String)
                                _headertext = Value
                                MyBase.HeaderText = Value
                        End Set
                End Property

                ''' <summary>
                ''' Reads as 0 while hidden, whatever value is stored, so ResizeColumns gives a
                ''' hidden column no room. The setter still stores the value, and it comes back once
                ''' Visible is True again.
                ''' </summary>
                Public Property MaxWidth() As Integer Implements iBsGridColumn.MaxWidth
                        Get
                                If _visible Then
                                        Return _maxwidth
                                Else : Return 0
                                End If
                        End Get
                        Set(ByVal Value As Integer)
                                _maxwidth = Value
                        End Set
                End Property
                ''' <summary>
                ''' Uses the same hiding rule as MaxWidth: it reads as 0 while hidden and the stored
                ''' value is kept.
                ''' </summary>
                Public Property MinWidth() As Integer Implements iBsGridColumn.MinWidth
                        Get
                                If _visible Then
                                        Return _minwidth
                                Else : Return 0
                                End If
                        End Get
                        Set(ByVal Value As Integer)
                                _minwidth = Value
                        End Set
                End Property
                ''' <summary>
                ''' Switches the base header between the saved caption and an empty string. The
                ''' setter does not touch Width, so the column only collapses or comes back on the
                ''' next ResizeColumns call.
                ''' </summary>
                Public Overloads Property Visible() As Boolean Implements iBsGridColumn.Visible
                        Get
                                Return _visible
                        End Get
                        Set(ByVal Value As Boolean)
                                _visible = Value
                                If _visible Then
                                        MyBase.HeaderText = _headertext
                                Else : MyBase.HeaderText = ""
                                End If
                        End Set
                End Property
                ''' <summary>
                ''' Gives callers of iBsGridColumn this same object as a DataGridColumnStyle;
                ''' InitializeColumns adds exactly this object to the grid.
                ''' </summary>
                Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements iBsGridColumn.DataGridColumn
                        Get
                                Return Me
                        End Get
                End Property
                ''' <summary>
                ''' Runs when the grid would start editing a cell in this column. The base Edit is
                ''' not called, so no edit box appears and the cell's row becomes the selected row
                ''' instead. Repeated calls for the same row do nothing.
                ''' </summary>
                Protected Overloads Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, _
                   ByVal rowNum As Integer, _
                   ByVal bounds As System.Drawing.Rectangle, _
                   ByVal lreadOnly As Boolean, _
                   ByVal instantText As String, _
                   ByVal cellIsVisible As Boolean)

                        If SelectedRow <> rowNum Then
                                ' The earlier row is unselected only if it is not -1 and is below
                                ' the list count plus one. The new row is then selected and
                                ' remembered, so the next Edit on another row can unselect it.
                                If SelectedRow > -1 And SelectedRow < (source.List.Count + 1) Then DataGridTableStyle.DataGrid.UnSelect(SelectedRow)
                                SelectedRow = rowNum
                                DataGridTableStyle.DataGrid.Select(SelectedRow)
                        End If
                End Sub
        End Class
        ''' <summary>
        ''' Check box column with the same width limits, hide and show header handling and
        ''' DataGridColumn link as bsTextColumn. It has no Edit override, so its cells keep the base
        ''' column behaviour; the Add helpers make them read-only.
        ''' </summary>
        Protected Class bsBoolColumn
                Inherits DataGridBoolColumn
                Implements iBsGridColumn

                ''' <summary>
                ''' Like bsTextColumn, the column is fixed at 60 pixels until the limits are set.
                ''' </summary>
                Private _maxwidth As Integer = 60
                Private _minwidth As Integer = 60
                Private _visible As Boolean = True
                Private _headertext As String ' Backup and switchout for hide/show

                ''' <summary>
                ''' Same caption backup scheme as bsTextColumn.HeaderText: reads are empty while
                ''' hidden, and writes are saved for the Visible setter.
                ''' </summary>
                Public Overloads Property HeaderText() As String
                        Get
                                If _visible Then
                                        Return MyBase.HeaderText
                                Else : Return ""
                                End If
                        End Get
                        Set(ByVal Value As String)
                                _headertext = Value
                                MyBase.HeaderText = Value
                        End Set
                End Property

                ''' <summary>
                ''' Reads as 0 while hidden, so ResizeColumns gives the column no space.
                ''' </summary>
                Public Property MaxWidth() As Integer Implements iBsGridColumn.MaxWidth
                        Get
                                If _visible Then
                                        Return _maxwidth
                                Else : Return 0
                                End If
                        End Get
                        Set(ByVal Value As Integer)
                                _maxwidth = Value
                        End Set
                End Property
                ''' <summary>
                ''' Reads as 0 while hidden, like MaxWidth.
                ''' </summary>
                Public Property MinWidth() As Integer Implements iBsGridColumn.MinWidth
                        Get
                                If _visible Then
                                        Return _minwidth
                                Else : Return 0
                                End If
                        End Get
                        Set(ByVal Value As Integer)
                                _minwidth = Value
                        End Set
                End Property
                ''' <summary>
                ''' Only swaps the header text; the width follows on the next ResizeColumns.
                ''' </summary>
                Public Overloads Property Visible() As Boolean Implements iBsGridColumn.Visible
                        Get
                                Return _visible
                        End Get
                        Set(ByVal Value As Boolean)
                                _visible = Value
                                If _visible Then
                                        MyBase.HeaderText = _headertext
                                Else : MyBase.HeaderText = ""
                                End If
                        End Set
                End Property
                ''' <summary>
                ''' Returns the column itself so InitializeColumns can add it to the table style.
                ''' </summary>
                Public ReadOnly Property DataGridColumn() As DataGridColumnStyle Implements iBsGridColumn.DataGridColumn
                        Get
                                Return Me
                        End Get
                End Property
        End Class

        ''' <summary>
        ''' Ordered list of column definitions that can be built up away from the grid.
        ''' InitializeColumns later copies them, by index order, into the grid's first table style.
        ''' Columns can be looked up by position or by mapping name.
        ''' </summary>
        Public Class bsBrowseInfo
                ''' <summary>
                ''' Starts as Nothing and grows by one slot in each AddColumn call.
                ''' </summary>
                Private ci() As iBsGridColumn
                ''' <summary>
                ''' Indexes the array directly, so index must be between 0 and ColumnCount - 1.
                ''' </summary>
                Public Default ReadOnly Property Columns(ByVal index As Integer) As iBsGridColumn
                        Get
                                Return ci(index)
                        End Get
                End Property
                ''' <summary>
                ''' Compares mapping names without regard to case and returns the first match, or
                ''' Nothing if no column matches. For example, "claimno" finds a column mapped to
                ''' "ClaimNo".
                ''' </summary>
                Public Default ReadOnly Property Columns(ByVal columnname As String) As iBsGridColumn
                        Get
                                Dim FndPos, i As Integer
                                FndPos = -1
                                For i = 0 To (ci.Length - 1)
                                        If ci(i).DataGridColumn.MappingName.ToUpper.Equals(columnname.ToUpper) Then
                                                FndPos = i
                                                Exit For
                                        End If
                                Next
                                If FndPos >= 0 Then
                                        Return ci(FndPos)
                                Else : Return Nothing
                                End If
                        End Get
                End Property
                Public ReadOnly Property ColumnCount() As Integer
                        Get
                                Return ci.Length
                        End Get
                End Property

                ''' <summary>
                ''' Appends by copying the array into a new one that is one slot longer. Adding n
                ''' columns therefore copies about n*n/2 references in total, which is small for the
                ''' few columns of a grid.
                ''' </summary>
                Public Sub AddColumn(ByRef column As iBsGridColumn)
                        'Rais the size of the array
                        If ci Is Nothing Then
                                ' VB array bounds give the upper index, so ci(0) is a one-element
                                ' array.
                                ReDim ci(0)
                        Else
                                ' tmparr(ci.Length) has ci.Length + 1 slots. For example, 3 stored
                                ' columns give a 4-slot array, and the new column goes in the last
                                ' slot.
                                Dim tmparr(ci.Length) As iBsGridColumn
                                Array.Copy(ci, tmparr, ci.Length)
                                ci = tmparr
                        End If
                        'Set the new record
                        ci(ci.Length - 1) = column
                End Sub

                ''' <summary>
                ''' Fixed-width text column: width is used as the current, minimum and maximum
                ''' width, so ResizeColumns never changes it. The column is only recorded here and
                ''' reaches the grid when InitializeColumns runs.
                ''' </summary>
                Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer) As iBsGridColumn
                        Dim bsc As New bsTextColumn
                        With bsc
                                .MappingName = cField
                                .HeaderText = cCaption
                                .Width = width
                                .MaxWidth = width
                                .MinWidth = width
                                .ReadOnly = True
                        End With
                        ' The same object is stored and returned, so later changes to the returned
                        ' column, such as Visible, also apply to the column InitializeColumns
                        ' attaches.
                        AddColumn(CType(bsc, iBsGridColumn))
                        Return bsc
                End Function
                ''' <summary>
                ''' Flexible text column that starts at minwidth and can be widened by ResizeColumns
                ''' up to maxwidth. ResizeColumns treats maxwidth - minwidth as the room the column
                ''' has to grow, so minwidth is expected not to exceed maxwidth.
                ''' </summary>
                Public Function AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer) As iBsGridColumn
                        Dim bsc As New bsTextColumn
                        With bsc
                                .MappingName = cField
                                .HeaderText = cCaption
                                .Width = minwidth
                                .MaxWidth = maxwidth
                                .MinWidth = minwidth
                                .ReadOnly = True
                        End With
                        AddColumn(CType(bsc, iBsGridColumn))
                        Return bsc
                End Function

                ''' <summary>
                ''' Fixed-width check box column, centred and read-only, with min, max and current
                ''' width all equal to width.
                ''' </summary>
                Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer) As iBsGridColumn
                        Dim bsc As New bsBoolColumn
                        With bsc
                                .MappingName = cField
                                .HeaderText = cCaption
                                .Width = width
                                .MaxWidth = width
                                .MinWidth = width
                                .ReadOnly = True
                                .Alignment = HorizontalAlignment.Center
                        End With
                        AddColumn(CType(bsc, iBsGridColumn))
                        Return bsc
                End Function
                ''' <summary>
                ''' Flexible check box column that starts at minwidth and can grow to maxwidth in
                ''' ResizeColumns.
                ''' </summary>
                Public Function AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer) As iBsGridColumn
                        Dim bsc As New bsBoolColumn
                        With bsc
                                .MappingName = cField
                                .HeaderText = cCaption
                                .Width = minwidth
                                .MaxWidth = maxwidth
                                .MinWidth = minwidth
                                .ReadOnly = True
                                .Alignment = HorizontalAlignment.Center
                        End With
                        AddColumn(CType(bsc, iBsGridColumn))
                        Return bsc
                End Function


        End Class
        ' This interface is used for columns types such as
        ' amounts which require flexible sizing properties.
        Public Interface iBsGridColumn
                ''' <summary>
                ''' DataGridColumn gives the style to add to the grid. MinWidth and MaxWidth bound
                ''' the width ResizeColumns assigns. Visible hides the column's caption, and through
                ''' the width limits its space.
                ''' </summary>
                ReadOnly Property DataGridColumn() As DataGridColumnStyle
                Property MinWidth() As Integer
                Property MaxWidth() As Integer
                Property Visible() As Boolean
        End Interface


        ' The constructor resets the default grid Grid1 style
        ' as the base for the stylistic additions specified
        ' in the InitializeColumns method.
        Public Sub New()
                ' The one table style added below is what every other method reaches as
                ' TableStyles(0) or TableStyles.Item(0). It must stay first in the collection, and
                ' it must exist before columns are added or ResizeColumns runs.
                MyBase.New()
                ' call the base grid Grid1 constructor
                ' set the ReadOnly property of the Grid1
                ' so datavalues cannot be changed.
                Me.ReadOnly = True
                ' by resetting the GridTableStyles array the property
                ' PropertyDescriptorCollection SourcePropertyDescriptors
                ' will be empty. This prevents the InitializeColumns method
                ' from automatically adding any DataGridColumn objects to
                ' the Grid1's TableStyles array.
                Dim ts As New DataGridTableStyle
                ' With row headers hidden, the columns fill the row on their own; ResizeColumns
                ' subtracts no row-header width.
                ts.RowHeadersVisible = False
                TableStyles.Add(ts)
        End Sub

        ''' <summary>
        ''' Any move of the current cell, by mouse, keyboard or code, empties the typed search text
        ''' and selects the whole new current row.
        ''' </summary>
        Private Sub Grid1_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.CurrentCellChanged
                ' The current cell in the Grid1 has changed.
                ' The CurrentCell property of the Grid1 can be used 
                ' throughout the CurrentCellChanged event.
                searchtext = ""
                Me.Select(CurrentCell.RowNumber)
        End Sub

        ''' <summary>
        ''' Click, MouseUp and MouseDown each select the current cell's row again, so mouse actions
        ''' leave the row highlighted. They leave the search text alone unless the current cell also
        ''' moves.
        ''' </summary>
        Private Sub Grid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
                Me.Select(CurrentCell.RowNumber)
        End Sub
        Private Sub Grid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
                Me.Select(CurrentCell.RowNumber)
        End Sub
        Private Sub Grid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
                Me.Select(CurrentCell.RowNumber)
        End Sub


        ' The purpose of this method is to eliminate the necessity
        ' of manually adding DataGridColumn objects to the Grid1's
        ' TableStyles array. It also separates the presentation code
        ' with the specific logic of the Grid1 control's design from the
        ' style code in the constructor.
        Public Sub InitializeColumns(ByRef bi As bsBrowseInfo)
                ' variables for setting each DataColumn
                Dim col As Integer
                ' Variables for setting the DataGridTableStyle of the Grid1
                Dim tStyle As DataGridTableStyle
                ' Appends each column from bi, by index, after any columns already in the
                ' constructor's table style.
                tStyle = TableStyles.Item(0)
                For col = 0 To bi.ColumnCount - 1
                        tStyle.GridColumnStyles.Add(bi.Columns(col).DataGridColumn)
                Next col
        End Sub

        ''' <summary>
        ''' Adds any column style directly. A column that is neither bsTextColumn nor bsBoolColumn
        ''' keeps its current width in ResizeColumns, which counts that width as both its minimum
        ''' and maximum.
        ''' </summary>
        Public Sub AddColumn(ByRef oColumnStyle As DataGridColumnStyle)
                TableStyles(0).GridColumnStyles.Add(oColumnStyle)
        End Sub

        ''' <summary>
        ''' Same settings as bsBrowseInfo.AddTextColumn, but the column goes straight into the grid
        ''' and is not returned.
        ''' </summary>
        Public Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer)
                Dim bsc As New bsTextColumn
                With bsc
                        .MappingName = cField
                        .HeaderText = cCaption
                        .Width = width
                        .MaxWidth = width
                        .MinWidth = width
                        .ReadOnly = True
                End With
                TableStyles(0).GridColumnStyles.Add(bsc)
        End Sub

        ''' <summary>
        ''' Flexible text column added straight to the grid. It starts at minwidth and ResizeColumns
        ''' can widen it to maxwidth.
        ''' </summary>
        Public Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer)
                Dim bsc As New bsTextColumn
                With bsc
                        .MappingName = cField
                        .HeaderText = cCaption
                        .Width = minwidth
                        .MaxWidth = maxwidth
                        .MinWidth = minwidth
                        .ReadOnly = True
                End With
                TableStyles(0).GridColumnStyles.Add(bsc)
        End Sub

        ''' <summary>
        ''' Fixed-width, centred check box column added straight to the grid.
        ''' </summary>
        Public Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer)
                Dim bsc As New bsBoolColumn
                With bsc
                        .MappingName = cField
                        .HeaderText = cCaption
                        .Width = width
                        .MaxWidth = width
                        .MinWidth = width
                        .ReadOnly = True
                        .Alignment = HorizontalAlignment.Center
                End With
                TableStyles(0).GridColumnStyles.Add(bsc)
        End Sub
        ''' <summary>
        ''' Flexible, centred check box column added straight to the grid, starting at minwidth.
        ''' </summary>
        Public Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer)
                Dim bsc As New bsBoolColumn
                With bsc
                        .MappingName = cField
                        .HeaderText = cCaption
                        .Width = minwidth
                        .MaxWidth = maxwidth
                        .MinWidth = minwidth
                        .ReadOnly = True
                        .Alignment = HorizontalAlignment.Center
                End With
                TableStyles(0).GridColumnStyles.Add(bsc)
        End Sub


        ' The ResizeColumns method allots the relative amount
        ' of space for each column when the Grid1 control resizes.
        Public Sub ResizeColumns()
                ' Space for the columns: the control width, minus the vertical scroll bar width
                ' when the bar shows, minus the number of child controls, plus 2. For example, a
                ' 500-pixel grid with a visible 17-pixel bar and 2 child controls gives 500 - 17 -
                ' 2 + 2 = 483.
                Dim totalcolwidth As Integer
                ' The Nothing check comes first so the Visible test only runs when a scroll bar
                ' exists.
                If VertScrollBar Is Nothing Then
                        totalcolwidth = (Me.Width - Me.Controls.Count + 2)
                ElseIf VertScrollBar.Visible Then
                        totalcolwidth = (Me.Width - SystemInformation.VerticalScrollBarWidth - Me.Controls.Count + 2)
                Else
                        totalcolwidth = (Me.Width - Me.Controls.Count + 2)
                End If

                ' Layout is suspended while the widths change one at a time, and resumed with one
                ' layout pass at the end.
                Me.SuspendLayout()

                ' tsum adds up every column's minimum and tmaxsum every maximum. Hidden flexible
                ' columns add 0 to both, and other column types add their current width to both.
                Dim tsum As Integer
                Dim tmaxsum As Integer
                Dim dgc As DataGridColumnStyle
                Dim minwidth As Integer
                Dim maxwidth As Integer

                Dim tStyle As DataGridTableStyle
                tStyle = TableStyles.Item(0)
                For Each dgc In tStyle.GridColumnStyles
                        If TypeOf dgc Is bsTextColumn Then
                                tsum = tsum + CType(dgc, bsTextColumn).MinWidth
                                tmaxsum = tmaxsum + CType(dgc, bsTextColumn).MaxWidth
                        ElseIf TypeOf dgc Is bsBoolColumn Then
                                tsum = tsum + CType(dgc, bsBoolColumn).MinWidth
                                tmaxsum = tmaxsum + CType(dgc, bsBoolColumn).MaxWidth
                        Else
                                tsum = tsum + dgc.Width
                                tmaxsum = tmaxsum + dgc.Width
                        End If
                Next

                ' There are three cases. With no more room than the minimums, each flexible column
                ' gets its minimum. With room for every maximum, each gets its maximum. Otherwise
                ' the spare space is shared out. In the first two cases, other column types keep
                ' their width.
                If totalcolwidth <= tsum Then
                        ' is there enough space?
                        ' just size to each column's minimum size
                        For Each dgc In tStyle.GridColumnStyles
                                If TypeOf dgc Is bsTextColumn Then
                                        dgc.Width = CType(dgc, bsTextColumn).MinWidth
                                ElseIf TypeOf dgc Is bsBoolColumn Then
                                        dgc.Width = CType(dgc, bsBoolColumn).MinWidth
                                End If
                        Next
                ElseIf totalcolwidth >= tmaxsum Then
                        ' is there too much space?
                        ' just size to each column's maximum size
                        For Each dgc In tStyle.GridColumnStyles
                                If TypeOf dgc Is bsTextColumn Then
                                        dgc.Width = CType(dgc, bsTextColumn).MaxWidth
                                ElseIf TypeOf dgc Is bsBoolColumn Then
                                        dgc.Width = CType(dgc, bsBoolColumn).MaxWidth
                                End If
                        Next
                Else
                        ' In this branch tsum < totalcolwidth < tmaxsum, so tmaxsum - tsum is
                        ' positive and totalpct lies strictly between 0 and 1.
                        Dim tmin, tmax As Integer
                        Dim totalwidth As Integer = 0
                        Dim totalpct As Single


                        'assign a percentage of the remaining width amongst the differences
                        ' in widths between the band's column min and max widths
                        totalpct = CSng(totalcolwidth - tsum) / CSng(tmaxsum - tsum)
                        ' Each column grows by totalpct of its own range, rounded down. For
                        ' example, columns of 60/60, 50/150 and 100/200 give tsum 210 and tmaxsum
                        ' 410. With 311 pixels, totalpct is 101/200 = 0.505, so the widths are 60,
                        ' 50 + 50 = 100 and 100 + 50 = 150, which total 310.
                        For Each dgc In tStyle.GridColumnStyles
                                If TypeOf dgc Is bsTextColumn Then
                                        tmin = CType(dgc, bsTextColumn).MinWidth
                                        tmax = CType(dgc, bsTextColumn).MaxWidth
                                ElseIf TypeOf dgc Is bsBoolColumn Then
                                        tmin = CType(dgc, bsBoolColumn).MinWidth
                                        tmax = CType(dgc, bsBoolColumn).MaxWidth
                                Else
                                        tmin = dgc.Width
                                        tmax = dgc.Width
                                End If
                                dgc.Width = tmin + CType(Math.Floor((tmax - tmin) * totalpct), Integer)
                                totalwidth = totalwidth + dgc.Width
                        Next

                        'apply redundant pixels
                        Dim pix As Integer
                        ' pix is what the rounding down left over, less than one pixel per column.
                        pix = totalcolwidth - totalwidth

                        ' Hands out leftover pixels one at a time, going through the columns from
                        ' the first and skipping any column already at its maximum, until pix
                        ' reaches 0. In the example above, the one leftover pixel skips the 60/60
                        ' column and makes the second column 101, for 311 in total.
                        Do
                                For Each dgc In tStyle.GridColumnStyles
                                        If pix <= 0 Then Exit Do

                                        If TypeOf dgc Is bsTextColumn Then
                                                tmax = CType(dgc, bsTextColumn).MaxWidth
                                        ElseIf TypeOf dgc Is bsBoolColumn Then
                                                tmax = CType(dgc, bsBoolColumn).MaxWidth
                                        Else : tmax = dgc.Width
                                        End If
                                        If dgc.Width < tmax Then
                                                dgc.Width = dgc.Width + 1
                                                pix = pix - 1

                                        End If
                                Next

                        Loop
                End If

                ' ResumeLayout(True) applies all the new widths in one layout pass.
                Me.ResumeLayout(True)

        End Sub

        ' This method will search for a specified search string in
        ' the sorted column of a dataview. Due to restrictions of
        ' the technique used in this code, it is only able to 
        ' perform this on string columns. Looking at how clever
        ' the searching is supposed to be, this may very well
        ' be a fault rather than a design.
        Private Function FindInDataView(ByRef text As String) As Integer
                ' Returns the view position of the first row whose sorted column starts with text,
                ' ignoring case. An empty text gives row 0. The result is -1 when the data source
                ' is not a DataView, the view is empty or unsorted, the sort column is not found
                ' or is not a string, or no row matches.
                Dim dv As DataView
                If TypeOf DataSource Is DataView Then
                        dv = DataSource
                Else : Return -1
                End If
                If dv.Count <= 0 Then Return -1
                If dv.Sort = "" Then Return -1
                Dim sortedColumn As Integer = -1
                Dim coli As Integer
                Dim col As DataColumn
                For coli = 0 To dv.Table.Columns.Count - 1
                        col = dv.Table.Columns.Item(coli)
                        ' The sort expression must begin with the column name in square brackets.
                        ' For example, "[Name] DESC" matches column Name, while "Name DESC"
                        ' matches no column, so the search returns -1. Only the first sort key is
                        ' used.
                        If dv.Sort.ToUpper.StartsWith("[" & col.ColumnName.ToUpper & "]") Then
                                sortedColumn = coli
                                Exit For
                        End If
                Next
                If sortedColumn = -1 Then Return -1

                ' Non-string sort columns are refused, so the search only ever compares text.
                If dv.Table.Columns.Item(sortedColumn).DataType.FullName <> "System.String" Then Return -1
                Dim idx As Integer = -1
                If text.Length = 0 Then
                        idx = 0
                Else
                        ' Scans the rows in view order, so with an ascending sort the first hit is
                        ' the first match alphabetically. For example, "SM" over Adams, Smith,
                        ' Smythe gives index 1.
                        For coli = 0 To dv.Count - 1
                                If Convert.ToString(dv.Item(coli).Row.Item(sortedColumn)).ToUpper.StartsWith(text.ToUpper) Then
                                        idx = coli
                                        Exit For
                                End If
                        Next
                End If
                Return idx
        End Function


        ' This method provides keyboard based search capabilities to the
        ' Grid1 control. To search a character is pressed. The pressed
        ' character is appended to a given search string and the Grid1 
        ' searches for that string. Pressing the backspace key removes
        ' the last character from the search string.
        protected overrides Function ProcessDialogChar(Byval charCode as char) as boolean
                ' Keyboard search only works when the grid is bound directly to a DataView.
                ' Otherwise the method returns False and the key is left unhandled here.
                dim tv as DataView
                if TypeOf Datasource is dataview then
                        tv = DataSource
                else
                        return false
                end if
                ' Check the time since the search string was last changed
                ' if it has been more than three seconds, start over
                Dim currentTime As DateTime = DateTime.Now
                ' searchtime is updated for every key that gets this far, even ignored ones, so
                ' the three-second timeout counts from the last key of any kind.
                If currentTime.Subtract(searchtime).TotalMilliseconds > 3000 Then
                        searchtext = ""
                End If
                searchtime = currentTime

                Dim found As Integer
                Dim newSearch As String = ""
                Dim change As Boolean = False
                Dim handled As Boolean = False

                ' Letters and digits extend the search. Character 8 is backspace, which drops the
                ' last character; an empty text stays empty. Any other character leaves change
                ' False, and the method returns False.
                If Char.IsLetterOrDigit(charCode) Then
                        ' Append the numeric or alphabetic character and search
                        newSearch = searchtext & charCode
                        change = True
                ElseIf Asc(charCode) = 8 Then
                        ' backspace pressed - remove last character and search
                        If searchtext.Length > 0 Then
                                newSearch = searchtext.Substring(0, searchtext.Length - 1)
                        Else
                                newSearch = ""
                        End If

                        change = True
                End If

                If (change) Then
                        ' On a match, the old current row is unselected and the found row becomes
                        ' current and selected. Only then is searchtext updated, because setting
                        ' CurrentRowIndex can raise CurrentCellChanged, whose handler empties
                        ' searchtext. Backspacing to an empty text finds row 0, which moves to the
                        ' first row. On a miss, searchtext keeps its old value, so the key is
                        ' dropped, yet it still counts as handled.
                        found = FindInDataView(newSearch)
                        If found >= 0 Then
                                UnSelect(Me.CurrentRowIndex)
                                CurrentRowIndex = found
                                Me.Select(found)
                                searchtext = newSearch
                        End If
                        handled = True
                End If
                return handled

        End Function

End Class
