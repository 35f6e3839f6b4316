''' <summary>
''' Base browse form that lists records in Grid1 and hands Add, Edit and Delete to overridable hooks
''' that derived forms fill in. On load it offsets its position, calls LoadData, and only when that
''' returns True runs GridInit, sets IsGridFilled, lays out and selects the first row. RePos places
''' the optional Edit, Add and Delete buttons left to right along the bottom, puts Close at the
''' right, and sizes BxGrid and Grid1 above them. Double-click and the Edit button call EditItem
''' only when Grid1 has a current row, and Enter in the grid also calls EditItem.
''' </summary>
Public Class bsFormBrowse3
    Inherits bsFormRf

    ''' <summary>
    ''' Stays False until LoadData has succeeded and GridInit has run, so RePos, which also runs on
    ''' Resize during loading, calls Grid1.ResizeColumns only on an initialized grid.
    ''' </summary>
    Protected IsGridFilled As Boolean
    ''' <summary>
    ''' Derived forms clear these flags before RePos runs; RePos then hides and disables the
    ''' matching button and packs the remaining ones leftward without gaps.
    ''' </summary>
    Protected IsAddButton As Boolean = True
    Protected IsDeleteButton As Boolean = True
    Protected IsEditButton As Boolean = True
    ''' <summary>
    ''' Top of Grid1 inside the form; with the default 45 and a BxGrid height of 364, the grid gets
    ''' 364 - 45 - 10 = 309 pixels.
    ''' </summary>
    Public GridTop As Integer = 45

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Cursor = Cursors.WaitCursor
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Main.IsNotDesign Then
            Main.oFrMain.Cursor = Cursors.WaitCursor
            IsGridFilled = False
            PcUgol.Image = Main.IC.Ugol

            Left += GetRandPos()
            Top += GetRandPos()
            ' When LoadData returns False the grid is neither initialized nor laid out here and
            ' IsGridFilled stays False, but the form still opens and both cursors are restored.
            If LoadData() Then
                GridInit()
                IsGridFilled = True
                Call RePos()
                Call Grid1.SelectRow(0)
            End If
            Main.oFrMain.Cursor = Cursors.Default
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call RePos()
    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Call Close()
    End Sub

    'Replacement proc for resize
    Public Overrides Sub RePos()
        SuspendLayout()
        ' y is the top of the button row, 3 pixels above the client bottom; a client height of 400
        ' with 23-pixel buttons gives y = 374.
        Dim y As Int32 = ClientSize.Height - BtClose.Height - 3
        Dim x As Int32 = 5
        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        ' Each shown button advances x by its width plus 5, so a 75-wide Edit puts Add at 85.
        If IsEditButton Then
            BtEdit.Left = x
            BtEdit.Top = y
            x += BtEdit.Width + 5

        Else
            ' RePos never sets Visible back to True, so clearing a flag hides the button for good.
            BtEdit.Visible = False
            BtEdit.Enabled = False
        End If

        If IsAddButton Then
            BtAdd.Left = x
            BtAdd.Top = y
            x += BtAdd.Width + 5

        Else
            BtAdd.Visible = False
            BtAdd.Enabled = False
        End If

        If IsDeleteButton Then
            BtDelete.Left = x
            BtDelete.Top = y
            x += BtDelete.Width + 5

        Else
            BtDelete.Visible = False
            BtDelete.Enabled = False
        End If

        ' Close is placed from the outer form width, not ClientSize, less its own width and 11.
        BtClose.Left = Me.Width - BtClose.Width - 11
        BtClose.Top = y

        'Grid
        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' The box runs from 5 down to y - 5, leaving a 5-pixel gap above the buttons.
        BxGrid.Height = y - 10

        Grid1.Left = 10
        Grid1.Top = GridTop
        Grid1.Width = BxGrid.Width - 20
        Grid1.Height = BxGrid.Height - GridTop - 10
        If IsGridFilled Then
            Grid1.ResizeColumns()
        End If
        ' False means no layout pass is forced, since every position above was set directly.
        ResumeLayout(False)
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        ' CurrentRowIndex is -1 when the grid has no current row, so an empty grid does nothing.
        If Grid1.CurrentRowIndex <> -1 Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Grid1.CurrentRowIndex <> -1 Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Grid1.CurrentRowIndex <> -1 Then
            Cursor = Cursors.WaitCursor
            DeleteItem()
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Default returns True so the base form shows an empty grid; an override returns False to skip
    ''' grid setup.
    ''' </summary>
    Protected Overridable Function LoadData() As Boolean
        Return True
    End Function

    Protected Overridable Sub GridInit()
    End Sub

    Overridable Sub AddItem()
    End Sub

    Overridable Sub EditItem()
    End Sub

    Overridable Sub DeleteItem()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        Dim c As Char = e.KeyChar
        If c = vbCr Then
            EditItem()
        End If
    End Sub

    Private Sub Form_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Focusing the grid on activation lets Enter reach Grid1_KeyPress without a click first.
        Grid1.Focus()
    End Sub

End Class
