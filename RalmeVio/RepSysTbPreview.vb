' Builds three pieces of report and form UI: a horizontal report-preview toolbar for moving
' between pages and picking a zoom, a text item placed by coordinates with an alignment, and an
' owner-drawn combo box that shows each row as two columns. RepSysTbPreview keeps the page number
' and zoom in the RepSysInfo object passed to Init. Its handlers update that object, call
' SetControls to copy it back into the controls and button states, and only then raise an event.
' Init must run before any other member, because every handler and SetControls read the object it
' stores. CmDiag paints each AlRwUniData row as a code column and a name column, and unselected
' rows whose CStatus is "I" are drawn bold and red.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

<DesignerCategoryAttribute("code")> _
Public Class RepSysTbPreview
    Inherits System.Windows.Forms.Panel
    Private LbPage As Label
    Private WithEvents TxCurPage As NumericUpDown

    Private WithEvents BtFirst As BtPageFirst
    Private WithEvents BtPrev As BtPagePrev
    Private WithEvents BtNext As BtPageNext
    Private WithEvents BtLast As BtPageLast

    Private LbZoom As Label
    Private WithEvents CmCurZoom As ComboBox

    ''' <summary>
    ''' Holds the page and zoom state shared with the caller that passed it to Init; the controls
    ''' only mirror it through SetControls.
    ''' </summary>
    Private oRepSysInfo As RepSysInfo

    ''' <summary>
    ''' Carries no page number, so a listener reads CurrentPageNumber from the same RepSysInfo it
    ''' passed to Init.
    ''' </summary>
    Public Event OnPreviewCurrentPageNumberChanged()
    Public Event OnPreviewZoomChanged(ByVal lcCurZoom As String)

    ''' <summary>
    ''' Layout cursor: each _AddNew helper places its control at nLeft and then moves nLeft right by
    ''' that control's width plus a 5-pixel gap.
    ''' </summary>
    Private nLeft As Integer
    Private nTop As Integer

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub Init(ByRef loRepSysInfo As RepSysInfo)

        nLeft = 5 ' OffsetX
        nTop = 0 ' OffsetY

        Me.oRepSysInfo = loRepSysInfo

        Me.Name = "TbPreview"
        Me.Width = 490
        Me.Height = 30

        oRepSysInfo.CurrentZoom = "100%"

        ' The second argument is a vertical offset from nTop: labels sit 5 pixels and input boxes
        ' 2 pixels lower than the buttons, which are placed at nTop itself.
        LbPage = _AddNewLabel("Page:", 5)
        TxCurPage = _AddNewNumericUpDown(2)

        BtFirst = _AddNewBtPageFirst()
        BtPrev = _AddNewBtPagePrev()
        BtNext = _AddNewBtPageNext()
        BtLast = _AddNewBtPageLast()

        LbZoom = _AddNewLabel("Zoom:", 5)
        CmCurZoom = _AddNewComboBox(2)
        CmCurZoom.Items.Add("Auto")
        CmCurZoom.Items.Add("100%")
        CmCurZoom.Items.Add("200%")
        CmCurZoom.Items.Add("400%")

        ' The box range becomes FirstPageNumber..PagesCount, for example 1..5. SetControls then
        ' assigns CurrentPageNumber to Value, so that number must already lie in this range.
        TxCurPage.Maximum = oRepSysInfo.PagesCount
        TxCurPage.Minimum = oRepSysInfo.FirstPageNumber

        TxCurPage.TextAlign = HorizontalAlignment.Right

        SetControls()
    End Sub

    Public Sub SetCurrentPageNumber(ByVal lnNewCurPageNumber As Integer)
        ' If the number differs from the box, SetControls changes TxCurPage.Value, and
        ' TxCurPageChanged finds that page already current, so nothing is raised here.
        oRepSysInfo.CurrentPageNumber = lnNewCurPageNumber
        SetControls()
    End Sub

    Private Function _AddNewLabel(ByVal sText As String, ByVal nY As Integer) As Label
        Dim poObj As New Label()

        poObj.Text = sText
        Me.Controls.Add(poObj)

        poObj.AutoSize = True
        poObj.Left = nLeft
        poObj.Top = nTop + nY
        poObj.Visible = True
        poObj.Enabled = True

        ' Advancing by the label's width keeps the next control, for example the 50-pixel page
        ' box, from overlapping the label text.
        nLeft = nLeft + poObj.Width + 5
        Return poObj
    End Function

    Private Function _AddNewNumericUpDown(ByVal nY As Integer) As NumericUpDown
        Dim poObj As New NumericUpDown

        Me.Controls.Add(poObj)

        poObj.Left = nLeft
        poObj.Top = nTop + nY
        poObj.Visible = True
        poObj.Enabled = True
        poObj.Width = 50
        nLeft = nLeft + poObj.Width + 5

        Return poObj
    End Function

    Private Function _AddNewComboBox(ByVal nY As Integer) As ComboBox
        Dim poObj As New ComboBox

        Me.Controls.Add(poObj)

        poObj.Left = nLeft
        poObj.Top = nTop + nY
        poObj.Visible = True
        poObj.Enabled = True
        poObj.Width = 70
        ' DropDownList limits the box to the four listed entries, so assigning Text in SetControls
        ' selects one of them.
        poObj.DropDownStyle = ComboBoxStyle.DropDownList
        nLeft = nLeft + poObj.Width + 5

        Return poObj
    End Function

    Private Function _AddNewBtPageFirst() As BtPageFirst
        Dim poObj As New BtPageFirst

        Me.Controls.Add(poObj)

        poObj.Left = nLeft
        poObj.Top = nTop
        poObj.Visible = True
        poObj.Enabled = True
        ' Buttons get no vertical offset, and their width comes from the button class itself.
        nLeft = nLeft + poObj.Width + 5
        Return poObj
    End Function

    Private Function _AddNewBtPagePrev() As BtPagePrev
        Dim poObj As New BtPagePrev

        Me.Controls.Add(poObj)

        poObj.Left = nLeft
        poObj.Top = nTop
        poObj.Visible = True
        poObj.Enabled = True
        nLeft = nLeft + poObj.Width + 5
        Return poObj
    End Function

    Private Function _AddNewBtPageNext() As BtPageNext
        Dim poObj As New BtPageNext

        Me.Controls.Add(poObj)

        poObj.Left = nLeft
        poObj.Top = nTop
        poObj.Visible = True
        poObj.Enabled = True
        nLeft = nLeft + poObj.Width + 5
        Return poObj
    End Function

    Private Function _AddNewBtPageLast() As BtPageLast
        Dim poObj As New BtPageLast

        Me.Controls.Add(poObj)

        poObj.Left = nLeft
        poObj.Top = nTop
        poObj.Visible = True
        poObj.Enabled = True
        nLeft = nLeft + poObj.Width + 5
        Return poObj
    End Function

    ''' <summary>
    ''' The guard means a click on the first page changes nothing and raises no event.
    ''' </summary>
    Sub BtFirstClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtFirst.Click
        If oRepSysInfo.CurrentPageNumber <> oRepSysInfo.FirstPageNumber Then
            oRepSysInfo.CurrentPageNumber = oRepSysInfo.FirstPageNumber

            SetControls()
            RaiseEvent OnPreviewCurrentPageNumberChanged()
        End If
    End Sub

    Sub BtPrevClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtPrev.Click
        ' Stepping stops at FirstPageNumber. For example, with pages 1..5 and current page 1,
        ' nothing happens.
        If oRepSysInfo.CurrentPageNumber > oRepSysInfo.FirstPageNumber Then
            oRepSysInfo.CurrentPageNumber = oRepSysInfo.CurrentPageNumber - 1

            SetControls()
            RaiseEvent OnPreviewCurrentPageNumberChanged()
        End If
    End Sub

    Sub BtNextClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtNext.Click
        ' PagesCount serves as the last page number here, so with pages 1..5 the step from 5 is
        ' refused.
        If oRepSysInfo.CurrentPageNumber < oRepSysInfo.PagesCount Then
            oRepSysInfo.CurrentPageNumber = oRepSysInfo.CurrentPageNumber + 1

            SetControls()
            RaiseEvent OnPreviewCurrentPageNumberChanged()
        End If
    End Sub

    Sub BtLastClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtLast.Click
        If oRepSysInfo.CurrentPageNumber <> oRepSysInfo.PagesCount Then
            oRepSysInfo.CurrentPageNumber = oRepSysInfo.PagesCount

            SetControls()
            RaiseEvent OnPreviewCurrentPageNumberChanged()
        End If
    End Sub

    ''' <summary>
    ''' This also fires when SetControls assigns Text; the comparison stops that echo from raising
    ''' OnPreviewZoomChanged again.
    ''' </summary>
    Sub CmZoomChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmCurZoom.SelectedValueChanged
        If oRepSysInfo.CurrentZoom <> CmCurZoom.Text Then
            oRepSysInfo.CurrentZoom = CmCurZoom.Text

            SetControls()
            RaiseEvent OnPreviewZoomChanged(oRepSysInfo.CurrentZoom)
        End If
    End Sub

    ''' <summary>
    ''' Setting Value inside SetControls re-enters this handler. By then CurrentPageNumber already
    ''' equals Value, so no branch matches and no second event is raised.
    ''' </summary>
    Sub TxCurPageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxCurPage.ValueChanged
        If TxCurPage.Value > oRepSysInfo.PagesCount Then
            TxCurPage.Value = oRepSysInfo.PagesCount
            oRepSysInfo.CurrentPageNumber = CType(TxCurPage.Value, System.Int32)

            SetControls()
            RaiseEvent OnPreviewCurrentPageNumberChanged()
        ElseIf TxCurPage.Value < oRepSysInfo.FirstPageNumber Then
            oRepSysInfo.CurrentPageNumber = oRepSysInfo.FirstPageNumber
            SetControls()
            RaiseEvent OnPreviewCurrentPageNumberChanged()
        ElseIf TxCurPage.Value <> oRepSysInfo.CurrentPageNumber Then
            oRepSysInfo.CurrentPageNumber = CType(TxCurPage.Value, System.Int32)
            SetControls()
            RaiseEvent OnPreviewCurrentPageNumberChanged()
        End If
    End Sub

    ''' <summary>
    ''' Re-clamps to PagesCount and raises the page event on every validation, even when the page
    ''' number did not change.
    ''' </summary>
    Sub TxCurPageValidated(ByVal sender As Object, ByVal e As EventArgs) Handles TxCurPage.Validated
        If TxCurPage.Value > oRepSysInfo.PagesCount Then TxCurPage.Value = oRepSysInfo.PagesCount
        oRepSysInfo.CurrentPageNumber = CType(TxCurPage.Value, System.Int32)

        SetControls()
        RaiseEvent OnPreviewCurrentPageNumberChanged()
    End Sub

    ''' <summary>
    ''' Value is assigned before Maximum is refreshed, so CurrentPageNumber must fit the box's
    ''' current range when this runs.
    ''' </summary>
    Private Sub SetControls()
        TxCurPage.Value = oRepSysInfo.CurrentPageNumber
        TxCurPage.Maximum = oRepSysInfo.PagesCount
        ' A single-page report (PagesCount equal to FirstPageNumber) disables all four buttons.
        ' Otherwise, with pages 1..5, page 1 enables only Next/Last, page 5 only First/Prev, and
        ' page 3 all four.
        If oRepSysInfo.PagesCount = oRepSysInfo.FirstPageNumber Then
            BtFirst.Enabled = False
            BtPrev.Enabled = False
            BtNext.Enabled = False
            BtLast.Enabled = False
        Else
            If oRepSysInfo.CurrentPageNumber = oRepSysInfo.FirstPageNumber Then
                BtFirst.Enabled = False
                BtPrev.Enabled = False
                BtNext.Enabled = True
                BtLast.Enabled = True
            ElseIf oRepSysInfo.CurrentPageNumber = oRepSysInfo.PagesCount Then
                BtFirst.Enabled = True
                BtPrev.Enabled = True
                BtNext.Enabled = False
                BtLast.Enabled = False
            Else
                BtFirst.Enabled = True
                BtPrev.Enabled = True
                BtNext.Enabled = True
                BtLast.Enabled = True
            End If
        End If
        ' Copies the zoom text into the combo last, after the page state is settled.
        CmCurZoom.Text = oRepSysInfo.CurrentZoom
    End Sub

End Class

Public Class RepSysText

    Public X1 As Integer
    Public X2 As Integer
    Public Y1 As Integer
    Public Y2 As Integer

    Public Text As String
    Public Font As System.Drawing.Font
    Public Align As ContentAlignment

    ''' <summary>
    ''' Each coordinate is shifted by its own RepDisp value. For example, nX1 = 10 with RepDispX1 =
    ''' 3 gives X1 = 13.
    ''' </summary>
    Public Sub New(ByVal nX1 As Integer, ByVal nX2 As Integer, ByVal nY1 As Integer, ByVal nY2 As Integer, ByVal cText As String, ByVal cAlign As String, ByVal oFont As Font)

        Me.X1 = nX1 + RepDispX1
        Me.X2 = nX2 + RepDispX2
        Me.Y1 = nY1 + RepDispY1
        Me.Y2 = nY2 + RepDispY2

        Me.Text = cText
        Me.Font = oFont
        ' Alignment codes map to vertically centred alignments: "L" gives left, "R" right, and "C"
        ' centre.
        Select Case cAlign
            Case "L"
                Me.Align = ContentAlignment.MiddleLeft
            Case "R"
                Me.Align = ContentAlignment.MiddleRight
            Case "C"
                Me.Align = ContentAlignment.MiddleCenter
            ' Any other code leaves Align at its default value and calls ms with "Al?".
            Case Else
                ms("Al?")
        End Select
    End Sub
End Class

<DesignerCategoryAttribute("code")> _
Public Class CmDiag
    Inherits System.Windows.Forms.ComboBox

    Public Value As Integer

    ''' <summary>
    ''' Pixel width of the code column. The name column starts 2 pixels to its right, and a divider
    ''' line is drawn at this offset.
    ''' </summary>
    Protected FirstColumnWidth As Integer

    Dim BrushSel As Brush
    Dim BrushWhite As Brush

    ''' <summary>
    ''' OwnerDrawFixed makes OnDrawItem paint every row. The handler is attached here and detached
    ''' when the control is disposed.
    ''' </summary>
    Public Sub New(ByVal sName As String)
        MyBase.New()
        Me.DropDownWidth = 250
        Me.Name = sName
        Me.Size = New System.Drawing.Size(105, 21)
        Me.AllowDrop = True
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        Me.DrawMode = DrawMode.OwnerDrawFixed
        Me.IntegralHeight = False
        Me.FirstColumnWidth = 50
        Me.MaxLength = 6
        Me.BrushSel = System.Drawing.SystemBrushes.HighlightText
        Me.BrushWhite = System.Drawing.SystemBrushes.Window
        AddHandler DrawItem, AddressOf OnDrawItem

        Me.Enabled = True
        Me.Visible = True
    End Sub

    Private Sub CmDiag_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler DrawItem, AddressOf OnDrawItem
        BrushSel = Nothing
    End Sub

    ''' <summary>
    ''' The list is loaded through DM only when DM.AlDiagnos is Nothing, so later calls rebind the
    ''' list that is already loaded.
    ''' </summary>
    Public Sub ReLoad()
        If DM.AlDiagnos Is Nothing Then
            DM.LoadAllDiagnosis()
        End If
        Me.DataSource = DM.AlDiagnos
    End Sub

    ''' <summary>
    ''' Paints one row in two columns. For example, with bounds X = 0, the code is clipped to x
    ''' 0..50, the divider is drawn at x 50, and the name starts at x 52.
    ''' </summary>
    Private Sub OnDrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Dim sFirstPart As String
        Dim sSecondPart As String

        ' Index is -1 when there is no item to draw, and nothing is painted then.
        If e.Index >= 0 And e.Index < Me.Items.Count Then
            ' Every item must be an AlRwUniData, or this cast throws.
            Dim d As AlRwUniData = CType(Items.Item(e.Index), AlRwUniData)

            sFirstPart = d.Code
            sSecondPart = d.Name
            Dim rfFirstPart As New RectangleF(e.Bounds.X, e.Bounds.Y, FirstColumnWidth, e.Bounds.Height)

            ' Selected rows use the system highlight background and text brush with FN.FnCombo,
            ' ignoring the row's status.
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                e.DrawBackground()
                e.Graphics.DrawString(sFirstPart, FN.FnCombo, BrushSel, rfFirstPart)
                e.Graphics.DrawString(sSecondPart, FN.FnCombo, BrushSel, e.Bounds.X + FirstColumnWidth + 2, e.Bounds.Y)
                e.Graphics.DrawLine(PN.PnSystemColorsControl, e.Bounds.X + FirstColumnWidth, e.Bounds.Y, e.Bounds.X + FirstColumnWidth, e.Bounds.Y + e.Bounds.Height)
                e.DrawFocusRectangle()
            Else
                ' Disabled rows are drawn without filling the background first.
                If Not Me.Enabled Then
                    e.Graphics.DrawString(sFirstPart, DynamicFont(d), DynamicFontBrush(d), rfFirstPart)
                    e.Graphics.DrawString(sSecondPart, DynamicFont(d), DynamicFontBrush(d), e.Bounds.X + FirstColumnWidth + 2, e.Bounds.Y)
                    e.Graphics.DrawLine(PN.PnSystemColorsControl, e.Bounds.X + FirstColumnWidth, e.Bounds.Y, e.Bounds.X + FirstColumnWidth, e.Bounds.Y + e.Bounds.Height)
                    e.DrawFocusRectangle()
                Else
                    ' Enabled, unselected rows are first cleared with the window brush, and then
                    ' the status font and brush are applied.
                    e.Graphics.FillRectangle(BrushWhite, e.Bounds)
                    e.Graphics.DrawString(sFirstPart, DynamicFont(d), DynamicFontBrush(d), rfFirstPart)
                    e.Graphics.DrawString(sSecondPart, DynamicFont(d), DynamicFontBrush(d), e.Bounds.X + FirstColumnWidth + 2, e.Bounds.Y)
                    e.Graphics.DrawLine(PN.PnSystemColorsControl, e.Bounds.X + FirstColumnWidth, e.Bounds.Y, e.Bounds.X + FirstColumnWidth, e.Bounds.Y + e.Bounds.Height)
                    e.DrawFocusRectangle()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Rows with CStatus "I" use FN.FnComboBold; all other rows use the control's own font.
    ''' </summary>
    Private Function DynamicFont(ByVal rw As AlRwUniData) As Font
        If rw.CStatus = "I" Then
            Return FN.FnComboBold
        Else
            Return Me.Font
        End If
    End Function

    ''' <summary>
    ''' Matches DynamicFont: status "I" is drawn in red and every other status in black.
    ''' </summary>
    Private Function DynamicFontBrush(ByVal rw As AlRwUniData) As Brush
        If rw.CStatus = "I" Then
            Return Brushes.Red
        Else
            Return Brushes.Black
        End If
    End Function

End Class
