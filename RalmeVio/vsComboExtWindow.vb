''' <summary>
''' Shows a drop-down popup for a vsCombo: a two-column grid of the parent's rows, with two header
''' buttons, a vertical scroll bar, a magnifier image and a find strip (text box, Next and Ok). The
''' window keeps no row data of its own. It reads and writes the parent's SelectedIndex, TopIndex,
''' FindControlsVisible, FindText and rwData, and after each change it calls SelectRow and
''' Invalidate so that Paint redraws from that state. Init reads the settings from SetColumn1 and
''' SetColumn2, so those must run before it. The list can start with up to two synthetic rows (empty
''' value, add item) ahead of the ArData entries, so painting, searching and Next all shift between
''' row index and data index by 0, 1 or 2. Closing always goes through CloseOk, CloseAddItem or
''' CloseCancel, which set result flags on the parent, and BeginCloseWindow lets only the first of
''' these run.
''' </summary>
<System.ComponentModel.DesignerCategory("code")>
Public Class vsComboExtWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The owning combo, which holds the data, selection and scroll state that every handler here
    ''' reads and updates.
    ''' </summary>
    Public MyParent As vsCombo
    ''' <summary>
    ''' Set by the GotFocus and LostFocus handlers, so that Space selects and closes only when the
    ''' find box does not have focus and can still be typed into the search.
    ''' </summary>
    Private IsTxFindFocused As Boolean = False

    ''' <summary>
    ''' Height1 is the window height without the find strip and Height2 is the height with it;
    ''' ShowFindControls and HideFindControls switch between the two.
    ''' </summary>
    Private Height1, Height2 As Integer
    Private MX, MY As Integer

    Private mp2 As Integer = 0

    Private ParentFormControl As System.Windows.Forms.Form

    Private WithEvents VScrBar As VScrollBar
    ''' <summary>
    ''' Column header buttons, placed and sized in Init to match the two columns.
    ''' </summary>
    Private WithEvents BtHd1, BtHd2 As BtZentevel
    Private WithEvents TxFind As TextBox
    Private WithEvents BtFindNext As bsBtFind
    Private WithEvents BtOk As bsBtOk

    ''' <summary>
    ''' TextFont1 is used for normal rows and the "Find:" label; TextFont2 is used for the add-item
    ''' row and for rows where GetColor returns 1.
    ''' </summary>
    Private TextFont1, TextFont2 As Font

    ''' <summary>
    ''' For each column, Left is the x of the column start, and Paint draws its divider at Left - 1;
    ''' DataLeft is where the cell text starts.
    ''' </summary>
    Private Col1Left As Integer
    Private Col1Width As Integer
    Private Col1Text As String
    Private Col1DataLeft As Integer
    Private Col2Left As Integer
    Private Col2Width As Integer
    Private Col2Text As String
    Private Col2DataLeft As Integer

    Private GridTop As Integer
    ''' <summary>
    ''' Row area height, RowHeight times DropDownRows; the vertical divider lines and the magnifier
    ''' position depend on it.
    ''' </summary>
    Private GridHeight As Integer

    Private MagnifierTop As Integer
    Private MagnifierLeft As Integer

    ''' <summary>
    ''' Set by the first Close* call so that any later call returns at once. Without it, the
    ''' deactivation that hiding and closing this window causes would reach CloseCancel through
    ''' WndProc and overwrite an Ok or Add result.
    ''' </summary>
    Private BeginCloseWindow As Boolean = False


    ''' <summary>
    ''' Cleared at the start of each ProcessCmdKey and set by Return, Tab and double-click; when
    ''' True, closing also moves focus past the parent to the next control.
    ''' </summary>
    Private lSelectNextControl As Boolean

