''' <summary>
''' Shows insurance records in a grid and lets the user add, edit, view or delete them. Construction
''' loads the INSUR rows, joined with their type name and ordered by code, into a DataView. It adds
''' grid columns only when that load returns a view, and it applies the ENSETUP access right. Add
''' and Edit open FrInsurEdit modally, with id 0 for a new record, and they refresh the grid only
''' when the dialog returns OK. Delete refuses records that FEE or INSURDETAILS still reference.
''' </summary>
Public Class FrInsur

    ''' <summary>
    ''' LoadData replaces this view each time, so the grid's DataSource must be assigned again after
    ''' every load.
    ''' </summary>
    Private dvInsur As DataView
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        FormNew()

    End Sub

    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor

        IsUseDataInsur = True
        Me.Text = "Insurance Data"

        ' Columns are added only here, once. If the query returns Nothing, the grid is left
        ' without columns.
        If LoadData() Then GridInit()
        SetControls()

        Main.WaitDelete()
    End Sub
    Private Sub FormShown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        ' Preselects the first row, if there is one, so the buttons have a record to act on
        ' without a click.
        If GridInsurs.Rows.Count > 0 Then GridInsurs.Rows(0).Selected = True
    End Sub
    Private Sub SetControls()
        ' Without ENSETUP access, the edit button becomes View and Add and Delete are disabled,
        ' but the edit dialog still opens.
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then BtEdit.Text = "&View"
        BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
    End Sub

    Private Sub BtClose_Click(sender As Object, e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridInsurs.DoubleClick
        If GridInsurs.GetSelectedId() > 0 Then
            Me.Cursor = Cursors.WaitCursor
            EditItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Me.Cursor = Cursors.WaitCursor
        AddItem()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub BtEdit_Click(sender As System.Object, e As System.EventArgs) Handles BtEdit.Click
        If GridInsurs.GetSelectedId() > 0 Then
            Me.Cursor = Cursors.WaitCursor
            EditItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub BtDelete_Click(sender As Object, e As System.EventArgs) Handles BtDelete.Click
        If GridInsurs.GetSelectedId() > 0 Then
            Me.Cursor = Cursors.WaitCursor
            DeleteItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridInsurs.KeyPress
        ' Enter (character 13) opens the editor. EditItem does its own check for a selected id.
        If e.KeyChar = Chr(13) Then EditItem()
    End Sub

    Sub EditItem()
        Dim _Id As Integer = GridInsurs.GetSelectedId()
        If _Id > 0 Then
            Using Fr As New FrInsurEdit(_Id)
                If Fr.ShowDialog = DialogResult.OK Then
                    ReLoadData()
                End If
            End Using
        End If
    End Sub
    Sub AddItem()
        Using Fr As New FrInsurEdit(0)
            If Fr.ShowDialog = DialogResult.OK Then
                ReLoadData()
            End If
        End Using
    End Sub
    Sub DeleteItem()
        Dim _Id As Integer = GridInsurs.GetSelectedId()
        ' The name is looked up before the id is checked, so this call also runs when no row is
        ' selected.
        Dim Name As String = Main.DM.Insur.GetNameById(_Id).Trim()
        If _Id > 0 Then
            ' A record is kept if its id appears in either FEE.IDINSUR or INSURDETAILS.IDINSUR.
            If Main.DM.IsIdInUse(_Id, "FEE", "IDINSUR") Or Main.DM.IsIdInUse(_Id, "INSURDETAILS", "IDINSUR") Then
                MsgBox("Cannot delete " & Name & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Insurance")
            Else
                ' DefaultButton2 makes No the default, so pressing Enter in the prompt does not
                ' delete.
                If MsgBox("Delete Insurance " & Name & " ?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), "Delete Insurance") = Main.C_MB_YES Then
                    Main.DM.Insur.DeleteRowById(_Id)
                    ReLoadData()
                End If
            End If
        End If
    End Sub

    Private Sub BtInUse_Click(sender As Object, e As System.EventArgs) Handles BtInUse.Click
        If GridInsurs.GetSelectedId() > 0 Then
            Dim _Id As Integer = GridInsurs.GetSelectedId()
            Dim Name As String = Main.DM.Insur.GetNameById(_Id).Trim()

            Me.Cursor = Cursors.WaitCursor
            Main.DM.ShowDataInUse("INSUR", _Id, Name)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the new view and keeps the columns that GridInit created.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        LoadData()
        GridInsurs.DataSource = dvInsur
    End Sub

    Private Function LoadData() As Boolean
        ' The LEFT JOIN keeps insurances that have no type. IFNULL and trim turn a missing type
        ' name into an empty string instead of null.
        dvInsur = Main.DM.GetData("SELECT I.*, trim(IFNULL(IT.NAME,'')) AS _INSTYPE FROM INSUR I" & _
                                  " LEFT JOIN INSTYPE IT ON IT.ID = I.IDINSTYPE" & _
                                  " ORDER BY I.CODE")
        ' A Nothing result from GetData is the only failure signal checked here.
        If dvInsur Is Nothing Then Return False
        Return True
    End Function

    Private Sub GridInit()
        GridInsurs.AddColumnId("ID")
        GridInsurs.AddColumnText("CODE", "Code", 60)
        GridInsurs.AddColumnText("NAME", "Name")
        GridInsurs.AddColumnText("_INSTYPE", "Type", 120)

        GridInsurs.DataSource = dvInsur
    End Sub

    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        Main.RF.Close(Me)
    End Sub

End Class
