''' <summary>
''' Lets the user pick a procedure group in a combo box and see the procedure codes that belong to
''' it in a read-only grid. Any change of the combo value, and any add or delete dialog that returns
''' OK, rebuilds the grid from PROCCODE rows whose ID is listed in PROCGRPITEMS for the chosen
''' group. The group buttons stay disabled until a value of 1 or more is selected. A group can be
''' deleted only while its grid is empty, and afterwards the combo is reloaded and reset to 0.
''' </summary>
Public Class FrProcGroup
    Inherits bsFormRf

    ''' <summary>
    ''' Holds the rows of the current group and is replaced and rebound to the grid on each
    ''' GridInit.
    ''' </summary>
    Private dvGroupItems As DataView

    Public Sub New()
        InitializeComponent()
        FormNew()

    End Sub


    ''' <summary>
    ''' The combo is reset to 0 before GridInit and CheckCmbValue, so the form opens with the group
    ''' 0 query loaded and all group buttons disabled.
    ''' </summary>
    Private Sub FormNew()

        CmbProcGroup.ReloadData()
        CmbProcGroup.Value = 0
        GridInit()
        CheckCmbValue()
        WaitDelete()

    End Sub
    Private Sub CheckCmbValue()
        ' A value below 1, such as the 0 set after a reset, means no group is chosen, so all four
        ' group actions switch off together.
        If CmbProcGroup.Value < 1 Then
            BtAdd.Enabled = False
            BtDelete.Enabled = False
            BtEditGroup.Enabled = False
            BtDeleteGroup.Enabled = False

        Else
            BtAdd.Enabled = True
            BtDelete.Enabled = True
            BtEditGroup.Enabled = True
            BtDeleteGroup.Enabled = True
        End If
    End Sub
    Private Sub GridInit()
        Dim fields As String
        Dim Grid As bsDataGrid
        Dim sWhere As String
        sWhere = "WHERE ID IN(SELECT IDPROCCODE FROM PROCGRPITEMS WHERE IDPROCGRP=" + CmbProcGroup.Value.ToString + ") ORDER BY CODE "
        ' CODE is built by joining the trimmed SCUT and CODE columns, and the [CODE] sort below
        ' orders the view by that joined text.
        fields = "Select ID,concat(trim(SCUT),trim(CODE))AS CODE,NAME from PROCCODE " + sWhere
        dvGroupItems = DM.GetData(fields)

        Grid = New bsDataGrid

        Grid.Left = Grid1.Left
        Grid.Top = Grid1.Top
        Grid.Width = Grid1.Width
        Grid.Height = Grid1.Height
        Grid.TabIndex = 1
        Grid.TableStyles(0).MappingName = dvGroupItems.Table.TableName
        Grid.AddTextColumn("ID", "Id", 0)
        Grid.AddTextColumn("CODE", "Code", 65)
        Grid.AddTextColumn("NAME", "Description", 450)

        Grid.ReadOnly = True
        Grid.CaptionVisible = False
        Grid.IsUseSelectMode = False

        dvGroupItems.Sort = "[CODE]"
        ' These settings and ReadOnly keep the view from being edited in place, so group
        ' membership changes only through the selection dialogs.
        dvGroupItems.AllowNew = False
        dvGroupItems.AllowDelete = False
        Grid.DataSource = dvGroupItems
        Grid.SelectRow(0)
        ' Each call builds a fresh grid at Grid1's bounds and moves it to the front; the earlier
        ' grid is disposed.
        Me.Controls.Add(Grid)
        Me.Controls.SetChildIndex(Grid, 0)
        Grid1.Dispose()
        Grid1 = Grid

    End Sub
    Private Sub CmbProcGroup_ValueChanged() Handles CmbProcGroup.ValueChanged

        GridInit()
        CheckCmbValue()
    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Dim frm As FrSelectProcedure
        ' The grid is queried again only when the dialog returns OK, so a cancelled dialog leaves
        ' the current rows as they are.
        frm = New FrSelectProcedure(CmbProcGroup.Value, C_ADD, 6)
        RF.RunModal(frm)
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Call GridInit()
        End If
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        Dim frm As FrSelectProcedure
        frm = New FrSelectProcedure(CmbProcGroup.Value, C_DELETE, 6)
        RF.RunModal(frm)
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Call GridInit()
        End If
    End Sub

    Private Sub BtEditGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEditGroup.Click
        Dim frm As FrPatGroupEdit
        Dim selectId As Integer
        selectId = CmbProcGroup.Value
        frm = New FrPatGroupEdit(selectId, 6)
        ' The combo list is refilled after an edit, and the saved id is set back so the same group
        ' stays selected.
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Call CmbProcGroup.ReloadData()
            CmbProcGroup.Value = selectId
        End If
        frm.Dispose()
    End Sub

    Private Sub BtDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDeleteGroup.Click
        ' RowCount comes from the last GridInit for this group, so a group that still has members
        ' is refused instead of deleted.
        If Grid1.RowCount > 0 Then
            MsgBox("Cannot delete " + Me.CmbProcGroup.Text + " Procedure group, data in use.", CStl(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation), "Delete Procedure Group")
        ElseIf MsgBox("Delete " + CmbProcGroup.Text + " Procedure Group?", CStl(MsgBoxStyle.YesNo + MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), "Delete Procedure Group") = C_MB_YES Then
            WaitShow()
            DM.ProcGroup.DeleteRowById(CmbProcGroup.Value)
            CmbProcGroup.ReloadData()
            CmbProcGroup.Value = 0
            WaitDelete()
        End If


    End Sub

End Class