#Region " Base Class Override "

    ''' <summary>
    ''' Creates the child controls and fixes their tab order. Sizes and positions, apart from the
    ''' header heights, are assigned later in Init.
    ''' </summary>
    Public Sub New(ByVal oMyParent As vsCombo, ByVal oParentForm As System.Windows.Forms.Form)
        MyParent = oMyParent
        ParentFormControl = oParentForm

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = True
        Me.TopMost = True ' From MSDN: Gets or sets a value indicating whether a form is displayed above all other forms except those with the same TopMost setting.
        Me.TabIndex = 0
        Me.TabStop = False

        ' The whole grid is repainted on every Invalidate, so painting into one buffer avoids
        ' flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        Me.VScrBar = New VScrollBar

        Me.Controls.Add(Me.VScrBar)

        Me.BtHd1 = New BtZentevel
        Me.BtHd1.Top = 1
        Me.BtHd1.Height = Me.MyParent.HeaderHeight
        Me.BtHd1.TabIndex = 0
        Me.BtHd1.TabStop = False
        Me.Controls.Add(Me.BtHd1)

        Me.BtHd2 = New BtZentevel
        Me.BtHd2.Top = 1
        Me.BtHd2.Height = Me.MyParent.HeaderHeight
        Me.BtHd2.TabIndex = 0
        Me.BtHd2.TabStop = False
        Me.Controls.Add(Me.BtHd2)

        Me.TxFind = New TextBox
        ' The handler is detached while the saved search text is assigned, so that opening the
        ' window does not run FindText and move the selection; it is then attached again.
        RemoveHandler Me.TxFind.TextChanged, AddressOf TxFind_TextChanged
        Me.TxFind.Text = MyParent.FindText
        AddHandler Me.TxFind.TextChanged, AddressOf TxFind_TextChanged
        Me.TxFind.TabIndex = 10
        Me.TxFind.TabStop = True
        ' Created disabled; ShowFindControls enables them, and HideFindControls disables them
        ' again when the strip is collapsed below the window's bottom edge.
        Me.TxFind.Enabled = False
        Me.Controls.Add(Me.TxFind)

        Me.BtFindNext = New bsBtFind
        Me.BtFindNext.Text = "&Next"
        Me.BtFindNext.TabIndex = 11
        Me.BtFindNext.TabStop = True
        Me.BtFindNext.Enabled = False
        Me.Controls.Add(Me.BtFindNext)

        Me.BtOk = New bsBtOk
        Me.BtOk.Text = "&Ok"
        Me.BtOk.TabIndex = 12
        Me.BtOk.TabStop = True
        Me.BtOk.Enabled = False
        Me.Controls.Add(Me.BtOk)

        ' Height2 is still zero here; Init computes it and sets the window to it afterwards, so
        ' the window opens with the find strip shown.
        Me.ShowFindControls()

    End Sub

    ''' <summary>
    ''' Coordinates are screen coordinates, because the form is top-level and OnClick compares them
    ''' with the screen mouse position.
    ''' </summary>
    Public Sub SetPosition(ByVal nLeft As Integer, ByVal nTop As Integer)
        Me.Left = nLeft
        Me.Top = nTop
    End Sub

    ''' <summary>
    ''' Derives all layout from the parent's sizes and the stored column settings, and loads the
    ''' scroll range from ItemsCount and the saved VScrBarValue.
    ''' </summary>
    Public Sub Init()

        Me.TextFont1 = FN.FnCombo
        Me.TextFont2 = FN.FnComboBold
        Me.Height1 = Me.MyParent.DropDownHeight                            ' Высота не вкл Find Controls
        Me.Height2 = Me.Height1 + Me.MyParent.FindHeight                   ' Высота с Find Controls
        Me.Width = Me.MyParent.DropDownWidth                              ' Ширина

        ' Init always opens at the taller height, with the find controls shown.
        Me.Height = Me.Height2
        ' Kept on the parent so that Paint, OnClick and the key handlers all use the offsets for
        ' the visible strip.
        Me.MyParent.FindControlsVisible = True

        ' V5Next
        Me.Col1DataLeft = Me.Col1Left + 3
        Me.Col2Left = Me.Col1Left + Me.Col1Width + 1
        Me.Col2DataLeft = Me.Col2Left + 3
        '----------

        Me.Col2Left = Me.Col1Left + Me.Col1Width                          ' Координата X
        ' Column 2 takes the remaining width and replaces any width passed to SetColumn2. Example:
        ' Width 400, Col1Width 80 and scroll bar width 17 give 400 - 80 - 17 - 3 = 300.
        Me.Col2Width = Me.Width - Me.Col1Width - Me.VScrBar.Width - 3     ' Ширина колонки

        Me.GridTop = Me.MyParent.HeaderHeight                             ' Верхняя координата внутренней области
        Me.GridHeight = Me.MyParent.RowHeight * Me.MyParent.DropDownRows

        ' The find strip starts 2 px above the bottom of the short height, so it sits in the extra
        ' FindHeight band of Height2.
        Me.MyParent.FindTop = Me.Height1 - 2

        ' Places the magnifier image 14 px above the bottom of the grid and 19 px left of the
        ' scroll bar.
        Me.MagnifierTop = Me.MyParent.HeaderHeight + Me.GridHeight - 14
        Me.MagnifierLeft = Me.Width - Me.VScrBar.Width - 19

        Me.BtHd1.Left = Me.Col1Left
        Me.BtHd1.Width = Me.Col1Width
        Me.BtHd1.Text = Me.Col1Text

        Me.BtHd2.Left = Me.Col2Left
        Me.BtHd2.Width = Me.Col2Width
        Me.BtHd2.Text = Me.Col2Text

        Me.VScrBar.Minimum = 0
        ' With LargeChange equal to DropDownRows, a WinForms scroll bar lets the user reach at
        ' most Maximum - LargeChange + 1. Example: 50 items and 10 rows allow TopIndex values up
        ' to 40.
        Me.Vscrbar.LargeChange = Me.MyParent.DropDownRows
        Me.VScrBar.Maximum = Me.MyParent.ItemsCount - 1
        ' The saved value is used only when it lies within Minimum..Maximum, because assigning an
        ' out-of-range Value throws ArgumentOutOfRangeException.
        If Me.MyParent.VScrBarValue >= Me.VScrBar.Minimum And Me.MyParent.VScrBarValue <= Me.VScrBar.Maximum Then
            Me.VScrBar.Value = Me.MyParent.VScrBarValue
        End If

        Me.VScrBar.Left = Me.Width - Me.VScrBar.Width - 2
        Me.VScrBar.Top = 0
        Me.VScrBar.Height = Me.Height - 2

        Me.BtFindNext.Height = Me.MyParent.FindHeight - 2
        Me.BtFindNext.Width = 70
        Me.BtFindNext.Top = Me.MyParent.FindTop + 1
        Me.BtFindNext.Left = 100


        Me.BtOk.Height = Me.MyParent.FindHeight - 2
        Me.BtOk.Width = 70
        Me.BtOk.Top = Me.MyParent.FindTop + 1
        ' The Ok button is right-aligned against the scroll bar, Next sits 5 px to its left, and
        ' the text box runs from column 1 to 5 px before Next.
        Me.BtOk.Left = Me.Width - Me.VScrBar.Width - 4 - Me.BtOk.Width

        Me.BtFindNext.Height = Me.BtOk.Height
        Me.BtFindNext.Width = 70
        Me.BtFindNext.Top = Me.BtOk.Top
        Me.BtFindNext.Left = Me.BtOk.Left - Me.BtFindNext.Width - 5

        Me.TxFind.Height = 22
        Me.TxFind.Width = Me.BtFindNext.Left - 5
        Me.TxFind.Top = Me.MyParent.FindTop + 3
        Me.TxFind.Left = Me.Col1Left + 1
        Me.TxFind.MaxLength = 50

    End Sub

    ''' <summary>
    ''' Column 1 always starts at x = 1, so its divider lands on x = 0.
    ''' </summary>
    Public Sub SetColumn1(ByVal sText As String, ByVal nWidth As Integer)
        Me.Col1Left = 1
        Me.Col1Width = nWidth
        Me.Col1Text = sText
    End Sub


    ''' <summary>
    ''' Init recomputes Col2Width from the window width, so only the text passed here survives a
    ''' later Init.
    ''' </summary>
    Public Sub SetColumn2(ByVal sText As String, ByVal nWidth As Integer)
        Me.Col2Width = nWidth
        Me.Col2Text = sText
    End Sub

    Public Sub SetColumn2(ByVal sText As String)
        Me.Col2Text = sText
    End Sub

#End Region


#Region " Event Handlers "

    ''' <summary>
    ''' Clears the clip area, draws the row lines and the column dividers, then draws each visible
    ''' row from the parent's data, followed by the magnifier and the find label.
    ''' </summary>
    Private Sub Form_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Dim gr As Graphics = e.Graphics

        Dim y As Integer
        Dim i As Integer
        Dim DataIndex As Integer

        gr.FillRectangle(SystemBrushes.ControlLightLight, e.ClipRectangle)
        y = Me.MyParent.HeaderHeight + 1
        ' The range includes DropDownRows, so n rows get n + 1 horizontal lines, one above each
        ' row and one below the last.
        For i = 0 To Me.MyParent.DropDownRows
            gr.DrawLine(SystemPens.GrayText, 1, y, Me.VScrBar.Left - 2, y)
            y = y + Me.MyParent.RowHeight
        Next
        gr.DrawLine(SystemPens.GrayText, Me.Col1Left - 1, Me.MyParent.HeaderHeight + 1, Me.Col1Left - 1, Me.MyParent.HeaderHeight + Me.GridHeight)
        gr.DrawLine(SystemPens.GrayText, Me.Col2Left - 1, Me.MyParent.HeaderHeight + 1, Me.Col2Left - 1, Me.MyParent.HeaderHeight + Me.GridHeight)
        ' This divider runs down to Height - 4, so it also separates the scroll bar from the find
        ' strip.
        gr.DrawLine(SystemPens.GrayText, Me.VScrBar.Left - 1, Me.MyParent.HeaderHeight + 1, Me.VScrBar.Left - 1, Me.Height - 4)


        y = Me.MyParent.HeaderHeight + 1
        For i = 0 To Me.MyParent.DropDownRows - 1

            ' DataIndex is a row number in the list, and the synthetic rows come first. With both
            ' AllowEmptyValue and AllowAddItem set, row 0 is the empty row, row 1 is the add-item
            ' row and row 5 maps to ArData(3). With only one flag set, the offset is 1; with
            ' neither, the row maps straight to ArData.
            DataIndex = i + Me.MyParent.TopIndex

            ' Rows past ItemsCount are left blank, but y still advances for them below.
            If DataIndex < Me.MyParent.ItemsCount Then

                '------------------------------------------------------------------------------------------------------------------
                If Me.MyParent.AllowEmptyValue = True Then

                    If Me.MyParent.AllowAddItem = True Then

                        If DataIndex = 0 Then

                            ' The current row is stored in the parent's shared rwData field, and
                            ' GetColor receives it from there.
                            Me.MyParent.rwData = Me.MyParent.rwDataEmpty

                        ElseIf DataIndex = 1 Then

                            Me.MyParent.rwData = Me.MyParent.rwDataAddItem

                        Else
                            Me.MyParent.rwData = Me.MyParent.ArData(DataIndex - 2)

                        End If

                    Else ' Me.MyParent.AllowAddItem = False

                        If DataIndex = 0 Then

                            Me.MyParent.rwData = Me.MyParent.rwDataEmpty

                        Else
                            Me.MyParent.rwData = Me.MyParent.ArData(DataIndex - 1)
                        End If

                    End If ' Me.MyParent.AllowAddItem = True

                ElseIf Me.MyParent.AllowAddItem = True Then

                    If DataIndex = 0 Then
                        Me.MyParent.rwData = Me.MyParent.rwDataAddItem
                    Else
                        Me.MyParent.rwData = Me.MyParent.ArData(DataIndex - 1)
                    End If

                Else ' Me.MyParent.AllowEmptyValue = False  
                    Me.MyParent.rwData = Me.MyParent.ArData.Item(DataIndex)
                End If 'MyParent.AllowEmptyValue = True

                '------------------------------------------------------------------------------------------------------------------


                If Me.MyParent.rwData.IsAddItem = True Then

                    ' The add-item row draws only its Code, in bold blue, or in white on the
                    ' highlight when selected.
                    If DataIndex = Me.MyParent.SelectedIndex Then
                        ' The highlight spans from x = 1 to just before the scroll bar, covering
                        ' both columns.
                        gr.FillRectangle(SystemBrushes.Highlight, 1, y, Me.Width - Me.VScrBar.Width - 4, Me.MyParent.RowHeight)
                        Me._DrawCode(gr, Me.MyParent.rwData.Code, Me.TextFont2, Brushes.White, Me.Col1DataLeft, y + 2)
                    Else
                        Me._DrawCode(gr, Me.MyParent.rwData.Code, Me.TextFont2, Brushes.Blue, Me.Col1DataLeft, y + 2)
                    End If

                Else ' Me.MyParent.rwData.IsAddItem = False

                    ' Rows for which GetColor returns 1 are drawn bold in red, or in coral when
                    ' selected; all other rows use the regular font and system colours.
                    If Me.MyParent.GetColor(Me.MyParent.rwData) = 1 Then

                        If DataIndex = Me.MyParent.SelectedIndex Then
                            gr.FillRectangle(SystemBrushes.Highlight, 1, y, Me.Width - Me.VScrBar.Width - 4, Me.MyParent.RowHeight)
                            Me._DrawCode(gr, Me.MyParent.rwData.Code, Me.TextFont2, Brushes.Coral, Me.Col1DataLeft, y + 2)
                            Me._DrawName(gr, Me.MyParent.rwData.Name, Me.TextFont2, Brushes.Coral, Me.Col2DataLeft, y + 2)
                        Else
                            Me._DrawCode(gr, Me.MyParent.rwData.Code, Me.TextFont2, Brushes.Red, Me.Col1DataLeft, y + 2)
                            Me._DrawName(gr, Me.MyParent.rwData.Name, Me.TextFont2, Brushes.Red, Me.Col2DataLeft, y + 2)
                        End If

                    Else
                        If DataIndex = Me.MyParent.SelectedIndex Then
                            gr.FillRectangle(SystemBrushes.Highlight, 1, y, Me.Width - Me.VScrBar.Width - 4, Me.MyParent.RowHeight)
                            Me._DrawCode(gr, Me.MyParent.rwData.Code, Me.TextFont1, SystemBrushes.HighlightText, Me.Col1DataLeft, y + 2)
                            Me._DrawName(gr, Me.MyParent.rwData.Name, Me.TextFont1, SystemBrushes.HighlightText, Me.Col2DataLeft, y + 2)
                        Else
                            Me._DrawCode(gr, Me.MyParent.rwData.Code, Me.TextFont1, SystemBrushes.ControlText, Me.Col1DataLeft, y + 2)
                            Me._DrawName(gr, Me.MyParent.rwData.Name, Me.TextFont1, SystemBrushes.ControlText, Me.Col2DataLeft, y + 2)
                        End If 'If DataIndex = Me.MyParent.SelectedIndex Then

                    End If ' Me.MyParent.GetColor(Me.MyParent.rwData) = 1 Then

                End If ' Me.MyParent.rwData.IsAddItem = True Then

            End If ' If DataIndex < Me.MyParent.ItemsCount Then

            y = y + Me.MyParent.RowHeight

        Next

        If Me.MyParent.ShowMagnifier = True Then
            gr.DrawImage(IC.BtSmFind_A, Me.MagnifierLeft, Me.MagnifierTop)
        End If

        ' The "Find:" label is drawn 22 px above the bottom edge, inside the find strip.
        If Me.MyParent.FindControlsVisible = True Then
            gr.DrawString("Find:", Me.TextFont1, SystemBrushes.ControlText, 2, Me.Height - 22)
        End If

    End Sub

    ''' <summary>
    ''' Draws the code in a single line with no width limit.
    ''' </summary>
    Private Sub _DrawCode(ByVal gr As Graphics, ByVal sName As String, ByVal lFont As Font, ByVal lBrush As Brush, ByVal nX As Integer, ByVal nY As Integer)
        gr.DrawString(sName, lFont, lBrush, nX, nY)
    End Sub

    ''' <summary>
    ''' When AllowMultiLine is set, draws the entries returned by Main.GetArrayStringForPrint for
    ''' width Col2Width - 10, at most MultiLineCount of them, 11 px apart. Example: 5 entries with
    ''' MultiLineCount 2 draws 2 lines; 0 entries gives max -1, so nothing is drawn.
    ''' </summary>
    Private Sub _DrawName(ByVal gr As Graphics, ByVal sName As String, ByVal lFont As Font, ByVal lBrush As Brush, ByVal nX As Integer, ByVal nY As Integer)

        If Me.MyParent.AllowMultiLine = True Then
            Dim arMultiLine As ArrayList
            Dim i, max As Integer
            arMultiLine = Main.GetArrayStringForPrint(sName, lFont, Me.Col2Width - 10)
            If arMultiLine.Count < Me.MyParent.MultiLineCount Then
                max = arMultiLine.Count - 1
            Else
                max = Me.MyParent.MultiLineCount - 1
            End If
            For i = 0 To max
                gr.DrawString(CStr(arMultiLine(i)), lFont, lBrush, nX, nY)
                nY = nY + 11
            Next
            Exit Sub
        End If

        gr.DrawString(sName, lFont, lBrush, nX, nY)

    End Sub


    ''' <summary>
    ''' Closes the popup as a cancel whenever it is deactivated. A low word of 0 in the WM_ACTIVATE
    ''' wParam means inactive, and a WM_NCACTIVATE wParam of 0 means the caption is turning
    ''' inactive; in that second case the message is not passed to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case &H6 ' WM_ACTIVATE
                If (m.WParam.ToInt32() And &HFFFF) = 0 Then
                    CloseCancel()
                End If
                MyBase.WndProc(m)
            Case &H86 ' WM_NCACTIVATE
                If m.WParam.ToInt32 = 0 Then
                    'Non-active window
                    CloseCancel()
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' Uses the screen mouse position. When the magnifier is shown, y1 and x1 measure how far the
    ''' click is from the bottom-right corner, less fixed offsets. A click with y1 in 0..14 and x1
    ''' below 14 toggles the find strip, and a click with y1 below 0 (the bottom band) is ignored.
    ''' Any other click selects a row.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        Dim MX As Integer = MousePosition.X
        Dim MY As Integer = MousePosition.Y

        If Me.MyParent.ShowMagnifier = True Then

            Dim y1, x1 As Integer

            If Me.MyParent.FindControlsVisible = True Then
                ' Example with the strip shown: Top 100 and Height 300 give y1 = 400 - MY - 30, so
                ' MY 375 gives -5 and the click is ignored, while MY 360 gives 10 and may hit the
                ' magnifier.
                y1 = Me.Height + Me.Top - MY - 30
            Else
                y1 = Me.Height + Me.Top - MY - 4
            End If

            x1 = Me.Width + Me.Left - MX - 21
            If y1 >= 0 Then

                If y1 < 15 And x1 < 14 Then
                    ' magnifier click
                    If Me.MyParent.FindControlsVisible = True Then
                        Me.MyParent.FindControlsVisible = False
                        Me.HideFindControls()
                    Else
                        Me.MyParent.FindControlsVisible = True
                        Me.ShowFindControls()
                        Me.TxFind.Focus()
                    End If
                    Exit Sub
                End If

            Else
                Exit Sub
            End If

        End If

        ' Uses integer division. Example: Top 100, header height 20 and RowHeight 18 with MY 160
        ' give (160 - 100 - 20 - 2) \ 18 = 2, which selects row TopIndex + 2.
        Dim relY As Integer = (MY - Me.Top - Me.BtHd1.Height - 2) \ Me.MyParent.RowHeight ' first row with index 0
        Dim row As Integer = Me.MyParent.TopIndex + relY
        Me.MyParent.SelectRow(row)
        Me.Invalidate()
    End Sub


    ''' <summary>
    ''' Moves the selection by up to 4 rows per wheel event, whatever the Delta size; only its sign
    ''' matters. The view scrolls one row whenever the selection is on the edge row, and movement
    ''' stops at the first or last item.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)


        Dim i, indexFromTop As Integer
        For i = 0 To 3

            indexFromTop = Me.MyParent.SelectedIndex - Me.MyParent.TopIndex
            If e.Delta > 0 Then
                ' up
                If Me.MyParent.SelectedIndex > 0 Then
                    Me.MyParent.SelectedIndex = Me.MyParent.SelectedIndex - 1
                    ' indexFromTop is measured before the move, so 0 means the selection was on
                    ' the top visible row and the view must scroll up with it.
                    If indexFromTop <= 0 Then
                        Me.MyParent.TopIndex = Me.MyParent.TopIndex - 1
                        Me.vScrBar.Value = Me.MyParent.TopIndex
                    End If
                    Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                    Me.Invalidate()
                End If
            Else
                ' down
                If Me.MyParent.SelectedIndex < Me.MyParent.ItemsCount - 1 Then
                    Me.MyParent.SelectedIndex = Me.MyParent.SelectedIndex + 1
                    If indexFromTop >= Me.MyParent.DropDownRows - 1 Then
                        Me.MyParent.TopIndex = Me.MyParent.TopIndex + 1
                        Me.vScrBar.Value = Me.MyParent.TopIndex
                    End If
                    Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                    Me.Invalidate()
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' The Click event of the same double-click has already selected the row under the mouse. On
    ''' the add-item row (row 1 when both flags are set), CloseAddItem runs first, so the CloseOk
    ''' that follows returns at once and the Add result stays.
    ''' </summary>
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        If Me.MyParent.AllowEmptyValue = True AndAlso Me.MyParent.AllowAddItem = True Then
            If Me.MyParent.SelectedIndex = 1 Then
                Me.lSelectNextControl = True
                Me.CloseAddItem()
                Me.CloseOk()
            Else
                Me.lSelectNextControl = True
                Me.CloseOk()
            End If
            Exit Sub
        End If
        Me.lSelectNextControl = True
        Me.CloseOk()
    End Sub

    ''' <summary>
    ''' Shrinks the window to Height1, which moves the find controls below its bottom edge, and
    ''' disables them so they cannot take focus.
    ''' </summary>
    Private Sub HideFindControls()

        Me.Height = Me.Height1

        Me.VScrBar.Height = Me.Height - 2
        Me.TxFind.Enabled = False
        Me.BtFindNext.Enabled = False
        Me.BtOk.Enabled = False

        Me.Invalidate()

    End Sub

    Private Sub ShowFindControls()

        Me.Height = Me.Height2

        Me.VScrBar.Height = Me.Height - 2
        Me.TxFind.Enabled = True
        Me.BtFindNext.Enabled = True
        Me.BtOk.Enabled = True

        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' Runs for keys before the focused child, including the find box. It always returns the base
    ''' result, so handled keys still go on to normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Me.lSelectNextControl = False

        Select Case keyData

            ' Ctrl+F only opens the strip when the magnifier is allowed; it never closes it.
            Case Keys.Control Or Keys.F
                If Me.MyParent.ShowMagnifier = True Then
                    If Me.MyParent.FindControlsVisible = False Then
                        Me.MyParent.FindControlsVisible = True
                        Me.ShowFindControls()
                        Me.TxFind.Focus()
                    End If
                End If

            Case Keys.Return

                ' Only when both flags are set is row 1 treated as the add-item row and closed as
                ' Add.
                If Me.MyParent.AllowEmptyValue = True AndAlso Me.MyParent.AllowAddItem = True Then
                    If Me.MyParent.SelectedIndex = 1 Then
                        Me.lSelectNextControl = True ' после создания нового пункта - переход на следющий контрол
                        Me.CloseAddItem()
                        Return MyBase.ProcessCmdKey(msg, keyData)
                    End If
                End If
                Me.lSelectNextControl = True ' переход на следющий контрол
                Me.CloseOk()

            Case Keys.Space
                ' Выбор клавишей Space вместо доступной Enter
                If Me.IsTxFindFocused = False Then
                    Me.CloseOk()
                End If

            Case Keys.Tab

                ' While the strip is visible, Tab falls through to normal processing and moves
                ' focus among the find box, Next and Ok (tab indexes 10 to 12).
                If Me.MyParent.FindControlsVisible = False Then
                    Me.lSelectNextControl = True ' переход на следющий контрол
                    Me.CloseOk()
                End If

            Case Keys.Escape

                Me.CloseCancel()

        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Handles navigation keys. IndexFromTop is taken before any change and decides whether the
    ''' view must scroll. Handled keys return False; all other keys go to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim IndexFromTop As Integer

        IndexFromTop = Me.MyParent.SelectedIndex - Me.MyParent.TopIndex

        Select Case keyData

            Case System.Windows.Forms.Keys.Down

                If Me.MyParent.SelectedIndex < Me.MyParent.ItemsCount - 1 Then
                    Me.MyParent.SelectedIndex = Me.MyParent.SelectedIndex + 1
                    If IndexFromTop >= Me.MyParent.DropDownRows - 1 Then
                        Me.MyParent.TopIndex = Me.MyParent.TopIndex + 1
                        Me.vScrBar.Value = Me.MyParent.TopIndex
                    End If
                    Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                    Me.Invalidate()
                    Return False
                Else
                    Return False
                End If

            Case System.Windows.Forms.Keys.Up

                If Me.MyParent.SelectedIndex > 0 Then
                    Me.MyParent.SelectedIndex = Me.MyParent.SelectedIndex - 1
                    If IndexFromTop <= 0 Then
                        Me.MyParent.TopIndex = Me.MyParent.TopIndex - 1
                        Me.vScrBar.Value = Me.MyParent.TopIndex
                    End If
                    Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                    Me.Invalidate()
                    Return False
                Else
                    Return False
                End If

            Case System.Windows.Forms.Keys.Home

                Me.MyParent.SelectedIndex = 0
                Me.MyParent.TopIndex = 0
                Me.vScrBar.Value = 0
                Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                Me.Invalidate()
                Return False

            Case System.Windows.Forms.Keys.End

                ' Example: 50 items and 10 rows give SelectedIndex 49 and TopIndex 40; with 5
                ' items, TopIndex would be -5 and is clamped to 0.
                Me.MyParent.SelectedIndex = Me.MyParent.ItemsCount - 1
                Me.MyParent.TopIndex = Me.MyParent.ItemsCount - Me.MyParent.DropDownRows
                If Me.MyParent.TopIndex < 0 Then
                    Me.MyParent.TopIndex = 0
                End If
                Me.vScrBar.Value = Me.MyParent.TopIndex
                Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                Me.Invalidate()
                Return False

            Case System.Windows.Forms.Keys.PageUp

                ' If the selection is on the top visible row, both the selection and the view move
                ' back one page; otherwise the selection jumps to the top row. Example: TopIndex
                ' 20, selection 20 and 10 rows give 10 and 10; TopIndex 3 and selection 3 go to -7
                ' and are clamped to 0.
                If IndexFromTop = 0 Then
                    Me.MyParent.SelectedIndex = Me.MyParent.SelectedIndex - Me.MyParent.DropDownRows
                    Me.MyParent.TopIndex = Me.MyParent.TopIndex - Me.MyParent.DropDownRows
                Else
                    Me.MyParent.SelectedIndex = Me.MyParent.TopIndex
                End If
                If Me.MyParent.SelectedIndex < 0 Then
                    Me.MyParent.SelectedIndex = 0
                End If
                If Me.MyParent.SelectedIndex = 0 Then
                    Me.MyParent.TopIndex = 0
                End If
                Me.vScrBar.Value = Me.MyParent.TopIndex
                Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                Me.Invalidate()
                Return False

            Case System.Windows.Forms.Keys.PageDown

                ' Example: 50 items, 10 rows, TopIndex 35 and selection 44 (the bottom row) give
                ' selection 54, clamped to 49, and since that is the last item, TopIndex becomes
                ' 40.
                If IndexFromTop = Me.MyParent.DropDownRows - 1 Then
                    Me.MyParent.SelectedIndex = Me.MyParent.SelectedIndex + Me.MyParent.DropDownRows
                    Me.MyParent.TopIndex = Me.MyParent.TopIndex + Me.MyParent.DropDownRows
                Else
                    Me.MyParent.SelectedIndex = Me.MyParent.TopIndex + Me.MyParent.DropDownRows - 1
                End If
                If Me.MyParent.SelectedIndex > Me.MyParent.ItemsCount - 1 Then
                    Me.MyParent.SelectedIndex = Me.MyParent.ItemsCount - 1
                End If
                If Me.MyParent.SelectedIndex = Me.MyParent.ItemsCount - 1 Then
                    Me.MyParent.TopIndex = Me.MyParent.ItemsCount - Me.MyParent.DropDownRows
                End If
                If Me.MyParent.TopIndex < 0 Then
                    Me.MyParent.TopIndex = 0
                End If
                Me.vScrBar.Value = Me.MyParent.TopIndex
                Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
                Me.Invalidate()
                Return False

            Case Else

                Return MyBase.ProcessDialogKey(keyData)

        End Select

    End Function


    ''' <summary>
    ''' Each edit restarts the search from the first data item, so typing jumps to the first match.
    ''' </summary>
    Private Sub TxFind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxFind.TextChanged
        FindText(0)
    End Sub

    Private Sub TxFind_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxFind.GotFocus
        Me.IsTxFindFocused = True
    End Sub
    Private Sub TxFind_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxFind.LostFocus
        Me.IsTxFindFocused = False
    End Sub


    ''' <summary>
    ''' Dragging the scroll bar moves only the view, not the selection. The key handlers set
    ''' TopIndex before Value, so this handler writes back the same TopIndex.
    ''' </summary>
    Private Sub VScrBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrBar.ValueChanged
        Me.MyParent.TopIndex = Me.VScrBar.Value
        Me.Invalidate()
    End Sub

    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        Me.CloseOk()
    End Sub


    ''' <summary>
    ''' Turns SelectedIndex back into a data index by subtracting the synthetic-row count, then
    ''' searches from the next item; if nothing matches, it searches again from item 0. Example with
    ''' both flags: selection 7 starts at 7 + 1 - 2 = 6. Math.Max keeps the start at 0 or above when
    ''' a synthetic row is selected.
    ''' </summary>
    Private Sub BtFindNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtFindNext.Click

        Dim nOffset As Integer = 0
        If Me.MyParent.AllowEmptyValue = True And Me.MyParent.AllowAddItem = True Then
            nOffset = 2
        ElseIf Me.MyParent.AllowEmptyValue = True Or Me.MyParent.AllowAddItem = True Then
            nOffset = 1
        End If
        If Me.FindText(Math.Max(0, Me.MyParent.SelectedIndex + 1 - nOffset)) = False Then

            Me.FindText(0)

        End If

    End Sub

    ''' <summary>
    ''' Saves the search text on the parent, and the constructor restores it the next time the
    ''' window opens.
    ''' </summary>
    Private Sub vsComboExtWindow_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed

        Me.MyParent.FindText = Me.TxFind.Text

    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Records an Add result on the parent, then hides and closes the window. It returns focus to
    ''' the parent and, when lSelectNextControl is set, moves on to the next control.
    ''' </summary>
    Private Sub CloseAddItem()
        If Me.BeginCloseWindow = True Then Exit Sub
        Me.BeginCloseWindow = True

        Me.MyParent.IsExtWindowSelectedOk = False
        Me.MyParent.IsExtWindowSelectedAdd = True
        Me.MyParent.IsExtWindowSelectedCancel = False
        Me.Visible = False
        Me.Close()
        If Me.lSelectNextControl = True Then
            Me.MyParent.Focus()
            Me.MyParent.GotoNextControl()
        Else
            Me.MyParent.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Records an Ok result, then hides and closes the window and returns focus as CloseAddItem
    ''' does.
    ''' </summary>
    Private Sub CloseOk()
        If Me.BeginCloseWindow = True Then Exit Sub
        Me.BeginCloseWindow = True

        Me.MyParent.IsExtWindowSelectedOk = True
        Me.MyParent.IsExtWindowSelectedCancel = False
        Me.Visible = False
        Me.Close()
        If Me.lSelectNextControl = True Then
            Me.MyParent.Focus()
            Me.MyParent.GotoNextControl()
        Else
            Me.MyParent.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Has the parent restore its previous values before hiding; focus returns to the parent and
    ''' never moves on to the next control.
    ''' </summary>
    Private Sub CloseCancel()
        If Me.BeginCloseWindow = True Then Exit Sub
        Me.BeginCloseWindow = True

        Me.MyParent.IsExtWindowSelectedOk = False
        Me.MyParent.IsExtWindowSelectedCancel = True
        Me.MyParent.RestoreOldValues()
        Me.Visible = False
        Me.Close()
        Me.MyParent.Focus()

    End Sub

