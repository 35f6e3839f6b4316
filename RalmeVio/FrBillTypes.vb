' Lists bill types from DM.BillTypes in a grid sorted by code and lets the user add, edit, delete
' or check where one is in use. Add and edit open FrBillTypesEdit as a modal dialog, and only an
' OK result triggers ReLoadData. ReLoadData fetches a fresh DataView into dvBilltypes, rebinds the
' grid and reselects the row index that was current before. Grid columns are defined once in the
' constructor, and only when the first load returns a view.
Option Explicit On
Option Strict On
Public Class FrBillTypes

    ''' <summary>
    ''' Filled by LoadData and replaced on every reload; GridInit and ReLoadData bind the grid to
    ''' whichever view it currently holds.
    ''' </summary>
    Dim dvBilltypes As DataView


    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.FormNew()
    End Sub

    Private Sub FormNew()

        ' If no view comes back, GridInit is skipped and the grid is left with no columns or data
        ' source; WaitDelete still runs either way.
        If LoadData() Then
            GridInit()
        End If
        WaitDelete()
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        Cursor = Cursors.Default
        Grid1.Focus()
        ' Selecting row 0 once the form is visible lets Enter and the edit and delete buttons act
        ' without a click first.
        Grid1.SelectGridRow(0)

    End Sub


    Private Function LoadData() As Boolean
        dvBilltypes = DM.BillTypes.GetDataView()
        If dvBilltypes Is Nothing Then Return False
        ' Sorting on CODE sets the grid order, so row indexes follow code order rather than ID
        ' order.
        dvBilltypes.Sort = "[CODE]"
        Return True
    End Function

    Private Sub GridInit()

        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("CODE", "Code", 60)
        Grid1.AddColumnText("NAME", "Description")

        Grid1.DataSource = dvBilltypes
    End Sub

    Public Sub EditItem()
        Dim tSelected As Integer
        tSelected = Grid1.GetSelectedId()
        ' An ID of 0 or less is treated as no selection, so no dialog opens.
        If tSelected > 0 Then
            Dim f As New FrBillTypesEdit(tSelected)
            Dim ss As System.Windows.Forms.DialogResult
            ss = f.ShowDialog()
            ' Cancel leaves the grid as it was. The dialog is disposed explicitly because a form
            ' shown with ShowDialog is not disposed when it closes.
            If ss = Windows.Forms.DialogResult.OK Then
                ReLoadData()
            End If
            f.Dispose()
        End If

    End Sub

    Public Sub AddItem()
        Dim f As New FrBillTypesEdit()
        Dim ss As System.Windows.Forms.DialogResult
        ss = f.ShowDialog()
        If ss = Windows.Forms.DialogResult.OK Then
            ReLoadData()
        End If
        f.Dispose()

    End Sub

    Public Sub DeleteItem()
        Dim tSelected As Integer
        tSelected = Grid1.GetSelectedId()
        Dim tName As String = ""
        tName = DM.BillTypes.GetNameById(tSelected).Trim
        If (tSelected > 0) Then
            ' The row is deleted and the grid reloaded only when the user answers yes.
            If MsgBox("Delete Billing type " & tName & " ?", CStl(292), "Delete Billing Type") = C_MB_YES Then
                DM.BillTypes.DeleteRowById(tSelected)
                ReLoadData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reload Data
    ''' </summary>

    Public Overrides Sub ReLoadData()

        Dim Crow As Integer = 0
        ' The index, not the ID, is kept, so after a delete the same position is selected again.
        ' For example, deleting row 3 leaves the bill type that was row 4 selected at index 3.
        Crow = Grid1.GetCurrentRowIndex()
        LoadData()
        Grid1.DataSource = dvBilltypes
        Grid1.SelectGridRow(Crow)

    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Grid1.IsSomeSelected() Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Grid1.IsSomeSelected() Then
            Cursor = Cursors.WaitCursor
            DeleteItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInUse.Click
        If Grid1.IsSomeSelected() Then
            Dim TmpId As Integer = Grid1.GetSelectedId()
            Dim TmpName As String = DM.BillTypes.GetNameById(TmpId)
            Dim TmpCod As String = DM.BillTypes.GetCodeById(TmpId)
            Cursor = Cursors.WaitCursor
            ' The table name, ID and code are passed so the usage view can look up records that
            ' reference this bill type.
            DM.ShowDataInUse("BILLTYPES", TmpId, TmpCod)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress

        Select Case e.KeyChar
            ' Enter opens the editor without the IsSomeSelected check used by the buttons;
            ' EditItem's ID > 0 test stands in for it.
            Case Chr(13)
                EditItem()
            Case Else
        End Select

    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.IsSomeSelected() Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape closes the form from any focused control; every other key goes to the base
        ' handling.
        If keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

End Class
