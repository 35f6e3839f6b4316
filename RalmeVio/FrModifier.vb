''' <summary>
''' Lists modifiers by code in a grid and lets the user add, edit, delete them or see where one is
''' in use. The constructor loads a DataView sorted by CODE and binds it to the grid. Add and edit
''' open a modal FrModifierEdit, and every add, edit or delete is followed by ReLoadData to rebind
''' fresh data. The ENSETUP right decides whether Add and Delete are enabled and whether Edit reads
''' as View. When the window handle is destroyed, the grid binding is dropped and the form is closed
''' through Main.RF.
''' </summary>
Public Class FrModifier
  Inherits bsFormRf
  Private dvModifier As DataView
  Private IsGridFilled As Boolean = False
  Private IsAddButton As Boolean = True
  Private IsDeleteButton As Boolean = True
  Private IsEditButton As Boolean = True

  Public Sub New()
    InitializeComponent()
    FormNew()
  End Sub

  ''' <summary>
  ''' The wait cursor set here is reset in FormShown. Columns are added only when LoadData returns a
  ''' view, but SetControls runs either way.
  ''' </summary>
  Private Sub FormNew()
    Me.Cursor = Cursors.WaitCursor
    IsUseDataModifiers = True
    If Me.LoadData() Then
      Me.GridInit()
    End If
    Me.SetControls()
    Main.WaitDelete()
  End Sub

  ''' <summary>
  ''' Selecting the first row lets Enter or Edit act at once without a click.
  ''' </summary>
  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    Me.Cursor = Cursors.Default
    Me.Grid1.Focus()
    If Grid1.Rows.Count > 0 Then Grid1.Rows(0).Selected = True
  End Sub

  ''' <summary>
  ''' Without ENSETUP, Edit still opens the dialog, only relabelled View.
  ''' </summary>
  Private Sub SetControls()
    If Not Main.SC.GetRight("ENSETUP").CanAccess Then
      Me.BtEdit.Text = "&View"
    End If
    Me.BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
    Me.BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
  End Sub

  Private Sub BtInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInUse.Click
    If Not Me.Grid1.IsSomeSelected Then Return
    Dim idx As Integer = Me.Grid1.GetSelectedId()
    Dim nam As String = Main.DM.Modifier.GetNameById(idx)
    Me.Cursor = Cursors.WaitCursor
    Main.DM.ShowDataInUse("MODIFIER", idx, nam)
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
    Me.Close()
  End Sub

  Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
    If Not Me.Grid1.IsSomeSelected Then Return
    Me.Cursor = Cursors.WaitCursor
    Me.EditItem()
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
    Me.Cursor = Cursors.WaitCursor
    Me.AddItem()
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
    If Not Me.Grid1.IsSomeSelected() Then Return
    Me.Cursor = Cursors.WaitCursor
    Me.EditItem()
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
    If Not Me.Grid1.IsSomeSelected() Then Return
    Me.Cursor = Cursors.WaitCursor
    Me.DeleteItem()
    Me.Cursor = Cursors.Default
  End Sub

  ''' <summary>
  ''' No selection check here because EditItem returns by itself when the selected id is not
  ''' positive.
  ''' </summary>
  Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
    If e.KeyChar = vbCr Then
      Me.EditItem()
    End If
  End Sub

  '*****************************************************************************************
  '
  '                   Обработка кнопок
  '
  '*****************************************************************************************
  Public Sub EditItem()
    Dim id As Integer = Me.Grid1.GetSelectedId()
    ' AddItem passes 0 to the same dialog to mean a new record, so only positive ids are edited
    ' here.
    If id <= 0 Then Return
    Dim frm As New FrModifierEdit(id)
    frm.ShowDialog()
    frm.Dispose()
    ' Reloads even when the dialog was cancelled, since its outcome is not read.
    Me.ReLoadData()
  End Sub

  Public Sub AddItem()
    Dim frm As New FrModifierEdit(0)
    frm.ShowDialog()
    frm.Dispose()
    Me.ReLoadData()
  End Sub

  Public Sub DeleteItem()
    Dim id As Integer = Me.Grid1.GetSelectedId()
    Dim nam As String = Main.DM.Modifier.GetNameById(id).Trim
    If id <= 0 Then Return
    ' Blocks deletion if the id appears in INSUR.IDMODIF or any of the four TRANSACT modifier
    ' columns; VB Or evaluates all five queries.
    If (Main.DM.IsIdInUse(id, "INSUR", "IDMODIF") Or _
        Main.DM.IsIdInUse(id, "TRANSACT", "IDMODIF1") Or _
        Main.DM.IsIdInUse(id, "TRANSACT", "IDMODIF2") Or _
        Main.DM.IsIdInUse(id, "TRANSACT", "IDMODIF3") Or _
        Main.DM.IsIdInUse(id, "TRANSACT", "IDMODIF4")) Then
      MsgBox("Cannot delete " + nam + " , data in use.", Main.CStl(48), "Delete Modifier")
      Return
    End If
    ' Deletion goes ahead only on a Yes answer.
    If (MsgBox("Delete Modifier " + nam + " ?", Main.CStl(292), "Delete Modifier") <> Main.C_MB_YES) Then Return
    Main.DM.Modifier.DeleteRowById(id)
    Me.ReLoadData()
  End Sub

  ''' <summary>
  ''' Returns False only when no view is returned; sorting by CODE sets the grid order.
  ''' </summary>
  Private Function LoadData() As Boolean
    'Get Data into DataView
    dvModifier = Main.DM.Modifier.GetDataView()
    If dvModifier Is Nothing Then Return False
    dvModifier.Sort = "[CODE]"
    Return True
  End Function

  ''' <summary>
  ''' Columns are added once here; ReLoadData only swaps the data source.
  ''' </summary>
  Private Sub GridInit()
    Me.Grid1.AddColumnId("ID")
    Me.Grid1.AddColumnText("CODE", "Code", 50)
    Me.Grid1.AddColumnText("NAME", "Description")
    Me.Grid1.DataSource = dvModifier
    IsGridFilled = True
  End Sub

  ''' <summary>
  ''' The LoadData result is not checked, so a Nothing view leaves the grid bound to Nothing.
  ''' </summary>
  Public Overrides Sub ReLoadData()
    Me.LoadData()
    Me.Grid1.DataSource = dvModifier
  End Sub

  Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
    Me.Grid1.DataSource = Nothing
    Me.dvModifier = Nothing
    Main.RF.Close(Me)
  End Sub

End Class
