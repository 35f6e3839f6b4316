''' <summary>
''' Shows the Medicare records from DM.Medicare in a grid sorted by code, with buttons to add, edit,
''' delete or view them and to show where a record is used. The constructor loads the DataView and
''' adds the grid columns only if loading succeeded, then applies access rights and lays out the
''' controls. ReLoadData binds the grid to a freshly loaded view. Edit and add open FrMedicareEdit
''' modally, passing the record id, or 0 for a new record. IsGridFilled stops RePos from resizing
''' columns until the grid is bound.
''' </summary>
Public Class FrMedicare     'Medicare
  Inherits bsFormRf
  '---------------------------
  '           PRIVATE
  '---------------------------
  Private dvMedicare As DataView
  ''' <summary>
  ''' Set True only once the grid is bound. RePos checks it before ResizeColumns, so no resize
  ''' happens before binding or after a failed reload.
  ''' </summary>
  Private IsGridFilled As Boolean = False
  ''' <summary>
  ''' These three flags start True, and nothing shown changes them. When one is False, RePos hides
  ''' and disables that button and leaves no space for it.
  ''' </summary>
  Private IsAddButton As Boolean = True
  Private IsDeleteButton As Boolean = True
  Private IsEditButton As Boolean = True

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    FormNew()
  End Sub

  Private Sub FormNew()
    Cursor = System.Windows.Forms.Cursors.WaitCursor

    IsUseDataMedicare = True

    SetSize(550, 380, 485, 138)
    PcUgol.Image = IC.Ugol
    Left += GetRandPos()
    Top += GetRandPos()
    Text = C_MEDICARE & " data"
    ' If loading fails, no columns are added and IsGridFilled stays False, so the form opens with
    ' an empty grid.
    If LoadData() Then
      GridInit()
    End If
    SetControls()
    RePos()
    WaitDelete()
  End Sub

  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    Cursor = System.Windows.Forms.Cursors.Default
    Grid1.Focus()
  End Sub

  Private Sub SetControls()
    ' Without ENSETUP access, the edit button is relabelled View and add and delete are disabled.
    ' EditItem still opens the edit form.
    If Not SC.GetRight("ENSETUP").CanAccess Then BtEdit.Text = "&View"
    BtAdd.Enabled = SC.GetRight("ENSETUP").CanAccess
    BtDelete.Enabled = SC.GetRight("ENSETUP").CanAccess
  End Sub

  Private Sub BtInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInUse.Click
    Dim id As Integer
    If Grid1.CurrentRowIndex < 0 Then Return 'there is no data
    ' By GridInit's column order, columns 1 and 2 are the code and receiver name, joined for
    ' display. Column 0 holds the record id.
    Dim toName As String = ItemsToOneString(Grid1.Item(Grid1.CurrentRowIndex, 1), Grid1.Item(Grid1.CurrentRowIndex, 2))
    id = Grid1.Item(Grid1.CurrentRowIndex, 0)
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    DM.ShowDataInUse("MEDICARE", id, toName)
    Cursor = System.Windows.Forms.Cursors.Default
  End Sub

  Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
    Close()
  End Sub

  Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
    If Grid1.CurrentRowIndex = -1 Then Exit Sub
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    EditItem()
    Cursor = System.Windows.Forms.Cursors.Default
  End Sub
  Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    AddItem()
    Cursor = System.Windows.Forms.Cursors.Default
  End Sub
  Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
    If Grid1.CurrentRowIndex = -1 Then Exit Sub
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    EditItem()
    Cursor = System.Windows.Forms.Cursors.Default
  End Sub
  Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
    If Grid1.CurrentRowIndex = -1 Then Exit Sub
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    DeleteItem()
    Cursor = System.Windows.Forms.Cursors.Default
  End Sub

  Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
    If Grid1.CurrentRowIndex = -1 Then Exit Sub
    ' Enter acts like a double-click and opens the current row.
    If e.KeyChar = ChrW(Keys.Return) Then EditItem()
  End Sub

  '=========  DATA ACCESS ============
  Public Overrides Sub ReLoadData()
    ' This is cleared first so that a failed reload leaves RePos skipping the column resize.
    IsGridFilled = False
    If LoadData() Then
      Grid1.TableStyles(0).MappingName = "Medicare"
      Grid1.DataSource = Me.dvMedicare
      IsGridFilled = True
    End If
  End Sub

  Private Function LoadData() As Boolean
    ' Returns False when DM.Medicare gives no view. Otherwise the table is renamed and the view is
    ' sorted by CODE.
    dvMedicare = Nothing
    dvMedicare = DM.Medicare.GetDataView
    If dvMedicare Is Nothing Then Return False
    dvMedicare.Table.TableName = "MEDICARE"
    dvMedicare.Sort = "[CODE]"
    Return True
  End Function

  Private Sub GridInit()
    Grid1.TableStyles(0).MappingName = "Medicare"
    ' ID must stay at position 0, because EditItem, DeleteItem and BtInUse_Click read the record
    ' id from column 0.
    Grid1.AddTextColumn("ID", "Id", 0)
    Grid1.AddTextColumn("CODE", "Code", 50)
    Grid1.AddTextColumn("RECEIVER", "Name of Receiver", 50, 1000)
    Grid1.AddTextColumn("RECEIVERID", "Receiver ID", 50, 1000)
    Grid1.AddTextColumn("SUBMITTER", "Submitter ID", 50, 1000)
    Grid1.DataSource = Me.dvMedicare
    Grid1.SelectRow(0)
    IsGridFilled = True
  End Sub

  Private Sub EditItem()
    Dim rowIndex As Integer
    rowIndex = Grid1.Item(Grid1.CurrentRowIndex, 0)
    ' Ids of 0 or below are ignored, since 0 is what AddItem passes to mean a new record.
    If rowIndex > 0 Then
      Dim FrEdit As New FrMedicareEdit(rowIndex)
      FrEdit.ShowDialog()
      FrEdit.Dispose()
    End If
  End Sub
  Private Sub AddItem()
    Dim FrEdit As New FrMedicareEdit(0)
    FrEdit.ShowDialog()
    FrEdit.Dispose()
  End Sub
  Private Sub DeleteItem()
    Dim toName As String = ItemsToOneString(Grid1.Item(Grid1.CurrentRowIndex, 1), Grid1.Item(Grid1.CurrentRowIndex, 2))
    Dim rowIndex As Integer
    rowIndex = Grid1.Item(Grid1.CurrentRowIndex, 0)
    If rowIndex > 0 Then
      ' Deletion is refused while any INSUR row's IDMEDICARE still refers to this id. The user is
      ' told, and nothing is removed.
      If DM.IsIdInUse(rowIndex, "INSUR", "IDMEDICARE") Then
        MsgBox("Cannot delete " & toName & " , data in use.",
               CStl(48), "Delete " & C_MEDICARE)
        Return
      End If
      ' The row is deleted only when the user answers Yes.
      If MsgBox("Delete " & C_MEDICARE & " " & toName & " ?",
          CStl(292), "Delete " & C_MEDICARE) = C_MB_YES Then
        DM.Medicare.DeleteRowById(rowIndex)
      End If
    End If
  End Sub

  Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    RePos()
  End Sub
  Public Overrides Sub RePos()
    Me.SuspendLayout()
    ' The buttons sit in one row, 3 pixels above the bottom edge. For each visible button, x
    ' advances by its width plus 5, so hidden ones leave no gap. For example, an edit button 75
    ' wide puts add at x = 85.
    Dim y As Integer = ClientSize.Height - BtClose.Height - 3
    Dim x As Integer = 5
    PcUgol.Top = ClientSize.Height - PcUgol.Height
    PcUgol.Left = ClientSize.Width - PcUgol.Width
    If IsEditButton Then
      BtEdit.Left = x : BtEdit.Top = y
      x += BtEdit.Width + 5
    Else
      BtEdit.Visible = False
      BtEdit.Enabled = False
    End If
    If IsAddButton Then
      BtAdd.Left = x : BtAdd.Top = y
      x += BtAdd.Width + 5
    Else
      BtAdd.Visible = False
      BtAdd.Enabled = False
    End If
    If IsDeleteButton Then
      BtDelete.Left = x : BtDelete.Top = y
      x += BtDelete.Width + 5
    Else
      BtDelete.Visible = False
      BtDelete.Enabled = False
    End If
    BtInUse.Left = x : BtInUse.Top = y
    BtClose.Left = ClientSize.Width - BtClose.Width - 5 : BtClose.Top = y

    BxGrid.Left = 5 : BxGrid.Top = 5
    BxGrid.Width = ClientSize.Width - 10
    ' The grid box fills the area above the button row, keeping a 5 pixel top margin and a small
    ' gap above the buttons.
    BxGrid.Height = ClientSize.Height - BtClose.Height - 11
    Grid1.Left = 10 : Grid1.Top = 10
    Grid1.Width = BxGrid.Width - 10
    Grid1.Height = BxGrid.Height - 10
    If IsGridFilled Then Grid1.ResizeColumns()
    Me.ResumeLayout(False)
  End Sub
  Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    ' The grid is detached from the DataView before the form is passed to RF.Close.
    Grid1.DataSource = Nothing : RF.Close(Me)
  End Sub

End Class
