' Shows the admission types from DM.AdmTypes in a grid sorted by code, and sends add, edit and
' delete requests either to the FrAdmTypesEdit dialog or to a confirmed delete. On construction
' the form loads the data view, builds the grid columns only if loading succeeded, and applies
' access rights. Showing the form restores the cursor and selects the first row. Every successful
' add, edit or delete ends in ReLoadData, which fetches the view again and reselects the previous
' row position. When the handle is destroyed, the grid is detached and the form is closed through
' RF.
Imports MySql.Data.MySqlClient

Public Class FrAdmTypes
    Inherits bsFormRf

    Dim dvAdmTypes As DataView
    Dim IsGridFilled As Boolean = False
    Dim IsAddButton As Boolean = True
    Dim IsDeleteButton As Boolean = True
    Dim IsEditButton As Boolean = True

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        FormNew()
    End Sub


    Private Sub FormNew()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        IsUseDataAdmTypes = True

        ' If no view comes back, the columns are never added and the grid stays empty, but rights
        ' are still applied.
        If LoadData() Then GridInit()

        SetControls()

        WaitDelete()

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Grid1.Focus()
        Grid1.SelectGridRow(0)
    End Sub


    Private Sub SetControls()

        ' Without ENSETUP access the edit button reads View, and add and delete are disabled; the
        ' edit dialog separately disables its own save.
        If Not SC.GetRight("ENSETUP").CanAccess Then BtEdit.Text = "&View"
        BtAdd.Enabled = SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = SC.GetRight("ENSETUP").CanAccess
        BtInUse.Visible = False

    End Sub


    Private Sub BtInUse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtInUse.Click
        If Grid1.IsSomeSelected() Then
            Dim CurId As Integer = Grid1.GetSelectedId
            Dim CurName As String = DM.AdmTypes.GetNameById(CurId).Trim
            Dim CurCode As String = DM.AdmTypes.GetCodeById(CurId).Trim

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The lookup gets the table name, the row id and the trimmed code.
            DM.ShowDataInUse("ADMTYPES", CurId, CurCode)
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub


    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub


    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.IsSomeSelected() Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            EditItem()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub


    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        AddItem()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Grid1.IsSomeSelected() Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            EditItem()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub


    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Grid1.IsSomeSelected() Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            DeleteItem()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub


    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Pressing Enter (character 13) opens the editor; EditItem does its own id check, so no
        ' selection test is needed here.
        If e.KeyChar = Chr(13) Then EditItem()
    End Sub


    Public Sub EditItem()
        Dim CurId As Integer = Grid1.GetSelectedId
        ' An id of zero or less is not opened, because FrAdmTypesEdit treats zero as a new item.
        If CurId > 0 Then

            Dim FrEdit As New FrAdmTypesEdit(CurId)
            ' The dialog returns OK only after a successful save, so Cancel leaves the grid
            ' untouched.
            If FrEdit.ShowDialog() = DialogResult.OK Then ReLoadData()
            FrEdit.Dispose()

        End If
    End Sub

    Public Sub AddItem()

        ' Passing id zero puts the edit dialog in new mode.
        Dim FrEdit As New FrAdmTypesEdit(0)
        If FrEdit.ShowDialog() = DialogResult.OK Then ReLoadData()
        FrEdit.Dispose()

    End Sub

    Public Sub DeleteItem()

        Dim CurId As Integer = Grid1.GetSelectedId
        Dim CurName As String
        CurName = DM.AdmTypes.GetNameById(CurId).Trim
        If CurId > 0 Then
            ' DefaultButton2 makes No the default, so pressing Enter does not delete.
            If MsgBox("Delete Admission Type " & CurName & " ?", CStl(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2), "Delete Group") = C_MB_YES Then
                DM.AdmTypes.DeleteRowById(CurId)
                ReLoadData()
            End If
        End If

    End Sub

    Public Overrides Sub ReLoadData()
        Dim LCdx As Integer = 0
        ' The row index is kept, not the id: if row 3 is deleted, index 3 then selects the item
        ' that moved into that position.
        LCdx = Grid1.GetCurrentRowIndex
        LoadData()
        ' LoadData replaces dvAdmTypes with a new view, so the grid must be rebound to it.
        Grid1.DataSource = dvAdmTypes
        Grid1.SelectGridRow(LCdx)
    End Sub


    Private Function LoadData() As Boolean

        dvAdmTypes = DM.AdmTypes.GetDataView

        If dvAdmTypes Is Nothing Then
            Return False
        Else
            ' Sorting by CODE sets the order of the grid rows, and so the meaning of the row
            ' indices used by the reload.
            dvAdmTypes.Sort = "[CODE]"
            Return True
        End If

    End Function

    Private Sub GridInit()
        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("CODE", "Code", 60)
        Grid1.AddColumnText("NAME", "Description")
        Grid1.DataSource = dvAdmTypes
        IsGridFilled = True
    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' The grid is detached before the view reference is dropped, so it no longer points at the
        ' view.
        Grid1.DataSource = Nothing
        dvAdmTypes = Nothing
        RF.Close(Me)
    End Sub

End Class
