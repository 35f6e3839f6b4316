''' <summary>
''' Lets a user pick one of five UB-04 code lists in CmType, browse it in Grid1, and add, edit, copy
''' or delete its entries through separate editor forms. The constructor runs FormNew, which fills
''' CmType through LoadData and then builds the grid for the chosen list through GridInit. After
''' that, SetControls applies the ENSETUP right and shows the copy button only for the UBCode list.
''' Changing CmType rebuilds the grid and re-runs SetControls, but only once GridInit has set
''' IsLoaded. The UBCode and UBRev lists bind typed row collections, whose rows are read back
''' through DataBoundItem; the other three bind DataViews, whose rows are looked up by grid row
''' index and read through their ID and CODE columns.
''' </summary>
Public Class FrUB04

    ''' <summary>The five code families the form lists, as CmType holds them.</summary>
    Private Enum Obj
        UBCode = 1
        UBRev
        UBCodeQualifier
        UBOccurCode
        UBValueCode
    End Enum

    ''' <summary>
    ''' Cleared at the start of GridInit and set again once the columns and data source are in
    ''' place.
    ''' </summary>
    Private IsGridFilled As Boolean
    ''' <summary>
    ''' Kept in a field so HandleDestroyed can clear it. GridInit replaces it each time the UBCode
    ''' list is shown.
    ''' </summary>
    Private UBCodes As arUbCodes
    Private UBRevs As arUbRevs
    ''' <summary>
    ''' EditItem and BtDelete_Click use the three views below to turn a selected grid row into an ID
    ''' or code by index, so their order must match the grid's row order.
    ''' </summary>
    Private dvUbCodesQualifiers As DataView
    Private dvOccur As DataView
    Private dvValueCodes As DataView

#Region "Windows FORM"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
#End Region 'Windows FORM

#Region "FORM"
    Private Sub FormNew()
        ' Paired with ResumeLayout(False) at the end, so the layout work in between is done in one
        ' pass.
        SuspendLayout()
        Cursor = Cursors.Default
        PcUgol.Image = IC.Ugol
        ' Offsets the starting position by GetRandPos on each axis.
        Left = Left + GetRandPos()
        Top = Top + GetRandPos()
        Text = "UB-04 Codes"

        ' LoadData always returns True, so the grid is always built before SetControls runs.
        If LoadData() Then GridInit()
        SetControls()
        RePos()
        WaitDelete()
        ResumeLayout(False)
    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        CmType.Focus()
    End Sub
    Private Sub SetControls()
        ' The access check is read three times. Without the right, the edit button becomes a view
        ' button and adding and deleting are disabled.
        If Not SC.GetRight("ENSETUP").CanAccess Then BtEdit.Text = "&View"
        BtAdd.Enabled = SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = SC.GetRight("ENSETUP").CanAccess

        ' UBCode is the only list whose branch in BtCopy_Click has a body, so the copy button is
        ' shown only for it.
        If CmType.Value = Obj.UBCode Then
            BtCopy.Visible = True
        Else
            BtCopy.Visible = False
        End If
    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtClose.Click
        Close()
    End Sub
    Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtEdit.Click
        EditItem()
    End Sub
    ''' <summary>
    ''' Opens one editor for each selected row. The UBCode and UBRev editors get the bound row
    ''' object; the other editors get the row's ID read from the matching DataView at the grid row's
    ''' index.
    ''' </summary>
    Private Sub EditItem()

        If Not Grid1.IsSomeSelected() Then Exit Sub
        Dim j As Integer
        Dim i As Integer
        Select Case CmType.Value
            Case Obj.UBCode
                j = Grid1.SelectedRows.Count - 1
                For i = 0 To j
                    Dim F = New FrUBCodeEdit(CType(Grid1.SelectedRows(i).DataBoundItem, arUbCodes.drUBCode))
                    RF.Run(F)
                    ' The limit is checked after the editor runs, so more editors open than the
                    ' limit. With LsMaxItemsEdit at 3, rows 0 through 4 are opened, which makes
                    ' five editors.
                    If i > LsMaxItemsEdit Then Exit For
                Next
            Case Obj.UBRev
                j = Grid1.SelectedRows.Count - 1
                For i = 0 To j
                    Dim F = New FrUBRevEdit(CType(Grid1.SelectedRows(i).DataBoundItem, arUbRevs.drUBRev))
                    RF.Run(F)
                    If i > LsMaxItemsEdit Then Exit For
                Next
            Case Obj.UBCodeQualifier
                j = Grid1.SelectedRows.Count - 1
                For i = 0 To j
                    Dim F = New FrUbCodesQualEdit(CInt(dvUbCodesQualifiers(Grid1.SelectedRows(i).Index)("ID")))
                    RF.Run(F)
                    If i > LsMaxItemsEdit Then Exit For
                Next
            Case Obj.UBOccurCode
                j = Grid1.SelectedRows.Count - 1
                For i = 0 To j
                    ' Occurrence codes and value codes share one editor form, and the CodeType
                    ' argument tells them apart.
                    Dim F = New FrUBOccurCodeEdit(CInt(dvOccur(Grid1.SelectedRows(i).Index)("ID")), FrUBOccurCodeEdit.CodeType.OccurCode)
                    RF.Run(F)
                    If i > LsMaxItemsEdit Then Exit For
                Next
            Case Obj.UBValueCode
                j = Grid1.SelectedRows.Count - 1
                For i = 0 To j
                    Dim F = New FrUBOccurCodeEdit(CInt(dvValueCodes(Grid1.SelectedRows(i).Index)("ID")), FrUBOccurCodeEdit.CodeType.ValueCode)
                    RF.Run(F)
                    If i > LsMaxItemsEdit Then Exit For
                Next
        End Select

    End Sub
    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtAdd.Click
        Select Case CmType.Value
            Case Obj.UBCode
                ' The first two lists hand the editor a new row object from DM; the other three
                ' pass ID 0 instead.
                Dim F = New FrUBCodeEdit(DM.UBCodes.GetNewUBCode)
                RF.Run(F)
            Case Obj.UBRev
                Dim F = New FrUBRevEdit(DM.UBRevs.GetNewUBRev)
                RF.Run(F)
            Case Obj.UBCodeQualifier
                Dim F = New FrUbCodesQualEdit(0) 'AddItem
                RF.Run(F)
            Case Obj.UBOccurCode
                Dim F = New FrUBOccurCodeEdit(0, FrUBOccurCodeEdit.CodeType.OccurCode)
                RF.Run(F)
            Case Obj.UBValueCode
                Dim F = New FrUBOccurCodeEdit(0, FrUBOccurCodeEdit.CodeType.ValueCode)
                RF.Run(F)
        End Select
    End Sub
    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtDelete.Click
        Dim SelectedIndex As Integer
        If Not Grid1.IsSomeSelected() Then Exit Sub
        ' Deletion acts on exactly one selected row; with two or more selected, nothing happens.
        If Grid1.SelectedRows.Count <> 1 Then Exit Sub
        Dim s As String
        Select Case CmType.Value
            ' For the typed lists, the row itself goes to DeleteRow, and RF.RefreshData is then
            ' called with that list's constant.
            Case Obj.UBCode : s = CType(Grid1.SelectedRows(0).DataBoundItem, arUbCodes.drUBCode).Code
                If MsgBox(CS_DELETE + "Code: " + s + " ?", CStl(vbYesNo + vbQuestion + vbDefaultButton2), CS_DELETE + "UB-04 Codes") <> C_MB_YES Then Exit Sub
                DM.UBCodes.DeleteRow(CType(Grid1.SelectedRows(0).DataBoundItem, arUbCodes.drUBCode))
                RF.RefreshData(RF.C_UBCodes)
            Case Obj.UBRev : s = CType(Grid1.SelectedRows(0).DataBoundItem, arUbRevs.drUBRev).Code
                If MsgBox(CS_DELETE + "Code: " + s + " ?", CStl(vbYesNo + vbQuestion + vbDefaultButton2), CS_DELETE + "UB-04 Codes") <> C_MB_YES Then Exit Sub
                DM.UBRevs.DeleteRow(CType(Grid1.SelectedRows(0).DataBoundItem, arUbRevs.drUBRev))
                RF.RefreshData(RF.C_UBRevs)
            Case Obj.UBCodeQualifier
                ' SelectedIndex is never assigned, so it stays 0 and points at the single selected
                ' row.
                s = CStr(dvUbCodesQualifiers(Grid1.SelectedRows(SelectedIndex).Index)("CODE"))
                If MsgBox(CS_DELETE + "Code: " + s + " ?", CStl(vbYesNo + vbQuestion + vbDefaultButton2), CS_DELETE + "UB-04 Codes") <> C_MB_YES Then Exit Sub
                DM.UBCodesQualifier.DeleteRowById(CInt(dvUbCodesQualifiers(Grid1.SelectedRows(SelectedIndex).Index)("ID")))
            Case Obj.UBOccurCode
                s = CStr(dvOccur(Grid1.SelectedRows(SelectedIndex).Index)("CODE"))
                If MsgBox(CS_DELETE + "Code: " + s + " ?", CStl(vbYesNo + vbQuestion + vbDefaultButton2), CS_DELETE + "UB-04 Codes") <> C_MB_YES Then Exit Sub
                DM.Occur.DeleteRowById(CInt(dvOccur(Grid1.SelectedRows(SelectedIndex).Index)("ID")))
            Case Obj.UBValueCode
                s = CStr(dvValueCodes(Grid1.SelectedRows(SelectedIndex).Index)("CODE"))
                ' The test is inverted compared with the other cases, but the effect is the same:
                ' the row is deleted only on a Yes answer.
                If MsgBox(CS_DELETE + "Code: " + s + " ?", CStl(vbYesNo + vbQuestion + vbDefaultButton2), CS_DELETE + "UB-04 Codes") = C_MB_YES Then
                    DM.UBValueCodes.DeleteRowById(CInt(dvValueCodes(Grid1.SelectedRows(SelectedIndex).Index)("ID")))
                End If
        End Select
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Grid1.DoubleClick
        Cursor = Cursors.WaitCursor
        EditItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Grid1.KeyPress
        ' Setting Handled keeps the Enter key from reaching any further key handling once the edit
        ' has started.
        If e.KeyChar = Chr(Keys.Return) Then
            e.Handled = True
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub CmType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmType.SelectedIndexChanged
        ' LoadData's SelectRow can raise this event before the first grid is built. GridInit sets
        ' IsLoaded, so this guard skips that early call.
        If Not IsLoaded Then Exit Sub
        GridInit()
        SetControls()
    End Sub
    Private Sub BtCopy_Click(sender As Object, e As EventArgs) Handles BtCopy.Click
        If Not Grid1.IsSomeSelected() Then Exit Sub
        Select Case CmType.Value
            Case Obj.UBCode
                ' Passes the selected row's ID together with True. The grid is rebuilt only when
                ' the dialog closes with OK.
                Dim F As New FrUBCodeEdit(Grid1.GetSelectedId(), True)
                If F.ShowDialog() = DialogResult.OK Then
                    ReLoadData()
                End If
            Case Obj.UBRev
            Case Obj.UBCodeQualifier
            Case Obj.UBOccurCode
            Case Obj.UBValueCode
        End Select
    End Sub

