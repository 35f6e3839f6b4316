' Extends DataGridView with fixed defaults, column-building helpers, selection restore after
' binding, and incremental keyboard search. ClearAll records the positions of the selected rows
' and drops both data and columns. Run then picks a sort column and applies IsReadOnly, so it has
' to come after the columns are added and the DataSource is bound. DataBindingComplete reselects
' the recorded positions, or the rows whose column 0 matches the ids given to SetSelectedIds.
' Typing searches the sorted text column by prefix, and a header click shows a wait cursor until
' the Sorted event resets it.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Design

<System.ComponentModel.DesignerCategory("code")>
Public Class bsGrid

    Inherits DataGridView

    ''' <summary>
    ''' Run sets this to True and ClearAll sets it back to False.
    ''' </summary>
    Public IsGridFilled As Boolean = False
    Private OldIndex As Integer = -1

    Private _IsReadOnly As Boolean
    ''' <summary>
    ''' Switching to True greys every column and the background and makes the whole grid read-only.
    ''' Switching to False restores window colours and rebuilds each text and check column's
    ''' ReadOnly from its ColMode: only Read stays locked, while both ReadAndEdit and Edit become
    ''' editable. Columns of any other type keep their own ReadOnly flag.
    ''' </summary>
    Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal o As Boolean)
            _IsReadOnly = o
            Me.ReadOnly = o

            Dim i As Integer

            If o = True Then

                For i = 0 To Me.Columns.Count - 1
                    Me.Columns.Item(i).DefaultCellStyle.BackColor = SystemColors.ControlLight
                Next

                Me.BackgroundColor = SystemColors.ControlLight
            Else

                For i = 0 To Me.Columns.Count - 1
                    Me.Columns.Item(i).DefaultCellStyle.BackColor = SystemColors.Window

                    If TypeOf (Me.Columns.Item(i)) Is bsColumnText Then

                        If CType(Me.Columns.Item(i), bsColumnText).ColMode = ColMode.Read Then
                            Me.Columns.Item(i).ReadOnly = True
                        Else
                            Me.Columns.Item(i).ReadOnly = False
                        End If

                    ElseIf TypeOf (Me.Columns.Item(i)) Is bsColumnCheck Then
                        If CType(Me.Columns.Item(i), bsColumnCheck).ColMode = ColMode.Read Then
                            Me.Columns.Item(i).ReadOnly = True
                        Else
                            Me.Columns.Item(i).ReadOnly = False
                        End If
                    End If
                Next
                Me.BackgroundColor = SystemColors.Window

            End If

        End Set
    End Property

    ''' <summary>
    ''' AutoGenerateColumns is False, so only columns added through the Add* helpers appear. The
    ''' grid starts read-only with single full-row selection, and users cannot add or delete rows.
    ''' </summary>
    Sub New()

        Me.BackgroundColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = BorderStyle.Fixed3D
        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.AllowUserToOrderColumns = True
        Me.AllowUserToResizeColumns = True
        Me.AllowUserToResizeRows = False
        Me.AutoGenerateColumns = False
        Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RowHeadersVisible = False
        Me.RowTemplate.Height = 18
        Me.ShowCellToolTips = False
        Me.VirtualMode = False
        Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

        Me.MultiSelect = False
        Me.SelectionMode = Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ReadOnly = True

    End Sub

    ''' <summary>
    ''' A left click on a sortable header shows a wait cursor, which Grid_Sorted clears once sorting
    ''' ends. Clicks within 5 px of either column edge are skipped so that resize drags do not
    ''' flicker the cursor. For example, on a 100 px column, X=3 and X=97 give no wait cursor, while
    ''' X=50 gives one.
    ''' </summary>
    Private Sub Grid_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Me.CellMouseDown
        Me.Cursor = Cursors.Default

        If e.RowIndex = -1 AndAlso Me.Columns(e.ColumnIndex).SortMode <> DataGridViewColumnSortMode.NotSortable Then
            Dim bIsLeftCell As Boolean = False
            ' ColumnCount converts to Boolean here, so any non-zero count passes.
            If Me.ColumnCount Then

                ' A column 0 under 10 px wide, such as the AddColumnId column left at the default
                ' 5 px MinimumWidth, means column 1 is the leftmost column a user can reach. Its
                ' left margin is therefore not checked.
                If Me.Columns(0).Width < 10 AndAlso e.ColumnIndex = 1 Then
                    bIsLeftCell = True
                End If
                If bIsLeftCell Then
                    If e.Location.X < Me.Columns(e.ColumnIndex).Width - 5 Then
                        Me.Cursor = Cursors.WaitCursor
                    End If
                Else
                    If e.Location.X > 5 And e.Location.X < Me.Columns(e.ColumnIndex).Width - 5 Then ' Some margin - so scrollbar could be used without flickering
                        Me.Cursor = Cursors.WaitCursor
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Grid_Sorted(sender As Object, e As System.EventArgs) Handles Me.Sorted
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After SetSelectedIds sets this flag, nothing in this class clears it, so every later binding
    ''' reapplies the same ids.
    ''' </summary>
    Public IsSelectedIds As Boolean = False
    ''' <summary>
    ''' Holds row positions that DataBindingComplete selects. It is filled by ClearAll, SelectRow or
    ''' the id lookup.
    ''' </summary>
    Public SelectedRowsIndex As ArrayList
    Private SelectedIds As arIds

    ''' <summary>
    ''' Runs after each binding. Any selection the binding created is cleared first, and only the
    ''' stored row positions are reselected.
    ''' </summary>
    Private Sub Grid_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles Me.DataBindingComplete

        ClearSelection()

        Dim i As Integer
        Dim nRowIndex As Integer

        If IsSelectedIds Then
            SelectedRowsIndex = New ArrayList
            ' An empty id list falls back to the first row.
            If SelectedIds.Count = 0 Then
                SelectedRowsIndex.Add(0)
            Else
                ' Each id selects only the first row whose column 0 equals it as an integer. Ids
                ' that match no row are skipped.
                For i = 0 To SelectedIds.Count - 1
                    Dim nId As Integer = SelectedIds.Item(i).Id
                    For nRowIndex = 0 To Rows.Count - 1
                        If CInt(Rows(nRowIndex).Cells(0).Value) = nId Then
                            SelectedRowsIndex.Add(nRowIndex)
                            Exit For
                        End If
                    Next
                Next
            End If
        End If

        If Not SelectedRowsIndex Is Nothing Then
            For i = 0 To SelectedRowsIndex.Count - 1
                nRowIndex = SelectedRowsIndex.Item(i)
                ' Stale positions outside the new row range are ignored rather than selected.
                If nRowIndex > -1 And nRowIndex < RowCount Then
                    Rows(nRowIndex).Selected = True
                End If
            Next
        End If

    End Sub

#Region "Search text in data"

    Private SearchText As String = ""
    Private SearchTime As DateTime = DateTime.Now

    Private IsPressedAlt As Boolean
    Private IsPressedCtrl As Boolean
    Private IsPressedShift As Boolean

    ''' <summary>
    ''' Modifier state is tracked across key events so that KeyPress can ignore Ctrl and Alt chords.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.Shift Then
            IsPressedShift = True
        End If

        If e.Alt Then
            IsPressedAlt = True
        End If

        If e.Control Then
            IsPressedCtrl = True
        End If
    End Sub

    Private Sub Grid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If Not e.Shift Then
            IsPressedShift = False
        End If

        If Not e.Alt Then
            IsPressedAlt = False
        End If

        If Not e.Control Then
            IsPressedCtrl = False
        End If

    End Sub

    ''' <summary>
    ''' Incremental search. Keys typed within DelayIncSearch milliseconds of each other extend the
    ''' buffer, and a longer pause starts a new buffer. For example, quickly typing s then m
    ''' searches "S", then "SM". A failed search keeps the old buffer but still restarts the timer.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' ChrW(27) is Escape.
        If IsPressedCtrl OrElse IsPressedAlt OrElse e.KeyChar = ChrW(27) Then Exit Sub

        Dim sSearchNew As String = String.Empty

        Dim sDateNow As DateTime = Date.Now
        Dim ts As TimeSpan = sDateNow.Subtract(Me.SearchTime)

        If ts.TotalMilliseconds > DelayIncSearch Then Me.SearchText = ""

        Me.SearchTime = sDateNow

        sSearchNew = Me.SearchText + e.KeyChar

        Dim iIndex As Integer

        Me.Cursor = Cursors.WaitCursor
        ' FindStringInData takes the text ByRef and replaces it with its trimmed, upper-cased
        ' form, so the buffer stores the normalised text.
        iIndex = Me.FindStringInData(sSearchNew)
        Me.Cursor = Cursors.Default

        If iIndex >= 0 Then
            Me.ClearSelection()
            Me.SearchText = sSearchNew

            Dim iIndexMiddle As Integer

            Dim intDisplayedRows As Integer = Me.DisplayedRowCount(False)

            ' CInt uses banker's rounding, so 7 displayed rows give 4 and 5 give 2.
            iIndexMiddle = CInt(intDisplayedRows / 2)

            ' A match below the visible window is scrolled to roughly mid-view. For example, with
            ' 20 rows shown from row 0, a match at 45 puts row 35 first. A match above the window
            ' scrolls back to the top, and a visible match does not scroll.
            If iIndex >= Me.FirstDisplayedScrollingRowIndex Then

                If iIndex >= Me.FirstDisplayedScrollingRowIndex + intDisplayedRows Then
                    Me.FirstDisplayedScrollingRowIndex = iIndex - iIndexMiddle
                End If


            Else
                Me.FirstDisplayedScrollingRowIndex = 0
            End If

            Rows(iIndex).Selected = True
            ' SortedColumn is non-null here because FindStringInData returns -1 without one.
            Me.CurrentCell = Rows(iIndex).Cells(Me.SortedColumn.Index)

        End If

    End Sub

    ''' <summary>
    ''' Returns the first row, in current display order, whose sorted-column text starts with the
    ''' buffer, ignoring case and surrounding spaces. It returns -1 for empty text, when no column
    ''' is sorted, or when the sorted column is not of type String.
    ''' </summary>
    Private Function FindStringInData(ByRef sText As String) As Integer

        sText = sText.Trim.ToUpper
        If sText.Length = 0 Then Return -1

        If Me.SortedColumn Is Nothing Then Return -1

        Dim iCol As Integer = Me.SortedColumn.Index
        If iCol < 0 Then Return -1

        If Columns(iCol).ValueType.FullName <> "System.String" Then Return -1

        Dim i As Integer
        Dim iFound As Integer = -1

        For i = 0 To Rows.Count - 1

            Dim strCell As String = Convert.ToString(Rows(i).Cells(iCol).Value).ToUpper.Trim

            If strCell.StartsWith(sText) Then
                iFound = i
                Exit For
            End If
        Next

        Return iFound

    End Function

