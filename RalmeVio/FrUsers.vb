''' <summary>
''' Lists users and their rights in a grid and lets them be added, edited and deleted. LoadData
''' fetches a users DataView from DM.Users sorted by login, and GridInit defines the columns and
''' binds that view. Add and edit both open FrUserEdit modally. On OK, ReLoadData fetches a new view
''' and puts the selection back at the old row position. Deletion asks for confirmation, removes the
''' row by id and then sets the security customization flag. When the handle is destroyed, the grid
''' is unbound and the view's table is emptied.
''' </summary>
Public Class FrUsers
    Inherits bsFormRf
#Region "   Variables"
    ''' <summary>
    ''' Shared by the grid binding, the license count in BtAdd_Click and the name lookup in
    ''' DeleteItem, and replaced on every reload.
    ''' </summary>
    Private dvUsers As DataView
    Private IsGridFilled As Boolean = False

    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
#End Region

#Region "   Inherited stuff (don't touch)"
    Private IsEditButton As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub
#End Region

#Region "   Form Code"
    Private Sub FormNew()        'Form Constructor
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        Me.Text = "Users Info and Rights"
        ' GridInit binds dvUsers, so it must come after LoadData, which returns True and so lets
        ' it always run.
        If LoadData() Then GridInit()
        WaitDelete()
        Me.ResumeLayout(False)
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The wait cursor set in FormNew stays until the form is first shown.
        Me.Cursor = Cursors.Default
        Grid1.Focus()
        Grid1.SelectGridRow(0)
    End Sub

    'Form Events
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.IsSomeSelected Then
            Me.Cursor = Cursors.WaitCursor
            EditItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Me.Cursor = Cursors.WaitCursor
        Dim nAllowedUsers As Integer
        Dim nCurrentUsers As Integer
        nAllowedUsers = RalmeVio.Main.LC_AllowedUsers
        nCurrentUsers = dvUsers.Count
        ' With 5 allowed users and 5 rows in the view, 5 > 5 is false, so the message appears
        ' unless IsDev is set.
        If (nAllowedUsers > nCurrentUsers) Or (IsDev) Then
            AddItem()
        Else
            RalmeVio.Main.Msg(String.Format("You cannot add more users. Your license allows you only to add {0} users.", nAllowedUsers))
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Grid1.IsSomeSelected Then
            Me.Cursor = Cursors.WaitCursor
            EditItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Grid1.IsSomeSelected Then
            Me.Cursor = Cursors.WaitCursor
            DeleteItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' EditItem itself ignores ids of zero or below, so Enter with nothing usable selected does
        ' nothing.
        If e.KeyChar = ChrW(Keys.Return) Then EditItem()
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

#End Region

#Region "   Functions"
    ''' <summary>
    ''' The row index is taken before rebinding so the same position is reselected; a changed row
    ''' order can put a different user there.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        Dim nIndex As Integer
        nIndex = Grid1.GetCurrentRowIndex()
        dvUsers = DM.Users.GetDataView()
        ' A new view does not carry the old sort, so it is applied again.
        dvUsers.Sort = "[LOGINID]"
        Grid1.DataSource = dvUsers
        Grid1.SelectGridRow(nIndex)
    End Sub

    Private Function LoadData() As Boolean
        dvUsers = DM.Users.GetDataView()
        dvUsers.Sort = "[LOGINID]"
        Return True
    End Function

    Private Sub GridInit()
        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("LASTNAME", "Last Name")
        Grid1.AddColumnText("FIRSTNAME", "First Name", 120)
        Grid1.AddColumnText("LOGINID", "Login", 80)
        Grid1.AddColumnCheck("ENSUPER", "Super", 50)
        Grid1.AddColumnCheck("ENCLAIM", "Claims", 50)
        Grid1.AddColumnCheck("ENSCH", "Schedule", 70)
        Grid1.AddColumnCheck("ENPATIENT", "Patient", 50)
        Grid1.AddColumnCheck("ENPAYNADJ", "Pay & Adj", 80)
        Grid1.AddColumnCheck("ENSETUP", "Setup", 50)
        Grid1.AddColumnCheck("ENREPORT", "Reports", 50)

        Grid1.DataSource = dvUsers
        IsGridFilled = True
    End Sub

    Public Sub EditItem()
        Dim nId As Integer
        ' Only positive ids open the editor, and the grid is reloaded only when the dialog returns
        ' OK.
        nId = Grid1.GetSelectedId
        If nId > 0 Then
            Dim frEditUser As FrUserEdit
            frEditUser = New FrUserEdit(nId)

            If frEditUser.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ReLoadData()
            End If
        End If
    End Sub

    Public Sub AddItem()
        Dim frEditUser As FrUserEdit
        ' Passes 0 where EditItem passes an existing id, opening the same editor for a new user.
        frEditUser = New FrUserEdit(0)
        If frEditUser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReLoadData()
        End If
    End Sub

    Public Sub DeleteItem()
        Dim nId As Integer
        Dim sName As String
        nId = Grid1.GetSelectedId()
        ' Indexes the view by the grid's current row, which relies on the grid being bound
        ' directly to dvUsers in the same order.
        sName = dvUsers(Grid1.CurrentRow.Index)("LASTNAME").ToString.Trim
        If nId > 0 Then
            ' Deletes only when the answer equals C_MB_YES.
            If MsgBox("Delete user: " & sName & " ?", CStl(292), "Delete User") = C_MB_YES Then
                DM.Users.DeleteRowById(nId)
                ' The deletion is not undone if the flag update fails; the user is warned and the
                ' grid still reloads.
                If Not SamplePracticeGuard.MarkSecurityCustomized Then
                    MsgBox("User was deleted, but the security customization flag could not be updated. Please contact support before relying on automatic evaluation login.", MsgBoxStyle.Exclamation, C_MED)
                End If
                ReLoadData()
            End If
        End If
    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Unbinding first keeps the grid from reacting while the underlying table is emptied and
        ' the view disposed.
        Grid1.DataSource = Nothing
        dvUsers.Table.Clear()
        dvUsers.Dispose()
        dvUsers = Nothing
    End Sub
#End Region

End Class
