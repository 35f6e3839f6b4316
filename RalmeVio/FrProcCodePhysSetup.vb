''' <summary>
''' Edits the PHYSFEES fee list of one procedure code for one physician in two grids: one keyed by
''' insurance or type, one keyed by pat group. Loading reads the stored rows into two source views
''' and adds derived key columns. It then copies them into detached working tables that the grids
''' edit. Saving copies the working rows back into the source tables, deletes the matching PHYSFEES
''' rows and inserts one row per entry whose key is not 0. It then sets the fixed-fee flag in
''' PROCCODEPHYS. Two nested combo classes reject a key that another row of the same grid already
''' uses.
''' </summary>
Public Class FrProcCodePhysSetup
    Inherits bsFormRf

    ' ======================================================================================
    ' Data Relation tree :
    '
    '   PatGroups (Data, "IDPATGROUP") -< PatGroupID (Data_Ids, "_IDPATGROUP")
    ' ======================================================================================
    Private CmMyInsurModif1 As spCmbModifier
    Private CmMyInsurModif2 As spCmbModifier

    ''' <summary>
    ''' Modifier combo editors: the Insur pair serves Grid1 and the PatPay pair serves Grid2, each
    ''' created and loaded in GridInit.
    ''' </summary>
    Private CmMyPatPayModif1 As spCmbModifier
    Private CmMyPatPayModif2 As spCmbModifier

    ''' <summary>
    ''' PHYSFEES rows read at load, with the added _IDPHIDTYPE and ISINSUR columns; at save the
    ''' table is emptied, refilled from dvData_Insur, then written back row by row.
    ''' </summary>
    Private dvInsurIDs As DataView
    ''' <summary>
    ''' Detached working copy bound to Grid1; edits stay here until Save, so Cancel makes no
    ''' database call.
    ''' </summary>
    Private dvData_Insur As DataView  'DV with Insur Ids

    Private CmPatGroupType As MyCmbPatGroupIDType

    ''' <summary>
    ''' Same role as dvInsurIDs for the pat group rows, keyed by the added _IDPATGROUP column.
    ''' </summary>
    Private dvPatGroupIDs As DataView

    Private dvData_PatGroup As DataView  'DV with  PatGroup Ids
    ''' <summary>
    ''' Procedure code and physician whose PHYSFEES rows are read and replaced; every query and
    ''' every saved row in this form filters on or carries both.
    ''' </summary>
    Private IdProcCode As Integer = 0
    Private IdPhys As Integer = 0
    '======================================================================================
    ' 
    '======================================================================================
    Sub New(ByVal nIdProcCode As Integer, ByVal nIdPhys As Integer)
        'This form works with a active physician...
        IdProcCode = nIdProcCode
        IdPhys = nIdPhys
        InitializeComponent()
        ' Runs after InitializeComponent, so the physician name is appended to the designer title
        ' rather than overwritten by it.
        Me.Text = Me.Text & Main.DM.Phys.GetFullNameById(nIdPhys).ToString.Trim
        ' Loading runs here, after IdProcCode and IdPhys are set, because every query in LoadData
        ' filters on them.
        FormNew()
    End Sub
    '======================================================================================
    ' Form New 
    '======================================================================================
    Private Sub FormNew()

        '1. Loading 
        If Me.LoadData() = True Then
            '2. Grid building 
            GridInit()
        End If
    End Sub

