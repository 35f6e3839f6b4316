' Shows the patient pay groups in a grid sorted by code and handles adding, editing, deleting and
' in-use lookups for them. Edit, delete and in-use all read ID and CODE from the DataView at the
' grid's current row index, so the grid must show rows in the view's order. Add and edit open a
' modal FrPatientPayGroupEdit, and delete runs SQL directly. After a dialog returns OK or a delete
' runs, ReLoadData fetches a fresh view and rebinds it. RePos lays out the bottom button row
' according to the button flags.
Imports System.Windows.Forms
Public Class FrPatientPayGroup

	Inherits bsFormRf

	''' <summary>
	''' Replaced with a new view on every LoadData, so the grid must be rebound after each reload,
	''' as ReLoadData does.
	''' </summary>
	Private dvPatPayGroup As DataView
	''' <summary>
	''' Set once GridInit has added the columns and bound the view.
	''' </summary>
	Private IsGridFilled As Boolean = False
	''' <summary>
	''' Each button flag, when True, makes RePos place that button in the bottom row. When False,
	''' the button is hidden and disabled.
	''' </summary>
	Private IsAddButton As Boolean = True
	Private IsDeleteButton As Boolean = True
	Private IsEditButton As Boolean = True
	Public Sub New()

		MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
		FormNew()

		'Add any initialization after the InitializeComponent() call
	End Sub

	''' <summary>
	''' The wait cursor set here is reset in FormShown. Columns are added only when LoadData returns
	''' a view.
	''' </summary>
	Private Sub FormNew()

		Me.Cursor = Cursors.WaitCursor
        SetSize(550, 380, 485, 138)

		PcUgol.Image = Main.IC.Ugol

        ' Assign random position
		Left += Main.GetRandPos()
		Top += Main.GetRandPos()

		If LoadData() Then
			GridInit()
		End If

		SetControls()

		Main.WaitDelete()

	End Sub

	''' <summary>
	''' Focusing the grid lets Enter edit the current row straight away.
	''' </summary>
	Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Me.Cursor = Cursors.Default
        Grid1.Focus()

    End Sub

    Private Sub SetControls()

    End Sub

    Private Sub BtInUse_Click(sender As Object, e As EventArgs) Handles BtInUse.Click

        ' With an empty view there is no current row to read ID and CODE from.
        If dvPatPayGroup.Count = 0 Then
            Return
        End If

        ' The table name PATPAYGRP, the row ID and the row code are passed together so the data
        ' manager can show where this group is used.
        Dim lccurId As Integer = dvPatPayGroup.Item(Grid1.CurrentRow.Index)("ID").ToString()
        Dim lcTbCode As String = dvPatPayGroup.Item(Grid1.CurrentRow.Index)("CODE").ToString()

        Me.Cursor = Cursors.WaitCursor

        Main.DM.ShowDataInUse("PATPAYGRP", lccurId, lcTbCode)

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Sub Grid1_DoubleClick(sender As Object, e As EventArgs) Handles Grid1.DoubleClick
        If dvPatPayGroup.Count = 0 Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        EditItem()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click

        Me.Cursor = Cursors.WaitCursor
        AddItem()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtEdit_Click(sender As Object, e As EventArgs) Handles BtEdit.Click

        If dvPatPayGroup.Count = 0 Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        EditItem()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtDelete_Click(sender As Object, e As EventArgs) Handles BtDelete.Click
        If dvPatPayGroup.Count = 0 Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        DeleteItem()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Grid1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress

        ' There is no count check here because EditItem does its own.
        If e.KeyChar = ChrW(Keys.Enter) Then
            EditItem()
        End If

    End Sub

    ''' <summary>
    ''' Rows with an ID of zero or less are skipped. The list is reloaded only when the dialog
    ''' returns OK, so Cancel leaves the view untouched. A form shown with ShowDialog is not
    ''' disposed on close, so it is disposed explicitly.
    ''' </summary>
    Public Sub EditItem()

        If dvPatPayGroup.Count <= 0 Then
            Return
        End If

        Dim lccurId As Integer = dvPatPayGroup.Item(Grid1.CurrentRow.Index)("ID").ToString()
        If lccurId <= 0 Then
            Return
        End If

        Dim FrItem As FrPatientPayGroupEdit = New FrPatientPayGroupEdit(lccurId)
        If FrItem.ShowDialog() = DialogResult.OK Then ReLoadData()
        FrItem.Dispose()
        FrItem = Nothing

    End Sub

    Public Sub AddItem()

        ' Passing ID 0 puts the edit form into new-group mode.
        Dim FrItem As FrPatientPayGroupEdit = New FrPatientPayGroupEdit(0)
        If FrItem.ShowDialog() = DialogResult.OK Then ReLoadData()
        FrItem.Dispose()
        FrItem = Nothing

    End Sub

    Public Sub DeleteItem()

        If dvPatPayGroup.Count <= 0 Then
            Return
        End If

        Dim lccurId As Integer = dvPatPayGroup.Item(Grid1.CurrentRow.Index)("ID").ToString()
        Dim lcTbCode As String = dvPatPayGroup.Item(Grid1.CurrentRow.Index)("CODE").ToString()
        If lccurId <= 0 Then
            Return
        End If

        ' The delete is refused when IsIdInUse reports that this ID appears in
        ' PATIENT2.IDPAYGROUP.
        If Main.DM.IsIdInUse(lccurId, "PATIENT2", "IDPAYGROUP") Then
            MsgBox("Cannot delete " & lcTbCode & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Group")
            Return
        End If

        ' DefaultButton2 makes No the default, so pressing Enter at the prompt does not delete.
        If MsgBox("Delete Group " & lcTbCode & " ?", Main.CStl(MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2), "Delete Group") <> MsgBoxResult.Yes Then
            Return
        End If

        Main.DM.Execute("DELETE FROM PATPAYGRP WHERE ID = " & lccurId)
        ' The row index is kept across the reload. For example, deleting C from A,B,C,D,E at index
        ' 2 leaves D selected at index 2.
        ReLoadData()

    End Sub

    ''' <summary>
    ''' Reads the groups again and rebinds the grid, keeping the row position (not the group).
    ''' </summary>
    Public Overrides Sub ReLoadData()
        Dim nIdx As Integer = Grid1.GetCurrentRowIndex
        LoadData()
        Grid1.DataSource = dvPatPayGroup
        Grid1.SelectGridRow(nIdx)
    End Sub

    ''' <summary>
    ''' Returns False when the data manager gives no view. Brackets around CODE keep the sort
    ''' expression valid as a column reference.
    ''' </summary>
    Private Function LoadData() As Boolean

        dvPatPayGroup = Main.DM.PatPayGroups.GetDataView
        If dvPatPayGroup Is Nothing Then
            Return False
        End If

        dvPatPayGroup.Sort = "[CODE]"

        Return True

    End Function

    ''' <summary>
    ''' Runs once from FormNew. ReLoadData only rebinds, so columns are never added twice.
    ''' </summary>
    Private Sub GridInit()

        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("CODE", "Code", 70)
        Grid1.AddColumnText("NAME", "Description")

        Grid1.DataSource = dvPatPayGroup

        IsGridFilled = True

    End Sub

    Private Sub Form_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub

    ''' <summary>
    ''' Buttons are packed from the left, each 5 px after the previous one, and skipped buttons take
    ''' no space. For example, with Edit, Add and Delete each 75 wide, they sit at 5, 85 and 165,
    ''' and BtInUse at 245. BtClose is right-aligned.
    ''' </summary>
    Public Overrides Sub RePos()

        SuspendLayout()

        ' Puts the button row 3 px above the bottom edge.
        Dim lcTp As Integer = ClientSize.Height - BtClose.Height - 3
        Dim delta As Integer = 5

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        If IsEditButton Then
            BtEdit.Left = delta
            BtEdit.Top = lcTp
            delta += (BtEdit.Width + 5)
        Else
            BtEdit.Visible = False
            BtEdit.Enabled = False
        End If

        If IsAddButton Then
            BtAdd.Left = delta
            BtAdd.Top = lcTp
            delta += (BtAdd.Width + 5)
        Else
            BtAdd.Visible = False
            BtAdd.Enabled = False
        End If

        If IsDeleteButton Then
            BtDelete.Left = delta
            BtDelete.Top = lcTp
            delta += (BtDelete.Width + 5)
        Else
            BtDelete.Visible = False
            BtDelete.Enabled = False
        End If

        BtInUse.Left = delta
        BtInUse.Top = lcTp

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = lcTp

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' Leaves the button height plus 11 px under the box: a 5 px top margin and the gap above
        ' the buttons.
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        ' The grid is 10 px smaller than its box in each dimension.
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        ' Passing False applies the new positions without forcing an immediate layout pass.
        ResumeLayout(False)
    End Sub

    Private Sub FormHandleDestroyed(sender As Object, e As System.EventArgs) Handles MyBase.HandleDestroyed

        ' The grid is unbound before the view reference is dropped.
        Grid1.DataSource = Nothing
        dvPatPayGroup = Nothing

        ' Remove from collection Rf
        Main.RF.Close(Me)

    End Sub

End Class
