''' <summary>
''' Shows a caller-supplied DataView in a read-only grid where the user can select one or more rows,
''' then closes with OK or Cancel. The constructor stores the view and column layout and calls
''' FormNew, which binds the grid only when a view exists and disables OK when there is no view or
''' it has no rows. RePos lays the controls out again on every resize. When the window handle is
''' destroyed, the grid is unbound from the view.
''' </summary>
Public Class FrStatementsAdd
    Inherits bsFormRf

#Region " Windows Form Designer generated code "

    Public DateFrom, DateTo As String
    ''' <summary>
    ''' Set only at the end of GridInit, so RePos resizes columns only after the grid has its
    ''' columns; RePos also runs from FormNew when there may be no data.
    ''' </summary>
    Private IsGridFilled As Boolean
    Private dvData As DataView
    Private style As bsDataGrid.bsBrowseInfo
    Dim startrowindex As Integer = -1

    ''' <summary>
    ''' Leaves dvData as Nothing, so LoadData returns False, the grid is never bound and OK stays
    ''' disabled.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _New()
    End Sub

    ''' <summary>
    ''' The grid is bound to this same DataView object, so any selection made in the grid is made on
    ''' the caller's view.
    ''' </summary>
    Public Sub New(ByVal caption As String, ByRef dt As DataView, ByRef oStyle As bsDataGrid.bsBrowseInfo)
        MyBase.New()
        dvData = dt
        style = oStyle
        Me.Text = caption
        _New()
    End Sub

    Private Sub _New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

#End Region

    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        SetSize(791, 377, 770, 138)
        PcUgol.Image = IC.Ugol
        Left = Left + Main.GetRandPos()
        Top = Top + Main.GetRandPos()
        If LoadData() Then
            GridInit()
        End If
        If dvData Is Nothing OrElse dvData.Table.Rows.Count = 0 Then
            BtOk.Enabled = False
        End If

        RePos()
        WaitDelete()
    End Sub

    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Moves the current cell to column 1 of the current row, but only when a row exists.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub BtCheckAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub

    Private Sub BtOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        ' Closes with OK only when DM.IsSomeSelected returns True for the view; otherwise the
        ' message appears and the dialog stays open.
        If DM.IsSomeSelected(dvData) Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
        Else
            MessageBox.Show("Please select statements to add.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function LoadData() As Boolean
        If dvData Is Nothing Then Return False Else Return True
    End Function

    Private Sub GridInit()
        ' The table style applies only when MappingName equals the bound table's name. Columns 1
        ' and 9 must exist after InitializeColumns.
        Grid1.TableStyles(0).MappingName = dvData.Table.TableName
        Grid1.InitializeColumns(style)
        If Not SI.IsPAN2 Then
            Grid1.TableStyles(0).GridColumnStyles(1).Alignment = HorizontalAlignment.Right
        End If
        Grid1.TableStyles(0).GridColumnStyles(9).Alignment = HorizontalAlignment.Right

        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True
        ' Stops the grid from offering a blank new row or from deleting rows in the caller's view.
        dvData.AllowNew = False
        dvData.AllowDelete = False
        Grid1.DataSource = dvData
        Grid1.SelectRow(0)
        IsGridFilled = True
    End Sub

    Private Sub FormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub

    Public Overrides Sub RePos()
        SuspendLayout()
        ' If the client height is 350 and the buttons are 23 high, the buttons sit at 324, the box
        ' is 316 high and the grid is 306 high.
        Dim RTop As Integer = Me.ClientSize.Height - BtCancel.Height - 3
        Dim RLeft As Integer = 5

        PcUgol.Top = Me.ClientSize.Height - PcUgol.Height
        PcUgol.Left = Me.ClientSize.Width - PcUgol.Width
        BtCheckAll.Left = RLeft
        BtCheckAll.Top = RTop
        ' Cancel is 5 pixels from the right edge, and OK sits 5 pixels to its left.
        BtOk.Left = Me.ClientSize.Width - BtCancel.Width - BtOk.Width - 10
        BtOk.Top = RTop
        BtCancel.Left = Me.ClientSize.Width - BtCancel.Width - 5
        BtCancel.Top = RTop
        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = Me.ClientSize.Width - 10
        BxGrid.Height = Me.ClientSize.Height - BtCancel.Height - 11
        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10
        If IsGridFilled Then Grid1.ResizeColumns()
        ResumeLayout(False)
    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.HandleDestroyed
        Grid1.DataSource = Nothing
    End Sub
End Class
