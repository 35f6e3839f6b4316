''' <summary>
''' Lists diagnosis codes from the DIAGNOS table in a grid and lets the user search, add, edit,
''' delete and see where a code is used. The constructor only builds the grid columns and applies
''' access rights; rows are fetched by LoadData when Find is clicked or ReLoadData is called. Add
''' and edit open FrDiagCodeEdit, passing 0 or the selected id. Delete first checks four TRANSACT
''' columns for references, then clears the cached diagnosis data held on Main.DM.
''' </summary>
Public Class FrDiagCodes

    Dim DiagCodes As arDiagCodes
    Dim IsGridFilled As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        IsUseDataDiagCodes = True
        Me.Text = "Diagnosis Data"
        ' Only the columns are set up here; no rows are queried until LoadData runs.
        GridInit()
        IsLoaded = True
        SetControls()
        TxSearch.Focus()
    End Sub

    Private Sub SetControls()
        ' Without ENSETUP access the edit button reads "View" and Add and Delete are disabled, but
        ' it still opens the edit form.
        If Main.SC.GetRight("ENSETUP").CanAccess = False Then BtEdit.Text = "&View"
        BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        AddItem()
    End Sub

    Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        EditItem()
    End Sub

    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        DeleteItem()
    End Sub

    Private Sub BtInUse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtInUse.Click
        InUseItem()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Pressing Enter on the grid does the same as a double-click and opens the selected row.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then EditItem()
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        EditItem()
    End Sub

    Private Function LoadData() As Boolean
        Dim zSt As String = ""
        Dim dv As DataView

        ' This term is always added, so the WHERE clause is never empty and the length check below
        ' always passes.
        zSt &= " VER = 10 "

        If TxSearch.Text.Trim.Length > 0 Then
            If zSt.Trim.Length > 0 Then zSt &= " AND "
            ' Backslashes and single quotes are doubled so the text stays inside the SQL string
            ' literal, e.g. O'Brien becomes O''Brien.
            Dim zSearch As String = TxSearch.Text.Trim.Replace("\", "\\").Replace("'", "''")
            ' This is a prefix match against either the trimmed name or the code, so "J45" matches
            ' a code "J45.0".
            zSt &= " ( upper(trim(NAME)) LIKE '" & zSearch & "%'"
            zSt &= " OR upper(trim(CODE)) LIKE '" & zSearch & "%') "
        End If

        If zSt.Trim.Length Then
            ' At most 250 rows are returned, so a broad search shows only part of the table.
            dv = Main.DM.GetData("SELECT ID,TRIM(NAME) as NAME,CODE, ISINACTIVE FROM DIAGNOS WHERE " & zSt & " LIMIT 250 ")
            Grid1.DataSource = dv
        End If

        ' The result is always True, and neither caller in this form uses it.
        Return True
    End Function

    Private Sub GridInit()
        IsGridFilled = False
        Grid1.ClearAll()
        Grid1.MultiSelect = True

        ' Column order fixes the cell indexes: ID is cell 0, CODE cell 1 and NAME cell 2, which
        ' DeleteItem and InUseItem read by position.
        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("CODE", "Code", 70)
        Grid1.AddColumnText("NAME", "Description")
        Grid1.AddColumnCheck("ISINACTIVE", "Inactive", 60)

        Grid1.DataSource = DiagCodes

        Grid1.Run(False)
        IsGridFilled = True
    End Sub

    Private Sub EditItem()
        If Grid1.IsSomeSelected = False Then Exit Sub
        ' Ids of zero or less are skipped because 0 is what AddItem passes to open the editor for
        ' a new code.
        If Grid1.GetSelectedId <= 0 Then Exit Sub

        Dim f As New RalmeVio.FrDiagCodeEdit(Grid1.GetSelectedId)
        Main.RF.Run(f)
    End Sub

    Public Sub AddItem()
        Dim f As New RalmeVio.FrDiagCodeEdit(0)
        Main.RF.Run(f)
    End Sub

    Public Sub DeleteItem()
        If Grid1.IsSomeSelected Then
            If Grid1.SelectedRows.Count = 1 Then

                ' The code is read from the current row and is used only in the messages.
                Dim zCode As String = Grid1.Rows(Grid1.CurrentRow.Index).Cells.Item(1).Value.ToString
                Dim zId As Integer = Grid1.GetSelectedId
                ' A code referenced by any of the four diagnosis columns in TRANSACT is refused.
                If Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS") Or _
                   Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS2") Or _
                   Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS3") Or _
                Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS4") Then
                    MsgBox("Cannot delete " & zCode & " , data in use.", Main.CStl(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation), "Delete Diagnosis")
                    Exit Sub
                Else
                    ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                    Dim zResponse As Microsoft.VisualBasic.MsgBoxResult = MsgBox(Main.CS_DELETE & "Code: " & zCode & " ?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question), Main.CS_DELETE & "Diagnosis")
                    If zResponse = Main.C_MB_YES Then
                        Main.DM.Diagnos.DeleteDiagCode(Grid1.GetSelectedId)
                        ' Reloading the grid removes the deleted row from view.
                        Me.ReLoadData()
                        Grid1.ClearSelection()
                        Main.RF.RefreshData(Main.RF.C_DiagCodes)
                    End If
                End If
            Else
                ' With several rows selected there is one confirmation for the whole batch, then
                ' each row is checked on its own: rows in use show a message and are skipped, and
                ' the rest are deleted.
                Dim zMsg As String = "Are you sure you want to delete "
                Dim i As Integer = Grid1.SelectedRows.Count
                Dim zResponse As Microsoft.VisualBasic.MsgBoxResult = MsgBox(zMsg & i.ToString & " codes?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Exclamation), Main.CS_DELETE & "Diagnosis")
                If zResponse = Main.C_MB_YES Then
                    For i = 0 To Grid1.SelectedRows.Count - 1
                        Dim zId As Integer = CInt(Grid1.SelectedRows(i).Cells.Item(0).Value)
                        Dim zCode As String = Grid1.SelectedRows(i).Cells.Item(1).Value.ToString
                        If Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS") Or _
                           Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS2") Or _
                           Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS3") Or _
                        Main.DM.IsIdInUse(zId, "TRANSACT", "IDDIAGNOS4") Then
                            MsgBox("Cannot delete " & zCode & " , data in use.", Main.CStl(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation), "Delete Diagnosis")
                        Else

                            Main.DM.Diagnos.DeleteDiagCode(zId)
                        End If
                    Next

                    Grid1.ClearSelection()
                    Main.RF.RefreshData(Main.RF.C_DiagCodes)
                End If
            End If
        End If

        ' This runs on every call, even when nothing was selected or the user said No, and marks
        ' the diagnosis data on Main.DM as not loaded.
        Main.DM.AlDiagnos = Nothing
        Main.DM.Diagnos.IsLoaded = False
    End Sub

    Public Overrides Sub ReLoadData()
        LoadData()
    End Sub

    Private Sub InUseItem()
        If Grid1.IsSomeSelected = False Then Exit Sub
        Dim _id As Integer = Grid1.GetSelectedId
        Dim strName As String
        ' The code and name come from cells 1 and 2 and are wrapped in double quotes, e.g. "J45,
        ' Asthma", before being passed to ShowDataInUse.
        Dim zCode As String = Grid1.Rows(Grid1.CurrentRow.Index).Cells.Item(1).Value.ToString
        Dim zName As String = Grid1.Rows(Grid1.CurrentRow.Index).Cells.Item(2).Value.ToString
        strName = """" & zCode & ", " & zName & """"
        Main.DM.ShowDataInUse("DIAGNOS", _id, strName)
    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' The grid is detached from its data before Main.RF.Close is given the form.
        Grid1.DataSource = Nothing
        Main.RF.Close(Me)
    End Sub

    Private Sub BtFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtFind.Click
        ' This is the only button that runs a query, using the current search text.
        LoadData()
    End Sub


End Class
