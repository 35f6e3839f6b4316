''' <summary>
''' Shows one of several lookup tables in a grid, chosen in the CmType combo box by a text id such
''' as "STATES" or "ZIPCODES". GridInit builds the grid columns for that id and binds it to a sorted
''' DataView taken from the matching DM table. SetControls then turns the edit, add and delete
''' buttons on for six ids and off for the others. Edit, add and delete open FrZipCodeEdit for zip
''' codes and FrTypesEdit for the rest, or delete the row through DM. After any change CurTabName is
''' cleared so that GridInit rebuilds the grid instead of skipping it.
''' </summary>
Public Class FrTypes
    Inherits bsFormRf

    Private TypesList As New DataTable
    Private dvTypes As DataView
    ''' <summary>
    ''' Text id of the table now bound to the grid; GridInit compares against it to skip a rebuild,
    ''' and setting it to "" forces one.
    ''' </summary>
    Private CurTabName As String
    Private IsGridFilled As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub
    ' -------------------------------------------------------------
    Private Sub FormNew()
        Me.Cursor = Cursors.Default
        Me.Text = "Other Types"
        ' "?" matches no id in the combo box, so the first GridInit call always builds the grid.
        CurTabName = "?"
        ' LoadData returns True in every case, so GridInit always runs here, after the combo box
        ' has been filled and a row selected.
        If LoadData() Then
            GridInit()
        End If
        SetControls()
        WaitDelete()
    End Sub
    ' -----------------------------------------------------------
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        CmType.Focus()
    End Sub
    ' -------------------------------------------------------------
    Private Sub SetControls()
        ' The six ids that enable the buttons here are the same six EditItem accepts. An id not
        ' listed falls to Case Else, which leaves the buttons as they were.
        Select Case CmType.TextId
            Case "PAYTYPE"
                BtEdit.Enabled = True
                BtAdd.Enabled = True
                BtDelete.Enabled = True
            Case "CLACON"
                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False
            Case "EMPLSTAT"
                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False
            Case "INSIDTPS"
                BtEdit.Enabled = True
                BtAdd.Enabled = True
                BtDelete.Enabled = True
            Case "INSTYPE"
                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False
            Case "MARITAL"
                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False
            Case "PATINS"
                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False
            Case "PROVNPI"
                BtEdit.Enabled = True
                BtAdd.Enabled = True
                BtDelete.Enabled = True
            Case "SERVPL"
                BtEdit.Enabled = True
                BtAdd.Enabled = True
                BtDelete.Enabled = True
            Case "SERVTP"
                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False
            Case "STATES"
                BtEdit.Enabled = True
                BtAdd.Enabled = True
                BtDelete.Enabled = True
            Case "ZIPCODES"
                BtEdit.Enabled = True
                BtAdd.Enabled = True
                BtDelete.Enabled = True
            Case Else
                ms("Unk:" & CmType.TextId)
        End Select
    End Sub
    ' -------------------------------------------------------------
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub
    ' -------------------------------------------------------------
    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        EditItem()
    End Sub
    ' -------------------------------------------------------------
    Private Sub EditItem()
        Dim wId As Integer
        ' Double-click and Enter reach this method even when the buttons are disabled, so this
        ' check repeats the six editable ids from SetControls and leaves read-only tables alone.
        If CmType.TextId <> "PAYTYPE" And CmType.TextId <> "PROVNPI" And
           CmType.TextId <> "SERVPL" And CmType.TextId <> "INSIDTPS" And
           CmType.TextId <> "STATES" And CmType.TextId <> "ZIPCODES" Then Exit Sub
        Dim wType As String = CmType.TextId
        wId = GridData.GetSelectedId
        ' A selected id of zero or less is treated as no row, and the method stops without opening
        ' a dialog.
        If wId <= 0 Then Exit Sub

        Select Case wType
            Case "ZIPCODES"
                Dim frm As New FrZipCodeEdit(wId)
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The type did not change, so without clearing CurTabName, GridInit would
                    ' return early and keep the old binding after the edit.
                    CurTabName = ""
                    GridInit()
                    SetControls()
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here whether the result was OK or not.
                frm.Dispose()
                Return
            Case Else
                Dim frm As New FrTypesEdit(wId, wType)
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurTabName = ""
                    GridInit()
                    SetControls()
                End If
                frm.Dispose()
        End Select
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        ' Unlike EditItem, there is no check on the type here; only the disabled button keeps
        ' read-only tables from reaching FrTypesEdit with id 0.
        Dim wType As String = CmType.TextId
        Select Case wType
            Case "ZIPCODES"
                Dim frm As New FrZipCodeEdit(0)
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurTabName = ""
                    GridInit()
                    SetControls()
                End If
                frm.Dispose()
            Case Else
                Dim frm As New FrTypesEdit(0, wType)
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurTabName = ""
                    GridInit()
                    SetControls()
                End If
                frm.Dispose()
        End Select
    End Sub
    ' -------------------------------------------------------------
    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click       'Delete ----------------------------
        Dim wId As Integer
        Dim CoDeCode As String = ""
        wId = GridData.GetSelectedId
        If wId <= 0 Then Exit Sub
        ' DefaultButton2 makes "No" the default, so pressing Enter in the prompt does not delete.
        If MsgBox(CS_DELETE & "Code: " & CoDeCode & " ?", CStl(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2),
                          CS_DELETE & "Type") <> C_MB_YES Then Exit Sub

        ' Only the six editable ids have a delete call; for any other id nothing is deleted, but
        ' the grid is still rebuilt below.
        Select Case CmType.TextId
            Case "STATES"
                DM.States.DeleteRowById(wId)
            Case "INSIDTPS"
                DM.InsIdTypes.DeleteRowById(wId)
            Case "PAYTYPE"
                DM.PayType.DeleteRowById(wId)
            Case "PROVNPI"
                DM.ProvNPI.DeleteRowById(wId)
            Case "SERVPL"
                DM.ServPl.DeleteRowById(wId)
            Case "ZIPCODES"
                DM.ZipCodes.DeleteRowById(wId)
        End Select
        CurTabName = ""
        GridInit()
        SetControls()
    End Sub
    ' -------------------------------------------------------------
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridData.DoubleClick
        If GridData.GetSelectedId <= 0 Then Exit Sub
        ' The wait cursor stays up while the modal dialog is open and is reset once EditItem
        ' returns.
        Me.Cursor = Cursors.WaitCursor
        EditItem()
        Me.Cursor = Cursors.Default
    End Sub
    ' -------------------------------------------------------------
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridData.KeyPress
        ' ChrW(13) is the Enter key; every other key is ignored.
        If e.KeyChar <> ChrW(13) Then Exit Sub
        EditItem()
    End Sub
    ' -------------------------------------------------------------
    Private Sub CmType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmType.SelectedIndexChanged
        ' When the new selection has the same id as CurTabName, GridInit does nothing and only the
        ' buttons are refreshed.
        GridInit()
        SetControls()
    End Sub
    ' -------------------------------------------------------------
    Private Function LoadData() As Boolean
        CmType.Clear()
        ' The first number is the combo box id; the list runs from 1 to 12 and skips 6.
        CmType.Add(1, "Adjustment", "PAYTYPE")
        CmType.Add(2, "Claims Condition Related To", "CLACON")
        CmType.Add(3, "Employment Status", "EMPLSTAT")
        CmType.Add(4, "Insurance ID Types", "INSIDTPS")
        CmType.Add(5, "Insurance Type", "INSTYPE")
        CmType.Add(7, "Patient Relationship to the Insured", "PATINS")
        CmType.Add(8, "Place of Service", "SERVPL")
        CmType.Add(9, "Provider non-NPI ID", "PROVNPI")
        CmType.Add(10, "Type of Service", "SERVTP")
        CmType.Add(11, "US States", "STATES")
        CmType.Add(12, "Zip Codes", "ZIPCODES")
        CmType.SelectRow(1)
        IsGridFilled = True
        Return True
    End Function
    ' -------------------------------------------------------------
    Private Sub GridInit()
        Dim wType As String = CmType.TextId
        ' For example, picking "US States" twice in a row sets CurTabName to "STATES" the first
        ' time, so the second call exits here.
        If CurTabName = wType Then Exit Sub
        CurTabName = wType

        GridData.ClearAll()
        ' The grid is cleared and the ID column is added before any type-specific columns, so
        ' every layout starts with the ID.
        GridData.AddColumnId("ID")

        Select Case wType
            ' Code-and-description tables get a 50-wide Code column; zip codes get City, State and
            ' ZipCode; all other types show only the description.
            Case "PROVNPI", "INSIDTPS", "SERVPL", "SERVTP", "STATES"
                GridData.AddColumnText("CODE", "Code", 50)
                GridData.AddColumnText("NAME", "Description")
            Case "ZIPCODES"
                GridData.AddColumnText("CITY", "City", 150)
                GridData.AddColumnText("STATE", "State", 50)
                GridData.AddColumnText("ZIPCODE", "ZipCode")
            Case Else
                GridData.AddColumnText("NAME", "Description")
        End Select

        ' The old view is detached before the columns are bound to a different view.
        GridData.DataSource = Nothing

        Select Case wType
            Case "INSIDTPS"
                dvTypes = DM.InsIdTypes.GetDataView
                dvTypes.Sort = "NAME"
            Case "PAYTYPE"
                dvTypes = DM.PayType.GetDataView
                dvTypes.Sort = "NAME"
            Case "CLACON"
                dvTypes = DM.Clacon.GetDataView
                dvTypes.Sort = "NAME"
            Case "EMPLSTAT"
                dvTypes = DM.EmplStat.GetDataView
                dvTypes.Sort = "NAME"
            Case "INSTYPE"
                dvTypes = DM.InsType.GetDataView
                dvTypes.Sort = "NAME"
            Case "MARITAL"
                dvTypes = DM.Marital.GetDataView
                dvTypes.Sort = "NAME"
            Case "PATINS"
                dvTypes = DM.PatIns.GetDataView
                dvTypes.Sort = "NAME"
            Case "PROVNPI"
                dvTypes = DM.ProvNPI.GetDataView
                dvTypes.Sort = "NAME"
            Case "SERVPL"
                dvTypes = DM.ServPl.GetDataView
                dvTypes.Sort = "NAME"
            Case "SERVTP"
                dvTypes = DM.ServTp.GetDataView
                dvTypes.Sort = "NAME"
            Case "STATES"
                dvTypes = DM.States.GetDataView
                ' States are sorted by code and zip codes by zip code; every other table is sorted
                ' by NAME.
                dvTypes.Sort = "CODE"
            Case "ZIPCODES"
                dvTypes = DM.ZipCodes.GetDataView
                dvTypes.Sort = "ZIPCODE"
            Case Else
                ' CurTabName is already set to this id, so picking it again exits early and does
                ' not retry, and the grid stays unbound.
                ms("Unk:" & wType)
                Return
        End Select

        ' AllowNew is set on every view before it is bound to the grid.
        dvTypes.AllowNew = True
        GridData.DataSource = dvTypes
        IsGridFilled = True
    End Sub
    ' -------------------------------------------------------------
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' The grid is unbound first so it no longer points at the view that is disposed next.
        GridData.DataSource = Nothing
        dvTypes.Dispose()
        dvTypes = Nothing
    End Sub
End Class
