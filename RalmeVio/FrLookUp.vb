' Modal lookup form that shows a caller-supplied DataView in a grid and hands back the row the
' user picks. A public constructor stores the view, the column layout and the start row, then
' FormNew binds and positions the grid only when the view is not Nothing, and RePos lays out the
' controls on every resize. OK, a double-click and Enter each copy the grid's current row index
' and its DataView row into SelectedRowIndex and SelectedRow, set DialogResult to OK and close.
' Cancel clears both and returns Cancel, while the add button either rebinds after a zip-code edit
' or closes with Yes.
Partial Public Class FrLookUp

    ''' <summary>
    ''' Guards RePos so that ResizeColumns runs only after GridInit has built the columns, because
    ''' Resize can fire earlier, for example when the second constructor sets Width and Height.
    ''' </summary>
    Private IsGridFilled As Boolean = False

    Public IsInsurFilter As Boolean = False
    Public IdInsurFilter As Integer = C_ID_INVALID
    Dim dvData As DataView
    Dim style As bsDataGrid.bsBrowseInfo
    Dim startrowindex As Integer = -1

    ' ищется
    Public SelectedRow As DataRow
    Public SelectedRowIndex As Integer


    Public Sub New(ByVal caption As String, ByRef dt As DataView, ByRef st As bsDataGrid.bsBrowseInfo, ByRef rowindex As Integer)
        Me.New()
        Me.dvData = dt
        Me.style = st
        Me.startrowindex = rowindex
        Me.Text = caption
        Me.KeyPreview = True
        Me.FormNew()
    End Sub

    Public Sub New(ByVal caption As String, ByRef dt As DataView, ByRef st As bsDataGrid.bsBrowseInfo, ByRef rowindex As Integer, ByRef nWidth As Integer, ByRef nHeight As Integer, ByVal nMinWidth As Integer, ByVal nMinHeight As Integer)
        Me.New()
        Me.dvData = dt
        Me.style = st
        Me.startrowindex = rowindex
        Me.Text = caption
        Me.KeyPreview = True
        Me.Width = nWidth
        Me.Height = nHeight
        Me.MinimumSize = New System.Drawing.Size(nMinWidth, nMinHeight)

        Me.FormNew()
    End Sub
    '

    Protected Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        ' FormNew runs after the constructor body, so this size replaces any MinimumSize set from
        ' nMinWidth and nMinHeight.
        Me.MinimumSize = New System.Drawing.Size(290, 138)
        Me.Left = Me.Left + Main.GetRandPos
        Me.Top = Me.Top + Main.GetRandPos

        PcUgol.Image = Main.IC.Ugol

        If LoadData() Then
            GridInit()
            IsGridFilled = True
            RePos()
            Grid1.SelectRow(Me.startrowindex)
            Grid1.TopRowIndex = Me.startrowindex
        End If

        ' An empty view disables only the button; Enter and double-click rely on their own
        ' CurrentRowIndex check.
        If dvData Is Nothing OrElse dvData.Count < 1 Then
            BtOk.Enabled = False
        End If

        Main.WaitDelete()
        RePos()
        Me.ResumeLayout(False)
    End Sub


    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub

    Private Sub RePos()
        Me.SuspendLayout()

        ' Example: with a client height of 300 and a Cancel height of 23, the buttons sit at y
        ' 274, 3 px above the bottom.
        Dim ypos As Integer = ClientSize.Height - BtCancel.Height - 3

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtAdd.Left = 5
        BtAdd.Top = ypos

        ' OK sits left of Cancel with a 5 px gap: width 400 with 75 px buttons gives OK at 240 and
        ' Cancel at 320.
        BtOk.Left = ClientSize.Width - BtCancel.Width - BtOk.Width - 10
        BtOk.Top = ypos

        BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
        BtCancel.Top = ypos

        BxGrid.Left = 5 : BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' Example: 300 - 23 - 11 gives 266, so the box ends at 271, 3 px above the buttons.
        BxGrid.Height = ClientSize.Height - BtCancel.Height - 11

        Grid1.Left = 10 : Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        If Me.IsGridFilled Then Grid1.ResizeColumns()

        Me.ResumeLayout(False)
    End Sub

    Protected Function LoadData() As Boolean
        If dvData Is Nothing Then Return False
        Return True
    End Function

    Protected Sub GridInit()
        ' The table style's MappingName must equal the bound table's name, or the grid does not
        ' apply it to the DataView.
        Grid1.TableStyles(0).MappingName = dvData.Table.TableName

        Grid1.InitializeColumns(style)

        'Set dataview to grid
        Grid1.DataSource = dvData
    End Sub

    Private Sub BtCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.SelectedRowIndex = -1
        Me.SelectedRow = Nothing
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOkClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        If Grid1.CurrentRowIndex < 0 Then
            Exit Sub
        Else
            Me.SelectedRowIndex = Grid1.CurrentRowIndex
            ' The grid is bound to dvData, so the current row index is a position in the view,
            ' including its sort and filter.
            Me.SelectedRow = dvData(Me.SelectedRowIndex).Row
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.CurrentRowIndex >= 0 Then
            Me.SelectedRowIndex = Grid1.CurrentRowIndex
            Me.SelectedRow = dvData(Me.SelectedRowIndex).Row
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub FrLookUp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview is set in the constructors, so the form sees Enter before the grid does.
        If e.KeyChar <> Chr(13) Then Return ' Enter | Return
        If Grid1.CurrentRowIndex < 0 Then
            e.Handled = True
            Return
        End If
        Me.SelectedRowIndex = Grid1.CurrentRowIndex
        Me.SelectedRow = dvData(Me.SelectedRowIndex).Row
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        e.Handled = True
        Me.Close()
    End Sub
    '
    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        If dvData.Table.TableName = "ZIPCODES" Then
            Dim frnO = New FrZipCodeEdit(0)
            If frnO.ShowDialog() = DialogResult.OK Then
                ' Rebinds the same view so that the grid's columns and rows are set up again after
                ' the edit.
                GridInit()
            End If
            frnO.Dispose()
        Else
            Dim fr = New FrPatientEdit(C_NEW, 0)
            RF.RunModal(fr)
            ' Returns Yes rather than OK, and leaves SelectedRow and SelectedRowIndex unchanged.
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Close()
        End If
    End Sub

End Class