#Region " Form Working "
    ''' <summary>
    ''' Closes without touching the database; all edits lived only in the working tables.
    ''' </summary>
    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The order matters: each SaveIds_ step refreshes a source table from its grid's working
    ''' table, and the Save*IDs steps that follow write those source tables to PHYSFEES.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click

        'Save ins
        SaveIds_Insur()
        'Save pat gr
        SaveIds_PatGroup()
        'SaveRowById
        SaveInsurIDs()

        SavePatGroupIDs()

        ' The flag is written on every save, whether or not it changed, to the PROCCODEPHYS rows
        ' of this code and physician.
        If Me.ChUseFixFees.Checked = True Then
            Main.DM.Execute("UPDATE PROCCODEPHYS SET ISFIXFEE = 1 WHERE IDPROCCODE =" & IdProcCode.ToString & " AND IDPHYS =" & IdPhys.ToString)
        Else
            Main.DM.Execute("UPDATE PROCCODEPHYS SET ISFIXFEE = 0 WHERE IDPROCCODE =" & IdProcCode.ToString & " AND IDPHYS =" & IdPhys.ToString)
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Select Case Me.TabControl1.SelectedTab.Name
            Case tbInsur.Name
                Dim Row As DataRow
                ' The row goes straight into the table, which the AllowNew = False set on the view
                ' in GridInit does not block; a key of 0 marks it unfilled, and SaveInsurIDs skips
                ' rows whose key is still 0.
                Row = dvData_Insur.Table.NewRow
                Row("_IDPHIDTYPE") = 0
                Row("FEE") = 0D
                Row("IDMODIF1") = 0
                Row("IdMODIF2") = 0
                Row("ADJUST") = 0D '7-3-16

                ' ISINSUR starts at 0; the Type combo's SelectedIndexChanged handler overwrites it
                ' when an item is picked.
                Row("ISINSUR") = 0
                dvData_Insur.Table.Rows.Add(Row)
                Grid1.Refresh()
                ' Sorting is off in GridInit, so the view keeps table order and the added row is
                ' the last one, at Count - 1.
                Grid1.CurrentRowIndex = dvData_Insur.Count - 1
                Grid1.Focus()
                Grid1.Controls.Item(2).Select() 'First column is rowheader
            Case tbPayGroups.Name
                Dim Row As DataRow
                ' Same as the insurance branch; a _IDPATGROUP of 0 is skipped by SavePatGroupIDs,
                ' so a new row left unfilled is not stored.
                Row = dvData_PatGroup.Table.NewRow
                Row("_IDPATGROUP") = 0
                Row("FEE") = 0D
                Row("IDMODIF1") = 0
                Row("IDMODIF2") = 0
                Row("ADJUST") = 0D

                dvData_PatGroup.Table.Rows.Add(Row)
                Grid2.Refresh()
                Grid2.CurrentRowIndex = dvData_PatGroup.Count - 1
                Grid2.Focus()
                Grid2.Controls.Item(2).Select() 'First column is rowheader

        End Select
    End Sub

    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        Select Case Me.TabControl1.SelectedTab.Name
            Case tbInsur.Name
                ' Working rows are added and never accepted here, so Delete removes the row from
                ' the table at once and the next save no longer copies it; the index check covers
                ' an empty grid, where CurrentRowIndex is -1.
                If Grid1.CurrentRowIndex >= 0 Then dvData_Insur.Item(Me.Grid1.CurrentRowIndex).Row.Delete()
                Grid1.Refresh()
                Grid1.Focus()
            Case tbPayGroups.Name
                If Grid2.CurrentRowIndex >= 0 Then dvData_PatGroup.Item(Me.Grid2.CurrentRowIndex).Row.Delete()
                Grid2.Refresh()
                Grid2.Focus()
        End Select

    End Sub

#End Region