#End Region

#Region " Add Columns "

    Class bsColumnCheck

        Inherits DataGridViewCheckBoxColumn
        ''' <summary>
        ''' The IsReadOnly setter reads this when the grid is made editable.
        ''' </summary>
        Public ColMode As ColMode

    End Class

    Class bsColumnText
        Inherits DataGridViewTextBoxColumn
        Public IsAutoResize As Boolean = False
        Public IsHidden As Boolean = False
        Public ColMode As ColMode
    End Class

    Class bsColumnComboBox

        Inherits DataGridViewComboBoxColumn
        Public IsAutoResize As Boolean = False
        Public IsHidden As Boolean = False
        Public ColMode As ColMode
    End Class


    ''' <summary>
    ''' Adds an invisible, read-only, unsortable column for a key field. DataBindingComplete,
    ''' GetSelectedId and GetSelectedIds all read column 0 as the row id.
    ''' </summary>
    Overloads Sub AddColumnId(ByVal sFldName As String)

        Dim colEmpty As bsColumnText = New bsColumnText

        colEmpty.DataPropertyName = sFldName
        colEmpty.Width = colEmpty.MinimumWidth
        colEmpty.ReadOnly = True
        colEmpty.Visible = False
        colEmpty.IsHidden = True
        colEmpty.SortMode = DataGridViewColumnSortMode.NotSortable

        Me.Columns.Add(colEmpty)

    End Sub

    Overloads Sub AddColumnText(ByVal sFldName As String, ByVal sHeaderText As String, ByVal nWidth As Integer)
        AddColumnText(sFldName, sHeaderText, nWidth, ColMode.Read, DataGridViewContentAlignment.MiddleLeft)
    End Sub

    Overloads Sub AddColumnText(ByVal sFldName As String, ByVal sHeaderText As String, ByVal nWidth As Integer, ByVal nAlign As DataGridViewContentAlignment)
        AddColumnText(sFldName, sHeaderText, nWidth, ColMode.Read, nAlign)
    End Sub

    ''' <summary>
    ''' Only ColMode.Edit makes the column editable, and both Read and ReadAndEdit start read-only.
    ''' A width of 0 hides the column. The alignment applies to both the cells and the header.
    ''' </summary>
    Overloads Sub AddColumnText(ByVal sFldName As String, ByVal sHeaderText As String, ByVal nWidth As Integer, ByVal nReadOnly As ColMode, ByVal nAlign As DataGridViewContentAlignment)

        Dim oCol As New bsColumnText

        oCol.DataPropertyName = sFldName
        oCol.HeaderText = sHeaderText
        oCol.Width = nWidth
        oCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        oCol.ColMode = nReadOnly

        If nReadOnly = ColMode.Edit Then
            oCol.ReadOnly = False
        Else
            oCol.ReadOnly = True
        End If

        If nWidth = 0 Then
            oCol.Visible = False
        End If

        oCol.DefaultCellStyle.Alignment = nAlign
        oCol.HeaderCell.Style.Alignment = nAlign

        Me.Columns.Add(oCol)

    End Sub

    ''' <summary>
    ''' This Fill column shares whatever width the fixed columns leave.
    ''' </summary>
    Overloads Sub AddColumnNumericUpDown(ByVal sFldName As String, ByVal sHeaderText As String)

        Dim oCol As New bsColNumericUpDown
        oCol.DataPropertyName = sFldName
        oCol.HeaderText = sHeaderText
        oCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        oCol.ColMode = ColMode.Read
        Me.Columns.Add(oCol)
    End Sub

    Overloads Sub AddColumnNumericUpDown(ByVal sFldName As String, ByVal sHeaderText As String, ByVal nWidth As Integer, ByVal nReadOnly As ColMode, ByVal nAlign As DataGridViewContentAlignment)

        Dim oCol As New bsColNumericUpDown

        oCol.DataPropertyName = sFldName
        oCol.HeaderText = sHeaderText
        oCol.Width = nWidth
        oCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        oCol.ColMode = nReadOnly

        If nReadOnly = ColMode.Edit Then
            oCol.ReadOnly = False
        Else
            oCol.ReadOnly = True
        End If

        If nWidth = 0 Then
            oCol.Visible = False
        End If

        oCol.DefaultCellStyle.Alignment = nAlign
        oCol.HeaderCell.Style.Alignment = nAlign

        Me.Columns.Add(oCol)

    End Sub


    ''' <summary>
    ''' The Fill mode lets this column absorb the remaining grid width.
    ''' </summary>
    Overloads Sub AddColumnText(ByVal sFldName As String, ByVal sHeaderText As String)

        Dim oCol As New bsColumnText

        oCol.DataPropertyName = sFldName
        oCol.HeaderText = sHeaderText
        oCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill

        oCol.ColMode = ColMode.Read
        oCol.ReadOnly = True

        Me.Columns.Add(oCol)

    End Sub

    Overloads Sub AddColumnCheck(ByVal sFldName As String, ByVal sHeaderText As String, ByVal nWidth As Integer)
        AddColumnCheck(sFldName, sHeaderText, nWidth, ColMode.Read)
    End Sub

    ''' <summary>
    ''' The column is two-state only. Editability and hiding follow the same ColMode and zero-width
    ''' rules as AddColumnText.
    ''' </summary>
    Overloads Sub AddColumnCheck(ByVal sFldName As String, ByVal sHeaderText As String, ByVal nWidth As Integer, ByVal nReadOnly As ColMode)

        Dim oCol As New bsColumnCheck

        oCol.DataPropertyName = sFldName
        oCol.HeaderText = sHeaderText
        oCol.Width = nWidth
        oCol.ColMode = nReadOnly

        If nReadOnly = ColMode.Edit Then
            oCol.ReadOnly = False
        Else
            oCol.ReadOnly = True
        End If

        oCol.ThreeState = False
        oCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None

        If nWidth = 0 Then
            oCol.Visible = False
        End If

        Me.Columns.Add(oCol)

    End Sub

    Public Sub AddColumnComboBox(cmCombo As bsCombo, cField As String, cCaption As String, minwidth As Integer, maxwidth As Integer, lReadOnly As Boolean)
    End Sub

#End Region

#Region " Public functions "

    ''' <summary>
    ''' Replaces the stored positions with a single one that is applied on the next binding.
    ''' SelectedRowsIndex must already exist, which ClearAll or an id lookup ensures.
    ''' </summary>
    Sub SelectRow(ByVal Index As Integer)
        Me.SelectedRowsIndex.Clear()
        Me.SelectedRowsIndex.Add(Index)
    End Sub
    ''' <summary>
    ''' Makes the row the first one displayed and selects it. Out-of-range indexes are ignored.
    ''' </summary>
    Sub SelectGridRow(index As Integer)

        If index >= 0 AndAlso Me.Rows.Count > index Then
            Me.FirstDisplayedScrollingRowIndex = index
            Me.Rows(index).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 when there is no current row, the same value it returns for the first row.
    ''' </summary>
    Function GetCurrentRowIndex() As Integer


        Dim nIndex As Integer = 0

        If Not Me.CurrentRow Is Nothing Then
            nIndex = Me.CurrentRow.Index
        End If

        Return nIndex

    End Function

    Public Sub ClearAll()

        Me.IsGridFilled = False

        If Not Me.SelectedRowsIndex Is Nothing Then
            Me.SelectedRowsIndex.Clear()
            Me.SelectedRowsIndex = Nothing
        End If

        Me.SelectedRowsIndex = New ArrayList
        If Me.SelectedRows.Count > 0 Then
            For i As Integer = 0 To Me.SelectedRows.Count - 1
                Me.SelectedRowsIndex.Add(Me.SelectedRows(i).Index)
            Next
        Else
            Me.SelectedRowsIndex.Add(0)
        End If

        Me.DataSource = Nothing ' empty data, but save other table properties
        Me.Columns.Clear()

    End Sub

    ''' <summary>
    ''' Sorts ascending by the first column, in column order, whose trimmed upper-cased property
    ''' name is one of the listed names. Exit For leaves the loop from inside Select Case. With no
    ''' match it sorts by column 1, assuming column 0 is an id column. IsReadOnly is applied last so
    ''' its colours cover the final columns.
    ''' </summary>
    Sub Run(bIsReadOnly As Boolean)

        Dim i As Integer

        Dim bIsSet As Integer = -1

        For i = 0 To Me.Columns.Count - 1
            Select Case Me.Columns(i).DataPropertyName.ToUpper.Trim
                Case "PAN"
                    bIsSet = i
                    Exit For
                Case "LASTNAME"
                    bIsSet = i
                    Exit For
                Case "CODE"
                    bIsSet = i
                    Exit For
                Case "DOS"
                    bIsSet = i
                    Exit For
            End Select
        Next

        If bIsSet > -1 Then
            Me.Sort(Me.Columns(bIsSet), System.ComponentModel.ListSortDirection.Ascending)
        Else
            If Me.Columns.Count > 0 Then
                Me.Sort(Me.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            End If
        End If

        Me.IsGridFilled = True
        Me.IsReadOnly = bIsReadOnly
    End Sub

    Function GetSelectedRow() As Object
        Return Rows(CurrentCell.RowIndex).DataBoundItem
    End Function

    Public Function GetSelectedId() As Integer

        ' An empty grid yields 0; otherwise the id comes from column 0 of the current cell's row.
        If Rows.Count <= 0 Then Return 0

        Return CInt(Rows(CurrentCell.RowIndex).Cells(0).Value)

    End Function

    ''' <summary>
    ''' Mono's Sort (Run's, SetSortColumn's or a header click's) finds the column's property by its
    ''' exact name, where binding ignores case: the column first takes the property's own spelling.
    ''' </summary>
    Public Overrides Sub Sort(ByVal oColumn As DataGridViewColumn, ByVal nDirection As ListSortDirection)
        ' Example: a column bound to "lastname" over a property named "LastName" is renamed to
        ' "LastName" before the base sort. If no property matches, the name is left unchanged.
        Dim oProp As PropertyDescriptor = ListBindingHelper.GetListItemProperties(Me.DataSource).Find(oColumn.DataPropertyName, True)
        If oProp IsNot Nothing AndAlso oProp.Name <> oColumn.DataPropertyName Then oColumn.DataPropertyName = oProp.Name
        MyBase.Sort(oColumn, nDirection)
    End Sub

    Public Sub SetSortColumn(ByVal nColumn As Integer)
        ' Only the upper bound is checked, and the sort is always ascending.
        If nColumn < Me.ColumnCount Then
            Me.Sort(Me.Columns(nColumn), System.ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub

    Function IsSomeSelected() As Boolean

        If Me.SelectedRows.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The ids take effect on the next DataBindingComplete.
    ''' </summary>
    Public Sub SetSelectedIds(ByVal Ids As arIds)
        Me.SelectedIds = Ids
        Me.IsSelectedIds = True
    End Sub

    Private Sub Grid_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Me.SearchText = Nothing
        Me.SearchTime = Nothing
        Me.DataSource = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Joins column 0 of the selected rows in row order. For example, ids 7 and 9 produce "7, 9, ",
    ''' trimming gives "7, 9,", and cutting at the last comma leaves "7, 9". With no selection the
    ''' result is "".
    ''' </summary>
    Public Function GetSelectedIds() As String


        Dim sID As String = ""

        For r As Integer = 0 To Me.Rows.Count - 1
            If Me.Rows(r).Selected Then
                sID = sID + Me.Rows(r).Cells(0).Value.ToString + ", "
            End If
        Next
        sID = sID.Trim

        If sID.Length > 0 Then
            sID = sID.Substring(0, sID.LastIndexOf(","c))
        End If

        Return sID

    End Function

    ''' <summary>
    ''' Controls column editability: AddColumn* makes only Edit editable, while the IsReadOnly
    ''' setter locks only Read.
    ''' </summary>
    Enum ColMode
        Read
        ReadAndEdit
        Edit
    End Enum

    ''' <summary>
    ''' Clone copies the bound table's schema without rows, and each selected row's values are then
    ''' appended in SelectedRows order. The DataSource must be a DataTable whose rows are bound as
    ''' DataRowView.
    ''' </summary>
    Public Function GetSelectedRowsDataTable() As System.Data.DataTable

        Dim dtTable As System.Data.DataTable = TryCast(Me.DataSource, System.Data.DataTable).Clone()
        For Each row As DataGridViewRow In Me.SelectedRows
            dtTable.Rows.Add(TryCast(row.DataBoundItem, System.Data.DataRowView).Row.ItemArray)
        Next
        Return dtTable

    End Function

End Class