#End Region

#Region " Find Utilites "

    ''' <summary>
    ''' Upper-cases the trimmed search text and splits it into terms with
    ''' Main.GetArrayStringForFind. Scanning ArData from nStartIndex, an item matches only if every
    ''' term occurs in its Code or its Name. If the term list is empty, IsFind stays False, so the
    ''' function returns False and the selection does not change.
    ''' </summary>
    Private Function FindText(ByVal nStartIndex As Integer) As Boolean

        ' Поиск по нескольким словам (разделенных пробелом) - согласно алгоритму OR

        Dim arFind As ArrayList
        Dim t As String
        Dim j, i As Integer
        Dim frw As AlRwUniData
        Dim IsFind As Boolean = False

        arFind = Main.GetArrayStringForFind(Me.TxFind.Text.Trim.ToUpper)

        For i = nStartIndex To Me.MyParent.ArData.Count - 1

            frw = Me.MyParent.ArData.Item(i)

            For j = 0 To arFind.Count - 1
                t = CStr(arFind(j))
                If frw.Code.ToUpper.IndexOf(t) > -1 Or frw.Name.ToUpper.IndexOf(t) > -1 Then
                    IsFind = True
                Else
                    IsFind = False
                    Exit For
                End If
            Next

            If IsFind = True Then
                Exit For
            End If

        Next

        If IsFind = True Then

            If Me.MyParent.AllowEmptyValue = True And Me.MyParent.AllowAddItem = True Then
                ' Converts the data index back to a row index. Example with both flags: a match at
                ' data item 5 selects row 7, which also becomes the top visible row.
                Me.MyParent.SelectedIndex = i + 2
            ElseIf Me.MyParent.AllowEmptyValue = True Or Me.MyParent.AllowAddItem = True Then
                Me.MyParent.SelectedIndex = i + 1
            Else
                Me.MyParent.SelectedIndex = i
            End If

            Me.MyParent.TopIndex = Me.MyParent.SelectedIndex
            Me.VScrBar.Value = Me.MyParent.TopIndex
            Me.MyParent.SelectRow(Me.MyParent.SelectedIndex)
            Me.Invalidate()

            Return True

        Else

            Return False

        End If

    End Function

#End Region

End Class
