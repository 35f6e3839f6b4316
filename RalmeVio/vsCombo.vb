Imports System.ComponentModel

<DesignerCategory("code")> _
Partial Public Class vsCombo
    Inherits UserControl

#Region "User defined events and properties."
    ''' <summary>
    ''' Value changed event
    ''' </summary>
    ''' <remarks> </remarks>
    Public Event ValueChanged()

    Public Delegate Sub KeyPressEnterEventHandler()

    ''' <summary>
    ''' Key press enter event
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Event KeyPressEnter As KeyPressEnterEventHandler

    ''' <summary>
    ''' DS_Normal constant 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DS_Normal As Integer = 0

    ''' <summary>
    ''' DS_MouseMove constant
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DS_MouseMove As Integer = 1

    ''' <summary>
    ''' DS_MouseDown constant
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DS_MouseDown As Integer = 2

    ''' <summary>
    ''' DS_Disabled constant
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DS_Disabled As Integer = 3

    ''' <summary>
    ''' ST_Normal constant
    ''' </summary>
    ''' <remarks></remarks>
    Public Const ST_Normal As Integer = 0

    ''' <summary>
    ''' ST_DropDowned constant
    ''' </summary>
    ''' <remarks></remarks>
    Public Const ST_DropDowned As Integer = 1

    ''' <summary>
    ''' Col1Width variable
    ''' </summary>
    ''' <remarks></remarks>
    Public Col1Width As Integer = 5 * 19

    ''' <summary>
    ''' Use parent booleaan. If TRUE then ExtWindow is used parent from MyParent 
    ''' object else ParentForm object.
    ''' </summary>
    ''' <remarks></remarks>
    Public UseMyParent As Boolean = False

    ''' <summary>
    ''' MyParent form
    ''' </summary>
    ''' <remarks></remarks>
    Public MyParent As System.Windows.Forms.Form

    ''' <summary>
    ''' Drop down width
    ''' </summary>
    ''' <remarks></remarks>
    Public DropDownWidth As Integer

    ''' <summary>
    ''' Drop down rows
    ''' </summary>
    ''' <remarks></remarks>
    Public DropDownRows As Integer

    ''' <summary>
    ''' Array of data
    ''' </summary>
    ''' <remarks></remarks>
    Public ArData As ArrayList


    ''' <summary>
    ''' AllowAddItem boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public AllowAddItem As Boolean

    ''' <summary>
    ''' AllowMultiLine boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public AllowMultiLine As Boolean

    ''' <summary>
    ''' MultiLineCount 
    ''' </summary>
    ''' <remarks></remarks>
    Public MultiLineCount As Integer

    ''' <summary>
    ''' ValueId as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public ValueId As Integer = 0

    ''' <summary>
    ''' ValueCode as string
    ''' </summary>
    ''' <remarks></remarks>
    Public ValueCode As String = ""

    ''' <summary>
    ''' ValueText as string
    ''' </summary>
    ''' <remarks></remarks>
    Public ValueText As String = ""

    ''' <summary>
    ''' TxCodeMaxLength as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public TxCodeMaxLength As Integer

    ''' <summary>
    ''' Top index 
    ''' </summary>
    ''' <remarks></remarks>
    Public TopIndex As Integer

    ''' <summary>
    ''' Selected index 
    ''' </summary>
    ''' <remarks></remarks>
    Public SelectedIndex As Integer

    ''' <summary>
    ''' Current rwData object
    ''' </summary>
    ''' <remarks></remarks>
    Public rwData As AlRwUniData

    ''' <summary>
    ''' Empty rwData object
    ''' </summary>
    ''' <remarks></remarks>
    Public rwDataEmpty As AlRwUniData

    ''' <summary>
    ''' Add Item rwData object
    ''' </summary>
    ''' <remarks></remarks>
    Public rwDataAddItem As AlRwUniData

    ''' <summary>
    ''' Column count as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public ColumnCount As Integer

    ''' <summary>
    ''' AllowEmptyValue boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public AllowEmptyValue As Boolean

    ''' <summary>
    ''' ShowMagnifier boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public ShowMagnifier As Boolean

    ''' <summary>
    ''' FindControlsVisible boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public FindControlsVisible As Boolean

    ''' <summary>
    ''' Find height as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public FindHeight As Integer

    ''' <summary>
    ''' Find top as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public FindTop As Integer

    ''' <summary>
    ''' Find left as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public FindLeft As Integer

    ''' <summary>
    ''' Find text as string
    ''' </summary>
    ''' <remarks></remarks>
    Public FindText As String = ""

    ''' <summary>
    ''' DataColorField as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public DataColorField As Integer

    ''' <summary>
    ''' ItemsCount as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public ItemsCount As Integer

    Private _Value As Integer

    ''' <summary>
    ''' VScrBarValue as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public VScrBarValue As Integer

    ''' <summary>
    ''' IsFindTextOnlyChars boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public IsFindTextOnlyChars As Boolean = False

    ''' <summary>
    ''' Drop down height as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public DropDownHeight As Integer

    ''' <summary>
    ''' Row height as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public RowHeight As Integer

    ''' <summary>
    ''' Header height as integer
    ''' </summary>
    ''' <remarks></remarks>
    Public HeaderHeight As Integer

    ''' <summary>
    ''' Is last key escape
    ''' </summary>
    ''' <remarks></remarks>
    Public IsLastKeyEscape As Boolean

    ''' <summary>
    ''' Is last key enter
    ''' </summary>
    ''' <remarks></remarks>
    Public IsLastKeyEnter As Boolean

    ''' <summary>
    ''' Is extension window selected ok
    ''' </summary>
    ''' <remarks></remarks>
    Public IsExtWindowSelectedOk As Boolean

    ''' <summary>
    ''' Is extension window selected add 
    ''' </summary>
    ''' <remarks></remarks>
    Public IsExtWindowSelectedAdd As Boolean

    ''' <summary>
    ''' Is extension window selected cancel
    ''' </summary>
    ''' <remarks></remarks>
    Public IsExtWindowSelectedCancel As Boolean

    ''' <summary>
    ''' Increment seek on textbox boolean
    ''' </summary>
    ''' <remarks></remarks>
    Public IsIncSeekOnTextBox As Boolean = False

    ' Validating after key press
    Private ValidatingAfterKeyPress As Boolean = False

    ' The dimmensions of the Down Drop Down button
    Private DDBWidth As Integer = Main.GetScrWidth(15)
    Private DDBHeight As Integer = Main.GetScrWidth(17)

    ' Saved old values
    Private OldValueId As Integer
    Private OldValueCode As String
    Private OldValueText As String

    ' Control state
    Private State As Integer

    ' Down drop down button state
    Private DdbState As Integer

    ' vsComboExtWindow extension window
    Private ExtWindow As vsComboExtWindow

    ' Insert seek text
    Private InsSeekText As String = ""
#End Region

#Region "Getters and setters"
    ''' <summary>
    ''' Gets or sets the value.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal value As Integer)
            ' ValueChanged is raised here before the row is looked up, and SelectRow raises it
            ' again with the selected row's Id. An Id not found in ArData selects row 0 and
            ' replaces the value with that row's Id.
            If Not IsDesign Then
                _Value = value
                OnValueChanged()
                FindValueAndLoadTxCode()
                CalcTopIndex()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the value.
    ''' </summary>
    ''' <param name="lValue">The value.</param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal lValue As Integer)
        ' Only stores the value and raises ValueChanged. The selection, ValueCode and TxCode text
        ' stay as they were.
        _Value = lValue
        OnValueChanged()
    End Sub
#End Region

#Region "User defined functions"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="vsCombo" /> class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        rwDataEmpty = New AlRwUniData
        rwDataAddItem = New AlRwUniData
        rwDataAddItem.Code = "Add"
        rwDataAddItem.IsAddItem = True
        ' The Add row carries C_ID_ADD as its Id so it can be told apart from data rows.
        rwDataAddItem.Id = C_ID_ADD

        ' Starts on the empty row so rwData is never Nothing before the first selection.
        rwData = rwDataEmpty

        ShowMagnifier = False
        FindControlsVisible = False

        ' Initialize TxCode control
        TxCode = New System.Windows.Forms.TextBox
        TxCode.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxCode.Left = 5
        TxCode.Top = 4
        TxCode.MaxLength = 36
        TxCode.Text = ""
        TxCode.AcceptsReturn = False
        AddHandler TxCode.GotFocus, AddressOf TxCode_GotFocus
        AddHandler TxCode.LostFocus, AddressOf TxCode_LostFocus

        Me.Controls.Add(TxCode)
        ' Index 0 puts the text box at the front of the z-order, so the control's own painting
        ' does not cover it.
        Me.Controls.SetChildIndex(TxCode, 0)

        ' Double buffering avoids flicker from the Refresh called on every mouse move.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        AllowAddItem = False
        AllowMultiLine = False
        MultiLineCount = 1

        Me.Width = 100
        Me.Height = 21

        DropDownWidth = 300
        DropDownRows = 10

        RowHeight = 16
        HeaderHeight = 20
        FindHeight = 26
        FindLeft = 1
    End Sub

    ''' <summary>
    ''' Sets the data.
    ''' </summary>
    ''' <param name="oData">The odata.</param>
    ''' <remarks></remarks>
    Public Sub SetData(ByVal oData As ArrayList, Optional ByVal AllowInActive As Boolean = True)
        ArData = oData
        ' The selection is reset but ItemsCount is not. Init recomputes it, and DropDownRun calls
        ' Init before each drop-down.
        SelectedIndex = -1
        TopIndex = 0

        ' The auto-complete list is built only if IsIncSeekOnTextBox was set before this call. It
        ' holds SCutCode, not Code.
        If IsIncSeekOnTextBox Then
            TxCode.AutoCompleteMode = AutoCompleteMode.Append
            TxCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            Dim col As New AutoCompleteStringCollection
            For i As Integer = 0 To ArData.Count - 1

                ' With AllowInActive False, rows flagged Inactive are still stored in ArData but
                ' are left out of auto-complete.
                If (AllowInActive) OrElse (Not CType(ArData(i), AlRwUniData).Inactive) Then
                    col.Add(CType(ArData(i), AlRwUniData).SCutCode)
                End If
            Next
            TxCode.AutoCompleteCustomSource = col
        End If
    End Sub

    ''' <summary>
    ''' Clears the data.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearData()
        ' ArData is Nothing after this. Init, SelectRow, ValidateCode and the Value setter all
        ' read ArData.Count, so SetData must run before any of them.
        ArData = Nothing
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Sets my parent. 
    ''' It is used to list vscombo extension window finished with OK, ESC or ADD options.
    ''' </summary>
    ''' <param name="oMyParent">My parent.</param>
    ''' <remarks></remarks>
    Public Sub SetMyParent(ByVal oMyParent As System.Windows.Forms.Form)
        ' Once set, both the drop-down window and Enter navigation use this form instead of
        ' ParentForm and the control's container.
        UseMyParent = True
        MyParent = oMyParent
    End Sub

    ''' <summary>
    ''' Initializes this instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Init()
        ' Leaves room on the right for the drop-down button drawn in Paint.
        TxCode.Width = Me.Width - DDBWidth - 9
        TxCode.Height = Me.Height

        If IsNotDesign Then
            If AllowEmptyValue Then
                If AllowAddItem Then
                    ' ItemsCount includes the blank and "Add" rows, e.g. 40 codes with both
                    ' enabled gives 42.
                    ItemsCount = ArData.Count + 2
                Else
                    ItemsCount = ArData.Count + 1
                End If
            Else
                If AllowAddItem Then
                    ItemsCount = ArData.Count + 1
                Else
                    ItemsCount = ArData.Count
                End If
            End If
            CalcExtWindowSize()
        End If
    End Sub

    ''' <summary>
    ''' Calculates the size of the extension window.
    ''' </summary>
    Public Sub CalcExtWindowSize()
        ' Example: a header of 20, plus 10 rows of 16, plus 5 spare pixels gives 185.
        DropDownHeight = HeaderHeight + DropDownRows * RowHeight + 5
    End Sub

    ''' <summary>
    ''' Saves the current values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveCurrentValues()
        OldValueId = ValueId
        OldValueCode = ValueCode
        OldValueText = ValueText
    End Sub

    ''' <summary>
    ''' Restores the old values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestoreOldValues()
        ' Writes _Value directly, so no ValueChanged event is raised, and neither the TxCode text
        ' nor SelectedIndex is updated.
        _Value = OldValueId
        ValueId = OldValueId
        ValueCode = OldValueCode
        ValueText = OldValueText
    End Sub

    ''' <summary>
    ''' Finds the value and load tx code.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FindValueAndLoadTxCode()
        Dim bFind As Boolean, i As Integer

        bFind = False
        For i = 0 To ArData.Count - 1
            If CType(ArData(i), AlRwUniData).Id = _Value Then
                bFind = True
                Exit For
            End If
        Next

        If bFind Then
            If AllowEmptyValue Then
                If AllowAddItem Then
                    ' Same offset rule as SelectRow. With both extra rows on, data item i = 3
                    ' becomes list row 5.
                    SelectedIndex = i + 2
                Else
                    SelectedIndex = i + 1
                End If
            Else
                If AllowAddItem Then
                    SelectedIndex = i + 1
                Else
                    SelectedIndex = i
                End If
            End If
            SelectRow(SelectedIndex)
        Else
            ' SelectRow clamps -1 to row 0, so SelectedIndex ends at 0 here, not -1.
            SelectedIndex = -1
            SelectRow(SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Drops the down run.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DropDownRun()
        Dim PointMain, loc As Point
        ' Init runs first so ItemsCount matches the current ArData after any SetData.
        Init()

        ' Set control state
        IsLastKeyEscape = False
        IsLastKeyEnter = False
        IsExtWindowSelectedOk = False
        IsExtWindowSelectedCancel = False

        ' Saved so RestoreOldValues and Escape can return to the state before the drop-down.
        SaveCurrentValues()

        ' Calculate the location of the extension window
        loc = Nothing
        loc = New Point
        PointMain = New Point
        ' These are the screen coordinates of the control's top-left corner; the window opens
        ' directly below the control.
        PointMain = Me.PointToScreen(loc)

        ' Construct the extension window
        If UseMyParent Then
            ' A new window is built on every drop-down. It uses MyParent when SetMyParent was
            ' called, and the containing form otherwise.
            ExtWindow = New vsComboExtWindow(Me, MyParent)
        Else
            ExtWindow = New vsComboExtWindow(Me, Me.ParentForm)
        End If
        ExtWindow.SetPosition(PointMain.X, PointMain.Y + Me.Height)
        ExtWindow.SetColumn1("Code", Col1Width)
        ExtWindow.SetColumn2("Description")

        ' Make controls invisible
        FindControlsVisible = False
        ' The list opens scrolled so the selected row is at the top.
        CalcTopIndex()
        ExtWindow.Init()
        ExtWindow.Show()
    End Sub

    ''' <summary>
    ''' Handles the Disposed event of the vsCombo control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub vsCombo_Disposed(sender As Object, e As System.EventArgs) _
        Handles Me.Disposed
        ' Handlers attached with AddHandler in the constructor are removed here.
        If Me.Disposing Then
            ArData = Nothing
            TxCode.AutoCompleteCustomSource = Nothing
            RemoveHandler TxCode.GotFocus, AddressOf TxCode_GotFocus
            RemoveHandler TxCode.LostFocus, AddressOf TxCode_LostFocus
        End If
    End Sub

    ''' <summary>
    ''' Handles the Paint event of the vsCombo control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.PaintEventArgs"/> instance containing the event data.</param>
    Private Sub vsCombo_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) _
        Handles Me.Paint
        Dim g As Graphics = e.Graphics

        ' Control is in design mode
        If IsDesign Then
            g.FillRectangle(SystemBrushes.ControlLightLight, 0, 0, Me.Width - 1, Me.Height - 1)
            g.DrawRectangle(SystemPens.ControlText, 0, 0, Me.Width - 1, Me.Height - 1)
        Else
            ' Control is enabled
            If Me.Enabled Then
                g.FillRectangle(SystemBrushes.ControlLightLight, 0, 0, Me.Width - 1, Me.Height - 1)
                g.DrawRectangle(PN.PnControlBorder, 0, 0, Me.Width - 1, Me.Height - 1)
                Select Case DdbState
                    Case DS_Normal
                        g.DrawImage(IC.XpDown0, Me.Width - DDBWidth - 2, 2, DDBWidth, DDBHeight)
                    Case DS_MouseMove
                        g.DrawImage(IC.XpDown1, Me.Width - DDBWidth - 2, 2, DDBWidth, DDBHeight)
                    Case DS_MouseDown
                        g.DrawImage(IC.XpDown2, Me.Width - DDBWidth - 2, 2, DDBWidth, DDBHeight)
                    Case DS_Disabled
                        g.DrawImage(IC.XpDown3, Me.Width - DDBWidth - 2, 2, DDBWidth, DDBHeight)
                End Select
                ' Control is disabled
            Else
                ' A disabled control uses its own button image regardless of DdbState.
                g.DrawRectangle(PN.PnControlBorderDisabled, 0, 0, Me.Width - 1, Me.Height - 1)
                g.DrawImage(IC.XpDown4, Me.Width - DDBWidth - 2, 2, DDBWidth, DDBHeight)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the GotFocus event of the TxCode control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub TxCode_GotFocus(
        sender As System.Object,
        e As System.EventArgs)
        ' While focused, the box shows only the code, and typing is limited to TxCodeMaxLength.
        TxCode.MaxLength = TxCodeMaxLength
        TxCode.Text = ValueCode
    End Sub

    ''' <summary>
    ''' Handles the LostFocus event of the TxCode control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub TxCode_LostFocus(
        sender As System.Object,
        e As System.EventArgs)
        TxCode.MaxLength = 35
    End Sub

    ''' <summary>
    ''' TxCode KeyDown handler
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.KeyEventArgs"/> 
    ''' instance containing the event data.</param>
    Private Sub TxCode_KeyDown( _
        sender As System.Object, _
        e As System.Windows.Forms.KeyEventArgs) _
        Handles TxCode.KeyDown
        IsLastKeyEscape = False
        IsLastKeyEnter = False
        Select Case e.KeyCode
            Case Keys.Escape
                ' Puts back the text saved by SaveCurrentValues at the last drop-down. Value
                ' itself is not restored.
                TxCode.Text = OldValueText
                IsLastKeyEscape = True
                e.Handled = True
            Case Keys.Enter
                ' Without incremental seek, Enter is left to the KeyPress handler.
                If IsIncSeekOnTextBox Then
                    If UseMyParent Then
                        MyParent.SelectNextControl(DirectCast(Me, Control), True, True, True, True)
                    Else
                        ' TxCode.Parent is this control, so its parent container moves focus to
                        ' the control after this one, wrapping at the end.
                        TxCode.Parent.Parent.SelectNextControl(DirectCast(Me, Control), True, True, True, True)
                    End If
                    OnKeyPressEnter()
                    e.Handled = True
                End If
            Case Keys.Down
                ' The typed text is matched first, so the list opens on the matching row.
                ValidatingAfterKeyPress = True
                ValidateCode()
                DropDownRun()
        End Select
    End Sub

    ''' <summary>
    ''' TxCode KeyPress handler
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.KeyPressEventArgs"/> 
    ''' instance containing the event data.</param>
    Private Sub TxCode_KeyPress( _
        sender As System.Object, _
        e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TxCode.KeyPress
        ' Makes the next ValidateCode call use the typed text instead of ValueCode.
        ValidatingAfterKeyPress = True
        If e.KeyChar = ControlChars.Cr Then
            If UseMyParent Then
                MyParent.SelectNextControl(DirectCast(Me, Control), True, True, True, True)
            Else
                TxCode.Parent.Parent.SelectNextControl(DirectCast(Me, Control), True, True, True, True)
            End If
            OnKeyPressEnter()
        End If
    End Sub

    ''' <summary>
    ''' TxCode Validating handler.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.ComponentModel.CancelEventArgs"/> 
    ''' instance containing the event data.</param>
    Private Sub TxCode_Validating( _
        sender As System.Object, _
        e As System.ComponentModel.CancelEventArgs) _
        Handles TxCode.Validating
        If Not IsDesign Then
            ' Validation is skipped when the last key was Escape or Enter. KeyDown clears both
            ' flags on every key.
            If Not IsLastKeyEscape Then
                If Not IsLastKeyEnter Then
                    ValidatingAfterKeyPress = True
                    ' A failed match sends focus back to the text box; e.Cancel is not set.
                    If Not ValidateCode() Then
                        TxCode.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the code.
    ''' </summary>
    ''' <returns></returns>
    Private Function ValidateCode() As Boolean
        Dim ICode As Integer
        Dim lenStr As Integer
        Dim bFind As Boolean
        Dim sCode As String
        Dim sData As String
        ' ValidatingAfterKeyPress is a one-shot switch. When set, the typed text is checked; when
        ' clear, the stored ValueCode is rechecked. It is cleared on every call.
        If ValidatingAfterKeyPress Then
            sCode = TxCode.Text.Trim.ToUpper
        Else
            sCode = ValueCode.Trim.ToUpper
        End If
        ' Dots are removed from both the typed and the stored codes, so "A1.2" matches typed
        ' "A12".
        If IsFindTextOnlyChars Then
            sCode = sCode.Replace(".", "")
        End If
        ValidatingAfterKeyPress = False
        lenStr = sCode.Length
        ' Empty input selects row 0, the blank row, when AllowEmptyValue is set. Otherwise it
        ' fails and leaves the selection unchanged.
        If sCode.Trim = "" Then
            If AllowEmptyValue Then
                SelectedIndex = 0
                SelectRow(SelectedIndex)
                Return True
            Else
                Return False
            End If
        End If

        bFind = False
        For ICode = 0 To ArData.Count - 1
            sData = CType(ArData(ICode), AlRwUniData).Code.Trim.ToUpper
            If IsFindTextOnlyChars Then
                sData = sData.Replace(".", "")
            End If
            ' Stored codes are cut to the typed length, making this a prefix match. The first row
            ' in ArData order whose code starts with the typed text wins, e.g. "99" picks the
            ' first code beginning with "99".
            If sData.Length > lenStr Then
                sData = sData.Substring(0, lenStr)
            End If
            If sData = sCode Then
                If AllowEmptyValue Then
                    If AllowAddItem Then
                        SelectedIndex = ICode + 2
                    Else
                        SelectedIndex = ICode + 1
                    End If
                Else
                    If AllowAddItem Then
                        SelectedIndex = ICode + 1
                    Else
                        SelectedIndex = ICode
                    End If
                End If
                SelectRow(SelectedIndex)
                bFind = True
                Exit For
            End If
        Next

        ' When nothing matches, the previous selection and value stay unchanged.
        Return bFind
    End Function

    ''' <summary>
    ''' Gotoes the next control.
    ''' </summary>
    Public Sub GotoNextControl()
        Dim FrMcProcCodeEdit As FrProcCodeEdit
        Dim MyId As Integer

        ' Picking "Add" in the list opens the code editor. On OK, the code list is reloaded
        ' including inactive codes, and the new Id is selected.
        If IsExtWindowSelectedAdd Then
            IsExtWindowSelectedAdd = False
            FrMcProcCodeEdit = New FrProcCodeEdit
            If FrMcProcCodeEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
                MyId = CInt(FrMcProcCodeEdit.rwProcCode.Item("ID"))
                FrMcProcCodeEdit.Dispose()
                DM.LoadalProcCode(Nothing, -1, True)
                SetData(DM.AlProcCode, True)
                Value = MyId
            Else
                FrMcProcCodeEdit.Dispose()
                ' On cancel, row 0 is selected and focus stays on this control.
                SelectRow(0)
                Exit Sub
            End If
        End If

        If UseMyParent Then
            MyParent.SelectNextControl(DirectCast(Me, Control), True, True, True, True)
        Else
            TxCode.Parent.Parent.SelectNextControl(DirectCast(Me, Control), True, True, True, True)
        End If
    End Sub

#End Region

#Region "Control has focus"
    ''' <summary>
    ''' Handles the MouseMove event of the vsDiag control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.MouseEventArgs"/> instance containing the event data.</param>
    Private Sub vsDiag_MouseMove( _
        sender As System.Object, _
        e As System.Windows.Forms.MouseEventArgs) _
        Handles Me.MouseMove
        ' The drop-down button area is the rightmost DDBWidth pixels.
        If (e.X > (Me.Width - DDBWidth)) Then
            DdbState = DS_MouseMove
            Refresh()
        Else
            DdbState = DS_Normal
            Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Handles the MouseLeave event of the vsDiag control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub vsDiag_MouseLeave( _
        sender As System.Object, _
        e As System.EventArgs) _
        Handles Me.MouseLeave
        DdbState = DS_Normal
        Refresh()
    End Sub

    ''' <summary>
    ''' Handles the MouseDown event of the vsDiag control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.MouseEventArgs"/> instance containing the event data.</param>
    Private Sub vsDiag_MouseDown( _
        sender As System.Object, _
        e As System.Windows.Forms.MouseEventArgs) _
        Handles Me.MouseDown

        If (e.X > (Me.Width - DDBWidth)) Then
            DdbState = DS_MouseDown
            State = ST_DropDowned
            Refresh()
            DropDownRun()
        Else
            DdbState = DS_Normal
            State = ST_Normal
            Refresh()
        End If
    End Sub
#End Region

#Region "Selection"
    ''' <summary>
    ''' Calculates the top index.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CalcTopIndex()
        ' The selected row becomes the first visible row; with no selection, the list starts at
        ' the top.
        If SelectedIndex < 0 Then
            TopIndex = 0
        Else
            TopIndex = SelectedIndex
        End If
        VScrBarValue = TopIndex
    End Sub

    ''' <summary>
    ''' Selects the row.
    ''' </summary>
    ''' <param name="nIndex">Index of the row.</param>
    ''' <remarks></remarks>
    Public Sub SelectRow(ByVal nIndex As Integer)
        If Not IsDesign Then
            Dim sText As String
            Dim bShowFull As Boolean = True
            Dim nCount As Integer = ArData.Count
            If AllowEmptyValue Then
                nCount = nCount + 1
            End If
            If AllowAddItem Then
                nCount = nCount + 1
            End If
            ' The count is zero only when there is no data and both the blank and "Add" rows are
            ' off; the value then becomes 0.
            If nCount = 0 Then
                SelectedIndex = -1
                TopIndex = 0
                SetValue(0)
                Exit Sub
            End If
            ' An out-of-range index is clamped, so -1 or an unknown value selects row 0 instead of
            ' clearing the selection.
            If nIndex > nCount - 1 Then
                nIndex = nCount - 1
            End If
            If nIndex < 0 Then
                nIndex = 0
            End If

            ' Row layout: with AllowEmptyValue, row 0 is a blank row. With AllowAddItem, the "Add"
            ' row comes next. Data rows follow, so data item i is list row i+2 when both are on,
            ' i+1 with one of them, and i otherwise.
            If AllowEmptyValue Then
                If AllowAddItem Then
                    If nIndex = 0 Then
                        rwData = New AlRwUniData
                    ElseIf nIndex = 1 Then
                        rwData = New AlRwUniData
                        rwData.Code = "Add"
                        rwData.IsAddItem = True
                    Else
                        rwData = CType(ArData(nIndex - 2), AlRwUniData)
                    End If
                ElseIf nIndex = 0 Then
                    rwData = New AlRwUniData
                Else
                    rwData = CType(ArData(nIndex - 1), AlRwUniData)
                End If
            ElseIf AllowAddItem Then
                If nIndex = 0 Then
                    rwData = New AlRwUniData
                    rwData.Code = "Add"
                    rwData.IsAddItem = True
                    rwData.Id = C_ID_ADD
                Else
                    rwData = CType(ArData(nIndex - 1), AlRwUniData)
                End If
            Else
                rwData = CType(ArData(nIndex), AlRwUniData)
            End If

            SelectedIndex = nIndex
            ' SetValue raises ValueChanged, so every selection notifies listeners with the row's
            ' Id.
            SetValue(rwData.Id)
            ValueId = rwData.Id
            ValueCode = rwData.Code
            ' A blank code and name give empty text; otherwise the text is "code, name", e.g. "A1,
            ' First".
            If rwData.Code.Trim = "" And rwData.Name.Trim = "" Then
                sText = ""
            Else
                sText = rwData.Code.Trim & ", " & rwData.Name.Trim
            End If
            ValueText = sText
            If bShowFull Then
                TxCode.Text = sText
            Else
                TxCode.Text = rwData.Code
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raises the value changed event.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnValueChanged()
        RaiseEvent ValueChanged()
    End Sub

    ''' <summary>
    ''' Gets the color of the row.
    ''' </summary>
    ''' <param name="rwData">The row data.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColor(ByVal rwData As AlRwUniData) As Integer
        Dim nColor As Integer
        Select Case DataColorField
            Case 1
                ' Only DataColorField 1 is handled: status "I" gives color 1. Any other field
                ' value gives 0.
                If rwData.CStatus = "I" Then
                    nColor = 1
                Else
                    nColor = 0
                End If
            Case Else
                nColor = 0
        End Select
        Return nColor
    End Function

    ''' <summary>
    ''' Raises the key press enter event.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnKeyPressEnter()
        RaiseEvent KeyPressEnter()
    End Sub
#End Region
End Class
