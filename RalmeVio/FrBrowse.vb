''' <summary>
''' Shows tabular data from many sources in one or two grids so it can be inspected, with each
''' SetParam overload binding its input and setting a caption or an info box. DataSets, DataTables,
''' DataViews and ArrayLists are bound directly. A single DataRow or DataGridViewRow is first turned
''' into a temporary FIELD/TYPE/VALUE table. The single-input overloads that call _SetModeOneGrid
''' hide the second grid; the two-DataSet overload uses both grids. The shared Main.ShowFormBrowse
''' flag ties open forms together: "close all" clears it, and any form that is activated afterwards
''' closes itself.
''' </summary>
Public Class FrBrowse
    Dim dsTable1 As DataSet
    Dim dsTable2 As DataSet
    Dim dtTable1 As DataTable
    Friend WithEvents BtCloseAll As RalmeVio.BtZentevel
    Dim arData As ArrayList

    Sub SetParam(ByVal ldsTable1 As DataSet, ByVal sTitle As String)
        dsTable1 = ldsTable1
        ' Only the first table is used, so a DataSet with no tables fails here on Tables(0).
        Me.Text = sTitle & ", ms(Dataset), Table Name:" & dsTable1.Tables(0).TableName & " Rows: " & dsTable1.Tables(0).Rows.Count.ToString
        Grid1.CaptionVisible = False
        Grid1.AllowDrop = False
        Grid1.DataSource = dsTable1
        ' Setting DataMember makes the grid show the table's rows directly instead of a link to
        ' the table.
        Grid1.DataMember = dsTable1.Tables(0).TableName
    End Sub
    Sub SetParam(ByVal ldsTable1 As DataSet)
        dsTable1 = ldsTable1
        Me.Text = "ms(Dataset) , Table Name: " & dsTable1.Tables(0).TableName & "  Rows: " & dsTable1.Tables(0).Rows.Count.ToString
        Grid1.CaptionVisible = False
        Grid1.AllowDrop = False
        Grid1.DataSource = dsTable1
        Grid1.DataMember = dsTable1.Tables(0).TableName
    End Sub

    Sub SetParam(ByVal laArrayList As ArrayList)
        arData = laArrayList
        Grid1.Dock = System.Windows.Forms.DockStyle.Fill
        Dim gts As New DataGridTableStyle
        ' A DataGrid table style takes effect only when its mapping name matches the bound list's
        ' type name, here "ArrayList". The single column shows the elements' IDCLAIM member.
        gts.MappingName = arData.GetType.Name
        Dim col1 As New DataGridTextBoxColumn
        With col1
            .MappingName = "IDCLAIM"
        End With
        gts.GridColumnStyles.Add(col1)
        Grid1.TableStyles.Add(gts)
        Grid1.DataSource = arData
        Grid1.Parent = Me
    End Sub

    ''' <summary>
    ''' This overload does not call _SetModeOneGrid, so Grid2 stays visible and each grid's caption
    ''' shows its own first table's name.
    ''' </summary>
    Sub SetParam(ByVal ldsTable1 As DataSet, ByVal ldsTable2 As DataSet)
        dsTable1 = ldsTable1
        dsTable2 = ldsTable2
        Grid1.CaptionVisible = True
        Grid1.AllowDrop = False
        Grid2.CaptionVisible = True
        Grid2.AllowDrop = False
        Grid1.DataSource = dsTable1
        Grid1.DataMember = dsTable1.Tables(0).TableName
        Grid1.CaptionText = dsTable1.Tables(0).TableName
        Grid2.DataSource = dsTable2
        Grid2.DataMember = dsTable2.Tables(0).TableName
        Grid2.CaptionText = dsTable2.Tables(0).TableName
    End Sub
    Sub SetParam(ByVal ldsTable1 As DataTable)
        dtTable1 = ldsTable1
        Grid1.CaptionVisible = False
        Grid1.AllowDrop = False
        Grid1.DataSource = dtTable1
    End Sub
    Sub SetParam(ByVal dv As DataView)
        _SetModeOneGrid()
        Grid1.DataSource = dv
        TxInfo.Text = "--- DataView ---" & vbCr & "Table Name:" & dv.Table.TableName & vbCr & _
                    "Rows: " & dv.Count.ToString & vbCr & "Columns: " & dv.Table.Columns.Count.ToString

    End Sub
    ''' <summary>
    ''' Sets the window title, then reuses the one-row overload for the grid and info text.
    ''' </summary>
    Sub SetParam(ByVal rw As DataRow, ByVal Text As String)
        Me.Text = Text
        SetParam(rw)
    End Sub
    ''' <summary>
    ''' Transposes one row into a table with one line per column. For example, a row with three
    ''' columns becomes three grid lines.
    ''' </summary>
    Sub SetParam(ByVal rw As DataRow)
        _SetModeOneGrid()
        If rw Is Nothing Then
            TxInfo.Text = "--- Empty DataRow ---"
            Exit Sub
        End If
        Dim ds As New DataSet
        ds.Tables.Add(New DataTable("TEMP"))
        With ds.Tables(0)
            .Columns.Add(New DataColumn("FIELD"))
            .Columns.Add(New DataColumn("TYPE"))
            .Columns.Add(New DataColumn("VALUE"))
        End With
        Dim newrow As DataRow
        For kk = 0 To rw.Table.Columns.Count - 1
            newrow = ds.Tables(0).NewRow
            newrow.Item("FIELD") = rw.Table.Columns(kk).ColumnName
            ' TYPE is the value's runtime type, so a null database value shows as System.DBNull
            ' rather than the column's declared type.
            newrow.Item("TYPE") = rw.Item(kk).GetType.ToString
            newrow.Item("VALUE") = rw.Item(kk).ToString
            ds.Tables(0).Rows.Add(newrow)
        Next
        Grid1.DataSource = ds
        Grid1.DataMember = ds.Tables(0).TableName
        TxInfo.Text = "--- DataRow ---" & vbCr & "Table Name:" & rw.Table.TableName
    End Sub
    ''' <summary>
    ''' Only the cells are read here, so FIELD and TYPE stay blank.
    ''' </summary>
    Sub SetParam(ByVal rw As DataGridViewRow)
        _SetModeOneGrid()
        If rw Is Nothing Then
            TxInfo.Text = "--- Empty DataGridViewRow ---"
            Exit Sub
        End If
        Dim ds As New DataSet
        ds.Tables.Add(New DataTable("TEMP"))
        With ds.Tables(0)
            .Columns.Add(New DataColumn("FIELD"))
            .Columns.Add(New DataColumn("TYPE"))
            .Columns.Add(New DataColumn("VALUE"))
        End With
        Dim newrow As DataRow
        For kk = 0 To rw.Cells.Count - 1
            newrow = ds.Tables(0).NewRow
            newrow.Item("FIELD") = ""
            newrow.Item("TYPE") = ""
            ' Convert.ToString yields an empty string for a Nothing cell value instead of
            ' throwing.
            newrow.Item("VALUE") = Convert.ToString(rw.Cells(kk).Value)
            ds.Tables(0).Rows.Add(newrow)
        Next
        Grid1.DataSource = ds
        Grid1.DataMember = ds.Tables(0).TableName
        TxInfo.Text = "--- DataGridViewRow ---"
    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtCloseAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCloseAll.Click
        ' Clearing the shared flag makes every other browse form close itself the next time it is
        ' activated.
        Main.ShowFormBrowse = False
        Me.Close()
    End Sub

    Private Sub _SetModeOneGrid()
        Grid1.CaptionVisible = False
        Grid1.AllowDrop = False
        Grid1.Width = Me.Width - 15
        Grid2.Visible = False
    End Sub

    Private Sub FrBrowse_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Pairs with BtCloseAll. Once the flag is false, a form still open closes as soon as it
        ' gains focus.
        If Main.ShowFormBrowse = False Then Me.Close()
    End Sub
End Class
