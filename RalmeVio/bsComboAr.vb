' An owner-drawn, multi-column combo box base that lists rows from a DataView, plus optional
' special rows (empty, default, all providers, add, edit, separator), and exposes the selected
' row's integer Id through Value. A subclass supplies Initialize and LoadData. ReLoadData pulls
' the DataView, LoadItems copies it into ComboRows and fills Items with one blank entry per row,
' and OnDrawItem paints Code, Name and Desc from ComboRows at the same index. Typing, selecting or
' leaving the control all go through Valid, which lets the add and edit rows call overridable
' hooks. They then go through OnValueChanged, which raises ValueChanged, stores the Id in UserData
' and marks the form as changed. _ValueOld, _TextOld and _SelectedIndexOld hold the last accepted
' state, so rejected choices and Escape can revert to it.
Imports System.Windows.Forms
Imports System.Drawing

<System.ComponentModel.DesignerCategory("code")> Public MustInherit Class bsComboAr : Inherits ComboBox
    ''' <summary>
    ''' Display rows, indexed the same as Items; special rows come first, then data rows.
    ''' </summary>
    Public ComboRows As arComboRows
    ''' <summary>
    ''' When False, key presses skip incremental seek and only trigger OnValueChanged, leaving the
    ''' key to normal ComboBox handling.
    ''' </summary>
    Public EnIncSeek As Boolean = True
    ''' <summary>
    ''' Pause in seconds after which the next key starts a new seek buffer instead of extending it.
    ''' </summary>
    Public IncSeekMaxSeconds As Integer = 2
    ''' <summary>
    ''' Tracks the drop-down state as toggled by Space, Enter and Escape in OnKeyPress, separately
    ''' from DroppedDown.
    ''' </summary>
    Public IsDroppedDown As Boolean = False
    ''' <summary>
    ''' Key under which the selected Id is remembered in UserData; NONE turns off both restoring in
    ''' GetInitialValue and saving in OnValueChanged.
    ''' </summary>
    Protected nLastSelectedID As UserData.TYPE = UserData.TYPE.NONE
    ''' <summary>
    ''' Substring that incremental seek strips from row codes when the typed buffer does not contain
    ''' it.
    ''' </summary>
    Protected cIgnore As String = ""
    Protected AddFontBrush As Brush
    Private _AllowAddItem As Boolean
    Private _AllowEditItem As Boolean
    Private _AllowEmptyValue As Boolean = True
    Private _AllowDefaultItem As Boolean = False
    Private _AllowAllProviders As Boolean = False
    Private _Value As Integer
    ''' <summary>
    ''' _ValueOld, _TextOld and _SelectedIndexOld are the last accepted state, restored on Escape,
    ''' on control keys and on rejected selections.
    ''' </summary>
    Private _ValueOld As Integer
    Private _TextOld As String = ""
    Private _DescOld As String = ""
    Private _SelectedIndexOld As Integer
    ''' <summary>
    ''' Value last reported by OnValueChanged; while it equals _Value no event is raised, so each
    ''' branch of the Value setter syncs it and a plain assignment does not count as a change.
    ''' </summary>
    Private __nOldValue As Integer = 0
    ''' <summary>
    ''' Upper-cased incremental seek buffer, reset after IncSeekMaxSeconds of inactivity or when
    ''' nothing matches.
    ''' </summary>
    Private IncSeekCode As String = ""
    Private IncSeekLastTick As Long
    Private IsLoadedData As Boolean
    ''' <summary>
    ''' Positions of the special rows in ComboRows, set by LoadItems; C_ID_INVALID when that row is
    ''' not present.
    ''' </summary>
    Private ItemAddIndex As Integer
    Private ItemEditIndex As Integer
    Private ItemAllProvidersIndex As Integer
    Private ItemDefaultIndex As Integer
    Private ItemEmptyIndex As Integer
    Private ItemSeparatorIndex As Integer
    Private bIsValueChanged As Boolean
    Private nValue As Integer
    Private IsInSelectedIndexChanged As Boolean = False
    Private BrushSel As Brush
    Private BrushNormal As Brush
    Private BrushWhite As Brush
    Private BrushBlack As Brush
    Private FontBrush As Brush
    Private IsStopAddEvent As Boolean = False
    Private IsStopEditEvent As Boolean = False

    ''' <summary>
    ''' Initialize runs from the constructor; LoadData returns the DataView with ID, CODE, NAME and
    ''' DESC columns that LoadItems reads.
    ''' </summary>
    Protected MustOverride Sub Initialize()
    Protected MustOverride Function LoadData() As DataView

    Public Sub New()
        MyBase.New()
        Me.AllowDrop = True
        Me.DropDownWidth = 150
        Me.IntegralHeight = False
        ' Initialize runs before the brush defaults below, so a subclass can set AllowAddItem,
        ' AllowEditItem or AddFontBrush there and still get the blue default.
        Me.Initialize()
        If _AllowAddItem = True AndAlso AddFontBrush Is Nothing Then AddFontBrush = Brushes.Blue
        If _AllowEditItem = True AndAlso AddFontBrush Is Nothing Then AddFontBrush = Brushes.Blue
        BrushSel = SystemBrushes.HighlightText
        BrushWhite = SystemBrushes.Window
        BrushBlack = SystemBrushes.ControlText
        FontBrush = SystemBrushes.ControlText
        ' OwnerDrawFixed is required for OnDrawItem to paint the columns, since Items only holds
        ' blank strings.
        Me.DrawMode = DrawMode.OwnerDrawFixed
        AddHandler Me.DrawItem, AddressOf OnDrawItem
        AddHandler Me.Validating, AddressOf OnValidating
        AddHandler Me.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Returns the row's Code, the same column as GetCodeById, not its Name. Id 0, and also -1 when
    ''' the default row is allowed, returns an empty string without searching; unknown Ids also give
    ''' an empty string.
    ''' </summary>
    Public Function GetTextById(nId As Integer) As String
        Dim cRes As String = ""
        If (nId = 0 And Not _AllowDefaultItem) OrElse ((nId = 0 Or nId = -1) And _AllowDefaultItem) Then Return cRes
        For i As Integer = 0 To ComboRows.Count - 1
            If ComboRows(i).Id = nId Then
                cRes = ComboRows(i).Code
                Exit For
            End If
        Next
        Return cRes
    End Function
    ''' <summary>
    ''' Same shortcut and linear search as GetTextById, but returns the Desc column.
    ''' </summary>
    Public Function GetDescriptionById(nId As Integer) As String
        Dim cRes As String = ""
        If (nId = 0 And Not _AllowDefaultItem) OrElse ((nId = 0 Or nId = -1) And _AllowDefaultItem) Then Return cRes
        For i As Integer = 0 To ComboRows.Count - 1
            If ComboRows(i).Id = nId Then
                cRes = ComboRows(i).Desc
                Exit For
            End If
        Next
        Return cRes
    End Function
    Public Function GetCodeById(nId As Integer) As String
        Dim cRes As String = ""
        If (nId = 0 And Not _AllowDefaultItem) OrElse ((nId = 0 Or nId = -1) And _AllowDefaultItem) Then Return cRes
        For i As Integer = 0 To ComboRows.Count - 1
            If ComboRows(i).Id = nId Then
                cRes = ComboRows(i).Code
                Exit For
            End If
        Next
        Return cRes
    End Function
    ''' <summary>
    ''' Special Ids go straight to the index LoadItems recorded when that row kind is allowed; other
    ''' Ids are found by linear search, and -1 means not found, which clears the selection when
    ''' assigned to SelectedIndex.
    ''' </summary>
    Public Function GetIndexById(nId As Integer) As Integer
        Dim nIndex As Integer = -1
        If _AllowDefaultItem AndAlso nId = C_ID_DEFAULT Then
            Return ItemDefaultIndex
        End If
        If _AllowEmptyValue AndAlso nId = C_ID_EMPTY Then
            Return ItemEmptyIndex
        End If
        If _AllowAllProviders AndAlso nId = C_ID_ALLPROVIDERS Then
            Return ItemAllProvidersIndex
        End If
        For i As Integer = 0 To ComboRows.Count - 1
            If ComboRows(i).Id = nId Then
                nIndex = i
                Exit For
            End If
        Next
        Return nIndex
    End Function
    ''' <summary>
    ''' Appends special rows in the fixed order empty, default, all providers, add, edit, separator,
    ''' then one row per DataView row, recording each special row's index as Count - 1 right after
    ''' adding it. For example, starting from an empty ComboRows with AllowEmptyValue and
    ''' AllowAddItem set, empty is index 0, add is 1, the separator is 2 and the first data row is
    ''' 3.
    ''' </summary>
    Private Sub LoadItems(dv As DataView)
        ' With no data the control is disabled and IsLoadedData stays False, so the handlers and
        ' the Value setter treat it as unloaded.
        If dv Is Nothing Then
            Me.Enabled = False
            Exit Sub
        End If
        ItemAllProvidersIndex = C_ID_INVALID
        ItemDefaultIndex = C_ID_INVALID
        ItemEmptyIndex = C_ID_INVALID
        ItemAddIndex = C_ID_INVALID
        ItemEditIndex = C_ID_INVALID
        ItemSeparatorIndex = C_ID_INVALID
        If AllowEmptyValue = True Then
            ComboRows.AddRow(C_ID_EMPTY, Space(MaxLength), "", "")
            ItemEmptyIndex = (ComboRows.Count - 1)
        End If
        If AllowDefaultItem = True Then
            ComboRows.AddRow(C_ID_DEFAULT, "Default", "", "")
            ItemDefaultIndex = (ComboRows.Count - 1)
        End If
        If AllowAllProviders = True Then
            ComboRows.AddRow(C_ID_ALLPROVIDERS, "All Providers", "", "")
            ItemAllProvidersIndex = (ComboRows.Count - 1)
        End If
        If _AllowAddItem = True Then
            ComboRows.AddRow(C_ID_ADD, "Add", "", "")
            ItemAddIndex = (ComboRows.Count - 1)
        End If
        If _AllowEditItem = True Then
            ComboRows.AddRow(C_ID_EDIT, "Edit", "", "")
            ItemEditIndex = (ComboRows.Count - 1)
        End If
        ' The separator is added only for add, edit or default rows; empty and all-providers rows
        ' alone get none.
        If _AllowAddItem = True Or _AllowEditItem = True Or _AllowDefaultItem = True Then
            ComboRows.AddRow(C_ID_SEPARATOR, "------------------------------------------------", "", "")
            ItemSeparatorIndex = (ComboRows.Count - 1)
        End If
        Dim i As Integer
        Dim drv As DataRowView
        For i = 0 To dv.Count - 1 Step 1
            drv = dv.Item(i)
            ' Each row needs non-null ID, CODE, NAME and DESC values, since the string columns are
            ' cast and trimmed directly.
            ComboRows.AddRow(CType(drv.Item("ID"), Integer), CType(drv.Item("CODE"), String).Trim, CType(drv.Item("NAME"), String).Trim, CType(drv.Item("DESC"), String).Trim)
        Next
        ' Items gets one blank string per row so its indexes line up with ComboRows; OnDrawItem,
        ' OnKeyPress and the selection handler rely on that alignment.
        Me.Items.Clear()
        For i = 0 To ComboRows.Count - 1
            Me.Items.Add("")
        Next
        IsLoadedData = True
    End Sub
    ''' <summary>
    ''' IsLoadedData is cleared first, so the handlers ignore events raised while Items is rebuilt.
    ''' After loading, Value is set from GetInitialValue, restoring the Id saved in UserData, or 0.
    ''' </summary>
    Public Sub ReLoadData()
        Dim dv As DataView
        Dim nId As Integer
        Me.IsLoadedData = False
        If DM IsNot Nothing Then
            dv = Me.LoadData
            Me.LoadItems(dv)
            If DM IsNot Nothing Then
                nId = Me.GetInitialValue
                Me.Value = nId
            Else
                Me.Value = C_ID_EMPTY
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps a chosen row index to the Id to accept, or C_ID_INVALID to reject it. Empty, default,
    ''' all-providers and ordinary rows return Id unchanged. The add and edit rows call their hooks:
    ''' a positive result replaces Id through ByRef, while zero or negative rejects the row, so with
    ''' the base hooks returning -1 picking add or edit is rejected unless a subclass overrides
    ''' them. When IsStopAddEvent or IsStopEditEvent is set, that row falls through and its own Id
    ''' is returned.
    ''' </summary>
    Protected Overridable Function Valid(Index As Integer, ByRef Id As Integer) As Integer
        If _AllowDefaultItem AndAlso Index = ItemDefaultIndex Then
            Return Id
        End If
        If _AllowEmptyValue AndAlso Index = ItemEmptyIndex Then
            Return Id
        End If
        If _AllowAllProviders AndAlso Index = ItemAllProvidersIndex Then
            Return Id
        End If
        If _AllowAddItem AndAlso Index = ItemAddIndex AndAlso Not IsStopAddEvent Then
            Dim nId As Integer = OnAddItemSelected()
            If nId > 0 Then
                Id = nId
                Return Id
            End If
            Return C_ID_INVALID
        End If
        If _AllowEditItem AndAlso Index = ItemEditIndex AndAlso Not IsStopEditEvent Then
            Dim nId As Integer = OnEditItemSelected()
            If nId > 0 Then
                Id = nId
                Return Id
            End If
            Return C_ID_INVALID
        End If
        Return Id
    End Function
    ''' <summary>
    ''' Id remembered in UserData under nLastSelectedID, or 0 when no key is set; used by ReLoadData
    ''' and when the parent changes.
    ''' </summary>
    Protected Overridable Function GetInitialValue() As Integer
        If nLastSelectedID = UserData.TYPE.NONE Then Return 0
        Dim oDS As UserData.Data = UserData.GetData(nLastSelectedID)
        Return oDS.ID
    End Function
    ''' <summary>
    ''' Hooks for subclasses: return the Id of a newly added or edited record, or zero or less to
    ''' cancel; see Valid.
    ''' </summary>
    Protected Overridable Function OnAddItemSelected() As Integer
        Return -1
    End Function
    Protected Overridable Function OnEditItemSelected() As Integer
        Return -1
    End Function
    ''' <summary>
    ''' Runs when focus leaves. Before loading, and for DropDownList where text can only come from
    ''' the list, it accepts at once. Otherwise the trimmed, upper-cased text is compared with each
    ''' row's upper-cased Code. Blank text (or DEFAULT when the default row is allowed) picks the
    ''' empty or default row, and a match goes through Valid. Anything else, including a rejected
    ''' add or edit, cancels validation, so focus stays and a message is shown.
    ''' </summary>
    Private Sub OnValidating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If IsLoadedData = False Then
            e.Cancel = False
            Exit Sub
        End If
        Dim cCode As String = Trim(Me.Text).ToUpper
        Dim nId As Integer
        If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
            e.Cancel = False
            Me.OnValueChanged()
            Exit Sub
        End If
        If _AllowDefaultItem Then
            If cCode = "DEFAULT" Or cCode = "" Then
                ' The default row is stored as -1 and the empty row as 0, matching the shortcuts
                ' in GetTextById.
                _Value = -1
                _ValueOld = _Value
                _SelectedIndexOld = Me.SelectedIndex
                _TextOld = Me.Text
                Me.SelectedIndex = ItemDefaultIndex
                e.Cancel = False
                Me.OnValueChanged()
                Exit Sub
            End If
        Else
            If cCode = "" Then
                _Value = 0
                _ValueOld = _Value
                _SelectedIndexOld = Me.SelectedIndex
                _TextOld = Me.Text
                Me.SelectedIndex = ItemEmptyIndex
                e.Cancel = False
                Me.OnValueChanged()
                Exit Sub
            End If
        End If
        ' Special rows are matched too, so typing ADD or EDIT reaches the add or edit hook through
        ' Valid.
        For i As Integer = 0 To ComboRows.Count - 1
            If ComboRows(i).Code.ToUpper = cCode Then
                ' Code valid, set Id according to required code
                nId = Me.Valid(i, ComboRows(i).Id)
                If nId = C_ID_INVALID Then Exit For
                _Value = nId
                _ValueOld = nId
                ' After Valid, nId may be a new record's Id returned by a hook, so index and text
                ' are looked up by Id rather than reusing i.
                Me.SelectedIndex = GetIndexById(nId)
                _SelectedIndexOld = Me.SelectedIndex
                Me.Text = GetTextById(nId)
                _TextOld = Me.Text
                e.Cancel = False
                Me.OnValueChanged()
                Exit Sub
            End If
        Next
        ' Code not valid
        e.Cancel = True
        MsgBox("Invalid Code", MsgBoxStyle.Exclamation, C_MED)
    End Sub
    ''' <summary>
    ''' IsInSelectedIndexChanged guards against re-entry, because setting SelectedIndex below raises
    ''' this event again. A rejected choice at an index above 0, other than the old one, reverts
    ''' Value, Text and SelectedIndex to the saved state. An accepted choice stores the Id and
    ''' re-selects by Id, which moves to another row when a hook returned a different Id.
    ''' </summary>
    Private Sub OnSelectedIndexChanged(sender As Object, e As EventArgs)
        If IsInSelectedIndexChanged Then Exit Sub
        If IsLoadedData = False Then Exit Sub
        IsInSelectedIndexChanged = True
        Dim nId As Integer
        Dim nIndex As Integer = Me.SelectedIndex
        If nIndex > -1 And nIndex < Me.ComboRows.Count Then
            nId = Me.Valid(nIndex, Me.ComboRows(nIndex).Id)
        Else
            nId = C_ID_INVALID
        End If
        If nId = C_ID_INVALID Then
            If nIndex > 0 And Not nIndex = _SelectedIndexOld Then
                _Value = _ValueOld
                Me.Text = _TextOld
                Me.SelectedIndex = _SelectedIndexOld
            End If
        Else
            _Value = nId
            _ValueOld = Me.Value
            Me.SelectedIndex = GetIndexById(nId)
            _SelectedIndexOld = Me.SelectedIndex
            _TextOld = GetTextById(nId)
        End If
        ' Called on both paths; it raises nothing when _Value still equals the last reported
        ' value.
        Me.OnValueChanged()
        IsInSelectedIndexChanged = False
    End Sub
    ''' <summary>
    ''' Escape, Enter and Space are handled first. Incremental seek then builds an upper-cased
    ''' buffer from the typed keys and selects the first row whose code starts with it.
    ''' </summary>
    Private Sub OnKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim nId As Integer
        Dim nLen As Integer
        Dim i As Integer
        Dim nCount As Integer
        If IsLoadedData = False Then Exit Sub
        ' Escape restores the saved state and then continues; being a control character, it also
        ' reaches the restore branch below when EnIncSeek is set.
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Text = _TextOld
            _Value = _ValueOld
            Me.SelectedIndex = _SelectedIndexOld
            Me.IsDroppedDown = False
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            If Me.IsDroppedDown = True Then
                Me.IsDroppedDown = False
                Exit Sub
            End If
            ' Enter with the list closed moves focus to the next control, which triggers
            ' OnValidating.
            Me.Parent.SelectNextControl(Me, True, True, True, True)
            Me.IsDroppedDown = False
            Exit Sub
        End If
        ' Space only toggles the drop-down, so a space never becomes part of the seek buffer.
        If e.KeyChar = ChrW(Keys.Space) Then
            If Me.DroppedDown = True Then
                Me.DroppedDown = False
                Me.IsDroppedDown = False
            Else
                Me.DroppedDown = True
                Me.IsDroppedDown = True
            End If
            Exit Sub
        End If
        If Not EnIncSeek Then
            Me.OnValueChanged()
            Exit Sub
        End If
        If e.KeyChar.ToString < " " Then
            Me.Text = _TextOld
            _Value = _ValueOld
            Me.SelectedIndex = _SelectedIndexOld
            Me.OnValueChanged()
            Exit Sub
        End If
        nLen = IncSeekCode.Length
        ' Ticks are 100 ns, so there are 10000000 per second; with IncSeekMaxSeconds at 2, a key
        ' more than 20000000 ticks after the last one starts a new buffer. Typing A then B within
        ' 2 seconds gives AB; after a longer pause, B alone.
        If (DateTime.Now.Ticks - IncSeekLastTick) > (10000000 * IncSeekMaxSeconds) Then
            IncSeekCode = Trim(CType(e.KeyChar, String).ToUpper)
        Else
            ' A full buffer drops its last character before appending: with MaxLength 3 and buffer
            ' ABC, typing D gives ABD.
            If MaxLength > 0 AndAlso nLen = MaxLength Then
                IncSeekCode = IncSeekCode.Substring(0, MaxLength - 1)
            End If
            IncSeekCode = Trim(IncSeekCode & CType(e.KeyChar, String).ToUpper)
        End If
        Dim bIgnore As Boolean = False
        ' If the buffer already contains cIgnore, codes are compared as they are; otherwise
        ' cIgnore is removed from each code first.
        If IncSeekCode.IndexOf(cIgnore) >= 0 Then bIgnore = False Else bIgnore = True
        nLen = IncSeekCode.Length

        IncSeekLastTick = DateTime.Now.Ticks
        nCount = Me.Items.Count
        Dim sCode As String
        Dim cCode As String
        Dim cPart As String
        If nLen > 0 Then
            For i = 0 To nCount - 1
                ' Separator, add and edit rows are never found by seek, but the empty, default and
                ' all-providers rows can be. Items.Count equals ComboRows.Count after LoadItems.
                If i <> ItemSeparatorIndex And i <> ItemAddIndex And i <> ItemEditIndex Then
                    cCode = Me.ComboRows(i).Code.ToUpper
                    If bIgnore Then sCode = cCode.Replace(cIgnore, "") Else sCode = cCode
                    Dim nLenCode As Integer = sCode.Length
                    ' Compares the buffer with the code's first nLen characters, or with the whole
                    ' code if it is shorter: buffer AB matches code ABC but not code A.
                    cPart = sCode.Substring(0, Math.Min(nLenCode, nLen))
                    If IncSeekCode = cPart Then
                        nId = Me.Valid(i, Me.ComboRows(i).Id)
                        If Not nId = C_ID_INVALID Then
                            ' The Value setter sets __nOldValue to the new value, which would stop
                            ' OnValueChanged from firing, so for editable styles the previous
                            ' value is put back and the event fires. In DropDownList the setter
                            ' changes SelectedIndex first, and the SelectedIndexChanged handler
                            ' reports the change.
                            Dim nPrevValue As Integer = __nOldValue
                            Me.Text = GetTextById(nId)
                            Me.Value = nId
                            If Me.DropDownStyle <> ComboBoxStyle.DropDownList Then __nOldValue = nPrevValue
                            Me.OnValueChanged()
                            e.Handled = True
                            Exit Sub
                        End If
                    End If
                End If
            Next
        End If
        ' When no row matches, the box is cleared, Value is set to 0 and the buffer is reset;
        ' e.Handled stops the key from being inserted.
        Me.Text = ""
        Me.SelectedText = ""
        Me.Value = 0
        IncSeekCode = ""
        e.Handled = True
        Me.OnValueChanged()
    End Sub
    ''' <summary>
    ''' When the control is placed on a parent and DM is set, the remembered Id is applied.
    ''' </summary>
    Private Sub bsCombo_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If DM IsNot Nothing Then
            Dim Index As Integer = GetInitialValue()
            Me.Value = Index
        End If
    End Sub
    ''' <summary>
    ''' Raises ValueChanged only when _Value differs from the last reported value. It then saves the
    ''' Id to UserData under nLastSelectedID and marks a bsFormEdit or bsFormOkCancel host as
    ''' changed. __nOldValue is updated last, so repeated calls with the same value do nothing.
    ''' </summary>
    Protected Overridable Sub OnValueChanged()
        Dim form As Form
        If __nOldValue = _Value Then Exit Sub
        RaiseEvent ValueChanged()
        bIsValueChanged = True
        nValue = Value
        If nLastSelectedID <> UserData.TYPE.NONE AndAlso bIsValueChanged Then
            Dim oDS As UserData.Data = UserData.GetEmptyData(nLastSelectedID)
            oDS.ID = nValue
            UserData.SetData(oDS)
        End If
        ' and put the form into modified state
        form = Me.FindForm
        If TypeOf (form) Is bsFormEdit Then
            CType(form, bsFormEdit).IsDataChanged = True
        ElseIf TypeOf (form) Is bsFormOkCancel Then
            CType(form, bsFormOkCancel).IsDataChanged = True
        End If
        __nOldValue = _Value
    End Sub
    ''' <summary>
    ''' Paints one row in three columns from ComboRows, not from Items: Code clipped to
    ''' Column1Width, Name starting at Column1Width, and Desc starting at Column1Width plus
    ''' Column2Width, with a vertical line after the code column. Selected rows use the highlight
    ''' background and text brush; disabled rows get no background fill; other rows are filled by
    ''' DynamicBrush.
    ''' </summary>
    Private Sub OnDrawItem(sender As Object, e As DrawItemEventArgs)
        ' Indexes outside ComboRows, as before loading or after disposal, draw nothing.
        If e.Index < 0 Then Exit Sub
        If Me.ComboRows Is Nothing Then Exit Sub
        If Not (e.Index < Me.ComboRows.Count) Then Exit Sub

        Dim rcCode As New RectangleF(e.Bounds.X, e.Bounds.Y, Me.ComboRows.Column1Width, e.Bounds.Height)
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            e.DrawBackground()
            e.Graphics.DrawString(ComboRows(e.Index).Code, FN.FnCombo, BrushSel, rcCode)
            e.Graphics.DrawString(ComboRows(e.Index).Name, FN.FnCombo, BrushSel, e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y)
            e.Graphics.DrawString(ComboRows(e.Index).Desc, FN.FnCombo, BrushSel, e.Bounds.X + Me.ComboRows.Column1Width + Me.ComboRows.Column2Width, e.Bounds.Y)
            e.Graphics.DrawLine(PN.PnSystemColorsControl, e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y, e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y + e.Bounds.Height)
            e.DrawFocusRectangle()
        ElseIf Not Me.Enabled Then
            e.Graphics.DrawString(ComboRows(e.Index).Code, DynamicFont(e.Index), DynamicFontBrush(e.Index), rcCode)
            e.Graphics.DrawString(ComboRows(e.Index).Name, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y)
            e.Graphics.DrawString(ComboRows(e.Index).Desc, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + Me.ComboRows.Column1Width + Me.ComboRows.Column2Width, e.Bounds.Y)
            e.Graphics.DrawLine(PN.PnSystemColorsControl, e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y, e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y + e.Bounds.Height)
            e.DrawFocusRectangle()
        Else
            e.Graphics.FillRectangle(DynamicBrush(e.Index), e.Bounds)
            e.Graphics.DrawString(ComboRows(e.Index).Code, DynamicFont(e.Index), DynamicFontBrush(e.Index), rcCode)
            e.Graphics.DrawString(ComboRows(e.Index).Name, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y)
            e.Graphics.DrawString(ComboRows(e.Index).Desc, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + Me.ComboRows.Column1Width + Me.ComboRows.Column2Width, e.Bounds.Y)
            e.Graphics.DrawLine(PN.PnSystemColorsControl, e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y, e.Bounds.X + Me.ComboRows.Column1Width, e.Bounds.Y + e.Bounds.Height)
            e.DrawFocusRectangle()
        End If
    End Sub
    ''' <summary>
    ''' Overridable per-row colours and fonts; by default, add and edit rows are bold in
    ''' AddFontBrush, and all others use the normal font and brush on a window-coloured background.
    ''' </summary>
    Protected Overridable Function DynamicBrush(index As Integer) As Brush
        Return BrushWhite
    End Function
    Protected Overridable Function DynamicFontBrush(index As Integer) As Brush
        If _AllowAddItem And index = ItemAddIndex Then Return AddFontBrush
        If _AllowEditItem And index = ItemEditIndex Then Return AddFontBrush
        Return FontBrush
    End Function
    Protected Overridable Function DynamicFont(index As Integer) As Font
        If _AllowAddItem And index = ItemAddIndex Then Return FN.FnComboBold
        If _AllowEditItem And index = ItemEditIndex Then Return FN.FnComboBold
        Return FN.FnCombo
    End Function

    ''' <summary>
    ''' Setting AllowAddItem or AllowEditItem to True defaults AddFontBrush to blue if none is set.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowAddItem As Boolean
        Get
            Return _AllowAddItem
        End Get
        Set(value As Boolean)
            Dim bOld As Boolean = _AllowAddItem

            _AllowAddItem = value
            If _AllowAddItem = True AndAlso AddFontBrush Is Nothing Then AddFontBrush = Brushes.Blue
        End Set
    End Property
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowEditItem As Boolean
        Get
            Return _AllowEditItem
        End Get
        Set(value As Boolean)
            Dim bOld As Boolean = _AllowEditItem

            _AllowEditItem = value
            If _AllowEditItem = True AndAlso AddFontBrush Is Nothing Then AddFontBrush = Brushes.Blue
        End Set
    End Property
    ''' <summary>
    ''' Like the other Allow flags, this one adds its row only when LoadItems next runs, while
    ''' Valid, GetIndexById and the Value setter read it at once.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AllowEmptyValue As Boolean
        Get
            Return _AllowEmptyValue
        End Get
        Set(value As Boolean)
            _AllowEmptyValue = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AllowDefaultItem As Boolean
        Get
            Return _AllowDefaultItem
        End Get
        Set(value As Boolean)
            _AllowDefaultItem = value
        End Set
    End Property
    Public Property AllowAllProviders As Boolean
        Get
            Return _AllowAllProviders
        End Get
        Set(value As Boolean)
            _AllowAllProviders = value
        End Set
    End Property
    ''' <summary>
    ''' Selected row's Id, ignored in design mode; before data is loaded, setting it resets to
    ''' C_ID_EMPTY with blank text. Special Ids select their row when that row kind is allowed, and
    ''' other values below C_ID_EMPTY are stored without selecting anything. Any other value is
    ''' looked up in ComboRows and, if missing, the control is cleared to C_ID_EMPTY. Each branch
    ''' also updates the saved state and __nOldValue, so the new value is what Escape restores and a
    ''' later OnValueChanged does not report it again.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Friend Property Value As Integer
        Get
            Return _Value
        End Get
        Set(value As Integer)
            If IsDesign = True Then Exit Property
            If IsLoadedData = False Then
                _Value = C_ID_EMPTY
                MyBase.Text = ""
            ElseIf value = C_ID_DEFAULT AndAlso AllowDefaultItem = True Then
                _Value = value
                __nOldValue = _Value
                _ValueOld = _Value
                If ComboRows.Count > 0 Then
                    SelectedIndex = ItemDefaultIndex
                    _SelectedIndexOld = SelectedIndex
                End If
            ElseIf value = C_ID_ALLPROVIDERS AndAlso AllowAllProviders = True Then
                _Value = value
                __nOldValue = _Value
                _ValueOld = _Value
                If ComboRows.Count > 0 Then
                    SelectedIndex = ItemAllProvidersIndex
                    _SelectedIndexOld = SelectedIndex
                End If
            ElseIf value = C_ID_EMPTY AndAlso AllowEmptyValue = True Then
                _Value = value
                __nOldValue = _Value
                _ValueOld = _Value
                If ComboRows.Count > 0 Then
                    SelectedIndex = ItemEmptyIndex
                    _SelectedIndexOld = SelectedIndex
                End If
            ElseIf value < C_ID_EMPTY Then
                _Value = value
                __nOldValue = _Value
                _ValueOld = _Value
            Else
                Dim n As Integer
                Dim bFound As Boolean = False
                For n = 0 To Me.ComboRows.Count - 1
                    If ComboRows(n).Id = value Then
                        bFound = True
                        ' A DropDownList cannot take arbitrary text, so the row is selected by
                        ' index; editable styles show the Code instead.
                        If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                            Me.SelectedIndex = n
                        Else
                            Me.Text = ComboRows(n).Code
                        End If
                        _TextOld = Me.Text
                        _Value = value
                        __nOldValue = _Value
                        _ValueOld = _Value
                        _SelectedIndexOld = n
                        Exit For
                    End If
                Next
                If Not bFound Then
                    MyBase.Text = ""
                    _DescOld = ""
                    _TextOld = ""
                    _Value = C_ID_EMPTY
                    __nOldValue = C_ID_EMPTY
                    _ValueOld = C_ID_EMPTY
                    _SelectedIndexOld = -1
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Detaches the handlers added in the constructor and empties ComboRows.
    ''' </summary>
    Private Sub ComboDisposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler Me.DrawItem, AddressOf OnDrawItem
        RemoveHandler Me.Validating, AddressOf OnValidating
        RemoveHandler Me.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
        If ComboRows IsNot Nothing Then
            ComboRows.Clear()
            ComboRows = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Raised from OnValueChanged whenever the accepted Id differs from the last one reported.
    ''' </summary>
    Public Event ValueChanged()
End Class
