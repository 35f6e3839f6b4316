''' <summary>
''' Lists fee records with their provider codes in Grid1 and lets the user add, edit or delete them.
''' Construction runs FormNew, which sets the buttons from the ENSETUP right and the
''' LC_AnesthesiaMinutes flag, then loads and configures the grid. Add and edit open FrFeeEdit and
''' reload only when it returns OK, and delete reloads after a Yes confirmation. On handle
''' destruction the grid is unbound and the form is passed to Main.RF.Close.
''' </summary>
Public Class FrFee

    Public IdCur As Int32 = 0
    Private dvFee As DataView
    Private IsGridFilled As Boolean = False
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True

    Public Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows Forms.
        InitializeComponent()

        FormNew()


        ' Добавьте все инициализирующие действия после вызова InitializeComponent().

    End Sub

    Private Sub FormNew()

        Cursor = Cursors.WaitCursor

        IsUseDataFacility = True

        ' Without ENSETUP access, Edit stays usable but is relabelled View, while Add and Delete
        ' are disabled below.
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then
            BtEdit.Text = "&View"
        End If

        BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess

        If LoadData() Then
            GridInit()
        End If

        ' SetControls runs after the rights checks, so it can only disable Add and Delete further,
        ' never re-enable them.
        SetControls()

        Main.WaitDelete()
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' The wait cursor set in FormNew stays until the form is first shown.
        Cursor = Cursors.Default

        Grid1.Focus()
        Grid1.SelectGridRow(0)
    End Sub

    Private Sub SetControls()
        ' When this flag is False, Add and Delete are disabled even for users with ENSETUP access.
        If Not Main.LC_AnesthesiaMinutes Then
            BtAdd.Enabled = False
            BtDelete.Enabled = False
        End If

    End Sub

    Private Sub Grid1_DoubleClick(sender As Object, e As EventArgs) Handles Grid1.DoubleClick
        If Grid1.IsSomeSelected Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default

    End Sub

    Private Sub BtEdit_Click(sender As Object, e As EventArgs) Handles BtEdit.Click

        If Grid1.IsSomeSelected Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtDelete_Click(sender As Object, e As EventArgs) Handles BtDelete.Click

        If Grid1.IsSomeSelected Then
            Cursor = Cursors.WaitCursor
            DeleteItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Grid1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Grid1.KeyPress

        ' Enter (character 13) opens the editor without the selection check used by the buttons,
        ' relying on EditItem's Id check instead.
        If e.KeyChar = Chr(13) Then
            EditItem()
        End If

    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        Close()
    End Sub


    Private Function LoadData() As Boolean

        ' The LEFT JOIN keeps fees that have no matching provider, and for those rows _PROVNAME is
        ' null.
        dvFee = Main.DM.GetData("SELECT F.*, P.CODE AS _PROVNAME FROM FEE F LEFT JOIN PHYS P ON P.ID = F.IDPROVIDER ORDER BY NAME")
        ' Returning False makes FormNew skip GridInit, so no columns are defined.
        If dvFee Is Nothing Then Return False

        Return True

    End Function

    Private Sub GridInit()

        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("_PROVNAME", "Provider", 100)
        Grid1.AddColumnText("NAME", "Description")

        Grid1.DataSource = dvFee

        IsGridFilled = True

    End Sub

    Public Sub EditItem()

        Dim IdFee As Int32 = Grid1.GetSelectedId()
        ' A non-positive Id means there is no usable row; 0 is also the value AddItem passes to
        ' FrFeeEdit for a new fee.
        If IdFee <= 0 Then Return

        Dim Ed As New FrFeeEdit(IdFee)

        If Ed.ShowDialog = Windows.Forms.DialogResult.OK Then
            ReLoadData()
        End If

        Ed.Dispose()

    End Sub

    Public Overrides Sub ReLoadData()
        Dim RowIndex As Int32 = 0

        ' The row position is kept by index, not by Id, so if row 3 was current, row 3 is
        ' reselected even when re-sorting by NAME moves the edited fee elsewhere.
        RowIndex = Grid1.GetCurrentRowIndex()

        LoadData()

        Grid1.DataSource = dvFee

        Grid1.SelectGridRow(RowIndex)
    End Sub

    Public Sub AddItem()
        Dim Ed As New FrFeeEdit(0)

        If Ed.ShowDialog = Windows.Forms.DialogResult.OK Then
            ReLoadData()
        End If

        Ed.Dispose()

    End Sub
    Public Sub DeleteItem()
        Dim IdFee As Int32 = Grid1.GetSelectedId()
        Dim sName As String = Main.DM.Fee.GetNameById(IdFee)

        If IdFee <= 0 Then Return

        ' The fee is removed only on a Yes answer, and the list is then reloaded.
        If MsgBox("Delete Fee: " & sName & " ?", Main.CStl(292), "Delete Fee") = Main.C_MB_YES Then
            Main.DM.Fee.DeleteRowById(IdFee)
            ReLoadData()
        End If


    End Sub
    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' The DataView is detached from the grid before Main.RF is told this form is closing.
        Grid1.DataSource = Nothing
        Main.RF.Close(Me)
    End Sub

End Class
