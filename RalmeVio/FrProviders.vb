''' <summary>
''' Lists physician records flagged as providers in a grid and lets the user add, edit, view,
''' delete, inspect usage of and print them. Construction runs the query into dvPhys, adds the grid
''' columns once and binds the view. After an edit dialog returns OK or a delete goes through,
''' ReLoadData runs the query again and rebinds the grid. One access right, "ENSETUP", sets the
''' caption of the edit button and whether add and delete are enabled. Each handler works on the
''' grid's selected id and treats only values above zero as a real row.
''' </summary>
Public Class FrProviders
    Inherits bsFormRf
    ''' <summary>
    ''' Holds the latest query result bound to the grid; each load replaces it, and it is cleared
    ''' when the window handle is destroyed.
    ''' </summary>
    Dim dvPhys As DataView
    Dim IsAddButton As Boolean = True
    Dim IsDeleteButton As Boolean = True
    Dim IsEditButton As Boolean = True

    Public Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    ''' <summary>
    ''' The wait cursor set here stays until the Shown handler resets it. Columns are only added
    ''' when the first load returns a view, so a failed load leaves the grid without columns.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        IsUseDataProviders = True
        If LoadData() Then GridInit()
        SetControls()
        WaitDelete()
    End Sub
    ''' <summary>
    ''' Selecting the first row gives the edit, delete, print and in-use actions a selected id
    ''' straight away, since they all need it to be above zero.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        GridProviders.Focus()
        If GridProviders.Rows.Count > 0 Then GridProviders.Rows(0).Selected = True
    End Sub
    ''' <summary>
    ''' Without the right, the edit button keeps opening the same dialog but is labelled View, and
    ''' add and delete are disabled.
    ''' </summary>
    Private Sub SetControls()
        If Not SC.GetRight("ENSETUP").CanAccess Then BtEdit.Text = "&View"
        BtAdd.Enabled = SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = SC.GetRight("ENSETUP").CanAccess
        If Not SC.GetRight("ENSETUP").CanAccess Then BtEdit.Text = "&View"
        BtDelete.Enabled = SC.GetRight("ENSETUP").CanAccess
        BtAdd.Enabled = SC.GetRight("ENSETUP").CanAccess
    End Sub
    ''' <summary>
    ''' The dialog gets the existing id; only an OK result reloads, so cancelling leaves the grid as
    ''' it was.
    ''' </summary>
    Public Sub EditItem()
        Dim i As Integer = GridProviders.GetSelectedId
        If i > 0 Then
            Dim [iF] As New FrProviderEdit(i)
            If [iF].ShowDialog = DialogResult.OK Then
                ReLoadData()
            End If
        End If
    End Sub
    Public Sub AddItem()
        ' Passing 0 opens the dialog for a new record rather than an existing one.
        Dim ifSB As New FrProviderEdit(0)
        If ifSB.ShowDialog() = DialogResult.OK Then ReLoadData()
        SetControls()
    End Sub
    Public Sub DeleteItem()
        Dim id As Integer = GridProviders.GetSelectedId
        ' Builds "Last, First" from the trimmed name fields for use in the messages below.
        Dim Scode As String = DM.GetDataFieldString("select concat(trim(lastname), ', ', trim(firstname)) as NAME from phys where id = " & id)

        If id > 0 Then
            ' A delete is refused if either PATIENT2 column reports the id, checked IDPHYSREF
            ' first and then IDPHYSPROV.
            If DM.IsIdInUse(id, "PATIENT2", "IDPHYSREF") Then
                MsgBox("Cannot delete " & Scode & " , data in use.", CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                Exit Sub
            ElseIf DM.IsIdInUse(id, "PATIENT2", "IDPHYSPROV") Then
                MsgBox("Cannot delete " & Scode & " , data in use.", CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                Exit Sub
            Else
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Delete Physician data: " & Scode & " ?", CStl(MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2), "Delete Physician") = C_MB_YES Then
                    DM.Phys.DeleteRowById(id)
                    ReLoadData()
                End If
            End If
        End If
        SetControls()
    End Sub

    Private Sub BtInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInUse.Click
        If GridProviders.GetSelectedId > 0 Then
            Dim id As Integer = GridProviders.GetSelectedId
            Dim Snam As String = DM.Phys.GetNameById(id)

            Me.Cursor = Cursors.WaitCursor
            DM.ShowDataInUse("PHYSPROV", id, Snam)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridProviders.DoubleClick
        If GridProviders.GetSelectedId > 0 Then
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

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If GridProviders.GetSelectedId > 0 Then
            Me.Cursor = Cursors.WaitCursor
            EditItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If GridProviders.GetSelectedId > 0 Then
            Me.Cursor = Cursors.WaitCursor
            DeleteItem()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridProviders.KeyPress
        ' Chr(13) is the Enter key; EditItem makes its own id check, so no row means nothing
        ' opens.
        If e.KeyChar = Chr(13) Then EditItem()
    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub
    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub
    ''' <summary>
    ''' A non-empty user filter is placed straight after FROM PHYS and followed by AND PROVIDER, so
    ''' it must supply its own WHERE clause; otherwise WHERE PROVIDER alone restricts the rows. Rows
    ''' are sorted by last name.
    ''' </summary>
    Private Function LoadData() As Boolean
        If SC.GetUserFilter.Trim.Length > 0 Then
            dvPhys = DM.GetData("SELECT id, trim(code) as code, trim(Firstname) as firstname, trim(lastname) as lastname FROM PHYS " & SC.GetUserFilter & " AND PROVIDER ORDER BY LASTNAME")
        Else
            dvPhys = DM.GetData("SELECT id, trim(code) as code, trim(Firstname) as firstname, trim(lastname) as lastname FROM PHYS WHERE PROVIDER ORDER BY LASTNAME")
        End If
        ' Returns False when the query yields Nothing, which also skips SetControls.
        If dvPhys Is Nothing Then
            Return False
        Else
            SetControls()
            Return True
        End If
    End Function

    Private Sub GridInit()
        GridProviders.AddColumnId("ID")
        GridProviders.AddColumnText("CODE", "Code", 65)
        GridProviders.AddColumnText("FIRSTNAME", "First Name")
        ' The code column is 65 wide and the last name column 250; the first name column takes the
        ' default width.
        GridProviders.AddColumnText("LASTNAME", "Last Name", 250)

        GridProviders.DataSource = dvPhys
    End Sub

    Public Overrides Sub ReLoadData()
        LoadData()
        ' Rebinding is needed because LoadData replaces dvPhys with a new view; if the query
        ' yields Nothing the grid is bound to Nothing.
        GridProviders.DataSource = dvPhys
    End Sub
    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        Try
            dvPhys = Nothing
        Catch ex As Exception
        Finally
            ' The Finally block makes sure the form is passed to RF.Close even if clearing the
            ' view throws.
            RF.Close(Me)
        End Try
    End Sub


    Private Sub BtPrint_Click(sender As Object, e As EventArgs) Handles BtPrint.Click
        If GridProviders.GetSelectedId > 0 Then

            Dim id As Integer = GridProviders.GetSelectedId
            Dim SCode As String = DM.Phys.GetCodeById(id)
            Dim S1 As String = DM.Phys.GetFieldStringById(id, "FIRSTNAME").Trim
            Dim S2 As String = DM.Phys.GetFieldStringById(id, "LASTNAME").Trim

            ' The printer check runs before the wait display is shown, so with no printers nothing
            ' appears.
            If Not IsInstalledPrinters() Then Exit Sub
            WaitShow()


            Dim o As New RptProviders

            ' The last name is passed before the first name.
            o.Params.Providers.AddProvider(id, SCode, S2, S1)

            ' The report only runs when SaveData returns True.
            If o.SaveData Then
                o.RunReport()
                Cursor = Cursors.Default
            End If
        End If


    End Sub
End Class
