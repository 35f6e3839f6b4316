' Maintains diagnosis groups: the combo picks a group, the grid lists the diagnoses linked to it,
' and buttons add or remove diagnoses, edit the group or delete it. Each combo value change
' rebuilds the grid with GridInit and then sets the buttons with CheckCmbValue. Add, remove and
' edit run modal dialogs and refresh only when they return OK.
Option Strict Off

Public Class FrDiagGroup
    ''' <summary>
    ''' View behind the current grid, replaced on every GridInit.
    ''' </summary>
    Dim dvGroupItems As DataView

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    Private Sub FormNew()
        CmbDiagGroup.ReloadData()
        ' Value 0 stands for no group, so the group buttons start disabled.
        CmbDiagGroup.Value = 0
        GridInit()
        CheckCmbValue()
        WaitDelete()
    End Sub

    Private Sub CheckCmbValue()
        ' Values below 1, such as 0 at startup or after a group is deleted, disable all four group
        ' buttons.
        If CmbDiagGroup.Value < 1 Then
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
        Dim sb As New System.Text.StringBuilder
        sb.Clear()
        sb.Append("Select ID,CODE,NAME from DIAGNOS ")
        sb.Append("WHERE ID IN(")
        sb.Append("SELECT IDDIAGNOSE FROM DIAGGRPITEMS ")
        sb.Append("WHERE IDDIAGGRP=")
        ' The group id is spliced into the subquery, so value 0 lists diagnoses whose link rows
        ' have IDDIAGGRP 0.
        sb.Append(CmbDiagGroup.Value.ToString)
        sb.Append(")")

        dvGroupItems = DM.GetData(sb.ToString)

        ' Instead of rebinding Grid1, a fresh grid is built at Grid1's position and size.
        Dim Grd As New bsDataGrid
        Grd.Left = Grid1.Left
        Grd.Top = Grid1.Top
        Grd.Width = Grid1.Width
        Grd.Height = Grid1.Height
        Grd.TabIndex = 1

        Grd.TableStyles(0).MappingName = dvGroupItems.Table.TableName
        ' Width 0 hides the ID column.
        Grd.AddTextColumn("ID", "Id", 0)
        Grd.AddTextColumn("CODE", "Code", 65)
        Grd.AddTextColumn("NAME", "Description", 450)
        Grd.ReadOnly = True
        Grd.CaptionVisible = False
        Grd.IsUseSelectMode = False

        dvGroupItems.Sort = "[CODE]"
        ' With ReadOnly, this keeps the grid display-only; membership changes go through
        ' FrSelectDiagnos.
        dvGroupItems.AllowNew = False
        dvGroupItems.AllowDelete = False
        Grd.DataSource = dvGroupItems
        Grd.SelectRow(0)

        Controls.Add(Grd)
        ' Child index 0 puts the new grid at the front, above BxGrid, so it is the one the user
        ' sees. The grid it replaces is disposed.
        Controls.SetChildIndex(Grd, 0)
        Grid1.Dispose()
        Grid1 = Grd
        Grd = Nothing
    End Sub


    Private Sub CmbDiagGroup_ValueChanged() Handles CmbDiagGroup.ValueChanged
        ' The grid is rebuilt before the buttons are set, so both reflect the new group.
        GridInit()
        CheckCmbValue()
    End Sub

    Private Sub BtClose_Click(sender As System.Object, e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Sub BtAdd_Click(sender As System.Object, e As System.EventArgs) Handles BtAdd.Click
        Dim FrSelect As New FrSelectDiagnos(CmbDiagGroup.Value, C_ADD)
        RF.RunModal(FrSelect)
        If FrSelect.DialogResult = System.Windows.Forms.DialogResult.OK Then
            GridInit()
        End If
    End Sub

    Private Sub BtDelete_Click(sender As System.Object, e As System.EventArgs) Handles BtDelete.Click
        Dim FrSelect As New FrSelectDiagnos(CmbDiagGroup.Value, C_DELETE)
        RF.RunModal(FrSelect)
        If FrSelect.DialogResult = System.Windows.Forms.DialogResult.OK Then
            GridInit()
        End If
    End Sub

    Private Sub BtEditGroup_Click(sender As System.Object, e As System.EventArgs) Handles BtEditGroup.Click
        Dim index As Integer
        ' Kept so the same group is selected again after the combo reloads.
        index = CmbDiagGroup.Value
        Dim f As New FrPatGroupEdit(index, 5)
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            CmbDiagGroup.ReloadData()
            CmbDiagGroup.Value = index
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        f.Dispose()
    End Sub

    Private Sub BtDeleteGroup_Click(sender As System.Object, e As System.EventArgs) Handles BtDeleteGroup.Click
        ' A group that still lists any diagnosis in the current grid cannot be deleted.
        If Grid1.RowCount > 0 Then
            MsgBox("Cannot delete " & CmbDiagGroup.Text & " Diagnose group, data in use.", CStl(MsgBoxStyle.Exclamation), "Delete Diagnose Group")
            Exit Sub
        End If

        Dim rez As Integer
        ' DefaultButton2 makes No the default answer.
        rez = MsgBox("Delete " & CmbDiagGroup.Text & " Diagnose Group?", CStl(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2), "Delete Diagnose Group")

        If rez = C_MB_YES Then
            WaitShow()
            DM.DiagGroup.DeleteRowById(CmbDiagGroup.Value)
            CmbDiagGroup.ReloadData()
            ' After deletion the combo returns to the no-group value 0.
            CmbDiagGroup.Value = 0
            WaitDelete()
        End If
    End Sub
End Class