#Region " Ins IDs processing "
    '======================================================================================
    ' Save User
    '======================================================================================
    Private Sub SaveInsurIDs()
        Dim ir1, ir As DataRow
        ' Uses the same IDPATGROUP = 0 filter as LoadInsursIds, so the loaded rows are replaced
        ' wholesale; it runs before the empty check, so an emptied grid clears them all.
        Main.DM.Execute("delete from PHYSFEES where IDPATGROUP = 0 AND IDPROCCODE=" & IdProcCode.ToString & " AND IDPHYS = " & IdPhys.ToString)

        Dim sMod1 As String
        Dim sMod2 As String

        Dim nFee As Decimal
        Dim nAdjust As Decimal
        Dim nId As Integer
        Dim nIsIns As Integer


        If dvInsurIDs.Table.Rows.Count < 1 Then Exit Sub
        For Each ir In dvInsurIDs.Table.Rows

            ir1 = Main.DM.PhysFees.GetNewRow()
            nId = ir("_IDPHIDTYPE")
            ' Rows whose key is still 0, such as an unfilled added row, are not stored.
            If nId = 0 Then Continue For
            ' Splits _IDPHIDTYPE back into two columns by ISINSUR, reversing LoadInsursIds: for a
            ' key of 5, ISINSUR 1 gives IDINSUR 5 and IDTYPE 0, while ISINSUR 0 gives IDTYPE 5 and
            ' IDINSUR 0. Despite its name, nIsIns carries the type id.
            If CInt(ir("ISINSUR")) = 1 Then
                nIsIns = 0
            Else
                nIsIns = nId
                nId = 0
            End If

            nFee = ir("FEE")
            nAdjust = ir("ADJUST")

            sMod1 = ir("IDMODIF1")
            sMod2 = ir("IDMODIF2")

            ir1("FEE") = nFee
            ir1("ADJUST") = nAdjust

            ir1("IDMODIF1") = sMod1
            ir1("IDMODIF2") = sMod2

            ir1("IDPROCCODE") = IdProcCode
            ir1("IDPHYS") = IdPhys
            ir1("IDTYPE") = nIsIns
            ir1("IDINSUR") = nId
            Main.DM.PhysFees.SaveRowById(ir1, 0)
        Next
    End Sub

    Private Sub SaveIds_Insur()
        Dim ir, irn As DataRow
        ' Rows.Clear drops the loaded rows so only the current grid rows are copied in; the
        ' database itself changes only in SaveInsurIDs.
        dvInsurIDs.Table.Rows.Clear()
        For Each ir In dvData_Insur.Table.Rows


            irn = dvInsurIDs.Table.NewRow()

            irn("FEE") = ir("FEE")
            irn("IDMODIF1") = ir("IDMODIF1")
            irn("IDMODIF2") = ir("IDMODIF2")
            irn("_IDPHIDTYPE") = ir("_IDPHIDTYPE")
            irn("ISINSUR") = ir("ISINSUR")
            irn("ADJUST") = ir("ADJUST")

            dvInsurIDs.Table.Rows.Add(irn)

            ir = Nothing
            irn = Nothing
        Next
    End Sub

    Private Overloads Function LoadIds_Insur(ByRef dvParentData As DataView) As DataView
        Dim ir, irn As DataRow
        Dim dtnData As DataTable
        ' Clone copies the schema, including the added _IDPHIDTYPE and ISINSUR columns, but no
        ' rows, so the grid edits a separate table and the source stays as loaded until save.
        dtnData = dvParentData.Table.Clone
        For Each ir In dvParentData.Table.Rows
            irn = dtnData.NewRow()
            irn("_IDPHIDTYPE") = ir("_IDPHIDTYPE")
            irn("FEE") = ir("FEE")
            irn("IDMODIF1") = ir("IDMODIF1")
            irn("IDMODIF2") = ir("IDMODIF2")
            irn("ADJUST") = ir("ADJUST")
            irn("ISINSUR") = ir("ISINSUR")
            dtnData.Rows.Add(irn)
            ir = Nothing
            irn = Nothing
        Next
        Return New DataView(dtnData)
    End Function
    '======================================================================================
    ' 
    '======================================================================================
    Private Function LoadData() As Boolean
        ' 1. ID_s
        LoadInsursIds()
        ' 2. ID_s
        LoadPatGroupIds()
        'Form Data
        dvData_Insur = LoadIds_Insur(dvInsurIDs)
        ' Both working views are built from the freshly loaded source views, so LoadInsursIds and
        ' LoadPatGroupIds must run first.
        dvData_PatGroup = LoadIds_PatGroup(dvPatGroupIDs)

        ' 4. Validation
        If dvData_Insur Is Nothing Then Return False
        If dvData_PatGroup Is Nothing Then Return False


        IsLoaded = True
        Return True
    End Function
    Private Sub LoadInsursIds()
        '1. First loading of all possible insurs
        dvInsurIDs = Main.DM.GetData("select * from PHYSFEES where IDPATGROUP = 0 AND IDPROCCODE=" & IdProcCode.ToString & " AND IDPHYS = " & IdPhys.ToString)
        ' The derived columns exist only in memory; saving maps them back to IDINSUR and IDTYPE.
        dvInsurIDs.Table.Columns.Add("_IDPHIDTYPE", GetType(System.Int32))
        dvInsurIDs.Table.Columns.Add("ISINSUR", GetType(System.Int32))
        Dim dr As DataRow


        For Each dr In dvInsurIDs.Table.Rows
            ' Insurance and type ids share the single _IDPHIDTYPE column that the Type combo
            ' edits, with ISINSUR telling them apart: IDINSUR 7 gives _IDPHIDTYPE 7 and ISINSUR 1,
            ' while IDINSUR 0 and IDTYPE 3 give _IDPHIDTYPE 3 and ISINSUR 0.
            If CInt(dr("IDINSUR")) > 0 Then
                dr("_IDPHIDTYPE") = dr("IDINSUR")
                dr("ISINSUR") = 1
            Else
                dr("_IDPHIDTYPE") = dr("IDTYPE")
                dr("ISINSUR") = 0
            End If


        Next

    End Sub
    Private Sub LoadPatGroupIds()
        '1. First loading of all possible pay groups
        dvPatGroupIDs = Main.DM.GetData("select * from PHYSFEES where IDPROCCODE=" & IdProcCode.ToString & " AND IDINSUR = 0 and IDTYPE = 0 AND IDPHYS =" & IdPhys.ToString)
        dvPatGroupIDs.Table.Columns.Add("_IDPATGROUP", GetType(System.Int32))
        Dim dr As DataRow

        For Each dr In dvPatGroupIDs.Table.Rows
            dr("_IDPATGROUP") = dr("IDPATGROUP")
        Next
    End Sub


