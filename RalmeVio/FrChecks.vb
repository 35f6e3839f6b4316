''' <summary>
''' Shows all checks in a grid and lets the user add, edit, delete and print them, with the buttons
''' set by the ENPAYNADJ right. The constructor runs FormNew, which fills the grid from
''' Main.DM.Checks through GridInit, marks the form loaded and only then applies the rights. Add and
''' edit open FrCheckEdit through Main.RF. Delete removes the selected check and asks Main.RF to
''' refresh the checks data. ReLoadData rebuilds the grid from fresh data, and when the handle is
''' destroyed the grid is unbound and the form is passed to Main.RF.Close.
''' </summary>
Public Class FrChecks
    Inherits bsFormRf

    ''' <summary>
    ''' Collection bound to the grid; GridInit replaces it on each fill.
    ''' </summary>
    Dim Checks As arChecks
    ''' <summary>
    ''' True only after GridInit has fully bound the grid; it is reset at the start of every fill.
    ''' </summary>
    Dim IsGridFilled As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        IsUseDataChecks = True
        Text = "Checks"
        ' LoadData always returns True, so the grid is always built here.
        If LoadData() Then GridInit()
        IsLoaded = True
        SetControls()
    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub SetControls()
        ' Users without the edit right can still open a check, but the button reads View and
        ' adding is disabled.
        If Not Main.SC.GetRight("ENPAYNADJ").CanEdit Then BtEdit.Text = "&View"
        BtAdd.Enabled = Main.SC.GetRight("ENPAYNADJ").CanEdit
        BtDelete.Enabled = Main.SC.GetRight("ENPAYNADJ").CanDelete
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        AddItem()
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        EditItem()
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        DeleteItem()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then EditItem()
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        EditItem()
    End Sub

    Private Sub BtView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtView.Click
        Me.Cursor = Cursors.WaitCursor
        Dim Parms As RptChecks.RptParams = Main.RP.LoadRptChecksParams
        Dim I As Integer
        ' The grid is set to single selection, so at most one check is added to the parameters
        ' from LoadRptChecksParams.
        For I = 0 To Grid1.SelectedRows.Count - 1
            Parms.Checks.Add(Grid1.SelectedRows(I).DataBoundItem)
        Next
        ' With no row selected, no report runs and only the cursor is reset.
        If Parms.Checks.Count > 0 Then
            Dim Rpt As RptChecks = New RptChecks(Parms)
            Rpt.RunReport()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtPrintReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrintReport.Click
        ' The date dialog is disposed when the Using block ends, but the viewer is an MDI child
        ' shown without waiting, so it stays open.
        Using F As New FrChecksListSelectDate
        If F.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Report As New RptChecksList
            Report.DateFrom = F.TxFrom.Value
            Report.DateTo = F.TxTo.Value
            Dim frm As New FrReportsViewer(Report)
            frm.MdiParent = Main.oFrMain
            frm.Show()
        End If
        End Using
    End Sub
    Private Function LoadData() As Boolean
        Return True
    End Function

    Private Sub GridInit()
        IsGridFilled = False
        Me.Checks = Main.DM.Checks.GetChecks
        ' If GetChecks returns Nothing, the grid keeps its old columns and data, and IsGridFilled
        ' stays False.
        If Not Checks Is Nothing Then
            Grid1.ClearAll()
            Grid1.MultiSelect = False
            Grid1.AddColumnId("ID")
            Grid1.AddColumnText("DATEX", "Date", 70)
            Grid1.AddColumnText("NAME", "Check#")
            Grid1.AddColumnText("PAYTYPE", "Type")
            Grid1.AddColumnText("AMOUNT", "Amount", 90, DataGridViewContentAlignment.MiddleRight)
            Grid1.AddColumnText("BALANCE", "Balance", 90, DataGridViewContentAlignment.MiddleRight)
            ' Only these two columns get automatic sorting. The indexes follow the order of the
            ' Add calls above, so reordering those calls changes which columns sort.
            Grid1.Columns(2).SortMode = DataGridViewColumnSortMode.Automatic
            Grid1.Columns(3).SortMode = DataGridViewColumnSortMode.Automatic
            Grid1.DataSource = Checks
            Grid1.Run(False)
            IsGridFilled = True
        End If
    End Sub
    Public Overrides Sub ReLoadData()
        Me.Cursor = Cursors.WaitCursor
        GridInit()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub EditItem()
        ' The loop exits after the first selected row, so only one edit form ever opens.
        If Grid1.IsSomeSelected Then
            Me.Cursor = Cursors.WaitCursor
            Dim I As Integer
            For I = 0 To Grid1.SelectedRows.Count - 1
                Dim EditForm As FrCheckEdit = New FrCheckEdit(Grid1.SelectedRows(I).DataBoundItem)
                Main.RF.Run(EditForm)
                Exit For
            Next
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Public Sub AddItem()
        Me.Cursor = Cursors.WaitCursor
        Dim AddForm As FrCheckEdit = New FrCheckEdit(Main.DM.Checks.GetNewCheck)
        Main.RF.Run(AddForm)
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub DeleteItem()
        If Grid1.IsSomeSelected Then
            Dim Rez As Integer
            Dim Name As String = CType(Grid1.SelectedRows(0).DataBoundItem, arChecks.drCheck).Name.Trim
            ' A check linked to patients gets the stronger "in use" wording; either way No is the
            ' default button.
            If Main.DM.Checks.GetCheckPatients(Grid1.SelectedRows(0).DataBoundItem).Count > 0 Then
                Rez = MsgBox("Check # " & Name & " is currently in use. Are you sure you want to delete this check?", Main.CStl(MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo), Main.CS_DELETE & "Checks")
            Else
                Rez = MsgBox(Main.CS_DELETE & "Check: " & Name & " ?", Main.CStl(MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo), Main.CS_DELETE & "Checks")
            End If
            ' If the first answer is not Yes, OrElse skips the second prompt, and the inner If
            ' also skips the delete. If it is Yes, the red warning must also be answered Yes.
            ' Answering No to the warning skips the whole block.
            If Rez <> Main.C_MB_YES OrElse MessageBox.Show("ALL DATA WILL BE DELETED FOR THIS CHECK. DO YOU WISH TO PROCEED?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                If Rez = Main.C_MB_YES Then
                    Me.Cursor = Cursors.WaitCursor
                    Main.DM.Checks.DeleteCheck(Grid1.SelectedRows(0).DataBoundItem)
                    ' Clearing the selection keeps the deleted row from staying selected before
                    ' the checks data is refreshed.
                    Grid1.ClearSelection()
                    Main.RF.RefreshData(Main.RF.C_Checks)
                End If
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' The grid is unbound from the checks collection before the form is handed to Main.RF.
        Grid1.DataSource = Nothing
        Main.RF.Close(Me)
    End Sub
End Class
