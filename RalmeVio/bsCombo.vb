' An abstract, owner-drawn combo box that maps integer record ids to rows held in parallel
' ArrayLists. A subclass sets the column names in Initialize and supplies rows from LoadData.
' ReloadData, or the background StartThreadDownloadData path, hands a DataView to LoadItems, which
' puts the optional synthetic rows (empty, default, all providers, add, edit, separator) ahead of
' the data rows and fills Items from the code column. The Value setter and the selection,
' validation and key-press handlers keep _Value, the shown text and the "old" snapshot fields in
' step, and use the snapshot to roll back rejected choices. OnValueChanged raises ValueChanged,
' stores the id through UserData, refreshes the mandatory colouring and marks the owning edit form
' as changed.
Imports System.ComponentModel
Imports System.Threading
Imports MySql.Data.MySqlClient

''' <summary>
''' With the "code" designer category, Visual Studio opens this class in code view instead of a
''' designer surface.
''' </summary>
<System.ComponentModel.DesignerCategory("code")>
Public MustInherit Class bsCombo
    Inherits ComboBox

    ''' <summary>
    ''' Matches ApplyThreadDownloadData so the worker thread can post that method back to the UI
    ''' thread through BeginInvoke.
    ''' </summary>
    Private Delegate Sub ApplyThreadDownloadDataDelegate(dv As DataView, nValue As Integer)
    ''' <summary>
    ''' Raised only from OnValueChanged, and only when _Value differs from the value that last
    ''' raised it.
    ''' </summary>
    Public Event ValueChanged()
    ''' <summary>
    ''' Rows of the table behind the last view applied by the background load; only
    ''' ApplyThreadDownloadData sets it.
    ''' </summary>
    Public data As DataRowCollection
    ''' <summary>
    ''' Id to select once the background load finishes. The worker reads it when it finishes, not
    ''' when it starts, so a second StartThreadDownloadData call made before then changes what the
    ''' first worker applies.
    ''' </summary>
    Public nNewThreadValue As Integer = 0
    Public IsThreeColumns As Boolean = False
    ''' <summary>
    ''' Code text shown on the synthetic all-providers row.
    ''' </summary>
    Public AllProvidersString As String = "All Providers"

    ''' <summary>
    ''' Lists kept in parallel, so index j in each one describes Items(j): Col1 holds the id, Col2
    ''' the code that is drawn and searched, Col3 the name, Col4 the description and Col5 an integer
    ''' extra. ItemsBold is read with the same index, and only when IsShowBoldItems is set.
    ''' </summary>
    Public ItemsCol1, ItemsCol2, ItemsCol3, ItemsCol4, ItemsCol5, ItemsBold As ArrayList


    ''' <summary>
    ''' Turns on incremental seek in OnKeyPress. A key typed within IncSeekMaxSeconds of the
    ''' previous one extends the search prefix; a slower key starts a new prefix.
    ''' </summary>
    Public EnIncSeek As Boolean = True
    Public IncSeekMaxSeconds As Integer = 2
    ''' <summary>
    ''' Drop-down state as tracked by OnKeyPress, separate from DroppedDown. While it is true, Enter
    ''' only clears it instead of moving focus to the next control.
    ''' </summary>
    Public IsDroppedDown As Boolean = False

    ''' <summary>
    ''' Name column of the item most recently chosen through the Value setter.
    ''' </summary>
    Friend _Desc As String = ""

    ''' <summary>
    ''' Pixel width of the code column in two-column drawing; the separating vertical line is drawn
    ''' at this x offset.
    ''' </summary>
    Protected FirstColumnWidth As Integer
    ''' <summary>
    ''' When not NONE, GetInitialValue restores the id stored under this UserData type and
    ''' OnValueChanged saves the new id there.
    ''' </summary>
    Protected nLastSelectedID As UserData.TYPE = UserData.TYPE.NONE
    ''' <summary>
    ''' Column names read by LoadItems. A missing id or code column is reported and replaced with
    ''' "ID" or "CODE". An empty name column leaves Col3 as Nothing, which gives one-column drawing.
    ''' </summary>
    Protected cIdColumn, cCodeColumn, cNameColumn, cDescColumn, cColumn5 As String
    ''' <summary>
    ''' Sort expression applied to the view before its rows are copied, so item order follows it.
    ''' </summary>
    Protected cSort As String
    ''' <summary>
    ''' Text removed from item codes during incremental seek, unless the typed prefix itself
    ''' contains it.
    ''' </summary>
    Protected cIgnore As String = ""
    Protected sAddItemText As String = "Add"
    Protected sEditItemText As String = "Edit"
    Protected AddFontBrush, ItemBoldBrush As Brush
    ''' <summary>
    ''' When set, LoadItems reads cDescColumn into Col4, and OnDrawItem joins it to the name.
    ''' </summary>
    Protected IsColumn4 As Boolean = False
    ''' <summary>
    ''' When set, LoadItems converts cColumn5 to an integer for Col5.
    ''' </summary>
    Protected IsColumn5 As Boolean = False
    ''' <summary>
    ''' Makes DynamicFont and DynamicFontBrush choose per row from ItemsBold instead of from the add
    ''' and edit rows.
    ''' </summary>
    Protected IsShowBoldItems As Boolean = False

    Private _IsMandatory As Boolean = False
    Private _IsGreenEmptyAlways As Boolean = False
    ''' <summary>
    ''' Colour put back whenever the field is not shown as needing input. It is captured when the
    ''' first of the two flags is switched on.
    ''' </summary>
    Private BackColorNoMandatory As Color


    ''' <summary>
    ''' BackColor is captured only on the step from neither flag set to a flag set, so the mandatory
    ''' colour itself is never saved as the normal colour.
    ''' </summary>
    Public Property IsMandatory() As Boolean
        Get
            Return _IsMandatory
        End Get
        Set(value As Boolean)
            If value Then
                If Not _IsMandatory And Not _IsGreenEmptyAlways Then
                    BackColorNoMandatory = BackColor
                End If

            End If
            _IsMandatory = value
            RefreshBackColor()
        End Set
    End Property
    ''' <summary>
    ''' Follows the same capture rule as IsMandatory, so turning on either flag first preserves the
    ''' original colour.
    ''' </summary>
    Public Property IsGreenEmptyAlways() As Boolean
        Get
            Return _IsGreenEmptyAlways
        End Get
        Set(value As Boolean)
            If value Then
                If Not _IsMandatory And Not _IsGreenEmptyAlways Then
                    BackColorNoMandatory = BackColor
                End If
            End If

            _IsGreenEmptyAlways = value
            RefreshBackColor()
        End Set
    End Property
    ''' <summary>
    ''' Both flags act alike here: text that is blank after trimming gets Main.ColorMandatoriField,
    ''' and any other text gets the saved colour back.
    ''' </summary>
    Public Sub RefreshBackColor()
        If IsMandatory Then
            If Text.Trim() = "" Then
                BackColor = Main.ColorMandatoriField
            Else
                BackColor = BackColorNoMandatory
            End If
        ElseIf IsGreenEmptyAlways Then
            If Text.Trim() = "" Then
                BackColor = Main.ColorMandatoriField
            Else
                BackColor = BackColorNoMandatory
            End If
        Else
            BackColor = BackColorNoMandatory
        End If


    End Sub

    ''' <summary>
    ''' Initialize runs during construction, after the size defaults but before the brushes and the
    ''' three handlers are set. A subclass override therefore sees the brushes as Nothing, and, as
    ''' VB runs derived field initializers after the base constructor, the subclass's own
    ''' initialized fields are not set yet either.
    ''' </summary>
    Public Sub New()
        AllowDrop = True
        DropDownWidth = 150
        IntegralHeight = False
        FirstColumnWidth = 30
        Initialize()
        AddFontBrush = Brushes.Blue
        ItemBoldBrush = Brushes.Red
        BrushSel = SystemBrushes.HighlightText
        BrushWhite = SystemBrushes.Window
        BrushBlack = SystemBrushes.ControlText
        FontBrush = SystemBrushes.ControlText
        ' OwnerDrawFixed hands the painting of every row to OnDrawItem.
        DrawMode = DrawMode.OwnerDrawFixed
        AddHandler DrawItem, AddressOf OnDrawItem
        AddHandler Validating, AddressOf OnValidating
        AddHandler SelectedIndexChanged, AddressOf OnSelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Subclass hook that sets the column names, sort and flags read later by LoadItems and
    ''' OnDrawItem.
    ''' </summary>
    Protected MustOverride Sub Initialize()
    ''' <summary>
    ''' Rows used by the parameterless ReloadData. Returning Nothing leaves the lists empty and
    ''' disables the control.
    ''' </summary>
    Protected MustOverride Function LoadData() As DataView

    ''' <summary>
    ''' Linear scan of Col1 that returns the code of the first matching row, or "" when nothing
    ''' matches. Taken together, the two guards return "" for id 0 in every case, and also for -1
    ''' when the default item is allowed.
    ''' </summary>
    Public Function GetTextById(id As Integer) As String
        Dim s As String = ""
        If (id = 0) And Not _AllowDefaultItem Then
            Return s
        End If

        If (id = -1 Or id = 0) And _AllowDefaultItem Then
            Return s
        End If

        For j As Integer = 0 To ItemsCount - 1
            If CInt(ItemsCol1(j)) = id Then
                s = ItemsCol2(j).ToString
                Exit For
            End If
        Next
        Return s
    End Function
    ''' <summary>
    ''' Same guards and scan as GetTextById, but returns the name column of the matching row.
    ''' </summary>
    Public Function GetDescriptionById(id As Integer) As String
        Dim s As String = ""
        If (id = 0) And Not _AllowDefaultItem Then
            Return s
        End If

        If (id = -1 Or id = 0) And _AllowDefaultItem Then
            Return s
        End If

        For j As Integer = 0 To ItemsCount - 1
            If CInt(ItemsCol1(j)) = id Then
                s = ItemsCol3(j).ToString
                Exit For
            End If
        Next
        Return s
    End Function
    ''' <summary>
    ''' Same guards and scan, returning the code column of the matching row.
    ''' </summary>
    Public Function GetCodeById(id As Integer) As String
        Dim s As String = ""
        If (id = 0) And Not _AllowDefaultItem Then
            Return s
        End If

        If (id = -1 Or id = 0) And _AllowDefaultItem Then
            Return s
        End If
        For j As Integer = 0 To ItemsCount - 1
            If CInt(ItemsCol1(j)) = id Then
                s = ItemsCol2(j).ToString
                Exit For
            End If
        Next
        Return s
    End Function

    ''' <summary>
    ''' Synthetic ids map straight to their stored positions; other ids are looked up linearly,
    ''' giving -1 when absent. For example, with the empty and default rows both allowed,
    ''' C_ID_DEFAULT maps to index 1.
    ''' </summary>
    Public Function GetIndexById(nId As Integer) As Integer

        Dim nIndex As Integer = -1
        If _AllowDefaultItem And nId = Main.C_ID_DEFAULT Then
            Return ItemDefaultIndex
        ElseIf _AllowEmptyValue And nId = Main.C_ID_EMPTY Then
            Return ItemEmptyIndex
        ElseIf _AllowAllProviders And nId = Main.C_ID_ALLPROVIDERS Then
            Return ItemAllProvidersIndex
        End If

        For j As Integer = 0 To ItemsCount - 1
            If CInt(ItemsCol1(j)) = nId Then
                nIndex = j
                Exit For
            End If
        Next
        Return nIndex
    End Function

    ''' <summary>
    ''' Loading runs on a new thread, and the result comes back to the UI thread through
    ''' ApplyThreadDownloadData.
    ''' </summary>
    Public Sub StartThreadDownloadData(nValue As Integer)
        nNewThreadValue = nValue
        Dim thr As New System.Threading.Thread(AddressOf _StartThreadDownloadData)
        thr.Start()
    End Sub
    Private Sub _StartThreadDownloadData()
        ' Opens a connection of its own, built from Main's database settings. If Open throws, the
        ' method returns without applying anything and the combo keeps its current contents.
        Dim conn As New MySqlConnection("server=" & Main.DbServer & ";uid=" & Main.DbUserId & ";pwd=" & Main.DbPassWord & ";database=" & Main.DbName & ";port=" & Main.DbPort)
        Try
            conn.Open()
        Catch ex As Exception
            conn = Nothing
            Exit Sub
        End Try
        ' With IsLoadedData false, the Value setter and the handlers treat the combo as unloaded
        ' until LoadItems finishes.
        IsLoadedData = False
        Dim dv As DataView = Main.DM.Diagnos.GetDataView(conn)
        ' A missing view is still passed on, so the UI thread disables the control.
        If (dv Is Nothing) Then
            conn.Close()
            ApplyThreadDownloadData(dv, nNewThreadValue)
            Exit Sub
        End If
        conn.Close()
        dv.Sort = cSort
        conn = Nothing
        ApplyThreadDownloadData(dv, nNewThreadValue)
    End Sub
    ''' <summary>
    ''' First called on the worker thread, where InvokeRequired is true: it posts itself with
    ''' BeginInvoke and returns, and the posted call does the work on the UI thread. The disposed
    ''' check and the swallowed exception mean a control that is gone, or cannot take the post,
    ''' simply drops the load.
    ''' </summary>
    Private Sub ApplyThreadDownloadData(dv As DataView, nValue As Integer)
        If Me.IsDisposed Then
            Exit Sub
        End If
        If Me.InvokeRequired Then
            Try
                Me.BeginInvoke(New ApplyThreadDownloadDataDelegate(AddressOf ApplyThreadDownloadData), {dv, nValue})

            Catch
            End Try
            Exit Sub
        End If

        If dv Is Nothing Then
            Enabled = False
        Else
            data = dv.Table.Rows
            LoadItems(dv)
            ' Value is assigned after LoadItems, so the lookup sees the new lists with
            ' IsLoadedData already true.
            Value = nValue
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds every list from scratch. Rows come in a fixed order: empty, default, all providers,
    ''' add, edit, separator, then the data rows.
    ''' </summary>
    Private Sub LoadItems(dv As DataView)
        ItemsCol1 = Nothing
        ItemsCol1 = New ArrayList
        ItemsCol2 = Nothing
        ItemsCol2 = New ArrayList
        ItemsCol3 = Nothing
        ItemsCol3 = New ArrayList
        ItemsCol4 = Nothing
        ItemsCol4 = New ArrayList
        ItemsCol5 = Nothing
        ItemsCol5 = New ArrayList


        ' A missing view leaves the lists empty and IsLoadedData unchanged, so the control stays
        ' unloaded.
        If dv Is Nothing Then
            Enabled = False
            Exit Sub
        End If
        If cIdColumn Is Nothing Then
            Main.ms("Er943", Name)
            cIdColumn = "ID"
        End If
        If cCodeColumn Is Nothing Then
            Main.ms("Er944", Name)
            cCodeColumn = "CODE"
        End If


        ' Synthetic positions are reset first so that indexes from an earlier load cannot match
        ' rows in the new lists.
        dv.Sort = cSort
        'now create arraylists with values
        ItemAllProvidersIndex = Main.C_ID_INVALID
        ItemDefaultIndex = Main.C_ID_INVALID
        ItemEmptyIndex = Main.C_ID_INVALID
        ItemAddIndex = Main.C_ID_INVALID
        ItemEditIndex = Main.C_ID_INVALID

        ItemSeparatorIndex = Main.C_ID_INVALID


        ' Example: with only AllowEmptyValue and AllowAddItem set, the empty row sits at 0, add at
        ' 1, the separator at 2 and the first data row at 3.
        If AllowEmptyValue Then
            ItemsCol1.Add(Main.C_ID_EMPTY)
            ' The empty row's code is MaxLength spaces, so its drawn text looks blank.
            ItemsCol2.Add(Space(MaxLength))
            ItemsCol3.Add(Nothing)
            ItemsCol4.Add(Nothing)
            ItemsCol5.Add(Nothing)
            ItemEmptyIndex = ItemsCol1.Count - 1
        End If
        If AllowDefaultItem Then
            ItemsCol1.Add(Main.C_ID_DEFAULT)
            ItemsCol2.Add("Default")
            ItemsCol3.Add(Nothing)
            ItemsCol4.Add(Nothing)
            ItemsCol5.Add(Nothing)
            ItemDefaultIndex = ItemsCol1.Count - 1
        End If
        If AllowAllProviders Then
            ItemsCol1.Add(Main.C_ID_ALLPROVIDERS)
            ItemsCol2.Add(AllProvidersString)
            ItemsCol3.Add(Nothing)
            ItemsCol4.Add(Nothing)
            ItemsCol5.Add(Nothing)
            ItemAllProvidersIndex = ItemsCol1.Count - 1
        End If
        If _AllowAddItem Then
            ItemAddIndex = ItemsCol1.Add(Main.C_ID_ADD)
            ItemsCol2.Add(sAddItemText)
            ItemsCol3.Add(Nothing)
            ItemsCol4.Add(Nothing)
            ItemsCol5.Add(Nothing)
            ItemAddIndex = ItemsCol1.Count - 1
        End If
        If _AllowEditItem Then
            ItemEditIndex = ItemsCol1.Add(Main.C_ID_EDIT)
            ItemsCol2.Add(sEditItemText)
            ItemsCol3.Add(Nothing)
            ItemsCol4.Add(Nothing)
            ItemsCol5.Add(Nothing)
            ItemEditIndex = ItemsCol1.Count - 1
        End If

        ' The separator follows only the add, edit or default rows; empty or all-providers rows
        ' alone get none. Its dashes in Col3 and Col4 are what OnDrawItem looks for when joining
        ' the name and description.
        If _AllowAddItem Or _AllowEditItem Or _AllowDefaultItem Then
            ItemsCol1.Add(Main.C_ID_SEPARATOR)
            ItemsCol2.Add("-------------------------------------------")
            ItemsCol3.Add("-------------------------------------------")
            ItemsCol4.Add("-------------------------------------------")
            ItemsCol5.Add("")
            ItemSeparatorIndex = ItemsCol1.Count - 1
        End If

        ' Each data row stores its raw id object, its code with trailing spaces trimmed, and the
        ' optional columns, or Nothing in their place.
        For j As Integer = 0 To dv.Count - 1
            ItemsCol1.Add(dv.Item(j)(cIdColumn))
            ItemsCol2.Add(CStr(dv.Item(j)(cCodeColumn)).TrimEnd())
            If cNameColumn = "" Then
                ItemsCol3.Add(Nothing)
            Else
                ItemsCol3.Add(CStr(dv.Item(j)(cNameColumn)).TrimEnd())
            End If


            If IsColumn4 Then
                ItemsCol4.Add(CStr(dv.Item(j)(cDescColumn)).TrimEnd())
            Else
                ItemsCol4.Add(Nothing)
            End If
            If IsColumn5 Then
                ItemsCol5.Add(CInt(dv.Item(j)(cColumn5)))
            Else
                ItemsCol5.Add(Nothing)
            End If

        Next


        ' Items is filled from Col2 only, so an Items index equals a list index. IsLoadedData
        ' becomes true only at the end, so handlers that check it ignore the events raised while
        ' the list is cleared and refilled.
        ItemsCount = ItemsCol1.Count
        Items.Clear()
        For j As Integer = 0 To ItemsCount - 1
            Items.Add(ItemsCol2(j))
        Next
        IsLoadedData = True

    End Sub

    ''' <summary>
    ''' Loads a view supplied by the caller, then selects the id from GetInitialValue.
    ''' </summary>
    Public Sub ReloadData(dv As DataView)
        IsLoadedData = False
        If Not Main.DM Is Nothing Then
            LoadItems(dv)

            If Not Main.DM Is Nothing Then
                Dim val As Integer = GetInitialValue()
                Value = val
            Else
                Value = Main.C_ID_EMPTY
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same as the overload above, except the rows come from the subclass's LoadData.
    ''' </summary>
    Public Sub ReloadData()
        IsLoadedData = False
        If Not Main.DM Is Nothing Then

            Dim dv As DataView = LoadData()
            LoadItems(dv)

            If Not Main.DM Is Nothing Then
                Dim val As Integer = GetInitialValue()
                Value = val
            Else
                Value = Main.C_ID_EMPTY
            End If

        End If

    End Sub

    ''' <summary>
    ''' With keepSelectedItem set, the current Value is read before LoadItems and assigned again
    ''' afterwards. The item stays selected if its id is still in the new rows; otherwise the Value
    ''' setter clears it to empty.
    ''' </summary>
    Public Sub ReloadData(keepSelectedItem As Boolean)
        If keepSelectedItem Then 'this trick is needed because this is RTS combo
            '-cause we need to see value not only if it is in cache but also if it is active - 
            'because we keep the selected item
            IsLoadedData = False
            If Not Main.DM Is Nothing Then
                Dim dv As DataView = LoadData()
                Dim val As Integer = Value
                LoadItems(dv)

                If Not Main.DM Is Nothing Then
                    Value = val
                Else
                    Value = Main.C_ID_EMPTY
                End If

            End If
        Else
            ReloadData()
        End If


    End Sub

    ''' <summary>
    ''' Turns the chosen index into the resulting id. Rows that are not add or edit return Id
    ''' unchanged. The add and edit rows call their overridable hooks: a positive id replaces Id
    ''' through ByRef and is returned, and zero or a negative result returns C_ID_INVALID, which
    ''' makes the callers roll back or keep searching. When IsStopAddEvent or IsStopEditEvent is
    ''' set, the hook is skipped and the row's own id is returned.
    ''' </summary>
    Protected Overridable Function Valid(Index As Integer, ByRef Id As Integer) As Integer

        If _AllowDefaultItem AndAlso Index = ItemDefaultIndex Then
            Return Id
        ElseIf _AllowEmptyValue AndAlso Index = ItemEmptyIndex Then
            Return Id
        ElseIf _AllowAllProviders AndAlso Index = ItemAllProvidersIndex Then
            Return Id
        ElseIf _AllowAddItem AndAlso Index = ItemAddIndex AndAlso Not IsStopAddEvent Then
            Dim objId As Integer = OnAddItemSelected()
            If objId > 0 Then
                Id = objId
                Return objId
            Else
                Return Main.C_ID_INVALID
            End If
        ElseIf _AllowEditItem AndAlso Index = ItemEditIndex AndAlso Not IsStopEditEvent Then
            Dim objId As Integer = OnEditItemSelected()
            If objId > 0 Then
                Id = objId
                Return objId
            Else
                Return Main.C_ID_INVALID
            End If
        Else
            Return Id
        End If

    End Function

    ''' <summary>
    ''' Returns 0 when no UserData type is set; otherwise returns the id stored under that type.
    ''' </summary>
    Protected Overridable Function GetInitialValue() As Integer
        If nLastSelectedID = UserData.TYPE.NONE Then
            Return 0
        Else
            Dim d As UserData.Data = UserData.GetData(nLastSelectedID)
            Return d.ID

        End If
    End Function
    ''' <summary>
    ''' The base hooks return -1, so choosing the add or edit row is rejected unless a subclass
    ''' overrides them.
    ''' </summary>
    Protected Overridable Function OnAddItemSelected() As Integer
        Return -1
    End Function
    Protected Overridable Function OnEditItemSelected() As Integer
        Return -1
    End Function

    ''' <summary>
    ''' Never cancels validation. For DropDownList style it only runs OnValueChanged. For an
    ''' editable box it re-syncs SelectedIndex with Value: a negative value snaps to the default row
    ''' when that row is allowed, and 0 snaps to the empty row when it is not. The snapshot fields
    ''' are written before SelectedIndex changes, so the selection handler starts from the new
    ''' state.
    ''' </summary>
    Private Sub OnValidating(sender As Object, e As CancelEventArgs)

        If Not IsLoadedData Then
            e.Cancel = False
            Exit Sub
        End If

        Dim val As Integer = Value
        If (DropDownStyle = ComboBoxStyle.DropDownList) Then
            e.Cancel = False
            OnValueChanged()
        Else

            If _AllowDefaultItem Then
                If val < 0 Then
                    _Value = -1
                    _ValueOld = _Value
                    _SelectedIndexOld = SelectedIndex
                    _TextOld = Text
                    SelectedIndex = ItemDefaultIndex
                    e.Cancel = False
                    OnValueChanged()
                Else
                    SelectedIndex = GetIndexById(val)
                End If
            Else
                If val = 0 Then
                    _Value = 0
                    _ValueOld = _Value
                    _SelectedIndexOld = SelectedIndex
                    _TextOld = Text
                    SelectedIndex = ItemEmptyIndex
                    e.Cancel = False
                    OnValueChanged()
                Else
                    SelectedIndex = GetIndexById(val)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Number of rows in the parallel lists, cached by LoadItems.
    ''' </summary>
    Private ItemsCount As Integer
    Private IsLoadedData As Boolean = False
    ''' <summary>
    ''' Positions of the synthetic rows in the lists, or C_ID_INVALID when a row is absent from the
    ''' current load.
    ''' </summary>
    Private ItemAddIndex, ItemEditIndex, ItemAllProvidersIndex, ItemDefaultIndex, ItemEmptyIndex, ItemSeparatorIndex As Integer
    Private bIsValueChanged As Boolean
    Private nValue As Integer
    Private _AllowAddItem As Boolean
    Private _AllowEditItem As Boolean
    Private _AllowEmptyValue As Boolean = True
    Private _AllowDefaultItem As Boolean = False
    Private _AllowAllProviders As Boolean = False
    ''' <summary>
    ''' Currently accepted id.
    ''' </summary>
    Private _Value As Integer
    ''' <summary>
    ''' The Old fields hold the last accepted state, which Esc, control keys and rejected add or
    ''' edit choices restore.
    ''' </summary>
    Private _ValueOld As Integer
    Private _ValueCode As String = ""
    Private _ValueCodeOld As String = ""
    Private _TextOld As String = ""
    Private _DescOld As String = ""
    Private _SelectedIndexOld As Integer
    ''' <summary>
    ''' Value that last raised ValueChanged; OnValueChanged compares _Value against it.
    ''' </summary>
    Private __nOldValue As Integer = 0
    Private IncSeekCode As String = ""
    ''' <summary>
    ''' DateTime ticks of the previous seek key, used to time out IncSeekCode.
    ''' </summary>
    Private IncSeekLastTick As Long
    ''' <summary>
    ''' Re-entry guard, since setting SelectedIndex inside the handler raises SelectedIndexChanged
    ''' again.
    ''' </summary>
    Private IsInSelectedIndexChanged As Boolean = False
    Private IsStopAddEvent As Boolean = False
    Private IsStopEditEvent As Boolean = False

    ''' <summary>
    ''' Validates the newly selected row through Valid and then either rolls back or commits the
    ''' result.
    ''' </summary>
    Private Sub OnSelectedIndexChanged(sender As Object, e As EventArgs)
        If IsInSelectedIndexChanged Then
            Exit Sub
        End If
        If Not IsLoadedData Then
            Exit Sub
        End If

        IsInSelectedIndexChanged = True

        Dim nRetValue As Integer

        Dim nIndex As Integer = SelectedIndex

        ' No selection (-1) or an index past the lists counts as a rejected choice.
        If nIndex > -1 And nIndex < ItemsCol1.Count Then
            nRetValue = Valid(nIndex, CInt(ItemsCol1(nIndex)))
        Else
            nRetValue = Main.C_ID_INVALID
        End If

        If nRetValue = Main.C_ID_INVALID Then
            ' A rejected choice is rolled back to the snapshot, except when the index is 0 or
            ' already equals the old index.
            If nIndex > 0 And nIndex <> _SelectedIndexOld Then
                _Value = _ValueOld
                Text = _TextOld
                SelectedIndex = _SelectedIndexOld
            End If
        Else
            ' After acceptance, SelectedIndex is worked out again from the id. An add or edit row
            ' that produced id 57 therefore moves to the row holding 57, or to -1 if the current
            ' lists do not contain it.
            _Value = nRetValue
            _ValueOld = Value
            SelectedIndex = GetIndexById(nRetValue)
            _SelectedIndexOld = SelectedIndex
            _TextOld = GetTextById(nRetValue)
        End If

        ' Runs on both branches; it raises ValueChanged only if _Value really changed.
        OnValueChanged()

        IsInSelectedIndexChanged = False

    End Sub

    ''' <summary>
    ''' Esc restores the snapshot, and Enter either closes the tracked drop-down or moves focus
    ''' forward through tab stops with wrap-around. Space toggles the list. Any other key either
    ''' just runs OnValueChanged, when seek is off, or extends the incremental search.
    ''' </summary>
    Private Sub OnKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        If Not IsLoadedData Then
            Exit Sub
        End If

        ' Esc is not caught by the chain below, so it then reaches either the seek-off branch or
        ' the control-character branch, and both end in OnValueChanged.
        If e.KeyChar = ChrW(27) Then
            Text = _TextOld
            _Value = _ValueOld
            SelectedIndex = _SelectedIndexOld
            IsDroppedDown = False
        End If
        If e.KeyChar = ChrW(13) Then
            If IsDroppedDown Then
                IsDroppedDown = False
            Else
                Parent.SelectNextControl(Me, True, True, True, True)
                IsDroppedDown = False
            End If

        ElseIf e.KeyChar() = System.Convert.ToChar(" ") Then
            If DroppedDown Then
                DroppedDown = False
                IsDroppedDown = False
            Else
                DroppedDown = True
                IsDroppedDown = True
            End If
        ElseIf Not EnIncSeek Then
            OnValueChanged()
        Else
            ' Control characters that compare below a space, such as Esc, cancel the seek and
            ' restore the snapshot.
            If e.KeyChar.ToString() < " " Then
                Text = _TextOld
                _Value = _ValueOld
                SelectedIndex = _SelectedIndexOld
                OnValueChanged()
                Exit Sub
            End If

            Dim nKeys As Integer = IncSeekCode.Length
            ' Ticks are 100 ns, so 10,000,000 is one second; with IncSeekMaxSeconds at 2, a gap
            ' over 20,000,000 ticks starts a new prefix.
            If (System.DateTime.Now.Ticks - IncSeekLastTick > 10000000 * IncSeekMaxSeconds) Then
                IncSeekCode = (Trim(e.KeyChar.ToString().ToUpper))
            Else
                ' A buffer already at MaxLength loses its last character before the new one is
                ' added. With MaxLength 3, "ABC" followed by D becomes "ABD".
                If MaxLength > 0 AndAlso nKeys = MaxLength Then
                    IncSeekCode = IncSeekCode.Substring(0, MaxLength - 1)
                End If

                IncSeekCode = (Trim(IncSeekCode & e.KeyChar.ToString.ToUpper()))
            End If

            Dim IsStripIgnore As Boolean

            ' If the typed prefix contains cIgnore, codes are compared as they stand; otherwise
            ' cIgnore is removed from each code first.
            If IncSeekCode.IndexOf(cIgnore) >= 0 Then
                IsStripIgnore = False
            Else
                IsStripIgnore = True
            End If
            nKeys = IncSeekCode.Length
            IncSeekLastTick = System.DateTime.Now.Ticks
            Dim i As Integer
            Dim n As Integer = Items.Count
            If (nKeys > 0) Then
                For i = 0 To n - 1
                    ' The separator, add and edit rows are never picked by typing.
                    If i = ItemSeparatorIndex Or i = ItemAddIndex Or i = ItemEditIndex Then
                        Continue For
                    End If
                    Dim OriginalItem As String = Trim(ItemsCol2(i)).ToUpper()
                    Dim s As String
                    If (IsStripIgnore) Then
                        s = OriginalItem.Replace(cIgnore, "")
                    Else
                        s = OriginalItem
                    End If
                    Dim nLength As Integer = s.Length
                    ' Each code is cut to the prefix length before comparing, so "AB" matches
                    ' "AB7"; a shorter code is compared whole. The first match in list order wins.
                    s = s.Substring(0, Math.Min(nLength, nKeys))
                    If (IncSeekCode = s) Then
                        ' A row that Valid rejects does not stop the scan; later rows can still
                        ' match.
                        Dim nRetValue As Integer = Valid(i, CInt(ItemsCol1(i)))
                        If nRetValue <> Main.C_ID_INVALID Then
                            Text = GetTextById(nRetValue)
                            Value = nRetValue
                            OnValueChanged()
                            e.Handled = True
                            Exit Sub
                        End If
                    End If
                Next
            End If
            ' When nothing matches, the text is cleared, Value is set to 0 and the buffer is
            ' emptied, so the next key starts a new search.
            Text = ""
            SelectedText = ""
            Value = 0
            IncSeekCode = ""
            e.Handled = True
            OnValueChanged()
        End If
    End Sub
    ''' <summary>
    ''' Once the control is placed on a parent, it selects the stored or default id; before loading,
    ''' the Value setter only blanks it.
    ''' </summary>
    Private Sub bsCombo_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Not Main.DM Is Nothing Then
            Value = GetInitialValue()
        End If
    End Sub

    ''' <summary>
    ''' Acts once for each distinct _Value. It raises ValueChanged, saves the id under
    ''' nLastSelectedID, refreshes the mandatory colour and flags a bsFormEdit or bsFormOkCancel
    ''' owner as changed. Syncing __nOldValue last keeps a repeat call for the same value silent.
    ''' </summary>
    Protected Overridable Sub OnValueChanged()
        If Not (__nOldValue = _Value) Then
            RaiseEvent ValueChanged()
            bIsValueChanged = True
            nValue = Value
            If Not nLastSelectedID = UserData.TYPE.NONE AndAlso bIsValueChanged Then
                Dim d As UserData.Data = UserData.GetEmptyData(nLastSelectedID)
                d.ID = nValue
                UserData.SetData(d)
            End If

            If IsMandatory Or IsGreenEmptyAlways Then
                RefreshBackColor()
            End If

            Dim f As Form = FindForm()

            If TypeOf f Is bsFormEdit Then
                CType(f, bsFormEdit).IsDataChanged = True
            ElseIf TypeOf f Is bsFormOkCancel Then
                CType(f, bsFormOkCancel).IsDataChanged = True
            End If

            __nOldValue = _Value
        End If
    End Sub

    ''' <summary>
    ''' Draws a row in one of two layouts. One-column text is used when there is no name column, or
    ''' when the row's name is Nothing, as on the synthetic rows. Otherwise the code sits in a
    ''' FirstColumnWidth box with a vertical rule and the name to its right. Indexes outside the
    ''' lists, such as -1 for the edit area, draw nothing.
    ''' </summary>
    Private Sub OnDrawItem(sender As Object, e As DrawItemEventArgs)
        Dim c1, c2, c As String
        c = ""
        If (e.Index >= 0 And e.Index < ItemsCount) Then
            c1 = ItemsCol2(e.Index).ToString.TrimEnd()
            If (cNameColumn.Trim.Length = 0 Or ItemsCol3(e.Index) Is Nothing) Then
                Dim a As RectangleF = e.Bounds
                ' Selected rows use the highlight background and text brush; in bold mode, bold
                ' rows are drawn in coral instead.
                If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                    e.DrawBackground()
                    If IsShowBoldItems Then
                        If ItemsBold(e.Index) Then
                            e.Graphics.DrawString(c1, DynamicFont(e.Index), Brushes.Coral, e.Bounds.X, e.Bounds.Y)
                        Else
                            e.Graphics.DrawString(c1, DynamicFont(e.Index), BrushSel, e.Bounds.X, e.Bounds.Y)
                        End If
                    Else
                        e.Graphics.DrawString(c1, DynamicFont(e.Index), BrushSel, e.Bounds.X, e.Bounds.Y)
                    End If
                    e.DrawFocusRectangle()
                ElseIf Not Enabled Then
                    e.Graphics.DrawString(c1, Main.FN.FnCombo, BrushBlack, e.Bounds.X, e.Bounds.Y)
                    e.DrawFocusRectangle()
                Else
                    ' Unselected enabled rows take their background, font and text brush from the
                    ' overridable Dynamic functions.
                    e.Graphics.FillRectangle(DynamicBrush(e.Index), e.Bounds)
                    e.Graphics.DrawString(c1, DynamicFont(e.Index), DynamicFontBrush(e.Index), a)
                    e.DrawFocusRectangle()
                End If
            Else
                Dim a As New RectangleF(e.Bounds.X, e.Bounds.Y, FirstColumnWidth, e.Bounds.Height)
                If IsColumn4 Then
                    c2 = ItemsCol3(e.Index).ToString.Trim
                    c = ItemsCol4(e.Index).ToString.Trim
                    ' A name that begins with dashes, as the separator row's does, has the
                    ' description appended directly; other names are joined as "name ,
                    ' description".
                    If Main.Left(c2, 5) = "-----" Then
                        c2 += c
                    Else
                        c2 = c2 + " , " + c
                    End If
                Else
                    c2 = ItemsCol3(e.Index).ToString.Trim()
                End If
                If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                    e.DrawBackground()
                    e.Graphics.DrawString(c1, Main.FN.FnCombo, BrushSel, a)
                    e.Graphics.DrawString(c2, Main.FN.FnCombo, BrushSel, e.Bounds.X + FirstColumnWidth + 2, e.Bounds.Y)
                    e.Graphics.DrawLine(Main.PN.PnSystemColorsControl, e.Bounds.X + FirstColumnWidth, e.Bounds.Y, e.Bounds.X + FirstColumnWidth, e.Bounds.Y + e.Bounds.Height)
                    e.DrawFocusRectangle()

                ElseIf Not Enabled Then
                    e.Graphics.DrawString(c1, DynamicFont(e.Index), DynamicFontBrush(e.Index), a)
                    e.Graphics.DrawString(c2, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + FirstColumnWidth + 2, e.Bounds.Y)
                    e.Graphics.DrawLine(Main.PN.PnSystemColorsControl, e.Bounds.X + FirstColumnWidth, e.Bounds.Y, e.Bounds.X + FirstColumnWidth, e.Bounds.Y + e.Bounds.Height)
                    e.DrawFocusRectangle()
                Else
                    e.Graphics.FillRectangle(DynamicBrush(e.Index), e.Bounds)
                    e.Graphics.DrawString(c1, DynamicFont(e.Index), DynamicFontBrush(e.Index), a)
                    e.Graphics.DrawString(c2, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + FirstColumnWidth + 2, e.Bounds.Y)
                    e.Graphics.DrawLine(Main.PN.PnSystemColorsControl, e.Bounds.X + FirstColumnWidth, e.Bounds.Y, e.Bounds.X + FirstColumnWidth, e.Bounds.Y + e.Bounds.Height)
                    e.DrawFocusRectangle()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Row background for unselected enabled rows; a subclass overrides this to colour rows
    ''' individually.
    ''' </summary>
    Protected Overridable Function DynamicBrush(index As Integer) As Brush
        Return BrushWhite
    End Function

    Private BrushSel As Brush
    Private BrushNormal As Brush
    Private BrushWhite As Brush
    Private BrushBlack As Brush
    Private FontBrush As Brush
    ''' <summary>
    ''' Bold mode alone decides when it is on. Otherwise the add and edit rows use AddFontBrush, and
    ''' every other row uses the normal text brush.
    ''' </summary>
    Protected Overridable Function DynamicFontBrush(index As Integer) As Brush
        If IsShowBoldItems Then
            If ItemsBold(index) Then
                Return ItemBoldBrush
            Else
                Return FontBrush
            End If
        ElseIf _AllowAddItem And index = ItemAddIndex Then
            Return AddFontBrush
        ElseIf _AllowEditItem And index = ItemEditIndex Then
            Return AddFontBrush
        Else
            Return FontBrush
        End If

    End Function

    ''' <summary>
    ''' Same priority as DynamicFontBrush: ItemsBold in bold mode, otherwise the bold font for the
    ''' add and edit rows and the normal font for the rest.
    ''' </summary>
    Protected Overridable Function DynamicFont(index As Integer) As Font
        If IsShowBoldItems Then
            If ItemsBold(index) Then
                Return Main.FN.FnComboBold
            Else
                Return Main.FN.FnCombo
            End If
        ElseIf _AllowAddItem And index = ItemAddIndex Then
            Return Main.FN.FnComboBold
        ElseIf _AllowEditItem And index = ItemEditIndex Then
            Return Main.FN.FnComboBold
        Else
            Return Main.FN.FnCombo
        End If

    End Function

    ''' <summary>
    ''' The Allow properties take effect at the next LoadItems, because the synthetic rows are built
    ''' only there.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowAddItem() As Boolean
        Get
            Return _AllowAddItem
        End Get
        Set(value As Boolean)
            _AllowAddItem = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowEditItem() As Boolean
        Get
            Return _AllowEditItem
        End Get
        Set(value As Boolean)
            _AllowEditItem = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden serialization means the designer never writes this property, so it keeps its initial
    ''' True unless code sets it.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AllowEmptyValue() As Boolean
        Get
            Return _AllowEmptyValue
        End Get
        Set(value As Boolean)
            _AllowEmptyValue = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AllowDefaultItem() As Boolean
        Get
            Return _AllowDefaultItem
        End Get
        Set(value As Boolean)
            _AllowDefaultItem = value
        End Set
    End Property
    Public Property AllowAllProviders() As Boolean
        Get
            Return _AllowAllProviders
        End Get
        Set(value As Boolean)
            _AllowAllProviders = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does nothing at design time and forces the empty state before loading. Otherwise
    ''' it checks the default, all-providers and empty/invalid ids in that order, falls back to the
    ''' first row when no empty row exists, and then stores low ids as they are or looks the id up.
    ''' Branches that sync __nOldValue before touching SelectedIndex stay silent. The lookup branch
    ''' sets SelectedIndex first, so in DropDownList style the selection handler can run
    ''' OnValueChanged before the snapshot is synced.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Friend Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(value As Integer)
            If Main.IsDesign Then
                Exit Property
            End If
            If Not IsLoadedData Then
                _Value = Main.C_ID_EMPTY
                ValueCode = ""
                MyBase.Text = ""
                Exit Property
            End If
            Dim index As Integer

            If (value = Main.C_ID_DEFAULT AndAlso AllowDefaultItem) Then
                _Value = value
                ValueCode = ""
                __nOldValue = _Value
                _ValueOld = _Value
                If ItemsCol1.Count > 0 Then
                    SelectedIndex = ItemDefaultIndex
                    _SelectedIndexOld = SelectedIndex
                End If
            ElseIf value = Main.C_ID_ALLPROVIDERS AndAlso AllowAllProviders Then
                _Value = value
                ValueCode = ""
                __nOldValue = _Value
                _ValueOld = _Value
                If ItemsCol1.Count > 0 Then
                    SelectedIndex = ItemAllProvidersIndex
                    _SelectedIndexOld = SelectedIndex
                End If

            ElseIf (value = Main.C_ID_EMPTY Or value = Main.C_ID_INVALID) AndAlso AllowEmptyValue Then
                _Value = value
                ValueCode = ""
                __nOldValue = _Value
                _ValueOld = _Value
                If ItemsCol1.Count > 0 Then
                    SelectedIndex = ItemEmptyIndex
                    _SelectedIndexOld = SelectedIndex
                End If
            ElseIf (value = Main.C_ID_EMPTY Or value = Main.C_ID_INVALID) AndAlso ItemsCol1.Count > 0 Then
                _Value = CInt(ItemsCol1(0))
                ValueCode = CStr(ItemsCol2(0))
                value = _Value
                __nOldValue = _Value
                _ValueCodeOld = ValueCode
                _ValueOld = _Value
                SelectedIndex = 0
                _SelectedIndexOld = SelectedIndex
                If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                    SelectedIndex = 0
                Else
                    Text = ItemsCol2(0).ToString
                End If

                If Not ItemsCol3(0) Is Nothing Then
                    _Desc = ItemsCol3(0).ToString
                End If
                _DescOld = _Desc
                _TextOld = Text
                _Value = value
                __nOldValue = _Value
                _ValueOld = _Value

                _SelectedIndexOld = 0
            Else
                ' Ids that compare below C_ID_EMPTY are stored without changing the selection or
                ' the text.
                If (value < Main.C_ID_EMPTY) Then
                    _Value = value
                    ValueCode = ""
                    __nOldValue = _Value
                    _ValueOld = _Value
                Else
                    ' Linear lookup by id. On a match, the selection or the text, the description
                    ' and all snapshots are updated together.
                    Dim nFound As Boolean = False
                    For index = 0 To ItemsCount - 1
                        If CInt(ItemsCol1(index)) = value Then
                            nFound = True
                            If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                                SelectedIndex = index
                            Else
                                Text = ItemsCol2(index).ToString
                            End If
                            If Not ItemsCol3(index) Is Nothing Then
                                _Desc = ItemsCol3(index).ToString
                            End If

                            _DescOld = _Desc
                            _TextOld = Text
                            _Value = value
                            __nOldValue = _Value
                            _ValueOld = _Value
                            _SelectedIndexOld = index

                            Exit For
                        End If
                    Next
                    ' An unknown id clears the text and resets the snapshots to empty; the old
                    ' index becomes -1, so a later rollback clears the selection.
                    If Not nFound Then
                        MyBase.Text = ""
                        _DescOld = ""
                        _TextOld = ""
                        _Value = Main.C_ID_EMPTY
                        __nOldValue = Main.C_ID_EMPTY
                        _ValueOld = Main.C_ID_EMPTY


                        _SelectedIndexOld = -1
                    End If

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set to "" by the synthetic and low-id branches and to row 0's code by the fallback branch;
    ''' the lookup branch leaves it unchanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Friend Property ValueCode() As String
        Get
            Return _ValueCode
        End Get
        Set(value As String)
            _ValueCode = value
        End Set
    End Property
    ''' <summary>
    ''' Detaches the three handlers that the constructor attached.
    ''' </summary>
    Private Sub Combo_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler DrawItem, AddressOf OnDrawItem
        RemoveHandler Validating, AddressOf OnValidating
        RemoveHandler SelectedIndexChanged, AddressOf OnSelectedIndexChanged
    End Sub

End Class