#End Region

#Region " PatGroup IDs processing "

    Private Function LoadIds_PatGroup(ByVal dvParentData As DataView) As DataView
        '1. clone
        Dim ir, irn As DataRow
        Dim dtnData As DataTable
        ' Only the copied columns are filled in the clone; saving reads only these columns back.
        dtnData = dvParentData.Table.Clone
        For Each ir In dvParentData.Table.Rows
            irn = dtnData.NewRow()
            irn("_IDPATGROUP") = ir("_IDPATGROUP")
            irn("FEE") = ir("FEE")
            irn("IDMODIF1") = ir("IDMODIF1")
            irn("IDMODIF2") = ir("IDMODIF2")
            irn("ADJUST") = ir("ADJUST") '7-3-16

            dtnData.Rows.Add(irn)
            ir = Nothing
            irn = Nothing
        Next
        Return New DataView(dtnData)
    End Function

    Private Sub SaveIds_PatGroup()
        Dim ir, irn As DataRow
        ' As in SaveIds_Insur, the source table is emptied and refilled from the grid's working
        ' rows.
        dvPatGroupIDs.Table.Rows.Clear()
        For Each ir In dvData_PatGroup.Table.Rows
            irn = dvPatGroupIDs.Table.NewRow()
            irn("FEE") = ir("FEE")
            irn("IDMODIF1") = ir("IDMODIF1")
            irn("IDMODIF2") = ir("IDMODIF2")
            irn("_IDPATGROUP") = ir("_IDPATGROUP")
            irn("ADJUST") = ir("ADJUST") '7-3-16

            dvPatGroupIDs.Table.Rows.Add(irn)
            ir = Nothing
            irn = Nothing
        Next
    End Sub


    Private Sub SavePatGroupIDs()
        Dim ir1, ir As DataRow

        Dim sMod1 As String
        Dim sMod2 As String

        Dim nFee As Decimal
        Dim nAdjust As Decimal
        Dim nId As Integer

        ' Deletes every stored pat group row of this pair before inserting, so the working rows
        ' replace them and an emptied grid clears them all.
        Main.DM.Execute("delete from PHYSFEES where IDINSUR = 0 AND IDTYPE = 0 AND IDPROCCODE=" & IdProcCode.ToString & " AND IDPHYS =" & IdPhys.ToString)
        If dvPatGroupIDs.Table.Rows.Count < 1 Then Exit Sub
        For Each ir In dvPatGroupIDs.Table.Rows
            ir1 = Main.DM.PhysFees.GetNewRow()
            nId = ir("_IDPATGROUP")
            ' A group key of 0 marks an unfilled row, which is not stored.
            If nId = 0 Then Continue For

            nFee = ir("FEE")
            nAdjust = ir("ADJUST") '7-3-16

            sMod1 = ir("IDMODIF1")
            sMod2 = ir("IDMODIF2")

            ir1("FEE") = nFee
            ir1("ADJUST") = nAdjust '7-3-16

            ir1("IDMODIF1") = sMod1
            ir1("IDMODIF2") = sMod2
            ir1("IDPROCCODE") = IdProcCode
            ir1("IDPATGROUP") = nId
            ir1("IDPHYS") = IdPhys.ToString.Trim
            ' Both set to 0, matching the filter LoadPatGroupIds uses to read these rows back.
            ir1("IDTYPE") = 0
            ir1("IDINSUR") = 0
            Main.DM.PhysFees.SaveRowById(ir1, 0)
        Next
    End Sub


