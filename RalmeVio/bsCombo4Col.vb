' A four-column owner-drawn insurance combo box that a derived class must complete by supplying
' Initialize and LoadData. ReLoadData pulls a DataView from LoadData, and LoadItems copies it into
' ComboRows, with an optional blank row first. It then fills Items with one empty string per row,
' so each list index is also a ComboRows index. Selection, typed codes and keys all commit or roll
' back through the shared _Value/_ValueOld/_TextOld/_SelectedIndexOld snapshot. Each commit path
' ends in OnValueChanged, and nothing reacts to input until IsLoadedData is set.
Option Explicit On

<System.ComponentModel.DesignerCategory("code")>
Public MustInherit Class bsCombo4Col : Inherits ComboBox

    ''' <summary>
    ''' Raised by OnValueChanged only when _Value differs from __nOldValue, which is refreshed only
    ''' by the Value setter, so changes made by the user keep raising it until code assigns Value
    ''' again.
    ''' </summary>
    Public Event ValueChanged()

    ''' <summary>
    ''' Holds the row data behind every list index; Items holds only blank strings, and drawing and
    ''' lookups read everything from here.
    ''' </summary>
    Public ComboRows As arClaimInsuranceCombo
    ''' <summary>
    ''' Tracks a dropdown opened with the Space key so that the next Enter closes it instead of
    ''' moving focus.
    ''' </summary>
    Public IsDroppedDown As Boolean = False

    Private _Value As Integer
    Private _ValueOld As Integer
    Private _AllowEmptyValue As Boolean = True
    ''' <summary>
    ''' _TextOld, _ValueOld and _SelectedIndexOld form the last committed state that Escape, control
    ''' keys and rejected selections restore.
    ''' </summary>
    Private _TextOld As String = ""
    Private _DescOld As String = ""
    Private _SelectedIndexOld As Integer
    ''' <summary>
    ''' Baseline that OnValueChanged compares against to decide whether ValueChanged fires.
    ''' </summary>
    Private __nOldValue As Integer = 0
    ''' <summary>
    ''' False until LoadItems finishes; the Value setter and every input handler return early or
    ''' clear while it is False.
    ''' </summary>
    Private IsLoadedData As Boolean
    Private bIsValueChanged As Boolean
    ''' <summary>
    ''' List index of the blank row, or C_ID_INVALID when LoadItems added none.
    ''' </summary>
    Private ItemEmptyIndex As Integer

    Private nValue As Integer
    Private BrushSel As Brush
    Private BrushNormal As Brush
    Private BrushWhite As Brush
    Private BrushBlack As Brush
    Private FontBrush As Brush
    ''' <summary>
    ''' Re-entrancy guard, because OnSelectedIndexChanged assigns SelectedIndex itself and would
    ''' otherwise recurse.
    ''' </summary>
    Private IsInSelectedIndexChanged As Boolean = False


    ''' <summary>
    ''' Hidden from designer serialization, so it must be set in code, and it takes effect only on
    ''' the next LoadItems, which decides whether the blank row exists.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AllowEmptyValue() As Boolean
        Get
            Return _AllowEmptyValue
        End Get
        Set(ByVal Value As Boolean)
            _AllowEmptyValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Programmatic selection by Id. It also resets __nOldValue, so the assignment itself raises no
    ''' ValueChanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Friend Property Value() As Integer
        Get
            Return _Value
        End Get

        Set(ByVal Value As Integer)

            ' Skipped at design time, where no data is loaded.
            If IsDesign Then
                Return
            End If

            ' Before data is loaded any assignment clears the control, which is how ParentChanged
            ' and ReLoadData reset it.
            If Not IsLoadedData Then
                _Value = C_ID_EMPTY
                MyBase.Text = ""
                Return
            End If

            Dim i As Integer

            Dim bIsFindId As Boolean = False
            ' Linear search by Id; the first matching row wins when Ids repeat.
            For i = 0 To ComboRows.Count - 1
                If ComboRows(i).Id = Value Then
                    bIsFindId = True
                    ' In DropDownList mode the text cannot be set freely, so the index is
                    ' selected, which also runs OnSelectedIndexChanged; editable styles show the
                    ' row code instead.
                    If DropDownStyle = ComboBoxStyle.DropDownList Then
                        Me.SelectedIndex = i
                    Else
                        Me.Text = ComboRows(i).Code
                    End If
                    _TextOld = Me.Text

                    _Value = Value
                    __nOldValue = _Value
                    _ValueOld = _Value
                    _SelectedIndexOld = i
                    Exit For
                End If
            Next

            ' An unknown Id clears the text and the whole rollback snapshot to the empty state.
            If bIsFindId = False Then
                MyBase.Text = ""
                _DescOld = ""
                _TextOld = ""
                _Value = C_ID_EMPTY
                __nOldValue = C_ID_EMPTY
                _ValueOld = C_ID_EMPTY
                _SelectedIndexOld = -1
            End If

        End Set
    End Property


    Public Sub New()
        Me.AllowDrop = True

        DropDownWidth = 200
        IntegralHeight = False

        ' Initialize is abstract and runs here, inside the base constructor, before the derived
        ' class's field initializers and constructor body run.
        Initialize()

        BrushSel = SystemBrushes.HighlightText
        BrushWhite = SystemBrushes.Window
        BrushBlack = SystemBrushes.ControlText
        FontBrush = SystemBrushes.ControlText

        ' OwnerDrawFixed is what makes OnDrawItem paint the four columns over the blank Items
        ' strings.
        DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        AddHandler DrawItem, New DrawItemEventHandler(AddressOf OnDrawItem)

        AddHandler Validating, New System.ComponentModel.CancelEventHandler(AddressOf OnValidating)
        AddHandler SelectedIndexChanged, New EventHandler(AddressOf OnSelectedIndexChanged)
    End Sub

    ''' <summary>
    ''' GetTypeById, GetNameById, GetCodeById and GetIdInsurDetails share one pattern: Ids 0 and -1
    ''' return an empty string or 0 without searching; otherwise they take the first row with a
    ''' matching Id, or the empty default if none matches.
    ''' </summary>
    Public Function GetTypeById(nId As Integer) As String
        Dim sType As String = ""
        If nId <> 0 AndAlso Not (nId = -1 Or nId = 0) Then
            Dim n As Integer
            For n = 0 To ComboRows.Count - 1
                If ComboRows(n).Id = nId Then
                    sType = ComboRows(n).Type
                    Exit For
                End If
            Next
        End If

        Return sType
    End Function

    Public Function GetNameById(nId As Integer) As String
        Dim sName As String = ""
        If nId <> 0 AndAlso Not (nId = -1 Or nId = 0) Then
            Dim n As Integer
            For n = 0 To ComboRows.Count - 1
                If ComboRows(n).Id = nId Then
                    sName = ComboRows(n).Name
                    Exit For
                End If
            Next
        End If

        Return sName
    End Function

    Public Function GetCodeById(nId As Integer) As String
        Dim sCode As String = ""
        If nId <> 0 AndAlso Not (nId = -1 Or nId = 0) Then
            Dim n As Integer
            For n = 0 To ComboRows.Count - 1
                If ComboRows(n).Id = nId Then
                    sCode = ComboRows(n).Code
                    Exit For
                End If
            Next
        End If

        Return sCode
    End Function

    Public Function GetIdInsurDetails(nId As Integer) As Integer
        Dim nIdInsurDetails As Integer = 0
        If nId <> 0 AndAlso Not (nId = -1 Or nId = 0) Then
            Dim n As Integer
            For n = 0 To ComboRows.Count - 1
                If ComboRows(n).Id = nId Then
                    nIdInsurDetails = ComboRows(n).IdInsurDetails
                    Exit For
                End If
            Next
        End If

        Return nIdInsurDetails
    End Function

    ''' <summary>
    ''' Takes a list index, not an Id; negative indexes give 0, and any other index goes straight to
    ''' ComboRows.Item.
    ''' </summary>
    Public Function GetIdInsurDetailsByIndex(nId As Integer) As Integer
        Dim nIdInsurDetails As Integer = 0
        If nId >= 0 Then
            nIdInsurDetails = ComboRows.Item(nId).IdInsurDetails
        End If
        Return nIdInsurDetails
    End Function

    ''' <summary>
    ''' Maps an Id back to its list index: C_ID_EMPTY goes to the blank row when blanks are allowed,
    ''' and an unknown Id gives -1.
    ''' </summary>
    Public Function GetIndexById(nId As Integer) As Integer
        Dim i As Integer
        Dim IdIndex As Integer = -1
        If _AllowEmptyValue AndAlso nId = C_ID_EMPTY Then
            GetIndexById = ItemEmptyIndex
        Else
            For i = 0 To ComboRows.Count - 1
                If ComboRows(i).Id = nId Then
                    IdIndex = i
                    Exit For
                End If
            Next

            GetIndexById = IdIndex
        End If
    End Function

    ''' <summary>
    ''' Rebuilds ComboRows and Items from the view. A Nothing view disables the control and leaves
    ''' IsLoadedData False, so the control stays inert.
    ''' </summary>
    Private Sub LoadItems(dv As DataView)
        Dim i As Integer
        Dim Row As DataRowView

        If dv Is Nothing Then
            Me.Enabled = False
            Return
        End If

        ' The blank row goes in first, so when AllowEmptyValue is True it sits at index 0, and its
        ' code is padded with MaxLength spaces.
        ComboRows.Clear()
        ItemEmptyIndex = C_ID_INVALID
        If AllowEmptyValue = True Then
            ComboRows.AddRow(C_ID_EMPTY, Space(MaxLength), "", "", "", 0)
            ItemEmptyIndex = ComboRows.Count - 1
        End If

        For i = 0 To dv.Count - 1
            Row = dv(i)

            ' Column names are fixed. INSTYPE must have at least three characters, because
            ' Substring(0, 3) throws otherwise; for example "primary" becomes "PRI", which
            ' OnDrawItem compares against.
            ComboRows.AddRow(CInt(Row("ID")),
                              CStr(Row("CODE")).Trim,
                              CStr(Row("NAME")).Trim,
                              GetStatus(CBool(Row("ISACTIVE"))),
                              CStr(Row("INSTYPE")).Substring(0, 3).ToUpper,
                              CInt(Row("IDINSURDET")))

        Next
        ' One empty string per row keeps Items.Count equal to ComboRows.Count, which OnDrawItem
        ' and OnSelectedIndexChanged rely on for index mapping.
        Me.Items.Clear()
        For i = 0 To ComboRows.Count - 1
            Me.Items.Add("")
        Next
        IsLoadedData = True
    End Sub

    ''' <summary>
    ''' IsLoadedData is cleared first, so if DM is Nothing the control stays unloaded and every
    ''' handler ignores input.
    ''' </summary>
    Public Sub ReLoadData()
        IsLoadedData = False
        If DM IsNot Nothing Then
            Dim dv As DataView = Me.LoadData
            Me.LoadItems(dv)
            ' Runs after loading, so the control starts on the blank row, or cleared when no blank
            ' row exists.
            Value = C_ID_EMPTY
        End If
    End Sub

    Private Function GetStatus(status As Boolean) As String
        Dim sStatus As String
        If status Then
            sStatus = "ACTIVE"
        Else
            sStatus = "INACTIVE"
        End If

        Return sStatus

    End Function

    ''' <summary>
    ''' Override hook that every selection and typed code passes through. The result becomes the
    ''' committed value, and returning C_ID_INVALID rejects the row; the base version accepts every
    ''' Id unchanged.
    ''' </summary>
    Protected Overridable Function Valid(Index As Integer, ByRef Id As Integer) As Integer

        If _AllowEmptyValue Then
            Select Case Index
                Case ItemEmptyIndex
            End Select
            Return Id
        Else
            Return Id
        End If

    End Function

    ''' <summary>
    ''' Commits typed text when focus leaves the control, and setting e.Cancel keeps focus in the
    ''' control when the code is unknown.
    ''' </summary>
    Private Overloads Sub OnValidating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim nRet As Integer

        If Not IsLoadedData Then
            e.Cancel = False
            Return
        End If

        Dim Code As String = Trim(Me.Text).ToUpper
        ' DropDownList entries are already committed by OnSelectedIndexChanged, so here they only
        ' raise the change check.
        If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
            e.Cancel = False
            Call OnValueChanged()
            Return
        End If

        ' Empty text commits 0 and moves to the blank row, capturing the old index and text before
        ' SelectedIndex changes.
        If Code = "" Then
            Me._Value = 0

            _ValueOld = _Value
            _SelectedIndexOld = Me.SelectedIndex
            _TextOld = Me.Text

            Me.SelectedIndex = Me.ItemEmptyIndex

            e.Cancel = False
            Call OnValueChanged()
            Return
        End If

        ' Matching ignores case and outer spaces: typed " ab " becomes "AB" and matches a row
        ' loaded with code "ab". The first matching row decides the result, and a rejection from
        ' Valid ends the search.
        Dim i As Integer
        For i = 0 To ComboRows.Count - 1
            If ComboRows(i).Code.ToUpper = Code Then
                nRet = Me.Valid(i, ComboRows(i).Id)


                ' A rejected row falls through to the same Invalid Code path as an unknown code.
                If nRet = C_ID_INVALID Then
                    Exit For
                End If

                _Value = nRet

                _ValueOld = nRet
                Me.SelectedIndex = GetIndexById(nRet)

                _SelectedIndexOld = Me.SelectedIndex

                Me.Text = GetCodeById(nRet)

                _TextOld = Me.Text

                e.Cancel = False
                Call Me.OnValueChanged()

                Exit Sub
            End If
        Next

        ' Reached when no code matched or Valid rejected the match; focus stays in the control and
        ' nothing is committed.
        e.Cancel = True
        MsgBox("Invalid Code", MsgBoxStyle.Exclamation, Main.C_MED)

    End Sub

    ''' <summary>
    ''' Commits list selections. An index outside ComboRows, such as -1 when the list is cleared,
    ''' counts as invalid.
    ''' </summary>
    Private Sub OnSelectedIndexChanged(sender As Object, e As EventArgs)
        Dim nRet As Integer

        If IsInSelectedIndexChanged Then
            Return
        End If
        If Not IsLoadedData Then
            Return
        End If

        IsInSelectedIndexChanged = True

        Dim nIndex As Integer = Me.SelectedIndex

        If nIndex > -1 And nIndex < Me.ComboRows.Count Then
            nRet = Me.Valid(nIndex, ComboRows(nIndex).Id)
        Else
            nRet = C_ID_INVALID
        End If


        ' Rollback runs only for indexes above 0 that differ from the last committed index, so
        ' rejecting index 0 or the current index leaves the state as it is.
        If nRet = C_ID_INVALID Then
            If nIndex > 0 And Not (nIndex = _SelectedIndexOld) Then
                _Value = _ValueOld
                Me.Text = _TextOld
                Me.SelectedIndex = _SelectedIndexOld
            End If
        Else
            ' Re-selecting through GetIndexById moves to the row of the Id that Valid returned,
            ' which may differ from the clicked row.
            _Value = nRet
            _ValueOld = Value
            Me.SelectedIndex = GetIndexById(nRet)

            _SelectedIndexOld = Me.SelectedIndex
            _TextOld = GetCodeById(nRet)
        End If

        ' Runs on both branches, so a rollback can also raise ValueChanged when _Value still
        ' differs from __nOldValue.
        OnValueChanged()

        IsInSelectedIndexChanged = False

    End Sub


    Private Sub OnKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If Not IsLoadedData Then
            Return
        End If

        ' Escape (27) restores the snapshot. It is also below a space, so the control-character
        ' branch below runs for it too.
        If e.KeyChar = Chr(System.Windows.Forms.Keys.Escape) Then
            Me.Text = _TextOld
            _Value = _ValueOld
            Me.SelectedIndex = _SelectedIndexOld
            IsDroppedDown = False
        End If

        ' Enter closes a Space-opened dropdown first; otherwise it moves focus forward in tab
        ' order within the parent.
        If e.KeyChar = Chr(System.Windows.Forms.Keys.Enter) Then
            If IsDroppedDown Then
                IsDroppedDown = False

            Else
                Me.Parent.SelectNextControl(Me, True, True, True, True)
                IsDroppedDown = False
            End If
            Return
        End If

        ' Space toggles the dropdown and returns before the control-character check.
        If e.KeyChar = Chr(System.Windows.Forms.Keys.Space) Then
            If Me.DroppedDown Then
                Me.DroppedDown = False
                IsDroppedDown = False
            Else
                Me.DroppedDown = True
                IsDroppedDown = True
            End If
            Return
        End If

        ' Any other character that sorts before a space, such as Backspace, reverts to the
        ' committed state and runs the change check.
        If e.KeyChar.ToString() < " " Then
            Me.Text = _TextOld
            _Value = _ValueOld
            Me.SelectedIndex = _SelectedIndexOld

            Me.OnValueChanged()
        End If

    End Sub

    ''' <summary>
    ''' Clears the value when the control is placed in a new parent, and only when DM exists.
    ''' </summary>
    Private Sub bsCombo_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If DM IsNot Nothing Then
            Value = C_ID_EMPTY
        End If
    End Sub

    ''' <summary>
    ''' Override point that derived classes can extend before or instead of raising the event.
    ''' </summary>
    Protected Overridable Sub OnValueChanged()
        If Me.__nOldValue <> Me._Value Then
            RaiseEvent ValueChanged()
        End If
    End Sub

    ''' <summary>
    ''' Paints one list row in three styles: selected, disabled, and normal. Columns start at X,
    ''' X+Column1Width, X+Column1Width+Column2Width and X+Column1Width+Column2Width+Column3Width;
    ''' for example widths 60, 40 and 80 place Type at X+60, Code at X+100 and Name at X+180.
    ''' </summary>
    Private Sub OnDrawItem(sender As Object, e As DrawItemEventArgs)

        ' Also skips -1, which is passed when there is no item to draw.
        If Not (e.Index >= 0 And e.Index < Me.ComboRows.Count) Then
            Return
        End If


        ' Status is drawn into a rectangle, so long status text stays inside the first column; the
        ' other columns are drawn from a point.
        Dim RectCode As New RectangleF(e.Bounds.X, e.Bounds.Y, ComboRows.Column1Width, e.Bounds.Height)


        ' The selected row uses high-contrast brushes and draws all three column separators.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            e.DrawBackground()

            If ComboRows(e.Index).Status.Equals("ACTIVE") Then
                e.Graphics.DrawString(ComboRows(e.Index).Status, FN.FnCombo, Brushes.Yellow, RectCode)
            Else
                e.Graphics.DrawString(ComboRows(e.Index).Status, FN.FnCombo, Brushes.Red, RectCode)
            End If

            'PRI SEC TER
            If ComboRows(e.Index).Type.Equals("PRI") Then
                e.Graphics.DrawString(ComboRows(e.Index).Type, FN.FnCombo, Brushes.Orange, e.Bounds.X + ComboRows.Column1Width, e.Bounds.Y)
            Else
                e.Graphics.DrawString(ComboRows(e.Index).Type, FN.FnCombo, Brushes.Brown, e.Bounds.X + ComboRows.Column1Width, e.Bounds.Y)
            End If

            e.Graphics.DrawString(ComboRows(e.Index).Code, FN.FnCombo, BrushSel, e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width, e.Bounds.Y)
            e.Graphics.DrawString(ComboRows(e.Index).Name, FN.FnCombo, BrushSel, e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width + ComboRows.Column3Width, e.Bounds.Y)

            e.Graphics.DrawLine(PN.PnSystemColorsControl,
                                e.Bounds.X + ComboRows.Column1Width,
                                e.Bounds.Y,
                                e.Bounds.X + ComboRows.Column1Width,
                                e.Bounds.Y + e.Bounds.Height)

            e.Graphics.DrawLine(PN.PnSystemColorsControl,
                                e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width,
                                e.Bounds.Y,
                                e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width,
                                e.Bounds.Y + e.Bounds.Height)

            e.Graphics.DrawLine(PN.PnSystemColorsControl,
                                e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width + ComboRows.Column3Width,
                                e.Bounds.Y,
                                e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width + ComboRows.Column3Width,
                                e.Bounds.Y + e.Bounds.Height)

            e.DrawFocusRectangle()

            Return
        End If

        ' A disabled control draws every column in the row's own font brush and only the first
        ' separator.
        If Not Me.Enabled Then

            e.Graphics.DrawString(ComboRows(e.Index).Status, DynamicFont(e.Index), DynamicFontBrush(e.Index), RectCode)
            e.Graphics.DrawString(ComboRows(e.Index).Type, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + ComboRows.Column1Width, e.Bounds.Y)
            e.Graphics.DrawString(ComboRows(e.Index).Code, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width, e.Bounds.Y)
            e.Graphics.DrawString(ComboRows(e.Index).Name, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width + ComboRows.Column3Width, e.Bounds.Y)

            e.Graphics.DrawLine(PN.PnSystemColorsControl,
                                e.Bounds.X + ComboRows.Column1Width,
                                e.Bounds.Y,
                                e.Bounds.X + ComboRows.Column1Width,
                                e.Bounds.Y + e.Bounds.Height)

            e.DrawFocusRectangle()

            Return
        End If

        ' Normal rows take their background, font and text brush from the Dynamic hooks, so
        ' subclasses can color rows individually.
        e.Graphics.FillRectangle(DynamicBrush(e.Index), e.Bounds)

        If ComboRows(e.Index).Status.Equals("ACTIVE") Then
            e.Graphics.DrawString(ComboRows(e.Index).Status, DynamicFont(e.Index), Brushes.Blue, RectCode)
        Else
            e.Graphics.DrawString(ComboRows(e.Index).Status, DynamicFont(e.Index), Brushes.Red, RectCode)
        End If

        'PRI SEC TER
        If ComboRows(e.Index).Type.Equals("PRI") Then
            e.Graphics.DrawString(ComboRows(e.Index).Type, DynamicFont(e.Index), Brushes.Green, e.Bounds.X + ComboRows.Column1Width, e.Bounds.Y)
        Else
            e.Graphics.DrawString(ComboRows(e.Index).Type, DynamicFont(e.Index), Brushes.Brown, e.Bounds.X + ComboRows.Column1Width, e.Bounds.Y)
        End If

        e.Graphics.DrawString(ComboRows(e.Index).Code, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width, e.Bounds.Y)
        e.Graphics.DrawString(ComboRows(e.Index).Name, DynamicFont(e.Index), DynamicFontBrush(e.Index), e.Bounds.X + ComboRows.Column1Width + ComboRows.Column2Width + ComboRows.Column3Width, e.Bounds.Y)

        e.Graphics.DrawLine(PN.PnSystemColorsControl,
                            e.Bounds.X + ComboRows.Column1Width,
                            e.Bounds.Y,
                            e.Bounds.X + ComboRows.Column1Width,
                            e.Bounds.Y + e.Bounds.Height)

        e.DrawFocusRectangle()


    End Sub

    ''' <summary>
    ''' DynamicBrush, DynamicFontBrush and DynamicFont are per-row overrides that receive the list
    ''' index; the base versions return the same values for every row.
    ''' </summary>
    Protected Overridable Function DynamicBrush(ByVal index As Integer) As Brush
        Return Me.BrushWhite
    End Function

    Protected Overridable Function DynamicFontBrush(ByVal index As Integer) As Brush
        Return Me.FontBrush
    End Function

    Protected Overridable Function DynamicFont(ByVal index As Integer) As Font
        Return FN.FnCombo
    End Function

    ''' <summary>
    ''' Detaches the handlers added in the constructor and releases the rows, so any use of
    ''' ComboRows after disposal meets Nothing.
    ''' </summary>
    Private Sub ComboDisposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler DrawItem, New DrawItemEventHandler(AddressOf OnDrawItem)
        RemoveHandler Validating, New System.ComponentModel.CancelEventHandler(AddressOf OnValidating)
        RemoveHandler SelectedIndexChanged, New EventHandler(AddressOf OnSelectedIndexChanged)

        If Me.ComboRows IsNot Nothing Then
            Me.ComboRows.Clear()
        End If
        Me.ComboRows = Nothing
    End Sub

    ''' <summary>
    ''' Called from the base constructor before any derived constructor code; LoadData supplies the
    ''' view for ReLoadData, and Nothing disables the control.
    ''' </summary>
    Protected MustOverride Sub Initialize()
    Protected MustOverride Function LoadData() As DataView

End Class
