''' <summary>
''' Shows schedule grids in an owner-drawn tab strip with fixed-size tabs, one SchTabPage per tab,
''' each holding a GridSchedules. RePos casts every page to SchTabPage, so only such pages may be
''' added. It sizes each page's grid to whole rows for the current SchedulesView and stores that row
''' count in the grid. GridSelectedIndex and GridTopIndex are shared by all tabs; on a tab change
''' they are clamped to the new grid and applied to it. OnDrawItem paints each tab header with the
''' colours declared on the class.
''' </summary>
Public Class SchTab
    Inherits TabControl

    ''' <summary>
    ''' Used as ItemSize in the constructor, so every tab is 82 by 24 pixels whatever its text.
    ''' </summary>
    Private Const ProviderTabWidth As Integer = 82
    Private Const ProviderTabHeight As Integer = 24

    ''' <summary>
    ''' These two hold one selection and scroll position for all tabs, not one per page.
    ''' </summary>
    Public GridSelectedIndex As Integer = 0
    Public GridTopIndex As Integer = 0
    Public GridSelectedColumn As Integer = 0
    Public FirstDayOfWeek As Date

    ''' <summary>
    ''' Unselected tabs use the light fill, grey text and regular font; the selected tab uses white,
    ''' blue text, a blue underline and bold.
    ''' </summary>
    Private Shared ReadOnly TabBackColor As Color = Color.FromArgb(248, 250, 252)
    Private Shared ReadOnly TabBorderColor As Color = Color.FromArgb(220, 227, 236)
    Private Shared ReadOnly TabSelectedBackColor As Color = Color.White
    Private Shared ReadOnly TabSelectedBorderColor As Color = Color.FromArgb(26, 95, 168)
    Private Shared ReadOnly TabTextColor As Color = Color.FromArgb(90, 105, 125)
    Private Shared ReadOnly TabSelectedTextColor As Color = Color.FromArgb(26, 95, 168)

    Public Sub New()
        MyBase.New()

        ' OwnerDrawFixed makes the control call OnDrawItem for each tab header.
        DrawMode = TabDrawMode.OwnerDrawFixed
        SizeMode = TabSizeMode.Fixed
        ItemSize = New Size(ProviderTabWidth, ProviderTabHeight)
        Multiline = False
        Padding = New Point(10, 4)

    End Sub

    Public Sub RePos()
        Dim lnVisibleGridRows As Integer
        Dim itemGetHeight As Integer
        Dim GridHeight As Integer
        Dim i As Integer
        Dim currenttab As SchTabPage

        ' This reserves the tab strip plus 18 pixels, which is 24 + 18 = 42 with the default
        ' ItemSize.
        itemGetHeight = ItemSize.Height + 18
        For i = 0 To TabCount - 1

            currenttab = TabPages.Item(i)
            ' Runs before GridRowHeight and GetColumnHeaderHeight are read in the Select below.
            currenttab.Grid1.EnsureRowMetrics()

            Select Case SchedulesView

                Case SchTypes.Day
                    ' "/" divides as floating point, and Math.Floor keeps only whole rows, so a
                    ' partial row is dropped. Example: (400 - 42 - 20) / 16 = 21.125 gives 21 rows,
                    ' so the height is 21 * 16 + 20 = 356.
                    lnVisibleGridRows = CInt(Math.Floor((Me.Height - itemGetHeight - currenttab.Grid1.GetColumnHeaderHeight()) / currenttab.Grid1.GridRowHeight))
                    GridHeight = lnVisibleGridRows * currenttab.Grid1.GridRowHeight + currenttab.Grid1.GetColumnHeaderHeight()

                ' Uses the same whole-row formula as the Day view.
                Case SchTypes.Providers
                    lnVisibleGridRows = CInt(Math.Floor((Me.Height - itemGetHeight - currenttab.Grid1.GetColumnHeaderHeight()) / currenttab.Grid1.GridRowHeight))
                    GridHeight = lnVisibleGridRows * currenttab.Grid1.GridRowHeight + currenttab.Grid1.GetColumnHeaderHeight()

                Case SchTypes.Week

                    lnVisibleGridRows = CInt(Math.Floor((Me.Height - itemGetHeight - currenttab.Grid1.GetColumnHeaderHeight()) / currenttab.Grid1.GridRowHeight))
                    GridHeight = lnVisibleGridRows * currenttab.Grid1.GridRowHeight + currenttab.Grid1.GetColumnHeaderHeight()

                Case Else

                    ' In any other view, lnVisibleGridRows and GridHeight keep the previous page's
                    ' values, or 0 on the first page, and are still applied below.
                    mse("Er609")

            End Select

            currenttab.Grid1.Width = Me.Width - 18
            currenttab.Grid1.Height = GridHeight
            ' SelectedIndexChanged reads this row count to work out the top row.
            currenttab.Grid1.GridHeightRows = lnVisibleGridRows
            currenttab.Grid1.RePos()
            currenttab = Nothing

        Next

    End Sub

    ''' <summary>
    ''' Moves the shared selection onto the newly shown tab's grid and redraws that grid.
    ''' </summary>
    Private Sub SchTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged

        If Me.SelectedIndex > -1 Then
            ' DataRowsMaxCount is taken as the new grid's row count.
            Dim VisibleRows As Integer = CType(Me.TabPages(Me.SelectedIndex), SchTabPage).Grid1.DataRowsMaxCount
            ' The selection carries over between tabs. If it is at or past the new grid's row count, it
            ' moves to the last row.
            If Me.GridSelectedIndex >= VisibleRows Then
                Me.GridSelectedIndex = VisibleRows - 1
                ' Example: with 30 rows the selection becomes 29; with 21 visible rows, 29 > 21
                ' gives a top index of 8, while 15 visible rows would give 14.
                If Me.GridSelectedIndex > CType(Me.TabPages(Me.SelectedIndex), SchTabPage).Grid1.GridHeightRows Then
                    Me.GridTopIndex = Me.GridSelectedIndex - CType(Me.TabPages(Me.SelectedIndex), SchTabPage).Grid1.GridHeightRows
                Else
                    Me.GridTopIndex = 0
                End If
                CType(Me.TabPages(Me.SelectedIndex), SchTabPage).Grid1.SetSelectedIndex(Me.GridSelectedIndex)
                CType(Me.TabPages(Me.SelectedIndex), SchTabPage).Grid1.Invalidate()
            Else
                ' An index that already fits is applied as is, and GridTopIndex is left unchanged.
                CType(Me.TabPages(Me.SelectedIndex), SchTabPage).Grid1.SetSelectedIndex(Me.GridSelectedIndex)
                CType(Me.TabPages(Me.SelectedIndex), SchTabPage).Grid1.Invalidate()
            End If
        End If

    End Sub

    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)

        ' An index outside the page list is handed to the base control instead of being painted
        ' here.
        If e.Index < 0 OrElse e.Index >= Me.TabPages.Count Then
            MyBase.OnDrawItem(e)
            Return
        End If

        Dim tabRect As Rectangle = Me.GetTabRect(e.Index)
        Dim isSelected As Boolean = (e.Index = Me.SelectedIndex)

        Dim backColor As Color = If(isSelected, TabSelectedBackColor, TabBackColor)
        Dim borderColor As Color = If(isSelected, TabSelectedBorderColor, TabBorderColor)
        Dim textColor As Color = If(isSelected, TabSelectedTextColor, TabTextColor)

        Dim fillRect As Rectangle = tabRect
        Dim format As New StringFormat()

        If isSelected Then
            ' The selected tab's fill reaches 2 pixels below its tab rectangle.
            fillRect.Height += 2
        End If

        Using backBrush As New SolidBrush(backColor)
            e.Graphics.FillRectangle(backBrush, fillRect)
        End Using

        If isSelected Then
            ' A 2-pixel accent line runs along the bottom of the selected tab, inset 2 pixels on
            ' the left and 3 on the right.
            Using povBorder As Pen = New Pen(TabSelectedBorderColor, 2)
                e.Graphics.DrawLine(povBorder, tabRect.Left + 2, tabRect.Bottom - 2, tabRect.Right - 3, tabRect.Bottom - 2)
            End Using
        End If

        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center
        ' Text too long for the 82-pixel tab ends in an ellipsis instead of being clipped.
        format.Trimming = StringTrimming.EllipsisCharacter

        Dim tabText As String = Me.TabPages(e.Index).Text
        ' Insets the text 6 pixels on each side and 2 at top and bottom, giving 70 by 20 with the
        ' default tab size.
        Dim textRect As Rectangle = New Rectangle(tabRect.Left + 6, tabRect.Top + 2, tabRect.Width - 12, tabRect.Height - 4)
        Dim font As Font = If(isSelected, Main.FN.FnMsSansSerif825Bold, Main.FN.FnMsSansSerif825)
        Using textBrush As New SolidBrush(textColor)
            e.Graphics.DrawString(tabText, font, textBrush, CType(textRect, RectangleF), format)
        End Using

        format.Dispose()

    End Sub

End Class

''' <summary>
''' A tab page that holds a single schedule grid, which SchTab reaches through Grid1.
''' </summary>
Public Class SchTabPage
    Inherits TabPage

    Public WithEvents Grid1 As New GridSchedules

    Public Sub New()
        MyBase.New()

        Grid1.Left = 5
        Grid1.Top = 5
        ' The size is taken from the page at construction; SchTab.RePos later sets the grid's
        ' width and height.
        Grid1.Width = Me.Width - 20
        Grid1.Height = Me.Height - 20
        Me.Controls.Add(Grid1)
        ' Index 0 puts the grid at the front of the page's z-order.
        Me.Controls.SetChildIndex(Grid1, 0)

    End Sub

End Class