#End Region


#Region " Grid Initialization "

    Private Sub GridInit()
        'Insurs
        Grid1.TableStyles(0).MappingName = dvData_Insur.Table.TableName
        Grid1.TableStyles(0).AllowSorting = False
        ' The Type combo gets the working view and the grid so its Valid override can scan the
        ' other rows for the same key.
        CmIDInsur = New MyCmbInsurIDType(dvData_Insur, Grid1)
        CmIDInsur.AllowAddItem = True
        CmIDInsur.ReloadData()

        CmMyInsurModif1 = New spCmbModifier()
        CmMyInsurModif1.ReloadData()
        CmMyInsurModif2 = New spCmbModifier()
        CmMyInsurModif2.ReloadData()

        Grid1.AddComboColumn(CmIDInsur, "_IDPHIDTYPE", "Type", 100, 240, False)
        Grid1.AddTextColumn("FEE", "Fee", 60, 480, False, 16)
        Grid1.AddComboColumn(CmMyInsurModif1, "IDMODIF1", "Modifier 1", 100, 240, False)
        Grid1.AddComboColumn(CmMyInsurModif2, "IDMODIF2", "Modifier 2", 100, 240, False)
        Grid1.AddTextColumn("ADJUST", "Adjust", 80, 480, False, 16)

        Grid1.DataSource = dvData_Insur
        Grid1.ReadOnly = False

        ' These flags stop the grid from adding or deleting rows by itself; BtAdd and BtDelete
        ' change the underlying table instead.
        dvData_Insur.AllowNew = False
        dvData_Insur.AllowDelete = False

        Grid1.SelectRow(0)

        'PatGroupType PatGroup

        Grid2.TableStyles(0).MappingName = dvData_PatGroup.Table.TableName
        Grid2.TableStyles(0).AllowSorting = False
        CmPatGroupType = New MyCmbPatGroupIDType(dvData_PatGroup, Grid2)
        ' Unlike the insurance combo, AllowAddItem is False here.
        CmPatGroupType.AllowAddItem = False
        CmPatGroupType.ReloadData()

        CmMyPatPayModif1 = New spCmbModifier()
        CmMyPatPayModif1.ReloadData()
        CmMyPatPayModif2 = New spCmbModifier()
        CmMyPatPayModif2.ReloadData()

        Grid2.AddComboColumn(CmPatGroupType, "_IDPATGROUP", "Type", 100, 240, False)
        Grid2.AddTextColumn("FEE", "Fee", 60, 480, False, 16)
        Grid2.AddComboColumn(CmMyPatPayModif1, "IDMODIF1", "Modifier 1", 100, 240, False)
        Grid2.AddComboColumn(CmMyPatPayModif2, "IDMODIF2", "Modifier 2", 100, 240, False)
        Grid2.AddTextColumn("ADJUST", "Adjust", 80, 480, False, 16)

        Grid2.DataSource = dvData_PatGroup
        Grid2.ReadOnly = False

        dvData_PatGroup.AllowNew = False
        dvData_PatGroup.AllowDelete = False

        Grid2.SelectRow(0)


    End Sub

