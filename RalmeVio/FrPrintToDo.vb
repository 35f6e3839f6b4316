' Collects the to-do report's period as either a single day or a week picked from a list, saves
' those choices and runs the report. The constructor loads the saved parameters, fills the week
' list and enables the matching input. Toggling either option button re-runs SetControls. OK works
' out the final From/To range from the checked mode before saving and launching the report.
Imports RalmeVio.Utilities
Imports RalmeVio.DBModel
Imports Telerik.Reporting
Imports System.ComponentModel

Public Class FrPrintToDo
    Private Params As RptToDoList.RptParams
    Private FirstWeekFr As Date

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        LoadData()
        SetControls()
        Cursor = Cursors.Default
        Main.WaitDelete()
    End Sub

    Private Sub LoadData()
        Params = RP.LoadRptToDoListParams()
        TxDate.Value = Params.ReportFrom
        RbDay.Checked = Params.IsDay
        RbWeek.Checked = Params.IsWeek
        CmWeek.DropDownStyle = ComboBoxStyle.DropDownList
        CmWeek.Items.Clear()
        CmWeek.MaxDropDownItems = 12
        Dim i As Integer
        ' Starting 140 days (20 weeks) back and stepping forward to the next week start makes
        ' entry 20 the first week start on or after ReportFrom, e.g. ReportFrom itself when it
        ' already falls on that day.
        Dim DtFr As Date = Params.ReportFrom.AddDays(-140)
        While DtFr.DayOfWeek <> Sh.FirstDayOfWeek
            DtFr = DtFr.AddDays(1)
        End While
        Params.DateFr = DtFr
        FirstWeekFr = DtFr
        ' Gives 41 weeks, 20 either side of the preselected entry.
        For i = 0 To 40
            CmWeek.Items.Add(DtFr.ToShortDateString)
            DtFr = DtFr.AddDays(7)
        Next
        CmWeek.SelectedIndex = 20
        IsLoaded = True
    End Sub

    Private Sub SetControls()
        If RbDay.Checked Then
            TxDate.Enabled = True
            TxDate.Value = Params.ReportFrom
        Else
            TxDate.Enabled = False
            ' This date serves as an empty marker when day mode is off, and BtOk_Click refuses it
            ' in day mode.
            TxDate.Value = #12/30/1899#
        End If
        If RbWeek.Checked Then
            CmWeek.Enabled = True
        Else
            CmWeek.Enabled = False
        End If
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Close()
    End Sub

    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click
        ' FirstWeekFr holds the first listed week from LoadData, as each list entry is 7 days
        ' after the last.
        Params.DateFr = FirstWeekFr.AddDays(CmWeek.SelectedIndex * 7)
        ' The week ends six days after its start, covering seven days inclusive.
        Params.DateTo = Params.DateFr.AddDays(6)
        Params.IsDay = RbDay.Checked
        Params.IsWeek = RbWeek.Checked
        Params.DayDate = TxDate.Value
        If Params.IsDay And Params.DayDate = #12/30/1899# Then
            TxDate.Focus()
            Exit Sub
        End If
        If Params.IsDay Then
            Params.ReportFrom = TxDate.Value
            Params.ReportTo = Params.ReportFrom
        End If
        If Params.IsWeek Then
            Params.ReportFrom = Params.DateFr
            Params.ReportTo = Params.DateTo
        End If
        RP.SaveRptToDoListParams(Params)
        Dim Rep As New RptToDoList(Params)
        Rep.RunReport()
        Close()
    End Sub


    Private Sub RbWeek_CheckedChanged(sender As Object, e As EventArgs) Handles RbWeek.CheckedChanged
        ' This skips the handler while LoadData sets the option buttons, before the week list
        ' exists.
        If Not IsLoaded Then Exit Sub
        If RbWeek.Checked Then
            ' Unchecking the other button keeps the two modes exclusive.
            RbDay.Checked = False
        End If
        SetControls()
        CmWeek.Focus()
    End Sub

    Private Sub RbDay_CheckedChanged(sender As Object, e As EventArgs) Handles RbDay.CheckedChanged
        If Not IsLoaded Then Exit Sub
        If RbDay.Checked Then
            RbWeek.Checked = False
        End If
        SetControls()
        TxDate.Focus()
    End Sub
End Class
