' Lets the user tick procedures and pick a date range, then runs a procedure report and opens it
' in a maximized viewer. The constructor loads the procedure view, adds an unbound checkbox column
' to its table and binds it to the grid. OK checks that some row is ticked, filters the view down
' to the ticked rows and joins their IDs into the report parameters. It then runs the report
' against the shared connection and closes the form.
Imports ReportsLibrary

Public Class FrRptProcedures
    Inherits bsFormOkCancel

    Private Params As ReportsLibrary.ProcedureReport.ReportParams = New ReportsLibrary.ProcedureReport.ReportParams
    Private IsGridFilled As Boolean
    Private dv As DataView
    Dim GridStyle1 As bsDataGrid.bsBrowseInfo = Nothing
    Dim GridStyle2 As bsDataGrid.bsBrowseInfo = Nothing

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.FormNew()
    End Sub

    Private Sub FormNew()
        ' Stays False until Form_Shown finishes, so setup is done before the form counts as
        ' loaded.
        IsLoaded = False

        Me.Cursor = Cursors.WaitCursor

        TxFrom.Value = #12/30/1899#
        TxTo.Value = #12/30/1899#

        ' The grid is bound only when a view came back; the wait indicator and cursor are reset
        ' either way.
        If LoadData() Then
            GridInit()
        End If
        Main.WaitDelete()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default

        TxFrom.Focus()

        IsLoaded = True
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Close()
    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        If Not Main.DM.IsSomeSelected(dv) Then
            MsgBox("Please select Procedure", MsgBoxStyle.Exclamation, "Procedures report")
        Else
            Main.WaitShow()
            Params.FromDate = TxFrom.Value
            Params.ToDate = TxTo.Value
            ' Narrows the view to ticked rows so DataView2String reads only their IDs.
            dv.RowFilter = "_SELECT = TRUE"
            Params.Ids = Main.DataView2String(dv, "ID")

            Dim Report As ProcedureReport = New ProcedureReport(Params, Main.DM.GetConnection)
            Dim ReportsViewer As FrReportsViewer = New FrReportsViewer(Report.RunReport)
            ReportsViewer.WindowState = FormWindowState.Maximized
            ' The wait indicator is removed before the viewer runs, and this form closes after it.
            Main.WaitDelete()
            Main.RF.Run(ReportsViewer)
            Close()
        End If
    End Sub

    Private Sub RbInsurance_CheckedChanged(sender As Object, e As EventArgs)
        SetControls()
    End Sub

    Private Sub RbProcedures_CheckedChanged(sender As Object, e As EventArgs)
        SetControls()
    End Sub

    Private Sub BtCheckAll_Click(sender As Object, e As EventArgs) Handles BtCheckAll.Click
        Me.Grid1.CheckAll()
    End Sub


    Private Function LoadData() As Boolean
        dv = Main.DM.Procs.GetProcsDataView

        If dv Is Nothing Then
            Return False
        Else
            ' The checkbox column is added to the table itself, not just to this view.
            dv.Table.Columns.Add("_SELECT", GetType(System.Boolean))

            ' Each row starts unticked, so the grid shows every row cleared.
            For Each Row As DataRow In dv.Table.Rows
                Row.Item("_SELECT") = False
            Next
            dv.Sort = "[CODE]"
        End If
        Return True
    End Function


    Protected Sub GridInit()
        IsGridFilled = False

        Me.Grid1.TableStyles(0).MappingName = dv.Table.TableName

        GridStyle2 = New bsDataGrid.bsBrowseInfo()
        GridStyle2.AddBoolColumn("_SELECT", "", 20)
        ' ID has zero width but stays in the bound view, where the OK handler reads it.
        GridStyle2.AddTextColumn("ID", "Id", 0)
        GridStyle2.AddTextColumn("CODE", "Code", 65)
        GridStyle2.AddTextColumn("NAME", "Procedures Name", 540)
        Me.Grid1.InitializeColumns(GridStyle2)

        Me.Grid1.IsUseShiftSelectMode = True
        Me.Grid1.ReadOnly = True
        Me.Grid1.CaptionVisible = False
        Me.Grid1.IsUseSelectMode = True

        dv.Sort = "[CODE]"
        dv.AllowNew = False
        dv.AllowDelete = False
        Me.Grid1.DataSource = dv

        Me.Grid1.SelectRow(0)

        IsGridFilled = True
    End Sub

    Private Sub SetControls()

    End Sub

    ''' <summary>
    ''' Always passes; the OK handler checks the selection itself.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        Return True
    End Function

End Class