#End Region
    ''' <summary>
    ''' Type combo for Grid1 that rejects a duplicate key and records in ISINSUR which kind of item
    ''' was picked.
    ''' </summary>
    Protected Class MyCmbInsurIDType
        Inherits spCmbPhysIDType
        Private dvData As DataView
        Private Grid1Loc As DataGrid

        Public Sub New(ByRef dv As DataView, ByRef gr As bsDataGrid)
            dvData = dv
            Grid1Loc = gr
        End Sub

        ''' <summary>
        ''' The base check runs first; only when it passes are the other rows scanned, skipping the
        ''' row being edited, so keeping its own value passes.
        ''' </summary>
        Protected Overrides Function Valid(ByVal index As Integer, ByRef id As Integer) As Integer
            Dim m = MyBase.Valid(index, id)
            If (m <> C_ID_INVALID) Then
                For i = 0 To (dvData.Count - 1)
                    If i <> Grid1Loc.CurrentRowIndex Then
                        ' Both _IDPHIDTYPE and ISINSUR are compared, so an insurance and a type
                        ' with the same id count as different values. The choice lands on the
                        ' first item with that id (GetIndexById), so its ISINSUR is the one compared.
                        If CInt(dvData.Item(i).Item("_IDPHIDTYPE")) = id AndAlso CInt(dvData.Item(i).Item("ISINSUR")) = CInt(Me.ItemsCol5(GetIndexById(id))) Then
                            MessageBox.Show(GetTextById(id).Trim & " type is already present.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return C_ID_INVALID
                        End If
                    End If
                Next
                Return id
            Else
                Return C_ID_INVALID
            End If
        End Function

        Private Sub MyCmbPhysIDType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
            ' Keeps the current row's ISINSUR in step with the picked item, taken from that item's
            ' ItemsCol5 value, which lets SaveInsurIDs route the key to IDINSUR or IDTYPE; when
            ' AllowAddItem is on, picking index 2 resets the selection to index 0 instead.
            If Me.SelectedIndex > -1 And Me.Grid1Loc.CurrentRowIndex > -1 Then
                If Me.SelectedIndex = 2 And Me.AllowAddItem Then
                    Me.SelectedIndex = 0
                Else
                    Me.dvData.Item(Me.Grid1Loc.CurrentRowIndex).Row.Item("ISINSUR") = CInt(Me.ItemsCol5(Me.SelectedIndex))
                End If
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Group combo for Grid2 that rejects a pat group already used by another row.
    ''' </summary>
    Protected Class MyCmbPatGroupIDType
        Inherits spCmbPatGroupIDType
        Private dvData As DataView
        Private Grid1Loc As DataGrid


        Public Sub New(ByRef dv As DataView, ByRef gr As bsDataGrid)
            dvData = dv
            Grid1Loc = gr
        End Sub

        ''' <summary>
        ''' Same duplicate scan as the insurance combo, but on _IDPATGROUP alone, since pat group
        ''' rows carry no ISINSUR flag.
        ''' </summary>
        Protected Overrides Function Valid(ByVal index As Integer, ByRef id As Integer) As Integer
            Dim m = MyBase.Valid(index, id)
            If (m <> C_ID_INVALID) Then
                For i = 0 To (dvData.Count - 1)
                    If i <> Grid1Loc.CurrentRowIndex Then
                        If CInt(dvData.Item(i).Item("_IDPATGROUP")) = id Then
                            MessageBox.Show(GetTextById(id).Trim & " group is already present.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return C_ID_INVALID
                        End If
                    End If
                Next
                Return id
            Else
                Return C_ID_INVALID
            End If
        End Function

        Private Sub MyCmbPhysIDType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
            ' Keeps only the index 2 reset of the insurance handler; nothing is written to the
            ' row, since pat group rows need no kind flag.
            If (Me.SelectedIndex > -1 And Me.Grid1Loc.CurrentRowIndex > -1) AndAlso (Me.SelectedIndex = 2 And Me.AllowAddItem) Then
                Me.SelectedIndex = 0
            End If
        End Sub

    End Class

End Class
