''' <summary>
''' Dialog that collects the options for the charges report, stores them in the shared Params record
''' and then runs RptCharges with it. The constructor sets up the four picker combos so each offers
''' an "all" entry, fills every combo, copies the last saved parameters into the controls through
''' LoadData, and lets SetControls enable only the combo for the chosen selection mode. The radio
''' click handlers keep one mode checked at a time by hand, reset the other combos to
''' Main.C_ID_ALLPROVIDERS and call SetControls again. On OK, CheckData checks the date range, and
''' SaveData writes the controls back into Params, builds the matching list of providers, other
''' providers, patient groups or facilities, saves the parameters and may show the
''' procedure-selection dialog. The report runs and the form closes only when SaveData returns True.
''' </summary>
Public Class FrRptCharges
    ''' <summary>
    ''' The only state carried from this dialog into the report. LoadData fills it from Main.RP,
    ''' SaveData overwrites it from the controls, and the same object is passed to
    ''' FrRpChargesSelectProc and RptCharges.
    ''' </summary>
    Private Params As RptCharges.RptParams

    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' The wait cursor set here is not cleared in this method. Form_Shown restores it once the form
    ''' is visible.
    ''' </summary>
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor

        ' Every picker gets the same setup: no blank value, no adding items, and an "all" entry.
        ' Elsewhere the form detects that entry by comparing Value with Main.C_ID_ALLPROVIDERS,
        ' for patient groups and facilities as well as providers.
        CmPatGroup.AllowEmptyValue = False
        CmPatGroup.AllowAddItem = False
        CmPatGroup.AllowAllProviders = True

        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        CmProvider.AllowAllProviders = True

        CmOtherProviders.AllowEmptyValue = False
        CmOtherProviders.AllowAddItem = False
        CmOtherProviders.AllowAllProviders = True
        ' Only the other-providers combo relabels its "all" entry.
        CmOtherProviders.AllProvidersString = "All Other Providers"

        CmFacility.AllowEmptyValue = False
        CmFacility.AllowAddItem = False
        CmFacility.AllowAllProviders = True

        ' All five combos are filled before LoadData assigns their Value properties. CmInsur is
        ' reloaded without the setup above, so it keeps its own defaults.
        CmProvider.ReloadData()
        CmOtherProviders.ReloadData()
        CmPatGroup.ReloadData()
        CmFacility.ReloadData()
        CmInsur.ReloadData()

        ' LoadData must come first, because SetControls reads the radio states that LoadData sets.
        LoadData()
        SetControls()

        Main.WaitDelete()
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = Me.Left + Main.GetRandPos()
        Me.Top = Me.Top + Main.GetRandPos()
        ' Every click handler and SetControls test this flag, so they do nothing until the form
        ' has loaded.
        IsLoaded = True
    End Sub
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Restores the cursor that FormNew set to wait.
        Me.Cursor = Cursors.Default
        TxFrom.Focus()
    End Sub

    ''' <summary>
    ''' Each type handler checks its own button and unchecks the other two, so at most one type of
    ''' other provider is selected at once.
    ''' </summary>
    Private Sub RbOtherProviderRef_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RbOtherProviderReferring.Click
        RbOtherProviderReferring.Checked = True
        RbOtherProviderOrdering.Checked = False
        RbOtherProviderSupervising.Checked = False
    End Sub

    Private Sub RbOtherProviderSup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RbOtherProviderSupervising.Click
        RbOtherProviderReferring.Checked = False
        RbOtherProviderOrdering.Checked = False
        RbOtherProviderSupervising.Checked = True
    End Sub

    Private Sub RbOtherProviderOrd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RbOtherProviderOrdering.Click
        RbOtherProviderReferring.Checked = False
        RbOtherProviderOrdering.Checked = True
        RbOtherProviderSupervising.Checked = False
    End Sub

    ''' <summary>
    ''' Brings Enabled and TabStop in line with the checked mode. The checked mode's combo is
    ''' enabled, the other combos are disabled, and the other mode radios lose their tab stop. The
    ''' three other-provider type buttons are enabled only in other-provider mode with the "all"
    ''' entry selected. In every other mode they are disabled and cleared.
    ''' </summary>
    Private Sub SetControls()
        If IsLoaded = False Then Exit Sub

        ' A list with 0 or 1 item gives no real choice, so that mode is disabled and unchecked.
        ' For example, a single facility turns off facility mode.
        If CmPatGroup.ItemsCol1.Count < 2 Then
            RbPatGroup.Enabled = False
            RbPatGroup.Checked = False
        End If

        If CmFacility.ItemsCol1.Count < 2 Then
            RbFacility.Enabled = False
            RbFacility.Checked = False
        End If

        ' Only the checked date option keeps a tab stop.
        If RbFileDate.Checked = True Then
            RbDOS.TabStop = False
        End If

        If RbDOS.Checked = True Then
            RbFileDate.TabStop = False
        End If

        If RbProvider.Checked = True Then
            RbPatGroup.TabStop = False
            CmProvider.Enabled = True
            CmOtherProviders.Enabled = False
            RbOtherProvider.TabStop = False
            CmPatGroup.Enabled = False
            RbPatGroup.TabStop = False
            RbFacility.TabStop = False
            CmFacility.Enabled = False
        End If

        If RbOtherProvider.Checked = True Then
            RbProvider.TabStop = False
            CmProvider.Enabled = False
            CmOtherProviders.Enabled = True
            RbOtherProvider.TabStop = False
            CmPatGroup.Enabled = False
            RbPatGroup.TabStop = False
            RbFacility.TabStop = False
            CmFacility.Enabled = False

            ' When one specific other provider is selected, this block leaves the type buttons as
            ' they are. CmOtherProviders_SelectedIndexChanged has already disabled them in that
            ' case.
            If CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS Then
                RbOtherProviderOrdering.Enabled = True
                RbOtherProviderReferring.Enabled = True
                RbOtherProviderSupervising.Enabled = True
            End If
        Else
            ' In any mode except other providers, the type buttons are switched off and cleared,
            ' so no stale type is saved.
            RbOtherProviderOrdering.Enabled = False
            RbOtherProviderReferring.Enabled = False
            RbOtherProviderSupervising.Enabled = False

            RbOtherProviderOrdering.Checked = False
            RbOtherProviderReferring.Checked = False
            RbOtherProviderSupervising.Checked = False
        End If

        If RbPatGroup.Checked = True Then
            RbProvider.TabStop = False
            CmProvider.Enabled = False
            RbOtherProvider.TabStop = False
            CmOtherProviders.Enabled = False
            RbFacility.TabStop = False
            CmFacility.Enabled = False

            RbPatGroup.TabStop = False
            CmPatGroup.Enabled = True
        End If

        If RbFacility.Checked = True Then
            RbProvider.TabStop = False
            CmProvider.Enabled = False
            RbOtherProvider.TabStop = False
            CmOtherProviders.Enabled = False
            CmPatGroup.TabStop = False
            CmPatGroup.Enabled = False
            RbFacility.TabStop = False
            CmFacility.Enabled = True
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validation runs before any parameter is written. A False from SaveData means a missing type
    ''' or a cancelled procedure dialog. In that case the form stays open with its inputs, and the
    ''' cursor is restored on both paths.
    ''' </summary>
    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        If CheckData() = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        If SaveData() = True Then
            Dim MyReport As New RptCharges(Params)
            MyReport.RunReport()
            Me.Cursor = Cursors.Default
            Me.Close()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The date-basis choice is later saved as Params.IsFileDate and as Main.US.LsIsFileDate.
    ''' </summary>
    Private Sub RbFileDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbFileDate.Click
        If IsLoaded Then
            RbFileDate.Checked = True
            RbDOS.Checked = False
            SetControls()
        End If
    End Sub

    Private Sub RbDOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDOS.Click
        If IsLoaded Then
            RbFileDate.Checked = False
            RbDOS.Checked = True
            SetControls()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other mode handlers, this one keeps CmProvider's current choice. It resets the
    ''' other combos to the "all" id, so returning to one of those modes starts from "all".
    ''' </summary>
    Private Sub RbProvider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbProvider.Click
        If IsLoaded Then
            RbProvider.Checked = True
            RbOtherProvider.Checked = False
            RbOtherProviderReferring.Checked = False
            RbOtherProviderOrdering.Checked = False
            RbOtherProviderSupervising.Checked = False
            RbPatGroup.Checked = False
            RbFacility.Checked = False
            CmPatGroup.Value = Main.C_ID_ALLPROVIDERS
            CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS
            CmFacility.Value = Main.C_ID_ALLPROVIDERS
            SetControls()
        End If
    End Sub

    Private Sub RbPatGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbPatGroup.Click
        If IsLoaded Then
            RbProvider.Checked = False
            RbOtherProvider.Checked = False
            RbOtherProviderReferring.Checked = False
            RbOtherProviderOrdering.Checked = False
            RbOtherProviderSupervising.Checked = False
            RbPatGroup.Checked = True
            RbFacility.Checked = False
            CmProvider.Value = Main.C_ID_ALLPROVIDERS
            CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS
            CmFacility.Value = Main.C_ID_ALLPROVIDERS
            SetControls()
        End If
    End Sub

    Private Sub RbFacility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbFacility.Click
        If IsLoaded Then
            RbProvider.Checked = False
            RbOtherProvider.Checked = False
            RbOtherProviderReferring.Checked = False
            RbOtherProviderOrdering.Checked = False
            RbOtherProviderSupervising.Checked = False
            RbPatGroup.Checked = False
            RbFacility.Checked = True
            CmProvider.Value = Main.C_ID_ALLPROVIDERS
            CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS
            CmPatGroup.Value = Main.C_ID_ALLPROVIDERS
            SetControls()
        End If
    End Sub

    ''' <summary>
    ''' The type buttons are cleared here, so a type chosen afterwards stays when SetControls runs.
    ''' </summary>
    Private Sub RbOtherProvider_click(ByVal sender As Object, ByVal e As EventArgs) Handles RbOtherProvider.Click
        ' Other-provider mode starts with no type selected. SaveData refuses to continue if the
        ' "all" entry is still selected when OK is pressed.
        If IsLoaded Then
            RbProvider.Checked = False
            RbOtherProvider.Checked = True
            RbOtherProviderOrdering.Checked = False
            RbOtherProviderReferring.Checked = False
            RbOtherProviderSupervising.Checked = False
            RbPatGroup.Checked = False
            RbFacility.Checked = False
            CmProvider.Value = Main.C_ID_ALLPROVIDERS
            CmPatGroup.Value = Main.C_ID_ALLPROVIDERS
            CmFacility.Value = Main.C_ID_ALLPROVIDERS
            SetControls()
        End If
    End Sub


    ''' <summary>
    ''' Restores the saved parameters into the controls. Only the combo for the saved mode gets its
    ''' saved id, and the others are set to the "all" id.
    ''' </summary>
    Private Sub LoadData()
        Params = Main.RP.LoadRptChargesParams
        Select Case Params.ReportSelectBy
            Case Reports.ReportSelectBy.Providers
                RbProvider.Checked = True
                RbOtherProvider.Checked = False
                RbPatGroup.Checked = False
                RbFacility.Checked = False
                CmProvider.Value = Params.IdProvider
                CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS
                CmPatGroup.Value = Main.C_ID_ALLPROVIDERS
                CmFacility.Value = Main.C_ID_ALLPROVIDERS

            Case Reports.ReportSelectBy.OtherProviders
                RbProvider.Checked = False
                RbOtherProvider.Checked = True
                RbPatGroup.Checked = False
                RbFacility.Checked = False
                CmProvider.Value = Main.C_ID_ALLPROVIDERS
                CmOtherProviders.Value = Params.IdOtherProvider
                CmPatGroup.Value = Main.C_ID_ALLPROVIDERS
                CmFacility.Value = Main.C_ID_ALLPROVIDERS

            Case Reports.ReportSelectBy.PatGroups
                RbProvider.Checked = False
                RbOtherProvider.Checked = False
                RbPatGroup.Checked = True
                RbFacility.Checked = False
                CmProvider.Value = Main.C_ID_ALLPROVIDERS
                CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS
                CmPatGroup.Value = Params.IdPatGroup
                CmFacility.Value = Main.C_ID_ALLPROVIDERS

            ' Covers Facilities and any other saved value, so an unrecognised mode opens in
            ' facility mode.
            Case Else
                RbProvider.Checked = False
                RbOtherProvider.Checked = False
                RbPatGroup.Checked = False
                RbFacility.Checked = True
                CmProvider.Value = Main.C_ID_ALLPROVIDERS
                CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS
                CmPatGroup.Value = Main.C_ID_ALLPROVIDERS
                CmFacility.Value = Params.IdFacility
        End Select

        ' The second option is the negation of the first, so exactly one date option is checked
        ' after loading.
        RbFileDate.Checked = Params.IsFileDate
        RbDOS.Checked = Not Params.IsFileDate

        TxFrom.Value = Params.ReportFrom
        TxTo.Value = Params.ReportTo

        ChProcedures.Checked = Params.IsProcedures
        ChActualCost.Checked = Params.IsActualCost

        CmInsur.Value = Params.IdInsur
    End Sub

    ''' <summary>
    ''' The only check is the date order from IsValid. On failure the user sees a message and the
    ''' caller stops before anything is saved.
    ''' </summary>
    Private Function CheckData() As Boolean
        If IsValid() Then
            Return True
        Else
            MsgBox("TO date must be greater than or equal to FROM date", MsgBoxStyle.OkOnly, Main.C_ZENTEVEL)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Copies the controls into Params and builds the item list for the checked mode only. Lists
    ''' that belong to other modes keep whatever Params already held. Returns False either when all
    ''' other providers are chosen without a type or when the procedure dialog is not confirmed.
    ''' </summary>
    Private Function SaveData() As Boolean
        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value
        Params.IsProcedures = ChProcedures.Checked
        Params.IsActualCost = ChActualCost.Checked

        Params.IsFileDate = RbFileDate.Checked
        Params.IdInsur = CmInsur.Value
        ' The date basis is also written to Main.US, apart from the report parameters.
        Main.US.LsIsFileDate = RbFileDate.Checked

        If RbProvider.Checked Then
            Params.ReportSelectBy = Reports.ReportSelectBy.Providers
            Params.IdProvider = CmProvider.Value

            ' The "all" entry expands into every matching PHYS row, in the order the query returns
            ' them. A single choice becomes a one-item list built from its row.
            If CmProvider.Value = Main.C_ID_ALLPROVIDERS Then
                Params.IsAllProviders = True
                Params.Providers = New arProviders

                Dim DV As DataView
                ' Takes PHYS rows flagged PROVIDER, limited by the ID filter text from
                ' Main.SC.GetUserFilterIn and sorted by last name, then first name. When DV is
                ' Nothing or empty, Providers stays an empty list.
                DV = Main.DM.GetData("select * from PHYS where PROVIDER and ID" & Main.SC.GetUserFilterIn() & "order by LASTNAME,FIRSTNAME")
                Dim DRV As DataRowView
                If Not (DV Is Nothing) Then
                    If DV.Count > 0 Then
                        For i = 0 To DV.Count - 1
                            DRV = DV(i)
                            Params.Providers.AddProvider(DRV("ID"), DRV("LASTNAME"), DRV("FIRSTNAME"))
                            ' ItemLast is the provider just added, so its title is set from the
                            ' same row, with surrounding spaces removed.
                            Params.Providers.ItemLast.Title = CStr(DRV("TITLE")).Trim
                        Next
                    End If
                End If
                DRV = Nothing
                If Not (DV Is Nothing) Then DV.Dispose()
                DV = Nothing
            Else
                Params.IsAllProviders = False

                Dim DRV As DataRow
                ' The single selected provider is looked up by the combo's id in Main.DM.Phys.
                DRV = Main.DM.Phys.GetRowById2(CmProvider.Value)

                Params.Providers = New arProviders
                Params.Providers.AddProvider(DRV("ID"), DRV("LASTNAME"), DRV("FIRSTNAME"))
                Params.Providers.ItemLast.Title = CStr(DRV("TITLE")).Trim

                DRV = Nothing
            End If
            ' New drFin objects are assigned on every run, so each report starts its totals and
            ' year-to-date totals from fresh objects.
            Params.Providers.SumFin = New drFin
            Params.Providers.SumFinYTD = New drFin
        End If

        If RbOtherProvider.Checked Then
            Params.ReportSelectBy = Reports.ReportSelectBy.OtherProviders

            Params.IdOtherProvider = CmOtherProviders.Value
            ' A type is needed only for the "all" entry. For example, with "all" selected and no
            ' type button checked, the message appears and the method returns False before
            ' SaveRptChargesParams, so nothing is saved.
            If CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS Then
                If RbOtherProviderReferring.Checked Then
                    Params.OtherProvidersType = Reports.OtherProvidersType.Referring
                ElseIf RbOtherProviderSupervising.Checked Then
                    Params.OtherProvidersType = Reports.OtherProvidersType.Supervising
                ElseIf RbOtherProviderOrdering.Checked Then
                    Params.OtherProvidersType = Reports.OtherProvidersType.Ordering
                Else
                    MessageBox.Show("Please select the type of other providers first!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Else
                ' With one specific other provider, the type is cleared.
                Params.OtherProvidersType = Nothing
            End If

            If CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS Then
                Params.IsAllOtherProviders = True
                Params.OtherProviders = New arProviders

                Dim DV As DataView
                ' Same shape as the provider query, but it takes the PHYS rows that are not
                ' flagged PROVIDER.
                DV = Main.DM.GetData("select * from PHYS where NOT PROVIDER and ID " & Main.SC.GetUserFilterIn() & " order by LASTNAME,FIRSTNAME")
                Dim DRV As DataRowView
                If Not (DV Is Nothing) Then
                    If DV.Count > 0 Then
                        For i = 0 To DV.Count - 1
                            DRV = DV(i)
                            Params.OtherProviders.AddProvider(DRV("ID"), DRV("LASTNAME"), DRV("FIRSTNAME"))
                            Params.OtherProviders.ItemLast.Title = CStr(DRV("TITLE")).Trim
                        Next
                    End If
                End If
                DRV = Nothing
                If Not (DV Is Nothing) Then DV.Dispose()
                DV = Nothing
            Else
                Params.IsAllOtherProviders = False

                Dim DRV As DataRow
                DRV = Main.DM.Phys.GetRowById2(CmOtherProviders.Value)

                Params.OtherProviders = New arProviders
                Params.OtherProviders.AddProvider(DRV("ID"), DRV("LASTNAME"), DRV("FIRSTNAME"))
                Params.OtherProviders.ItemLast.Title = CStr(DRV("TITLE")).Trim

                DRV = Nothing
            End If
            Params.OtherProviders.SumFin = New drFin
            Params.OtherProviders.SumFinYTD = New drFin
        End If

        If RbPatGroup.Checked Then
            Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups
            Params.IdPatGroup = CmPatGroup.Value

            ' The patient-group "all" entry is detected with the same provider constant. This
            ' query applies no user filter and sorts by CODE, then NAME.
            If CmPatGroup.Value = Main.C_ID_ALLPROVIDERS Then
                Params.IsAllPatGroups = True
                Params.PatGroups = New arPatGroups

                Dim DV As DataView
                DV = Main.DM.GetData("select * from PATGROUP order by CODE,NAME")
                Dim DRV As DataRowView
                If Not (DV Is Nothing) Then
                    If DV.Count > 0 Then
                        For i = 0 To DV.Count - 1
                            DRV = DV(i)
                            Params.PatGroups.AddPatGroup(DRV("ID"), DRV("CODE"), DRV("NAME"))
                        Next
                    End If
                End If
                DRV = Nothing
                If Not (DV Is Nothing) Then DV.Dispose()
                DV = Nothing
            Else
                Params.IsAllPatGroups = False

                Dim DRV As DataRow
                ' The single patient group is looked up by id in Main.DM.PatGroup.
                DRV = Main.DM.PatGroup.GetRowById2(CmPatGroup.Value)

                Params.PatGroups = New arPatGroups
                Params.PatGroups.AddPatGroup(DRV("ID"), DRV("CODE"), DRV("NAME"))

                DRV = Nothing
            End If
            Params.PatGroups.SumFin = New drFin
            Params.PatGroups.SumFinYTD = New drFin
        End If

        If RbFacility.Checked Then
            Params.ReportSelectBy = Reports.ReportSelectBy.Facilities
            Params.IdFacility = CmFacility.Value

            ' All facilities are loaded ordered by CODE, with no user filter. A single facility is
            ' looked up by id in Main.DM.Facility.
            If CmFacility.Value = Main.C_ID_ALLPROVIDERS Then
                Params.IsAllFacilities = True
                Params.Facilities = New arFacilities

                Dim DV As DataView
                DV = Main.DM.GetData("select * from FACILITY order by CODE")
                Dim DRV As DataRowView
                If Not (DV Is Nothing) Then
                    If DV.Count > 0 Then
                        For i = 0 To DV.Count - 1
                            DRV = DV(i)
                            Params.Facilities.AddFacility(DRV("ID"), DRV("CODE"), DRV("FACILITY"))
                        Next
                    End If
                End If
                DRV = Nothing
                If Not (DV Is Nothing) Then DV.Dispose()
                DV = Nothing
            Else
                Params.IsAllFacilities = False

                Dim DRV As DataRow
                DRV = Main.DM.Facility.GetRowById2(CmFacility.Value)

                Params.Facilities = New arFacilities
                Params.Facilities.AddFacility(DRV("ID"), DRV("CODE"), DRV("FACILITY"))

                DRV = Nothing
            End If
            Params.Facilities.SumFin = New drFin
            Params.Facilities.SumFinYTD = New drFin
        End If
        ' The parameters are saved before the procedure dialog opens, so the choices above stay
        ' saved even if that dialog is cancelled.
        Main.RP.SaveRptChargesParams(Params)

        If Params.IsProcedures Then
            ' The procedure dialog gets the same Params object. Only an OK result lets BtOK_Click
            ' run the report, and the dialog is disposed either way.
            Dim FrP As New FrRpChargesSelectProc(Params)
            If FrP.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FrP.Dispose()
                FrP = Nothing
                Return True
            Else 'Cancel
                FrP.Dispose()
                FrP = Nothing
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The From date must not be later than the To date. Equal dates pass, so From and To on the
    ''' same day is a valid one-day range.
    ''' </summary>
    Protected Overloads Overrides Function IsValid() As Boolean
        If TxFrom.Value > TxTo.Value Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Any change to the selection clears all three type buttons. Choosing the "all" entry enables
    ''' them and requires a fresh choice, while choosing one provider leaves them disabled.
    ''' </summary>
    Private Sub CmOtherProviders_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmOtherProviders.SelectedIndexChanged
        If CmOtherProviders.Value = Main.C_ID_ALLPROVIDERS Then
            RbOtherProviderReferring.Enabled = True
            RbOtherProviderSupervising.Enabled = True
            RbOtherProviderOrdering.Enabled = True

            RbOtherProviderReferring.Checked = False
            RbOtherProviderSupervising.Checked = False
            RbOtherProviderOrdering.Checked = False
        Else
            RbOtherProviderReferring.Enabled = False
            RbOtherProviderSupervising.Enabled = False
            RbOtherProviderOrdering.Enabled = False

            RbOtherProviderReferring.Checked = False
            RbOtherProviderSupervising.Checked = False
            RbOtherProviderOrdering.Checked = False
        End If
    End Sub
End Class
