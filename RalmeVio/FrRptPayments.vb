' Shows the options dialog for the payments report and moves values between its controls and an
' RptPayments.RptParams object. The parameter constructor stores the params and copies dates and
' flags into the controls. FormNew then sets up and fills the three selection combos, LoadData
' picks the provider, patient group or facility radio from the saved choice, and SetControls
' enables the matching combo. Radio clicks leave one selection dimension checked and reset the
' other two combos to C_ID_ALLPROVIDERS. On OK, SaveReportParams rebuilds the chosen list into
' Params and resets its totals before the dialog closes with DialogResult.OK.
Option Strict Off

Public Class FrRptPayments
    Inherits bsFormOkCancel

    ''' <summary>
    ''' Set by the parameter constructor. LoadData reads it and SaveReportParams writes the dialog's
    ''' choices back into it.
    ''' </summary>
    Private Params As RptPayments.RptParams

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Params is stored before FormNew runs because LoadData reads it. The From, To and YTD dates
    ''' get their values only in this constructor.
    ''' </summary>
    Public Sub New(ByRef oParams As RptPayments.RptParams)

        Params = oParams
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        TxFrom.Value = oParams.ReportFrom
        TxTo.Value = oParams.ReportTo
        TxYTD.Value = oParams.YTD
        ChIncludeYTD.Checked = oParams.IsIncludeYTD
        RbFileDate.Checked = oParams.IsFileDate
        RbDOS.Checked = Not oParams.IsFileDate
        FormNew()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FormNew()

        ' The wait cursor stays on until Form_Shown restores it, so it covers the combo reloads
        ' below.
        Cursor = Cursors.WaitCursor


        ' All three combos are set up alike: no empty entry and no adding items. AllowAllProviders
        ' is turned on for each because this form uses C_ID_ALLPROVIDERS as the choose-everything
        ' value for providers, groups and facilities alike.
        CmPatGroup.AllowEmptyValue = False
        CmPatGroup.AllowAddItem = False
        CmPatGroup.AllowAllProviders = True

        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        CmProvider.AllowAllProviders = True

        CmFacility.AllowEmptyValue = False
        CmFacility.AllowAddItem = False
        CmFacility.AllowAllProviders = True

        ' Reloading comes before LoadData and SetControls because LoadData assigns combo values
        ' and SetControls counts the loaded items.
        CmProvider.ReloadData()
        CmPatGroup.ReloadData()
        CmFacility.ReloadData()

        LoadData()
        SetControls()

        Main.WaitDelete()

    End Sub

    Private Sub Form_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' Restores the cursor set in FormNew and puts the user on the start date.
        Cursor = Cursors.Default
        TxFrom.Focus()
    End Sub

    Private Sub SetControls()

        ' Does nothing until LoadData has set IsLoaded.
        If Not IsLoaded Then Return

        ' For example, a patient group combo with a single item gives Count 1, so the group radio
        ' is disabled and unchecked. Facilities follow the same rule, but providers have no such
        ' check.
        If (CmPatGroup.ItemsCol1.Count < 2) Then
            RbPatGroup.Enabled = False
            RbPatGroup.Checked = False
        End If

        If (CmFacility.ItemsCol1.Count < 2) Then
            RbFacility.Enabled = False
            RbFacility.Checked = False
        End If

        ' Only the checked radio of each group is a tab stop, so tabbing lands on the current
        ' choice.
        If RbFileDate.Checked Then
            RbFileDate.TabStop = True
            RbDOS.TabStop = False
        End If

        If RbDOS.Checked Then
            RbDOS.TabStop = True
            RbFileDate.TabStop = False
        End If

        ' Only the combo of the checked dimension stays enabled.
        If RbProvider.Checked Then
            RbProvider.TabStop = True
            CmProvider.Enabled = True
            RbPatGroup.TabStop = False
            CmPatGroup.Enabled = False
            RbFacility.TabStop = False
            CmFacility.Enabled = False
        End If

        If RbPatGroup.Checked Then
            RbPatGroup.TabStop = True
            RbProvider.TabStop = False
            CmProvider.Enabled = False
            RbFacility.TabStop = False
            CmFacility.Enabled = False
            CmPatGroup.Enabled = True
        End If

        If RbFacility.Checked Then
            RbFacility.TabStop = True
            RbProvider.TabStop = False
            CmProvider.Enabled = False
            RbPatGroup.TabStop = False
            CmPatGroup.Enabled = False
            CmFacility.Enabled = True
        End If

    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        ' A date equal to this literal is treated as not entered. Focus goes to the first such
        ' field and the dialog stays open.
        If TxFrom.Value = #12/30/1899# Then
            TxFrom.Focus()
        ElseIf TxTo.Value = #12/30/1899# Then
            TxTo.Focus()
        Else
            ' SaveReportParams may query the database for full lists, which is why the wait cursor
            ' is shown.
            Cursor = Cursors.WaitCursor
            SaveReportParams()
            Cursor = Cursors.Default
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub RbFileDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbFileDate.Click
        If Not IsLoaded Then Return
        ' Both radios are set explicitly, and then SetControls moves the tab stop to the checked
        ' one.
        RbFileDate.Checked = True
        RbDOS.Checked = False
        SetControls()
    End Sub

    Private Sub RbDOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbDOS.Click
        If Not IsLoaded Then Return
        RbFileDate.Checked = False
        RbDOS.Checked = True
        SetControls()
    End Sub

    Private Sub RbProvider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbProvider.Click
        If Not IsLoaded Then Return
        RbProvider.Checked = True
        RbPatGroup.Checked = False
        RbFacility.Checked = False
        ' The other combos go back to the all value, so switching dimensions leaves no stale
        ' selection behind in them.
        CmPatGroup.Value = C_ID_ALLPROVIDERS
        CmFacility.Value = C_ID_ALLPROVIDERS
        SetControls()

    End Sub

    Private Sub RbPatGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbPatGroup.Click
        If Not IsLoaded Then Return
        RbProvider.Checked = False
        RbFacility.Checked = False
        RbPatGroup.Checked = True
        CmProvider.Value = C_ID_ALLPROVIDERS
        CmFacility.Value = C_ID_ALLPROVIDERS
        SetControls()
    End Sub

    Private Sub RbFacility_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbFacility.Click
        If Not IsLoaded Then Return
        RbProvider.Checked = False
        RbPatGroup.Checked = False
        RbFacility.Checked = True
        CmProvider.Value = C_ID_ALLPROVIDERS
        CmPatGroup.Value = C_ID_ALLPROVIDERS
        SetControls()
    End Sub

    Private Sub LoadData()
        ' Providers and PatGroups are matched explicitly. Any other ReportSelectBy value,
        ' Facilities included, selects the facility radio.
        Select Case Params.ReportSelectBy
            Case Reports.ReportSelectBy.Providers
                RbProvider.Checked = True
                RbPatGroup.Checked = False
                RbFacility.Checked = False
                CmProvider.Value = Params.IdProvider
                CmPatGroup.Value = C_ID_ALLPROVIDERS
                CmFacility.Value = C_ID_ALLPROVIDERS
            Case Reports.ReportSelectBy.PatGroups
                RbProvider.Checked = False
                RbPatGroup.Checked = True
                RbFacility.Checked = False
                CmProvider.Value = C_ID_ALLPROVIDERS
                CmPatGroup.Value = Params.IdPatGroup
                CmFacility.Value = C_ID_ALLPROVIDERS
            Case Else
                RbProvider.Checked = False
                RbPatGroup.Checked = False
                RbFacility.Checked = True
                CmProvider.Value = C_ID_ALLPROVIDERS
                CmPatGroup.Value = C_ID_ALLPROVIDERS
                CmFacility.Value = Params.IdFacility
        End Select
        ChIncludeYTD.Checked = Params.IsIncludeYTD
        RbFileDate.Checked = Params.IsFileDate
        RbDOS.Checked = Not Params.IsFileDate
        ' Set last, so the click handlers and SetControls return early until the controls hold the
        ' loaded values.
        IsLoaded = True
    End Sub

    Private Sub SaveReportParams()
        Dim findView As DataView

        ' Each checked radio fills its own list. The Click handlers leave only one radio checked,
        ' so normally only one block runs.
        If RbProvider.Checked Then
            Dim drPhs As DataRowView
            Params.ReportSelectBy = Reports.ReportSelectBy.Providers
            Params.IdProvider = CmProvider.Value
            ' With the all value, every provider row allowed by the user filter is loaded from
            ' PHYS, sorted by last name and then first name. A specific id loads just that row
            ' through DM.Phys.GetRowById2.
            If CmProvider.Value = C_ID_ALLPROVIDERS Then
                Params.IsAllProviders = True
                Params.Providers = New arProviders

                findView = DM.GetData("select * from PHYS where PROVIDER and ID" + SC.GetUserFilterIn + "order by LASTNAME,FIRSTNAME")
                ' A null or empty result leaves Providers as an empty list.
                If Not findView Is Nothing AndAlso findView.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To findView.Count - 1
                        drPhs = findView(i)
                        Params.Providers.AddProvider(CType(drPhs("ID"), Integer), CType(drPhs("LASTNAME"), String), CType(drPhs("FIRSTNAME"), String))
                        ' ItemLast is the provider just added, so its trimmed title is set right
                        ' after AddProvider.
                        Params.Providers.ItemLast.Title = CType(drPhs("TITLE"), String).Trim
                    Next i
                End If

                drPhs = Nothing
                If Not findView Is Nothing Then findView.Dispose()
                findView = Nothing
            Else
                Params.IsAllProviders = False
                Dim drPhysCurrent As DataRow = DM.Phys.GetRowById2(CmProvider.Value)
                Params.Providers = New arProviders
                Params.Providers.AddProvider(CType(drPhysCurrent("ID"), Integer), CType(drPhysCurrent("LASTNAME"), String), CType(drPhysCurrent("FIRSTNAME"), String))
                Params.Providers.ItemLast.Title = CType(drPhysCurrent("TITLE"), String).Trim
                drPhysCurrent = Nothing
            End If
            ' The totals start as new drFin objects, which replaces any totals from an earlier run
            ' of the report.
            Params.Providers.SumFin = New drFin
            Params.Providers.SumFinYTD = New drFin

        End If

        If RbPatGroup.Checked Then
            Dim drPgr As DataRowView
            Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups
            Params.IdPatGroup = CmPatGroup.Value
            ' Follows the same pattern as providers: all groups ordered by code and then name, or
            ' the one group found by GetRowById2.
            If CmPatGroup.Value = C_ID_ALLPROVIDERS Then
                Params.IsAllPatGroups = True
                Params.PatGroups = New arPatGroups

                findView = DM.GetData("select * from PATGROUP order by CODE,NAME")
                If Not findView Is Nothing AndAlso findView.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To findView.Count - 1
                        drPgr = findView(i)
                        Params.PatGroups.AddPatGroup(CType(drPgr("ID"), Integer), CType(drPgr("CODE"), String), CType(drPgr("NAME"), String))
                    Next i
                End If

                drPgr = Nothing
                If Not findView Is Nothing Then findView.Dispose()
                findView = Nothing
            Else
                Params.IsAllPatGroups = False
                Dim drPatGrCurrent As DataRow = DM.PatGroup.GetRowById2(CmPatGroup.Value)
                Params.PatGroups = New arPatGroups
                Params.PatGroups.AddPatGroup(CType(drPatGrCurrent("ID"), Integer), CType(drPatGrCurrent("CODE"), String), CType(drPatGrCurrent("NAME"), String))
                drPatGrCurrent = Nothing
            End If
            Params.PatGroups.SumFin = New drFin

            Params.PatGroups.SumFinYTD = New drFin
        End If

        If RbFacility.Checked Then
            Dim drFacility As DataRowView
            Params.ReportSelectBy = Reports.ReportSelectBy.Facilities
            Params.IdFacility = CmFacility.Value
            ' Facility names come from the FACILITY column, and the all list is ordered by code.
            If CmFacility.Value = C_ID_ALLPROVIDERS Then
                Params.IsAllFacilities = True
                Params.Facilities = New arFacilities

                findView = DM.GetData("select * from FACILITY order by CODE")
                If Not findView Is Nothing AndAlso findView.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To findView.Count - 1
                        drFacility = findView(i)
                        Params.Facilities.AddFacility(CType(drFacility("ID"), Integer), CType(drFacility("CODE"), String), CType(drFacility("FACILITY"), String))
                    Next i
                End If

                drFacility = Nothing
                If Not findView Is Nothing Then findView.Dispose()
                findView = Nothing
            Else
                Params.IsAllFacilities = False
                Dim drFacilityCurrent As DataRow = DM.Facility.GetRowById2(CmFacility.Value)
                Params.Facilities = New arFacilities
                Params.Facilities.AddFacility(CType(drFacilityCurrent("ID"), Integer), CType(drFacilityCurrent("CODE"), String), CType(drFacilityCurrent("FACILITY"), String))
                drFacilityCurrent = Nothing
            End If
            Params.Facilities.SumFin = New drFin

            Params.Facilities.SumFinYTD = New drFin
        End If

        ' The dates and flags are saved whichever dimension is chosen.
        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value
        Params.YTD = TxYTD.Value
        Params.IsFileDate = RbFileDate.Checked
        ' The date basis is also written to US.LsIsFileDate, outside Params.
        US.LsIsFileDate = RbFileDate.Checked
        Params.IsIncludeYTD = ChIncludeYTD.Checked

    End Sub

    ''' <summary>
    ''' Returns False and focuses the first field holding the sentinel date, using the same test as
    ''' BtOK_Click.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        If TxFrom.Value = #12/30/1899# Then
            TxFrom.Focus()
            Return False
        ElseIf TxTo.Value = #12/30/1899# Then
            TxTo.Focus()
            Return False
        End If

        Return True
    End Function

End Class
