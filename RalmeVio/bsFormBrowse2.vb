' Base browse form that lays out a framed grid, Edit, Add and Delete buttons along the bottom left
' and a Close button at the bottom right. Clicks, grid double-clicks and Enter key presses go to
' the overridable AddItem, EditItem and DeleteItem hooks, which do nothing here. The Is...Button
' flags and nReservedSpaceOnTop are read on each RePos call, and RePos runs on every resize.
' Focused2 is set when the form is entered and cleared when it is left, and the button handlers
' ignore clicks while it is False.
Partial Public Class bsFormBrowse2

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Cursor = Cursors.WaitCursor

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

    Protected IsGridFilled As Boolean
    Protected IsAddButton As Boolean = True
    Protected IsDeleteButton As Boolean = True
    Protected IsEditButton As Boolean = True
    Protected nReservedSpaceOnTop As Integer = 0

    Private Sub FormNew()
        ' Starts True so the buttons work before the first Enter event.
        Focused2 = True
        If IsNotDesign Then
            IsGridFilled = False
            PcUgol.Image = IC.Ugol
            Left += GetRandPos()
            Top += GetRandPos()
        End If
    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub
    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub
    Public Overrides Sub RePos()
        SuspendLayout()
        ' Buttons sit 3 px above the bottom edge; with a client height of 268 and a Close height
        ' of 25, TopBt is 240.
        Dim TopBt As Integer = ClientSize.Height - BtClose.Height - 3
        ' Visible buttons are packed from x=5 with 5 px gaps, so with 75 px widths Edit is at 5,
        ' Add at 85 and Delete at 165.
        Dim BtLeft As Integer = 5
        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width
        If IsEditButton Then
            BtEdit.Left = BtLeft
            BtEdit.Top = TopBt
            BtLeft += BtEdit.Width + 5
        Else
            ' A turned-off button takes no space, so the buttons after it move left.
            BtEdit.Visible = False
            BtEdit.Enabled = False
        End If
        If IsAddButton Then
            BtAdd.Left = BtLeft
            BtAdd.Top = TopBt
            BtLeft += BtAdd.Width + 5
        Else
            BtAdd.Visible = False
            BtAdd.Enabled = False
        End If
        If IsDeleteButton Then
            BtDelete.Left = BtLeft
            BtDelete.Top = TopBt
            BtLeft += BtDelete.Width + 5
        Else
            BtDelete.Visible = False
            BtDelete.Enabled = False
        End If

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = TopBt
        BxGrid.Left = 5
        BxGrid.Top = 5 + nReservedSpaceOnTop
        BxGrid.Width = ClientSize.Width - 10
        ' nReservedSpaceOnTop moves the box top down and is taken off its height; 268 - 25 - 11 - 0 = 232.
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11 - nReservedSpaceOnTop

        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 20
        Grid1.Height = BxGrid.Height - 20
        ' Columns are resized only once IsGridFilled is set.
        If IsGridFilled Then Grid1.ResizeColumns()
        ResumeLayout(False)
    End Sub
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        ' -1 means the grid has no current row, so there is nothing to edit.
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        Cursor = Cursors.WaitCursor
        EditItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        ' Clicks are ignored while the form is not entered.
        If Focused2 = False Then Exit Sub
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Focused2 = False Then Exit Sub
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        Cursor = Cursors.WaitCursor
        EditItem()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Focused2 = False Then Exit Sub
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        Cursor = Cursors.WaitCursor
        DeleteItem()
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The default reports success; nothing in this class calls it.
    ''' </summary>
    Overridable Protected Function LoadData() As Boolean
        Return True
    End Function
    Overridable Protected Sub GridInit()
    End Sub
    Overridable Sub AddItem()
    End Sub
    Overridable Sub EditItem()
    End Sub
    Overridable Sub DeleteItem()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Enter in the grid calls EditItem directly, without the wait cursor.
        If e.KeyChar = ChrW(Keys.Enter) Then EditItem()
    End Sub
    Protected Focused2 As Boolean = False

    Private Sub Form_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles MyBase.Leave
        ' Leaving the form blocks the Add, Edit and Delete buttons until the next Enter.
        Focused2 = False
    End Sub
    Private Sub Form_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Enter
        Focused2 = True
    End Sub
End Class
