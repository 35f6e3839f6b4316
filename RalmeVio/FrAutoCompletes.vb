''' <summary>
''' Modal picker for auto-complete entries: it lists them in a grid, and OK copies the selected row
''' into RetAutoCompl. The user can also add, edit or delete entries. The constructor runs FormNew,
''' which fetches and binds the data through GridInit, applies rights, sets IsLoaded and lays out
''' the controls. Add and edit open FrAutoCompleteEdit modally through Main.RF, while delete goes
''' straight to Main.DM.AutoCompletes. ReLoadData rebuilds the grid from a fresh fetch, and on
''' handle destruction the grid is unbound and the form is closed through Main.RF.
''' </summary>
Public Class FrAutoCompletes
    Inherits bsFormRf

    ''' <summary>
    ''' Set only by SelectItem when OK is pressed with a row selected, so it stays Nothing after
    ''' Cancel and callers should check DialogResult first.
    ''' </summary>
    Public RetAutoCompl As arAutoCompletes.drAutoComplete

    Private AutoCompl As arAutoCompletes
    ''' <summary>
    ''' Reset to False at the start of each GridInit and set to True only after a non-Nothing list
    ''' has been bound.
    ''' </summary>
    Private IsGridFilled As Boolean = False

    Public Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows.

        InitializeComponent()

        ' добавьте все инициализирующие действия после InitializeComponent().

        FormNew()

    End Sub

    Private Sub FormNew()
        '--------------------------------------------------------------------------------------------------
        SuspendLayout()
        IsUseDataAutoComplates = True

        ' The wait cursor set here stays until FormShown restores the default.
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        SetSize(520, 487, 460, 139)
        Me.Left = Me.Left + Main.GetRandPos()
        Me.Top = Me.Top + Main.GetRandPos()
        Me.Text = "Auto Complete"

        ' LoadData always returns True, so GridInit always runs.
        If LoadData() Then
            GridInit()
        End If

        ' RePos exits early until this flag is set, so Resize events raised during construction do
        ' nothing.
        IsLoaded = True
        SetControls()
        RePos()
        ResumeLayout()

        Main.WaitDelete()
        '--------------------------------------------------------------------------------------------------
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Grid1.Focus()

    End Sub

    Private Sub SetControls()

        ' All three buttons depend on the "ENPATIENT" right. Without CanEdit, Edit reads "View"
        ' and Add is disabled; Delete follows CanDelete alone.
        If Not Main.SC.GetRight("ENPATIENT").CanEdit Then
            BtEdit.Text = "&View"
        End If
        BtAdd.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
        BtDelete.Enabled = Main.SC.GetRight("ENPATIENT").CanDelete

    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        ' The form stays open when no row is selected.
        If SelectItem() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        AddItem()
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        EditItem()
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        DeleteItem()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Enter (character 13) opens the editor for the row rather than choosing it.
        If e.KeyChar = Chr(13) Then
            EditItem()

        End If
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Grid1.DoubleClick
        EditItem()
    End Sub

#Region "GRID"

    Private Function LoadData() As Boolean

        Return True

    End Function

    Private Sub GridInit()
        IsGridFilled = False
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        AutoCompl = Main.DM.AutoCompletes.GetAutoCompletes(True)
        ' If the fetch returns Nothing, the grid keeps its previous columns and data.
        If AutoCompl IsNot Nothing Then
            Grid1.ClearAll()
            Grid1.MultiSelect = False
            Grid1.AddColumnId("ID")
            Grid1.AddColumnText("SHORTCUT", "Shortcut", 100)
            Grid1.AddColumnText("TEXTGRID", "Text")
            Grid1.DataSource = AutoCompl
            Grid1.Run(False)
            IsGridFilled = True
        End If
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
    End Sub

    Public Overrides Sub ReLoadData()
        Cursor = Cursors.WaitCursor
        GridInit()
        Cursor = Cursors.Default

    End Sub

    Private Sub EditItem()
        If Grid1.IsSomeSelected() Then
            Cursor = Cursors.WaitCursor
            ' The editor receives the bound row object taken from the grid's data source.
            Dim m_FE As New FrAutoCompleteEdit(Grid1.SelectedRows(0).DataBoundItem)
            Main.RF.RunModal(m_FE)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Function SelectItem() As Boolean
        SelectItem = False
        If Grid1.IsSomeSelected() Then
            RetAutoCompl = Grid1.SelectedRows(0).DataBoundItem
            SelectItem = True
        End If
    End Function

    Public Sub AddItem()
        Cursor = Cursors.WaitCursor
        Dim m_FE As New FrAutoCompleteEdit(Main.DM.AutoCompletes.GetNewAutoComplete)
        Main.RF.RunModal(m_FE)
        Cursor = Cursors.Default
    End Sub

    Public Sub DeleteItem()
        If Grid1.IsSomeSelected() Then
            ' The cast assumes every bound row is a drAutoComplete; the trimmed shortcut appears
            ' only in the confirmation text.
            Dim ss As String = CType(Grid1.SelectedRows(0).DataBoundItem, arAutoCompletes.drAutoComplete).Shortcut.Trim()
            ' Deletion happens only when the answer equals Main.C_MB_YES.
            If MsgBox(Main.CS_DELETE & "Auto Complete: " & ss & " ?", Main.CStl(292), Main.CS_DELETE & "Auto Complete") = Main.C_MB_YES Then
                Cursor = Cursors.WaitCursor
                Main.DM.AutoCompletes.DeleteAutoComplete(Grid1.SelectedRows(0).DataBoundItem)
                ' The selection is cleared before the refresh and refetch that follow the delete.
                Grid1.ClearSelection()
                Main.RF.RefreshData(Main.RF.C_AutoCompletes)
                Main.DM.AutoCompletes.GetAutoCompletes(True)

            End If
            ' The cursor is reset whether or not the delete was confirmed.
            Cursor = Cursors.Default

        End If

    End Sub

#End Region

    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        RePos()

    End Sub

    Public Overrides Sub RePos()
        If Not IsLoaded Then Exit Sub
        '--------------------------------------------------------------------------------------------------
        SuspendLayout()

        ' Example: with a client area of 500x450 and a 23-pixel Cancel button, Y is 424 and
        ' BxGrid's height is 416, so the box ends at 421 with a 3-pixel gap above the buttons.
        Dim Y As Integer = ClientSize.Height - BtCancel.Height - 3
        Dim X As Integer = 5

        ' Edit, Add and Delete run left to right with 5-pixel gaps, while OK and Cancel are
        ' anchored from the right edge.
        BtEdit.Left = X
        BtEdit.Top = Y
        X += BtEdit.Width + 5

        BtAdd.Left = X
        BtAdd.Top = Y
        X += BtAdd.Width + 5

        BtDelete.Left = X
        BtDelete.Top = Y
        X += BtDelete.Width + 5

        BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
        BtCancel.Top = Y
        BtOk.Left = BtCancel.Left - BtOk.Width - 5
        BtOk.Top = Y

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        BxGrid.Height = ClientSize.Height - BtCancel.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        ' With BxGrid 490 wide, the grid is 480 wide.
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        ' False skips an immediate layout pass because every position here is set by hand.
        ResumeLayout(False)
        '--------------------------------------------------------------------------------------------------
    End Sub
    '-----ON CLOSE-------
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        '--------------------------------------------------------------------------------------------------
        Grid1.DataSource = Nothing
        ' The grid's data source is cleared first, then the form is closed through Main.RF.
        Main.RF.Close(Me)
        '--------------------------------------------------------------------------------------------------
    End Sub

End Class
