''' <summary>
''' Lists facility records in a single-select grid and routes add, edit, view, delete and in-use
''' requests for them. Construction loads the data view, builds the grid columns and applies the
''' ENSETUP access right, and the wait cursor set there is cleared once the form is shown. Add and
''' edit open FrFacilityEdit through Main.RF in new or edit mode. Delete runs in this form and
''' refreshes the grid through ReLoadData. When its handle is destroyed, the form reports its close
''' to Main.RF.
''' </summary>
Public Class FrFacility
    Inherits bsFormRf

    ''' <summary>
    ''' Replaced with a new view by each LoadData call, so the grid must be rebound to it
    ''' afterwards.
    ''' </summary>
    Dim dvFacility As DataView
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub

    Private Sub FormNew()

        Me.Cursor = Cursors.WaitCursor

        Text = "Facility Data"
        IsUseDataFacility = True
        ' Columns are built only when the query returned a view; SetControls and RePos run either
        ' way.
        If LoadData() Then GridInit()

        SetControls()

        RePos()
        Main.WaitDelete()

    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Runs after construction, so it also ends the wait cursor started in FormNew.
        If GridFacility.Rows.Count > 0 Then GridFacility.Rows(0).Selected = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub SetControls()

        ' Users without ENSETUP access can still open the edit form, but the button reads View,
        ' and add and delete are disabled.
        If Main.SC.GetRight("ENSETUP").CanAccess = False Then BtEdit.Text = "&View"
        BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess


    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Sub BtInUse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtInUse.Click

        Dim Id As Integer
        Dim CId As String

        If GridFacility.IsSomeSelected Then
            Id = GridFacility.GetSelectedId()
            ' The facility name is passed with the id so the in-use listing can show it.
            CId = Main.DM.Facility.GetFieldStringById(Id, "FACILITY")

            Me.Cursor = Cursors.WaitCursor
            Main.DM.ShowDataInUse("FACILITY", Id, CId)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Me.Cursor = Cursors.WaitCursor
        AddItem()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If GridFacility.IsSomeSelected Then
            Me.Cursor = Cursors.WaitCursor
            EditItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If GridFacility.IsSomeSelected Then
            Me.Cursor = Cursors.WaitCursor
            DeleteItem()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridFacility.DoubleClick

        If GridFacility.IsSomeSelected Then
            Me.Cursor = Cursors.WaitCursor
            EditItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridFacility.KeyPress
        If e.KeyChar = Chr(13) Then
            ' EditItem ignores the key when the selected id is not positive.
            EditItem()
        End If
    End Sub

    Public Overrides Sub ReLoadData()
        LoadData()
        ' LoadData builds a new DataView, so the grid is rebound here; the existing columns are
        ' kept.
        GridFacility.DataSource = dvFacility
    End Sub

    Public Sub EditItem()
        Dim Id As Integer
        Dim Fm As FrFacilityEdit
        Id = GridFacility.GetSelectedId
        If Id > 0 Then
            ' C_EDIT with a positive id tells FrFacilityEdit to load that record; AddItem passes
            ' C_NEW with id 0 instead.
            Fm = New FrFacilityEdit(C_EDIT, Id)
            Main.RF.Run(Fm)

        End If
    End Sub

    Public Sub AddItem()
        Dim Fm As FrFacilityEdit

        Fm = New FrFacilityEdit(C_NEW, 0)
        Main.RF.Run(Fm)
    End Sub

    Public Sub DeleteItem()
        Dim Id As Integer
        Dim Cid As String

        Id = GridFacility.GetSelectedId
        Cid = Main.DM.Facility.GetFieldStringById(Id, "FACILITY").Trim
        Me.Cursor = Cursors.WaitCursor


        If Id > 0 Then
            ' A facility referenced by any CLAIMS.IDFACILITY row cannot be deleted.
            If Main.DM.IsIdInUse(Id, "CLAIMS", "IDFACILITY") Then
                MsgBox("Cannot delete " & Cid & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Facility")
                Exit Sub
            Else
                ' DefaultButton2 makes No the default, so pressing Enter cancels the delete.
                If MsgBox("Delete Facility " & Cid & " ?", Main.CStl(MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2), "Delete Facility") = MsgBoxResult.Yes Then
                    Main.DM.Facility.DeleteRowById(Id)
                    ReLoadData()
                End If
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Public Function LoadData() As Boolean
        dvFacility = Nothing
        ' The LEFT JOIN keeps facilities with no service place; their _SERVPLNAME is null. The
        ' alias supplies the Place of Service column.
        dvFacility = Main.DM.GetData("SELECT f.*, trim(SP.name) as _SERVPLNAME FROM FACILITY F LEFT JOIN SERVPL SP ON SP.ID = F.IDSERVPL ORDER BY FACILITY")


        ' A Nothing result makes FormNew skip GridInit.
        If dvFacility Is Nothing Then Return False Else Return True

    End Function

    Public Sub GridInit()
        GridFacility.MultiSelect = False 'เลือกได้แถวเดียว

        ' Each column key must match a field name from the LoadData query.
        GridFacility.AddColumnId("ID")
        GridFacility.AddColumnText("CODE", "Code", 50)
        GridFacility.AddColumnText("FACILITY", "Facility")
        GridFacility.AddColumnText("STATENO", "State No.", 70)
        GridFacility.AddColumnText("LOCATIONNO", "Location No.", 100)
        GridFacility.AddColumnText("COMMERCID", "Commercial No.", 110)
        GridFacility.AddColumnText("_SERVPLNAME", "Place of Service", 120)

        GridFacility.DataSource = dvFacility

    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Main.RF.Close(Me)
    End Sub

End Class
