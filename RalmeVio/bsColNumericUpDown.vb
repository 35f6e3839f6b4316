''' <summary>
''' A bsGrid column of whole numbers, edited in place with a NumericUpDown. ColMode works as in
''' the grid's other columns.
''' </summary>
Public Class bsColNumericUpDown
    Inherits DataGridViewColumn
    ''' <summary>
    ''' The column itself never reads this field.
    ''' </summary>
    Public ColMode As bsGrid.ColMode

    Sub New()
        ' The cell given here is the template that the grid clones for each new row of this
        ' column.
        MyBase.New(New bsCellNumericUpDown())
    End Sub
End Class

''' <summary>
''' Paints its value as text and opens a bsEditNumericUpDown for editing. A value that is no number
''' or lies outside the control's range starts the edit at the nearest allowed number. It is no
''' text box cell, because Mono's text box cell always edits in a text box of its own.
''' </summary>
Public Class bsCellNumericUpDown
    Inherits DataGridViewCell

    Public Overrides ReadOnly Property EditType As Type
        Get
            Return GetType(bsEditNumericUpDown)
        End Get
    End Property

    Sub New()
        ' Values are stored as Integer, while FormattedValueType is String. The grid therefore
        ' formats them to text for Paint and parses text back into Integer on commit.
        ValueType = GetType(Integer)
    End Sub

    Public Overrides ReadOnly Property FormattedValueType As Type
        Get
            Return GetType(String)
        End Get
    End Property

    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The grid has already created and hosted the control named by EditType, so this cast
        ' holds.
        Dim ctl As bsEditNumericUpDown = CType(DataGridView.EditingControl, bsEditNumericUpDown)
        ' The stored value is read instead of initialFormattedValue, so no text is parsed here.
        Dim v As Object = GetValue(rowIndex)
        Dim n As Decimal = ctl.Minimum
        ' Example with Minimum 0 and Maximum 100: a stored 250 starts at 100, a stored -5 starts
        ' at 0, and Nothing or "abc" starts at 0.
        If v IsNot Nothing AndAlso IsNumeric(v) Then n = Math.Max(ctl.Minimum, Math.Min(ctl.Maximum, CDec(v)))
        ' Setting Value runs OnValueChanged, which sets the change flag.
        ctl.Value = n
        ' Clearing the flag after the value is loaded means that merely opening the editor does
        ' not count as a user change.
        ctl.EditingControlValueChanged = False
    End Sub

    ''' <summary>
    ''' The cell is drawn by hand instead of by the base cell, in three parts that the grid can
    ''' request separately through paintParts.
    ''' </summary>
    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        Dim isSelected As Boolean = (cellState And DataGridViewElementStates.Selected) <> 0
        If (paintParts And DataGridViewPaintParts.Background) <> 0 Then
            ' The selection state chooses between the style's selection colours and its normal
            ' colours, for both background and text.
            Using br As New SolidBrush(If(isSelected, cellStyle.SelectionBackColor, cellStyle.BackColor))
                graphics.FillRectangle(br, cellBounds)
            End Using
        End If
        If (paintParts And DataGridViewPaintParts.Border) <> 0 Then
            PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        End If
        ' A Nothing formatted value leaves only the background and border drawn.
        If (paintParts And DataGridViewPaintParts.ContentForeground) <> 0 AndAlso formattedValue IsNot Nothing Then
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine
            ' Only the horizontal part of the alignment is used, and text is always centred
            ' vertically. For example, TopRight and MiddleRight both give right-aligned text; left
            ' alignments and NotSet keep the default left.
            Select Case cellStyle.Alignment
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                    flags = flags Or TextFormatFlags.HorizontalCenter
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
            End Select
            ' The text is drawn across the full cellBounds, with no padding taken off.
            TextRenderer.DrawText(graphics, formattedValue.ToString(), cellStyle.Font, cellBounds, If(isSelected, cellStyle.SelectionForeColor, cellStyle.ForeColor), flags)
        End If
    End Sub
End Class

''' <summary>
''' The editing control of bsCellNumericUpDown. Up, Down, Left, Right, Home and End stay in the
''' control; other keys go to the grid when it wants them.
''' </summary>
Public Class bsEditNumericUpDown
    Inherits NumericUpDown
    Implements IDataGridViewEditingControl

    ''' <summary>
    ''' The grid sets this through EditingControlDataGridView; OnValueChanged checks it for Nothing.
    ''' </summary>
    Private _Grid As DataGridView
    Private _RowIndex As Integer
    Private _ValueChanged As Boolean

    Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return _Grid
        End Get
        Set(value As DataGridView)
            _Grid = value
        End Set
    End Property

    Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' The Decimal is returned as a String to match the cell's FormattedValueType.
            Return Value.ToString()
        End Get
        Set(value As Object)
            ' Nothing or non-numeric input is ignored and leaves the value as it was; a number is
            ' clamped to the range as in InitializeEditingControl.
            If value IsNot Nothing AndAlso IsNumeric(value) Then Me.Value = Math.Max(Minimum, Math.Min(Maximum, CDec(value)))
        End Set
    End Property

    Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return _RowIndex
        End Get
        Set(value As Integer)
            _RowIndex = value
        End Set
    End Property

    Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return _ValueChanged
        End Get
        Set(value As Boolean)
            _ValueChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' False, so a value change never makes the grid resize or move the control.
            Return False
        End Get
    End Property

    Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' Font and colours follow every style the grid applies. Alignment is reduced to its
        ' horizontal part, the same way as in Paint.
        Font = dataGridViewCellStyle.Font
        ForeColor = dataGridViewCellStyle.ForeColor
        BackColor = dataGridViewCellStyle.BackColor
        Select Case dataGridViewCellStyle.Alignment
            Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                TextAlign = HorizontalAlignment.Center
            Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                TextAlign = HorizontalAlignment.Right
            Case Else
                TextAlign = HorizontalAlignment.Left
        End Select
    End Sub

    Public Function EditingControlWantsInputKey(keyData As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        Select Case keyData And Keys.KeyCode
            ' Modifiers are masked off first, so Shift+Up counts as Up. These keys change the
            ' value or move the caret and are never passed to the grid.
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End
                Return True
            Case Else
                ' Any other key, such as Tab or Enter, goes to the grid when the grid wants it;
                ' otherwise the control keeps it.
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        ' The context is ignored, so every kind of request gets the same text.
        Return EditingControlFormattedValue
    End Function

    Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' All of the shown text is selected only when the grid asks for it; otherwise the caret
        ' stays where it is.
        If selectAll Then Me.Select(0, Text.Length)
    End Sub

    ''' <summary>
    ''' Tells the grid that the cell has a new value, so it is committed when the edit ends.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(e As EventArgs)
        ' The flag is set first, then the grid is told the cell is dirty, and then the base class
        ' raises ValueChanged to listeners.
        _ValueChanged = True
        ' While no grid is assigned, only the flag is set.
        If _Grid IsNot Nothing Then _Grid.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(e)
    End Sub
End Class
