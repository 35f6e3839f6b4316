''' <summary>
''' Dialog for choosing and running the schedule report for one day or one week. LoadData reads the
''' saved RptParams into the controls and builds the week list. OK copies the choices back into
''' Params, expands the provider choice into a list of IDs, saves the params and runs RptSchedules.
''' IsLoaded is set only at the end of LoadData, so the radio handlers ignore the checks LoadData
''' makes while loading.
''' </summary>
Public Class FrRptSchedGetProv
    Inherits bsFormRf

    Private Params As RptSchedules.RptParams

    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub


    ''' <summary>
    ''' The wait cursor set here is put back to the default in Form_Shown. SetControls runs after
    ''' LoadData, so in day mode today's date replaces the saved date.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        LoadData()
        SetControls()
        Main.WaitDelete()
    End Sub


    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        TxDate.Focus()
    End Sub

    ''' <summary>
    ''' A disabled date is set to 1/1/1900, which BtOk_Click reads as "no date chosen".
    ''' </summary>
    Private Sub SetControls()
        If RbDay.Checked Then
            TxDate.Enabled = True
            TxDate.Value = Today
        Else
            TxDate.Enabled = False
            TxDate.Value = #1/1/1900#
        End If
        If RbWeek.Checked Then
            CmWeek.Enabled = True
        Else
            CmWeek.Enabled = False
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        ' DateFr holds the start of the first week in CmWeek, so index n gives the week 7·n days
        ' later. For example, index 20 is 140 days after the first listed week.
        Params.DateFr = Params.DateFr.AddDays(CmWeek.SelectedIndex * 7)
        ' The week runs seven days, from its start day to start + 6.
        Params.DateTo = Params.DateFr.AddDays(6)
        Params.IsDay = RbDay.Checked
        Params.IsWeek = RbWeek.Checked
        Params.IsConsProviders = ChConsolidate.Checked
        Params.IsLansScape = ChLandScape.Checked
        If RbPhoneCell.Checked Then
            Params.SchedulePhoneType = "CELL"
        Else
            Params.SchedulePhoneType = "HOME"
        End If
        ' Index 0 means no visit-type filter, stored as an empty string.
        If CmVisitType.SelectedIndex = 1 Then
            Params.VisitTypeFilter = "OFFICE"
        ElseIf CmVisitType.SelectedIndex = 2 Then
            Params.VisitTypeFilter = "TELEHEALTH"
        Else
            Params.VisitTypeFilter = ""
        End If
        Params.DayDate = TxDate.Value

        ' A day report needs a real date. The 1/1/1900 marker sends focus back to the date field
        ' and leaves the form open.
        If Params.IsDay And Params.DayDate = #1/1/1900# Then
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
        Params.IdProvider = CmProvider.Value
        Params.IdProviders = New System.Collections.ArrayList
        ' "All providers" becomes the IDs of providers or rooms whose schedule is not disabled.
        ' The left join leaves dissched null when there is no SCHEDPROV row, and that counts as
        ' enabled. The list is narrowed by the user filter and sorted by last name, then first
        ' name.
        If CmProvider.Value = Main.C_ID_ALLPROVIDERS Then
            Params.IsAllProviders = True
            Dim DT As DataView = Main.DM.GetData("select PHYS.ID  from PHYS LEFT JOIN SCHEDPROV ON " & _
                                    " SCHEDPROV.idprov = phys.id " _
                                    & " where (PROVIDER OR ROOM) AND ((NOT SCHEDPROV.dissched) OR " _
                                    & " (SCHEDPROV.dissched is null)) " _
                                    & "and PHYS.ID" & Main.SC.GetUserFilterIn() & "order by LASTNAME,FIRSTNAME")
            If Not DT Is Nothing Then
                If DT.Count > 0 Then
                    For i As Integer = 0 To DT.Count - 1
                        Params.IdProviders.Add(CInt(DT(i)("ID")))
                    Next
                End If
                DT.Dispose()
                DT = Nothing
            End If

        Else
            ' A single provider still goes into IdProviders, as a one-item list.
            Params.IdProviders.Add(CmProvider.Value)
        End If


        ' The params are saved before the report runs, so the next opening restores these choices.
        Main.RP.SaveRptSchedulesParams(Params)

        Dim RptScheds As RptSchedules = New RptSchedules(Params)
        RptScheds.RunReport()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Together with RbDay_CheckedChanged, this keeps day and week mutually exclusive.
    ''' </summary>
    Private Sub RbWeek_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbWeek.CheckedChanged
        If IsLoaded = False Then Exit Sub
        If RbWeek.Checked Then RbDay.Checked = False
        SetControls()
        CmWeek.Focus()
    End Sub

    Private Sub RbDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDay.CheckedChanged
        If IsLoaded = False Then Exit Sub
        If RbDay.Checked Then RbWeek.Checked = False
        SetControls()
        TxDate.Focus()
    End Sub

    ''' <summary>
    ''' Landscape layout needs consolidated providers, so turning on landscape also turns on
    ''' consolidate.
    ''' </summary>
    Private Sub ChLandScape_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChLandScape.CheckedChanged
        If ChLandScape.Checked Then ChConsolidate.Checked = True
    End Sub

    ''' <summary>
    ''' Clearing consolidate clears landscape, which keeps the same rule from the other side.
    ''' </summary>
    Private Sub ChConsolidate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChConsolidate.CheckedChanged
        If ChConsolidate.Checked = False Then
            ChLandScape.Checked = False
        End If
    End Sub

    Private Sub LoadData()
        Params = Main.RP.LoadRptSchedulesParams()
        CmProvider.IsShowRoom = True
        CmProvider.IsShowActiveProviderOnly = True
        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        CmProvider.AllowAllProviders = True
        ' The combo is reloaded after its options are set and before CmProvider.Value is assigned.
        CmProvider.ReloadData()
        TxDate.Value = Params.ReportFrom
        RbDay.Checked = Params.IsDay
        RbWeek.Checked = Params.IsWeek
        If Params.SchedulePhoneType.Trim.ToUpper = "CELL" Then
            RbPhoneCell.Checked = True
        Else
            RbPhoneHome.Checked = True
        End If
        Select Case Params.VisitTypeFilter.Trim.ToUpper
            Case "OFFICE"
                CmVisitType.SelectedIndex = 1
            Case "TELEHEALTH"
                CmVisitType.SelectedIndex = 2
            Case Else
                CmVisitType.SelectedIndex = 0
        End Select
        CmProvider.Value = Params.IdProvider
        CmWeek.DropDownStyle = ComboBoxStyle.DropDownList
        CmWeek.Items.Clear()
        CmWeek.MaxDropDownItems = 12
        ' Start 140 days (20 weeks) before the saved ReportFrom and step forward to the configured
        ' first weekday. DayOfWeek counts Sunday as 0, so the loop ends within seven steps when
        ' that setting is 0 to 6.
        Dim D As Date = Params.ReportFrom.AddDays(-140)
        Do
            If CInt(D.DayOfWeek) = Main.SH.FirstDayOfWeek Then Exit Do
            D = D.AddDays(1)
        Loop
        Params.DateFr = D
        ' This lists 41 weeks. Selecting index 20 puts the week holding the saved ReportFrom (or
        ' the next one) in the middle.
        For w As Integer = 0 To 40
            CmWeek.Items.Add(D.ToShortDateString)
            D = D.AddDays(7)
        Next w
        CmWeek.SelectedIndex = 20
        IsLoaded = True
    End Sub
End Class
