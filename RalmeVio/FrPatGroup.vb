''' <summary>
''' Lists the patient groups from the PATGROUP table in a grid and lets the user add, edit or delete
''' a group, or see where one is in use. Construction queries the rows into the shared dvPatGroup
''' view, builds the grid columns once, and sets the buttons from the ENSETUP right. After an edit
''' dialog returns OK or a delete is confirmed, ReLoadData queries again and rebinds the grid to the
''' new view. The grid keeps its columns and returns to the same row position.
''' </summary>
Public Class FrPatGroup

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()

    End Sub

    Private dvPatGroup As DataView

#Region " Private definitions "

    Private IsGridFilled As Boolean = False
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True

#End Region

#Region " Form Events "
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        IsUseDataPatGroup = True
        ' Columns are added only when the query returned a view; otherwise the grid has no columns
        ' and no data source.
        If LoadData() Then GridInit()

        'set controls
        SetControls()
        Main.WaitDelete()
    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The wait cursor set in FormNew stays until the form is visible. Selecting the first row
        ' gives the Edit, Delete and Enter actions a target.
        Cursor = Cursors.Default
        Grid1.Focus()
        If Grid1.Rows.Count > 0 Then Grid1.Rows(0).Selected = True
    End Sub
    Private Sub SetControls()
        ' Without ENSETUP access, Edit still opens the dialog but is labelled View, and Add and
        ' Delete are disabled.
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then BtEdit.Text = "&View"
        BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
    End Sub

#End Region

#Region " User Interface events "

    Private Sub BtInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInUse.Click

        If Not Grid1.IsSomeSelected Then Exit Sub
        Dim ThisId As Integer = Grid1.GetSelectedId

        Dim descr As String = Main.DM.PatGroup.GetNameById(ThisId).Trim
        Cursor = Cursors.WaitCursor
        Main.DM.ShowDataInUse("PATGROUP", ThisId, descr)
        Cursor = Cursors.Default

    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Not Grid1.IsSomeSelected Then Exit Sub
        Cursor = Cursors.WaitCursor
        EditItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Not Grid1.IsSomeSelected Then Exit Sub
        Cursor = Cursors.WaitCursor
        EditItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Not Grid1.IsSomeSelected Then Exit Sub
        Cursor = Cursors.WaitCursor
        DeleteItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' There is no IsSomeSelected check here; EditItem itself exits when the selected id is not
        ' positive.
        If e.KeyChar = ChrW(Keys.Return) Then EditItem()
    End Sub

#End Region

#Region " Overriden methods"

    Public Overrides Sub ReLoadData()
        Dim ThisIdx As Integer = 0
        ' The row index, not the id, is remembered. After a delete, the selection therefore lands
        ' on whichever row now holds that position.
        ThisIdx = Grid1.GetCurrentRowIndex
        LoadData()
        Grid1.DataSource = dvPatGroup
        ' Only the data source is replaced; GridInit is not called again, so the columns are not
        ' added twice.
        Grid1.SelectGridRow(ThisIdx)
    End Sub
    Public Sub EditItem()
        Dim ThisId As Integer = Grid1.GetSelectedId
        If ThisId <= 0 Then Exit Sub
        Dim ChildForm As New FrPatGroupEdit(ThisId, 4)
        If ChildForm.ShowDialog() = DialogResult.OK Then ReLoadData()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        ChildForm.Dispose()
    End Sub
    Public Sub AddItem()
        ' An id of 0 opens the same dialog for a new group.
        Dim ChildForm As New FrPatGroupEdit(0, 4)

        If ChildForm.ShowDialog() = DialogResult.OK Then ReLoadData()

        ChildForm.Dispose()

    End Sub
    Public Sub DeleteItem()
        Dim ThisId As Integer = Grid1.GetSelectedId
        Dim descr As String = Main.DM.PatGroup.GetNameById(ThisId).Trim

        If ThisId <= 0 Then Exit Sub

        ' A group referenced by any PATIENT2 row through IDPATGROUP is refused before the
        ' confirmation prompt is shown.
        If Main.DM.IsIdInUse(ThisId, "PATIENT2", "IDPATGROUP") Then
            MsgBox("Cannot delete " & descr & " , data in use.", Main.CStl(vbExclamation), "Delete Group")
            Exit Sub
        End If

        ' The default button is No, so pressing Enter does not delete.
        If MsgBox("Delete Group " & descr & " ?", Main.CStl(vbQuestion + vbYesNo + vbDefaultButton2), "Delete Group") = Main.C_MB_YES Then
            Main.DM.PatGroup.DeleteRowById(ThisId)
            ReLoadData()
        End If

    End Sub

    'Load data from database
    Private Function LoadData() As Boolean
        dvPatGroup = Main.DM.GetData("SELECT ID, trim(CODE) as CODE, trim(NAME) as NAME FROM PATGROUP ORDER BY CODE")
        If dvPatGroup Is Nothing Then Return False
        ' Sorting the view by CODE keeps the grid ordered by code regardless of the order the
        ' query returned.
        dvPatGroup.Sort = "[CODE]"
        Return True
    End Function
    'Initialize Grid
    Private Sub GridInit()
        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("CODE", "Code", 50)
        Grid1.AddColumnText("NAME", "Description")
        Grid1.DataSource = dvPatGroup
        IsGridFilled = True
    End Sub
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' The grid is unbound and the view released before Main.RF.Close(Me) is called.
        Grid1.DataSource = Nothing
        dvPatGroup = Nothing
        Main.RF.Close(Me)
    End Sub

#End Region
End Class
