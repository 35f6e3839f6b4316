''' <summary>
''' Shows the rows that share a group id as one multi-line record in a DataGrid. Selecting any row
''' selects its whole contiguous group, and moving to the previous or next row jumps to a
''' neighbouring group. Hidden zero-width columns carry the group id and per-row Boolean flags that
''' mark each group's first and last row; AddGroupColumn, AddColumnFirstRowInGroup and
''' AddColumnLastRowInGroup register them, and the flag indexes reach every column through
''' iMultilineColumn. The Add methods build only SpMultilineTextColumn or SpMultilineBoolColumn and
''' track the leftmost and rightmost visible columns, so each column knows whether it sits on an
''' edge. Each column's Paint reads the flags for its row: the first row is drawn normally, the rest
''' in gray, and a selected group's lower rows get a two-pixel frame. SelectRow and GoTo read the
''' group column, so AddGroupColumn must run before rows are selected or navigated.
''' </summary>
Public Class bsMultilineDataGrid
Inherits bsDataGrid

    ' *************************************************************************
    ' MEMBERS
    ' *************************************************************************
    Private oPrevSelected As ArrayList
    ''' <summary>
    ''' Index of the column that flags a group's first row, or -1 until AddColumnFirstRowInGroup
    ''' runs; each column added after that copies it in its Add method.
    ''' </summary>
    Private nFirstRowCol As Integer = -1
    ''' <summary>
    ''' Index of the column that flags a group's last row, or -1 until AddColumnLastRowInGroup runs;
    ''' later columns copy it the same way.
    ''' </summary>
    Private nLastRowCol As Integer = -1
    ''' <summary>
    ''' Leftmost visible column, meaning the first one added with a positive width; no later call
    ''' changes it.
    ''' </summary>
    Private oFirstCol As iMultilineColumn
    ''' <summary>
    ''' Rightmost visible column so far; each new visible column takes the last-column flag from it.
    ''' </summary>
    Private oLastCol As iMultilineColumn
    ''' <summary>
    ''' Position of the hidden group id column that SelectRow and GoTo compare rows by; -1 until
    ''' AddGroupColumn runs.
    ''' </summary>
    Private nGroupColIndex As Integer = -1


    ' *************************************************************************
    ' METHODS
    ' *************************************************************************

    Public Overrides Sub SelectRow(ByVal row As Integer)
        ' A row outside 0 to RowCount - 1 is ignored, and the current selection stays as it is.
        If Not (row >= 0 And row < RowCount) Then Exit Sub
        ' oPrevSelected holds the rows picked by the previous call and is created on the first
        ' call. Stored rows at or past the DataView's Count are skipped when unselecting, since
        ' the view can have fewer rows now than when they were stored.
        If Not oPrevSelected Is Nothing Then
            Dim nSelectedRow As Integer
            For Each nSelectedRow In oPrevSelected
                If nSelectedRow < CType(Me.DataSource, DataView).Count Then UnSelect(nSelectedRow)
            Next
            oPrevSelected.Clear()
        Else
            oPrevSelected = New ArrayList
        End If
        Me.Select(row)
        oPrevSelected.Add(row)
        Dim nGroupId As Integer
        Dim indiceMas As Integer
        ' The selection grows up and then down from row while the group id matches. With ids
        ' 1,1,2,2,2,3 and row 3, rows 3, 2 and 4 are selected and oPrevSelected becomes {3, 2, 4}.
        nGroupId = Me(row, nGroupColIndex)
        ' Each scan stops at the first different id, so an equal id further away is never joined
        ' to the group.
        For indiceMas = row - 1 To 0 Step -1
            If nGroupId = Me(indiceMas, nGroupColIndex) Then
                Me.Select(indiceMas)
                oPrevSelected.Add(indiceMas)
            Else
                Exit For
            End If
        Next
        For indiceMas = row + 1 To RowCount - 1
            If nGroupId = Me(indiceMas, nGroupColIndex) Then
                Me.Select(indiceMas)
                oPrevSelected.Add(indiceMas)
            Else
                Exit For
            End If
        Next
    End Sub

    Public Overrides Sub [GoTo](ByVal where As bsDataGrid.GoToOperation, ByVal nRow As Integer)
        ' With no rows, every operation is ignored, including those that would go to the base
        ' class.
        If RowCount < 1 Then Exit Sub
        Dim indice, nNuevaControl, nGroupId As Integer
        Select Case where
            Case bsDataGrid.GoToOperation.PrevRow
                ' PrevRow walks up to the first row whose id differs, which is the last row of the
                ' group above. With ids 1,1,2,2,2,3 and the current row 3, the walk reaches row 1.
                nGroupId = Me(Me.CurrentRowIndex, nGroupColIndex)
                nNuevaControl = -1
                For indice = CurrentRowIndex - 1 To 0 Step -1
                    If nGroupId <> Me(indice, nGroupColIndex) Then
                        nNuevaControl = indice
                        Exit For
                    End If
                Next
                ' When no earlier row has another id, nNuevaControl keeps its -1 and that value is
                ' still passed on as the target.
                [GoTo](GoToOperation.SpecificRow, nNuevaControl)
            Case bsDataGrid.GoToOperation.NextRow
                ' NextRow walks down to the first row of the next group. With ids 1,1,2,2,2,3 and
                ' the current row 3, the target is row 5.
                nGroupId = Me(Me.CurrentRowIndex, nGroupColIndex)
                nNuevaControl = -1
                For indice = CurrentRowIndex + 1 To RowCount - 1
                    If nGroupId <> Me(indice, nGroupColIndex) Then
                        nNuevaControl = indice
                        Exit For
                    End If
                Next
                ' The position changes only when a later group exists, so on the last group the
                ' current row stays.
                If nNuevaControl >= 0 Then [GoTo](GoToOperation.SpecificRow, nNuevaControl)
            Case bsDataGrid.GoToOperation.PageUp
                ' PageUp first moves to the top visible row; only when already there does it jump
                ' a full page up. With TopRowIndex 10 and VisibleRowCount 8, row 13 goes to 10 and
                ' row 10 goes to 2.
                If TopRowIndex <> CurrentRowIndex Then
                    [GoTo](GoToOperation.SpecificRow, TopRowIndex)
                Else
                    [GoTo](GoToOperation.SpecificRow, TopRowIndex - VisibleRowCount)
                End If
            Case bsDataGrid.GoToOperation.PageDown
                ' PageDown does nothing on the last row. Otherwise it goes to TopRowIndex +
                ' VisibleRowCount - 2, and only from that row does it jump a page further. With
                ' top 10 and 8 visible, the target is 16, and from 16 it is 24.
                If CurrentRowIndex < RowCount - 1 Then
                    If TopRowIndex + VisibleRowCount - 2 <> CurrentRowIndex Then
                        [GoTo](GoToOperation.SpecificRow, TopRowIndex + VisibleRowCount - 2)
                    Else
                        [GoTo](GoToOperation.SpecificRow, CurrentRowIndex + VisibleRowCount)
                    End If
                End If
            Case Else
                ' SpecificRow requests from the branches above also arrive here, so the base class
                ' performs every actual move.
                MyBase.GoTo(where, nRow)
        End Select
    End Sub

    Public Sub AddGroupColumn(ByVal cField As String)
        ' The group id becomes a zero-width, read-only text column, so it gets no edge flags and
        ' stays hidden, and its position is then looked up by field name.
        AddTextColumn(cField, "", 0, 0, True)
        nGroupColIndex = GetColumnIndex(cField)
    End Sub

    ''' <summary>
    ''' The index is stored for columns added later and pushed into each column already in the first
    ''' table style, so the flag columns can be added before or after the visible ones.
    ''' </summary>
    Private Sub SetColumnFirstRowInGroup(ByVal nColIndex As Integer)
        nFirstRowCol = nColIndex
        ' Each column style is cast to iMultilineColumn; the Add methods of this class only put
        ' such columns in TableStyles(0).
        For Each oCol As iMultilineColumn In TableStyles(0).GridColumnStyles
            oCol.SetColumnFirstRowInGroup(nColIndex)
        Next
    End Sub

    ''' <summary>
    ''' Does for the last-row flag column what SetColumnFirstRowInGroup does for the first-row one.
    ''' </summary>
    Private Sub SetColumnLastRowInGroup(ByVal nColIndex As Integer)
        nLastRowCol = nColIndex
        For Each oCol As iMultilineColumn In TableStyles(0).GridColumnStyles
            oCol.SetColumnLastRowInGroup(nColIndex)
        Next
    End Sub

    ''' <summary>
    ''' Linear scan by MappingName. It returns the position of the first match, so a duplicate field
    ''' name resolves to its earliest column, and it returns -1 when nothing matches.
    ''' </summary>
    Private Function GetColumnIndex(ByVal cField As String) As Integer
        Dim nIndex As Integer = -1
        Dim indice As Integer = -1
        For Each oColumn As DataGridColumnStyle In TableStyles(0).GridColumnStyles
            indice = indice + 1
            If oColumn.MappingName = cField Then
                nIndex = indice
                Exit For
            End If
        Next
        GetColumnIndex = nIndex
    End Function

    ''' <summary>
    ''' Adds the Boolean field that marks a group's first row as a hidden column and hands its index
    ''' to all columns.
    ''' </summary>
    Public Overridable Sub AddColumnFirstRowInGroup(ByVal cField As String)
        AddTextColumn(cField, "", 0, 0, True)
        SetColumnFirstRowInGroup(GetColumnIndex(cField))
    End Sub

    ''' <summary>
    ''' Adds the Boolean field that marks a group's last row as a hidden column and hands its index
    ''' to all columns.
    ''' </summary>
    Public Overridable Sub AddColumnLastRowInGroup(ByVal cField As String)
        AddTextColumn(cField, "", 0, 0, True)
        SetColumnLastRowInGroup(GetColumnIndex(cField))
    End Sub

    Public Overrides Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer, ByVal lReadOnly As Boolean)
        ' MinWidth and MaxWidth are both set to width.
        Dim oColumn As SpMultilineBoolColumn = New SpMultilineBoolColumn(cField, cCaption, width, width, lReadOnly)
        Dim oTableStyle As DataGridTableStyle = TableStyles(0)
        ' Only a column with positive width takes part in edge tracking. Adding A (width 80), then
        ' a hidden G, then B (60) leaves A as first column, B as last, and G with neither flag.
        If width > 0 Then
            If oFirstCol Is Nothing Then
                oFirstCol = oColumn
                oColumn.SetFirstColumn(True)
            End If
            If Not oLastCol Is Nothing Then oLastCol.SetLastColumn(False)
            oColumn.SetLastColumn(True)
            oLastCol = oColumn
        End If
        ' Flag indexes already known are copied now; if not yet known, SetColumnFirstRowInGroup or
        ' SetColumnLastRowInGroup delivers them later.
        If nFirstRowCol >= 0 Then oColumn.SetColumnFirstRowInGroup(nFirstRowCol)
        If nLastRowCol >= 0 Then oColumn.SetColumnLastRowInGroup(nLastRowCol)
        oTableStyle.GridColumnStyles.Add(oColumn)
    End Sub

    Public Overrides Sub AddBoolColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        ' The min/max form is rejected with an exception, so Boolean columns come only through the
        ' single-width overload.
        Throw New Exception("Er134")
    End Sub

    Public Overrides Sub AddColumn(ByRef oColumnStyle As DataGridColumnStyle)
        ' Arbitrary column styles are rejected. This keeps every column added here an
        ' iMultilineColumn for the casts in SetColumnFirstRowInGroup and SetColumnLastRowInGroup.
        Throw New Exception("Er135")
    End Sub

    Public Overrides Sub AddComboColumn(ByVal cmCombo As bsCombo, ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        ' Combo columns are rejected with an exception, since no multi-line variant is built for
        ' them.
        Throw New Exception("Er136")
    End Sub

    Public Overrides Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal width As Integer)
        ' The shorter forms funnel into the five-argument overload, and the column comes out
        ' read-only.
        AddTextColumn(cField, cCaption, width, width, True)
    End Sub

    Public Overrides Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer)
        AddTextColumn(cField, cCaption, minwidth, maxwidth, True)
    End Sub

    Public Overrides Sub AddTextColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        Dim oColumn As SpMultilineTextColumn = New SpMultilineTextColumn(cField, cCaption, minwidth, maxwidth, lReadOnly)
        Dim oTableStyle As DataGridTableStyle = TableStyles(0)
        ' A text column counts as visible only when both widths are positive, unlike the Boolean
        ' column, which checks its single width.
        If minwidth > 0 And maxwidth > 0 Then
            If oFirstCol Is Nothing Then
                oFirstCol = oColumn
                oColumn.SetFirstColumn(True)
            End If
            If Not oLastCol Is Nothing Then oLastCol.SetLastColumn(False)
            oColumn.SetLastColumn(True)
            oLastCol = oColumn
        End If
        If nFirstRowCol >= 0 Then oColumn.SetColumnFirstRowInGroup(nFirstRowCol)
        If nLastRowCol >= 0 Then oColumn.SetColumnLastRowInGroup(nLastRowCol)
        oTableStyle.GridColumnStyles.Add(oColumn)
    End Sub

    Public Overrides Sub AddTimePickerColumn(ByVal cField As String, ByVal cCaption As String, ByVal minwidth As Integer, ByVal maxwidth As Integer, ByVal lReadOnly As Boolean)
        ' Time picker columns are rejected with an exception.
        Throw New Exception("Er137")
    End Sub

    ' *************************************************************************
    ' CLASSES
    ' *************************************************************************

    Protected Class SpMultilineTextColumn
        Inherits bsDataGrid.bsTextColumn
        Implements iMultilineColumn
        ''' <summary>
        ''' Edge flags set by the grid. bFirstCol and bLastCol mark the leftmost and rightmost
        ''' visible columns, which draw the side lines of a selected group's frame and skip or inset
        ''' certain grid lines.
        ''' </summary>
        Private bFirstCol As Boolean
        Private bLastCol As Boolean
        ''' <summary>
        ''' Positions of the first-row and last-row flag columns in the grid. They stay 0 until the
        ''' grid pushes real indexes.
        ''' </summary>
        Private nFirstRowCol As Integer
        Private nLastRowCol As Integer

        ' Esta columna es la primera de Izq a drcha del grupo
        Public Sub SetFirstColumn(ByVal bFirst As Boolean) Implements iMultilineColumn.SetFirstColumn
            bFirstCol = bFirst
        End Sub

        Public Sub SetLastColumn(ByVal bLast As Boolean) Implements iMultilineColumn.SetLastColumn
            bLastCol = bLast
        End Sub

        Public Sub SetColumnFirstRowInGroup(ByVal nFirstRowCol As Integer) Implements iMultilineColumn.SetColumnFirstRowInGroup
            Me.nFirstRowCol = nFirstRowCol
        End Sub

        Public Sub SetColumnLastRowInGroup(ByVal nLastRowCol As Integer) Implements iMultilineColumn.SetColumnLastRowInGroup
            Me.nLastRowCol = nLastRowCol
        End Sub

        Public Sub New(ByVal cField As String, ByVal cCaption As String, ByVal MinWidth As Integer, ByVal MaxWidth As Integer, ByVal lReadOnly As Boolean)
            Me.MappingName = cField
            Me.HeaderText = cCaption
            ' The column starts at its minimum width.
            Me.Width = MinWidth
            Me.MaxWidth = MaxWidth
            Me.MinWidth = MinWidth
            Me.ReadOnly = lReadOnly
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
            Dim cValue As String = GetColumnValueAtRow(source, rowNum)
            ' The flag cells are read through the grid's indexer and converted to Boolean, so
            ' those fields must hold values convertible to Boolean.
            Dim bIsFirstRow As Boolean = DataGridTableStyle.DataGrid(rowNum, nFirstRowCol)
            Dim bIsLastRow As Boolean = DataGridTableStyle.DataGrid(rowNum, nLastRowCol)
            ' Ponemos el fondo de color de fondo en función de si está o no seleccionada
            If Not bIsFirstRow And DataGridTableStyle.DataGrid.IsSelected(rowNum) Then
                ' A selected row that is not its group's first row gets the plain table
                ' background. The selection colour therefore appears only on the current row
                ' outside that case.
                Using oBackBrush As New SolidBrush(DataGridTableStyle.BackColor)
                    g.FillRectangle(oBackBrush, bounds)
                End Using
            ElseIf DataGridTableStyle.DataGrid.CurrentRowIndex = rowNum Then
                Using oSelBrush As New SolidBrush(DataGridTableStyle.SelectionBackColor)
                    g.FillRectangle(oSelBrush, bounds)
                End Using
            Else
                g.FillRectangle(backBrush, bounds)
            End If
            ' Dibujamos el separador de columna
            If Not bLastCol Then g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom)
            ' On selected rows the bottom grid line is left out of the group's last row, where the
            ' frame's double line goes instead. On the first row it is inset by 2 px at the left
            ' edge or 3 px at the right edge, clear of the two-pixel side lines drawn on the rows
            ' below.
            If DataGridTableStyle.DataGrid.IsSelected(rowNum) Then
                If Not bIsLastRow Then
                    If bIsFirstRow And bFirstCol Then
                        g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left + 2, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
                    ElseIf bIsFirstRow And bLastCol Then
                        g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left, bounds.Bottom - 1, bounds.Right - 3, bounds.Bottom - 1)
                    Else
                        g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
                    End If
                End If
            Else
                g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
            End If
            Dim nPrintX As Integer
            Dim nPrintY As Integer
            ' Calculamos la posición X de la impresión en función de la alineación
            If Alignment = HorizontalAlignment.Right Then
                ' Right-aligned text ends 1 px inside the right edge. With bounds.Right 180 and a
                ' string 30 px wide, drawing starts at x 149.
                nPrintX = Main.GetStringLengthForPrint(cValue, DataGridTableStyle.DataGrid.Font)
                nPrintX = bounds.Right - nPrintX - 1
            Else
                nPrintX = bounds.X + 1
            End If
            nPrintY = bounds.Y + 2
            ' En modo multilinea el foreground es gris salvo en la primera fila del grupo
            If bIsFirstRow Then
                ' Only a group's first row shows its text in normal colours, with the selection
                ' foreground on the current row.
                If DataGridTableStyle.DataGrid.CurrentRowIndex = rowNum Then
                    Using oSelForeBrush As New SolidBrush(DataGridTableStyle.SelectionForeColor)
                        g.DrawString(cValue, _
                                     DataGridTableStyle.DataGrid.Font, _
                                     oSelForeBrush, _
                                     nPrintX, _
                                     nPrintY)
                    End Using
                Else
                    g.DrawString(cValue, DataGridTableStyle.DataGrid.Font, foreBrush, nPrintX, nPrintY)
                End If
            ElseIf DataGridTableStyle.DataGrid.IsSelected(rowNum) Then
                ' A selected group's lower rows show gray text inside a frame made of two-pixel
                ' lines in the selection back colour.
                g.DrawString(cValue, _
                             DataGridTableStyle.DataGrid.Font, _
                             Brushes.Gray, _
                             nPrintX, _
                             nPrintY)
                ' The left side of the frame goes on Left and Left + 1 of the first visible
                ' column; the right side goes on Right - 1 and Right - 2 of the last visible
                ' column.
                If bFirstCol Then
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left, bounds.Top, bounds.Left, bounds.Bottom)
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left + 1, bounds.Top, bounds.Left + 1, bounds.Bottom)
                End If
                If bLastCol Then
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom)
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Right - 2, bounds.Top, bounds.Right - 2, bounds.Bottom)
                End If
                ' The group's last row closes the frame with lines on Bottom - 1 and Bottom - 2.
                If bIsLastRow Then
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left, bounds.Bottom - 2, bounds.Right, bounds.Bottom - 2)
                End If
            Else
                ' Lower rows of an unselected group are also written in gray, with no frame.
                g.DrawString(cValue, _
                             DataGridTableStyle.DataGrid.Font, _
                             Brushes.Gray, _
                             nPrintX, _
                             nPrintY)
            End If
        End Sub

        ''' <summary>
        ''' Nothing is undone, because these columns only display values.
        ''' </summary>
        Protected Overrides Sub Abort(ByVal rowNum As Integer)
        End Sub

        ''' <summary>
        ''' Returns False, the default for a Boolean function with no assignment.
        ''' </summary>
        Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
        End Function

        ''' <summary>
        ''' Returns 0, like GetPreferredHeight below.
        ''' </summary>
        Protected Overrides Function GetMinimumHeight() As Integer
        End Function

        Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        End Function

        ''' <summary>
        ''' Returns an empty Size.
        ''' </summary>
        Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
        End Function

        ''' <summary>
        ''' Only the seven-argument Paint above draws; this overload and the next leave the cell
        ''' untouched.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        End Sub
    End Class

    Protected Class SpMultilineBoolColumn
        Inherits bsDataGrid.bsBoolColumn
        Implements iMultilineColumn
        ''' <summary>
        ''' bFirstCol and bLastCol mark the leftmost and rightmost visible columns, which carry the
        ''' frame's side lines.
        ''' </summary>
        Private bFirstCol As Boolean
        Private bLastCol As Boolean
        ''' <summary>
        ''' Flag column indexes, 0 until the grid pushes real ones.
        ''' </summary>
        Private nFirstRowCol As Integer
        Private nLastRowCol As Integer

        ' Esta columna es la primera de Izq a drcha del grupo
        Public Sub SetFirstColumn(ByVal bFirst As Boolean) Implements iMultilineColumn.SetFirstColumn
            bFirstCol = bFirst
        End Sub

        Public Sub SetLastColumn(ByVal bLast As Boolean) Implements iMultilineColumn.SetLastColumn
            bLastCol = bLast
        End Sub

        Public Sub SetColumnFirstRowInGroup(ByVal nFirstRowCol As Integer) Implements iMultilineColumn.SetColumnFirstRowInGroup
            Me.nFirstRowCol = nFirstRowCol
        End Sub

        Public Sub SetColumnLastRowInGroup(ByVal nLastRowCol As Integer) Implements iMultilineColumn.SetColumnLastRowInGroup
            Me.nLastRowCol = nLastRowCol
        End Sub

        Public Sub New(ByVal cField As String, ByVal cCaption As String, ByVal MinWidth As Integer, ByVal MaxWidth As Integer, ByVal lReadOnly As Boolean)
            Me.MappingName = cField
            Me.HeaderText = cCaption
            ' The column starts at its minimum width.
            Me.Width = MinWidth
            Me.MaxWidth = MaxWidth
            Me.MinWidth = MinWidth
            Me.ReadOnly = lReadOnly
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
            ' Flags are read from the grid and converted to Boolean, as in the text column.
            Dim bIsFirstRow As Boolean = DataGridTableStyle.DataGrid(rowNum, nFirstRowCol)
            Dim bIsLastRow As Boolean = DataGridTableStyle.DataGrid(rowNum, nLastRowCol)
            ' Side of the square check box in pixels, used to centre it.
            Dim nBOX_W As Integer = 12
            ' Ponemos el fondo de color de fondo en función de si está o no seleccionada
            If Not bIsFirstRow And DataGridTableStyle.DataGrid.IsSelected(rowNum) Then
                ' Background rules match the text column's: plain background for the lower rows of
                ' a selected group.
                Using oBackBrush As New SolidBrush(DataGridTableStyle.BackColor)
                    g.FillRectangle(oBackBrush, bounds)
                End Using
            ElseIf DataGridTableStyle.DataGrid.CurrentRowIndex = rowNum Then
                Using oSelBrush As New SolidBrush(DataGridTableStyle.SelectionBackColor)
                    g.FillRectangle(oSelBrush, bounds)
                End Using
            Else
                g.FillRectangle(backBrush, bounds)
            End If
            ' Dibujamos el separador de columna
            If Not bLastCol Then
                g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom)
            End If
            ' Bottom grid lines follow the same selected, first-row and last-row rules as the text
            ' column.
            If DataGridTableStyle.DataGrid.IsSelected(rowNum) Then
                If Not bIsLastRow Then
                    If bIsFirstRow And bFirstCol Then
                        g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left + 2, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
                    ElseIf bIsFirstRow And bLastCol Then
                        g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left, bounds.Bottom - 1, bounds.Right - 3, bounds.Bottom - 1)
                    Else
                        g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
                    End If
                End If
            Else
                g.DrawLine(Main.PN.PnDataGridTableStyleGridLineColor, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
            End If
            Dim nPrintX As Integer
            Dim nPrintY As Integer
            ' Centramos el check en X
            nPrintX = bounds.X + Int((bounds.Width - nBOX_W) / 2)
            ' The box is centred with the remainder floored: a 50 px cell gives X + 19, and so
            ' does a 51 px one.
            nPrintY = bounds.Y + 1
            ' The box and its value appear only on a group's first row; lower rows stay blank
            ' apart from the frame.
            If bIsFirstRow Then
                If DataGridTableStyle.DataGrid.CurrentRowIndex = rowNum Then
                    ' The box is four nested pen layers: outer edges at offsets 0 and 12, inner
                    ' edges at 1 and 11, each pair drawn with its own pen.
                    g.DrawLine(Main.PN.PnChLine1, nPrintX, nPrintY, nPrintX + 12, nPrintY)
                    g.DrawLine(Main.PN.PnChLine1, nPrintX, nPrintY, nPrintX, nPrintY + 12)
                    g.DrawLine(Main.PN.PnChLine2, nPrintX + 1, nPrintY + 1, nPrintX + 11, nPrintY + 1)
                    g.DrawLine(Main.PN.PnChLine2, nPrintX + 1, nPrintY + 1, nPrintX + 1, nPrintY + 11)
                    g.DrawLine(Main.PN.PnChLine3, nPrintX + 1, nPrintY + 11, nPrintX + 11, nPrintY + 11)
                    g.DrawLine(Main.PN.PnChLine3, nPrintX + 11, nPrintY + 1, nPrintX + 11, nPrintY + 11)
                    g.DrawLine(Main.PN.PnChLine4, nPrintX, nPrintY + 12, nPrintX + 12, nPrintY + 12)
                    g.DrawLine(Main.PN.PnChLine4, nPrintX + 12, nPrintY, nPrintX + 12, nPrintY + 12)
                Else
                    g.DrawLine(Main.PN.PnChLine1, nPrintX, nPrintY, nPrintX + 12, nPrintY)
                    g.DrawLine(Main.PN.PnChLine1, nPrintX, nPrintY, nPrintX, nPrintY + 12)
                    g.DrawLine(Main.PN.PnChLine2, nPrintX + 1, nPrintY + 1, nPrintX + 11, nPrintY + 1)
                    g.DrawLine(Main.PN.PnChLine2, nPrintX + 1, nPrintY + 1, nPrintX + 1, nPrintY + 11)
                    g.DrawLine(Main.PN.PnChLine3, nPrintX + 1, nPrintY + 11, nPrintX + 11, nPrintY + 11)
                    g.DrawLine(Main.PN.PnChLine3, nPrintX + 11, nPrintY + 1, nPrintX + 11, nPrintY + 11)
                    g.DrawLine(Main.PN.PnChLine4, nPrintX, nPrintY + 12, nPrintX + 12, nPrintY + 12)
                    g.DrawLine(Main.PN.PnChLine4, nPrintX + 12, nPrintY, nPrintX + 12, nPrintY + 12)
                End If
                ' A true value gets its check mark, in the colour the text columns write in.
                If Object.Equals(GetColumnValueAtRow(source, rowNum), TrueValue) Then
                    ' The mark is drawn in the selection foreground on the current row and in the
                    ' cell's fore brush elsewhere.
                    Using oPen As Pen = If(DataGridTableStyle.DataGrid.CurrentRowIndex = rowNum, New Pen(DataGridTableStyle.SelectionForeColor), New Pen(foreBrush))
                        ' Three passes shifted down one pixel each thicken the two-stroke mark
                        ' running from (3, 5) to (5, 7) to (9, 3) inside the box.
                        For i As Integer = 0 To 2
                            g.DrawLine(oPen, nPrintX + 3, nPrintY + 5 + i, nPrintX + 5, nPrintY + 7 + i)
                            g.DrawLine(oPen, nPrintX + 5, nPrintY + 7 + i, nPrintX + 9, nPrintY + 3 + i)
                        Next
                    End Using
                End If
            ElseIf DataGridTableStyle.DataGrid.IsSelected(rowNum) Then
                ' Selected lower rows get the same two-pixel frame as in the text column, with no
                ' value drawn.
                If bFirstCol Then
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left, bounds.Top, bounds.Left, bounds.Bottom)
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left + 1, bounds.Top, bounds.Left + 1, bounds.Bottom)
                End If
                If bLastCol Then
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom)
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Right - 2, bounds.Top, bounds.Right - 2, bounds.Bottom)
                End If
                If bIsLastRow Then
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1)
                    g.DrawLine(Main.PN.PnDataGridTableStyleSelectionBackColor, bounds.Left, bounds.Bottom - 2, bounds.Right, bounds.Bottom - 2)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Nothing is undone; the column only displays values.
        ''' </summary>
        Protected Overrides Sub Abort(ByVal rowNum As Integer)
        End Sub

        ''' <summary>
        ''' Returns False by default.
        ''' </summary>
        Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
        End Function

        ''' <summary>
        ''' Returns 0, like GetPreferredHeight.
        ''' </summary>
        Protected Overrides Function GetMinimumHeight() As Integer
        End Function

        Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        End Function

        ''' <summary>
        ''' Returns an empty Size.
        ''' </summary>
        Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
        End Function

        ''' <summary>
        ''' Only the seven-argument Paint draws; this overload and the next leave the cell
        ''' untouched.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
        End Sub

        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        End Sub
    End Class

    ''' <summary>
    ''' Lets the grid set edge flags and flag column indexes on text and Boolean columns alike,
    ''' including in the loops that cast each column style.
    ''' </summary>
    Protected Interface iMultilineColumn
        Sub SetFirstColumn(ByVal bFirst As Boolean)
        Sub SetLastColumn(ByVal bLast As Boolean)
        Sub SetColumnFirstRowInGroup(ByVal nFirstRowCol As Integer)
        Sub SetColumnLastRowInGroup(ByVal nLastRowCol As Integer)
    End Interface
End Class
