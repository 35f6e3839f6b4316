' Two report front ends that share a page-coordinate drawing approach. FrRptProcedureCharges loads
' procedure codes into a sorted DataView with an extra unsaved checkbox column and shows them in a
' grid. When the user presses OK, it turns the dates, date basis, provider and ticked codes into
' ReportParams and opens the procedure charges report in a maximized viewer. RptProcedureCodes
' runs GetCodes, CreateReportImage and ShowReport in order, stopping at the first False. Its print
' methods share the CurY cursor and CurPage counter to lay out a boxed table of every code across
' as many RepSys pages as needed.
Imports MySql.Data.MySqlClient
Imports System.Data


Public Class FrRptProcedureCharges
    Inherits bsFormOkCancel

#Region "  Constructor  "

    Public Sub New()
        InitializeComponent()
        CmProviders.ReloadData()
        ' If LoadData fails the grid is left unbound, but the date fields are still initialised
        ' below.
        If (Not Me.LoadData()) Then
        Else
            Me.GridInit()
        End If
        '************ Initial values ******
        Me.TxFrom.Value = #12/30/1899#
        Me.TxTo.Value = #12/30/1899#
        Main.WaitDelete()
    End Sub

    Private Function LoadData() As Boolean
        '******* Datatable ******
        dv = Nothing
        dv = Main.DM.ProcCode.GetDataView(True)
        If (dv Is Nothing) Then Return False

        ' ***** Adding additional non-db column(s) ******
        dv.Table.Columns.Add("_SELECT", GetType(System.Boolean))
        If (dv Is Nothing) Then Return False

        ' New column cells hold DBNull until set, so every table row is given False for the filter
        ' and the checkbox to work.
        For Each drv As DataRow In dv.Table.Rows
            drv.Item("_SELECT") = False
        Next

        dv.Sort = "[CODE]"

        Return True
    End Function

    Protected Overrides Function IsValid() As Boolean
        ' Validation stops at the first unset date and moves focus to it.
        If (Me.TxFrom.Value = #12/30/1899#) Then
            Me.TxFrom.Focus()
            Return False
        End If
        If (Me.TxTo.Value = #12/30/1899#) Then
            Me.TxTo.Focus()
            Return False
        End If
        Return True
    End Function

#End Region

#Region "   Event handlers  "

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click

        Dim RpParams As New ReportsLibrary.ProcedureChargesReport.ReportParams


        RpParams.FromDate = Me.TxFrom.Value
        RpParams.ToDate = Me.TxTo.Value
        ' Each flag is set only when its radio button is checked; otherwise it keeps the value
        ' ReportParams starts with.
        If Me.RbDoS.Checked Then RpParams.IsDoS = True
        If Me.RbFileDate.Checked Then RpParams.IsFileDate = True

        RpParams.IdProvider = Me.CmProviders.Value


        ' This narrows the view to ticked rows so the count check and DataView2String see only the
        ' selection.
        dv.RowFilter = "_SELECT = TRUE"
        If (dv.Count = 0) Then
            MsgBox("No data matches your search criteria")
            dv.RowFilter = ""
            ' The filter is cleared before leaving so the grid again lists every code.
            dv.RowFilter = Nothing
            Exit Sub
        End If

        ' With all codes chosen, an empty id string plus IsAllProcs tells the report not to
        ' restrict by code.
        If Me.ChAllProcCodes.Checked = True Then
            RpParams.sIdsProcCode = ""
        Else

            RpParams.sIdsProcCode = DataView2String(dv, "ID")
        End If
        ' This must come after DataView2String, which needs the filtered view.
        dv.RowFilter = ""
        RpParams.IsAllProcs = Me.ChAllProcCodes.Checked


        Dim RpCR As New ReportsLibrary.ProcedureChargesReport(RpParams, Main.DM.GetConnection)
        Dim RepForm As New FrReportsViewer(RpCR.RunReport)
        RepForm.WindowState = FormWindowState.Maximized
        Main.RF.Run(RepForm)

    End Sub

    Protected Sub GridInit()

        ' The grid's table style applies only when its MappingName equals the bound table's name.
        Me.Grid1.TableStyles.Item(0).MappingName = dv.Table.TableName
        GridStyle2 = New bsDataGrid.bsBrowseInfo

        GridStyle2.AddBoolColumn("_SELECT", "", 20)
        ' A width of 0 hides ID while keeping it in the view for DataView2String.
        GridStyle2.AddTextColumn("ID", "Id", 0)
        GridStyle2.AddTextColumn("CODE", "Code", 65)
        GridStyle2.AddTextColumn("NAME", "Procedure Name", 540)


        Grid1.InitializeColumns(GridStyle2)
        Grid1.IsUseShiftSelectMode = True
        Grid1.ReadOnly = True
        Grid1.CaptionVisible = False
        Grid1.IsUseSelectMode = True
        dv.Sort = "[CODE]"

        dv.AllowNew = False
        dv.AllowDelete = False
        Grid1.DataSource = dv
        Grid1.SelectRow(0)
    End Sub


#End Region

#Region "    Check all writes   "

    Private Sub ChAllProcCodes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChAllProcCodes.CheckedChanged

        ' This walks the rows visible through dv, so a checkbox change overwrites any individual
        ' ticks with the checkbox state.
        For i As Integer = 0 To dv.Count - 1
            dv.Item(i).Item("_SELECT") = ChAllProcCodes.Checked
        Next

    End Sub

#End Region

#Region "  Private variables  "

    Private GridStyle2 As bsDataGrid.bsBrowseInfo = Nothing
    Private dv As DataView

#End Region

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

End Class

Public Class RptProcedureCodes
    Implements IDisposable

#Region "  Private vars  "

    Private arProcs As arProcs
    Private RepSys As RepSys
    ''' <summary>
    ''' CurPage is incremented before each page is added, so the first page prints as 1.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' CurY is the vertical drawing position shared by the header and detail routines.
    ''' </summary>
    Private CurY As Integer

    ''' <summary>
    ''' LnX values are the x positions of the table's vertical rules; DnX values start each column's
    ''' text inside them.
    ''' </summary>
    Private LnX1 As Integer
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private LnX5 As Integer
    Private LnX6 As Integer
    Private LnX7 As Integer
    Private LnX8 As Integer
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    Private DnX4 As Integer
    Private DnX5 As Integer
    Private DnX6 As Integer
    Private DnX7 As Integer

#End Region

#Region "  Run report "

    Public Sub RunReport()
        If (Not Me.GetCodes()) Then Exit Sub
        If (Not Me.CreateReportImage()) Then Exit Sub
        If (Not Me.ShowReport()) Then Exit Sub
    End Sub

    Private Function GetCodes() As Boolean
        arProcs = Main.DM.Procs.GetProcs
        Return True
    End Function

    Private Function CreateReportImage() As Boolean

        Main.WaitShow()

        ' =====================================================
        ' Set x-coordinates of Tab. Columns
        ' =====================================================
        LnX1 = 50 : LnX2 = 100 : LnX3 = 155 : LnX4 = 580 : LnX5 = 645 : LnX6 = 690 : LnX7 = 735 : LnX8 = 800
        ' Each text start sits 5 units right of its rule, e.g. LnX3 = 155 gives DnX3 = 160.
        DnX1 = LnX1 + 5 : DnX2 = LnX2 + 5 : DnX3 = LnX3 + 5 : DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5 : DnX6 = LnX6 + 5 : DnX7 = LnX7 + 5

        ' Print_Init must run first because it creates the RepSys that AddPage and every Add call
        ' use.
        Print_Init()
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)

        ' =====================================================
        ' Print Table header
        ' =====================================================
        Print_TableHeader()

        ' =====================================================
        ' Print Table detail lines
        ' =====================================================
        Dim i As Integer
        ' With no codes, only the page and table headers are drawn.
        For i = 0 To arProcs.Count - 1
            Print_TableDetails(arProcs.Item(i))
        Next

        Return True

    End Function

    Private Function ShowReport() As Boolean

        ' The wait indicator shown in CreateReportImage is removed before the preview opens.
        Main.WaitDelete()
        RepSys.PreviewReport()
        Return True

    End Function

#End Region

#Region "  Printing functions   "

    Private Sub Print_Init()

        RepSys = New RepSys("Procedure Codes List")

    End Sub

    Private Sub Print_PageHeader(ByVal nPage As Integer)

        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, Main.PrintDate, "L", "3")
        RepSys.AddText(200, 700, 30, "Procedure Codes List", "C", "1")

        ' Leaves CurY at the top of the table area, where Print_TableHeader also starts.
        CurY = 110

    End Sub

    Private Sub Print_TableHeader()

        CurY = 110
        Dim HeigthLine As Integer = 20

        ' The 20-unit header row is a full-width box split at LnX2 through LnX7.
        RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + HeigthLine, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 1, "Proc.ID", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 1, "Shortcut", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 200, CurY + 1, "Description", "L", "4")
        RepSys.AddText(DnX4, DnX4 + 200, CurY + 1, "Type", "L", "4")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 1, "Units", "R", "4")
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 1, "Dollar", "R", "4")
        ' Unlike the other headings, this one starts on the rule LnX7, not at DnX7.
        RepSys.AddText(LnX7, LnX8 - 5, CurY + 1, "Sales Tax", "R", "4")

        CurY += HeigthLine

    End Sub

    Private Sub Print_TableDetails(ByVal drProc As arProcs.drProc)

        ' The check runs before a row is drawn, so a row may start at 950 and reach 965. After a
        ' header, CurY is 130 and rows add 15, so 55 rows fit per page before CurY reaches 955 and
        ' forces a break.
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableHeader()
        End If

        Dim HeigthLine As Integer = 15

        RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HeigthLine, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + HeigthLine, "1")

        ' Detail text is placed 2 units above the row top.
        RepSys.AddText(DnX1, 500, CurY - 2, drProc.Code, "L", "7")
        RepSys.AddText(DnX2, 500, CurY - 2, drProc.Shortcut, "L", "7")
        RepSys.AddText(DnX3, LnX4 - 5, CurY - 2, drProc.Name, "L", "7")
        RepSys.AddText(DnX4, 900, CurY - 2, drProc.Type, "L", "7")
        RepSys.AddText(DnX5, LnX6 - 5, CurY - 2, GetMoneyString(drProc.Units), "R", "7")

        ' Units always print, but dollar and tax amounts appear only when their flags are set.
        If drProc.IsDollars Then RepSys.AddText(DnX6, LnX7 - 5, CurY - 2, GetMoneyString(drProc.Dollars), "R", "7")
        If drProc.IsSalesTax Then RepSys.AddText(DnX7, LnX8 - 5, CurY - 2, GetMoneyString(drProc.Tax), "R", "7")

        CurY += HeigthLine

    End Sub

#End Region

#Region "  Class RptParams  "

    Public Class RptParams
        Implements IDisposable

        ''' <summary>
        ''' This RepType value is the only member besides disposal.
        ''' </summary>
        Public RepType As String = "PROCCODES"

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' This class holds nothing to release, so the override point is empty.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub

    End Class

#End Region

#Region "  Dispose    "

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' This releases the list that GetCodes loaded.
            Me.arProcs.Clear()
            Me.arProcs = Nothing
        End If
    End Sub

#End Region

End Class