#End Region   'FORM

#Region "DATA"
    ''' <summary>
    ''' Rebuilds the grid for whichever list CmType currently shows, with fresh data from DM.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        GridInit()
    End Sub
    Private Function LoadData() As Boolean

        ' The order of the Add calls sets the order of the lists in CmType. Each entry's value is
        ' the matching Obj member, which the Select Case blocks switch on.
        CmType.Clear()
        CmType.Add(Obj.UBCode, "HPPS Codes")
        CmType.Add(Obj.UBRev, "Revenue Codes")
        CmType.Add(Obj.UBCodeQualifier, "Code-Code Qualifiers")
        CmType.Add(Obj.UBOccurCode, "Occurence Codes")
        CmType.Add(Obj.UBValueCode, "Value Codes")
        CmType.SelectRow(1)
        Return True
    End Function
#End Region 'DATA

#Region "GRID"
    Private Sub GridInit()
        ' Each case below clears the grid, adds an ID column and then the visible columns, binds
        ' fresh data and sorts. Only the first three cases set the IsUseData flags.
        IsGridFilled = False
        Select Case CmType.Value
            Case Obj.UBCode
                IsUseDataUBCodes = True
                IsUseDataUBRevs = False
                IsUseDataUBCodesQualifier = False
                UBCodes = DM.UBCodes.GetUBCodes
                Grid1.ClearAll()
                Grid1.AddColumnId("ID")
                Grid1.AddColumnText("CODE", "Code")
                Grid1.AddColumnText("SCUT", "Short Cut", 90)
                Grid1.AddColumnText("UNITS", "Units", 80)
                Grid1.AddColumnText("FEE", "Fee", 80)
                Grid1.DataSource = UBCodes
                ' The ID column is added first, so index 1 is the CODE column.
                Grid1.SetSortColumn(1)
                Grid1.Run(False)
            Case Obj.UBRev
                IsUseDataUBCodes = False
                IsUseDataUBRevs = True
                IsUseDataUBCodesQualifier = False
                UBRevs = DM.UBRevs.GetUBRevs
                Grid1.ClearAll()
                Grid1.AddColumnId("ID")
                Grid1.AddColumnText("CODE", "Code", 70)
                Grid1.AddColumnText("NAME", "Description")
                Grid1.DataSource = UBRevs
                Grid1.SetSortColumn(1)
                Grid1.Run(False)
            Case Obj.UBCodeQualifier
                IsUseDataUBCodes = False
                IsUseDataUBRevs = False
                IsUseDataUBCodesQualifier = True
                ' GetDataView is called with True here and for the other two views.
                dvUbCodesQualifiers = DM.UBCodesQualifier.GetDataView(True)
                Grid1.ClearAll()
                Grid1.AddColumnId("ID")
                Grid1.AddColumnText("CODE", "Code", 70)
                Grid1.AddColumnText("NAME", "Description")
                Grid1.DataSource = dvUbCodesQualifiers
                Grid1.SetSortColumn(1)
                Grid1.Run(False)
            Case Obj.UBOccurCode
                dvOccur = DM.Occur.GetDataView(True)
                Grid1.ClearAll()
                Grid1.AddColumnId("ID")
                Grid1.AddColumnText("CODE", "Code", 70)
                Grid1.AddColumnText("NAME", "Description")
                Grid1.DataSource = dvOccur
                Grid1.SetSortColumn(1)
                Grid1.Run(False)
            Case Obj.UBValueCode
                dvValueCodes = DM.UBValueCodes.GetDataView(True)
                Grid1.ClearAll()
                Grid1.AddColumnId("ID")
                Grid1.AddColumnText("CODE", "Code", 70)
                Grid1.AddColumnText("NAME", "Description")
                Grid1.DataSource = dvValueCodes
                Grid1.SetSortColumn(1)
                Grid1.Run(False)
            ' Reached only when CmType holds a value outside the five Obj members.
            Case Else : mse("")
        End Select
        ' Set after every case, so multi-selection is on for all lists, which EditItem's loop over
        ' selected rows depends on.
        Grid1.MultiSelect = True

        IsGridFilled = True
        ' From here on, CmType changes rebuild the grid.
        IsLoaded = True
    End Sub
#End Region

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
        ' The grid is unbound first, so the collections cleared below are no longer attached to it
        ' when they are emptied.
        Grid1.DataBindings.Clear()
        Grid1.DataSource = Nothing
        ' The typed collections are cleared and released. The two DataViews are only released, and
        ' dvValueCodes is left as it is.
        If UBCodes IsNot Nothing Then
            UBCodes.Clear()
            UBCodes = Nothing
        End If
        If UBRevs IsNot Nothing Then
            UBRevs.Clear()
            UBRevs = Nothing
        End If
        If dvUbCodesQualifiers IsNot Nothing Then
            dvUbCodesQualifiers = Nothing
        End If
        If dvOccur IsNot Nothing Then
            dvOccur = Nothing
        End If
        RF.Close(Me)
    End Sub

End Class
