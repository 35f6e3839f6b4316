''' <summary>
''' A dialog gathers the options for a transactions report, fills them in from saved parameters and,
''' on OK, builds a new parameter set, runs the report and opens it in a maximized viewer window
''' that is a child of the main form. The constructor loads the saved parameters into Params.
''' FormNew then sets up and fills the lookup combos and copies Params into the controls through
''' LoadData. The click handlers keep each radio pair exclusive, with SetControls making only the
''' checked button a tab stop. The Shown and Resize handlers keep the form inside the screen's
''' working area and pin OK and Cancel to its bottom-right corner.
''' </summary>
Public Class FrRptTransact
    Inherits bsFormRf
    Private Params As RptTransactions.RptParams

    Public Sub New()
        Call InitializeComponent()
        ' Params must be assigned before FormNew runs, because LoadData reads it.
        Params = Main.RP.LoadRptTransactionsParams
        FormNew()
    End Sub

    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        SuspendLayout()

        ' Each combo rejects an empty value and new items but offers an "all" choice; BtOK_Click
        ' treats a value above zero as a specific selection.
        CmPatGroup.AllowEmptyValue = False
        CmPatGroup.AllowAddItem = False
        CmPatGroup.AllowAllProviders = True
        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        CmProvider.AllowAllProviders = True
        CmFacility.AllowEmptyValue = False
        CmFacility.AllowAddItem = False
        CmFacility.AllowAllProviders = True
        CmInsur.AllowEmptyValue = False
        CmInsur.AllowAddItem = False
        CmInsur.AllowAllProviders = True


        ' The combos are filled before LoadData assigns CmInsur.Value from the saved parameters.
        CmProvider.ReloadData()
        CmPatGroup.ReloadData()
        CmFacility.ReloadData()
        CmInsur.ReloadData()
        CmClaimsConditions.ReloadData()


        LoadData()
        SetControls()

        IsLoaded = True
        Main.WaitDelete()
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' FormNew leaves the wait cursor set, so it is restored here once the form is visible.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        KeepActionButtonsVisible()
        TxFrom.Focus()
    End Sub

    Private Sub SetControls()
        ' LoadData sets IsLoaded before FormNew calls this, so the first call already adjusts the
        ' tab stops.
        If IsLoaded Then
            If RbDetail.Checked Then
                RbDetail.TabStop = True
                RbSummary.TabStop = False
            End If
            If RbSummary.Checked Then
                RbSummary.TabStop = True
                RbDetail.TabStop = False
            End If

            If RbFileDate.Checked Then
                RbFileDate.TabStop = True
                RbDOS.TabStop = False
            End If
            If RbDOS.Checked Then
                RbDOS.TabStop = True
                RbFileDate.TabStop = False
            End If
        End If
    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        If IsValid() Then
            Cursor = Cursors.WaitCursor
            ' This updates the loaded Params field, but a separate repParams is built below, and
            ' that object is the one persisted after the viewer opens.
            SaveReportParams()
            Cursor = Cursors.Default
            '********************************************
            Dim repParams As New RptTransactions.RptParams
            repParams.IsFileDate = RbFileDate.Checked
            repParams.ReportFrom = TxFrom.Value
            repParams.ReportTo = TxTo.Value
            ' The charge-details flag is copied only for a detail report.
            If RbSummary.Checked Then
                repParams.ReportType = Reports.ReportType.Summary
            Else
                repParams.ReportType = Reports.ReportType.Detail
                repParams.IsIncludeChargesDetails = ChIncludeChargesDetails.Checked
            End If
            repParams.IdProvider = CmProvider.Value
            repParams.IdPatGroup = CmPatGroup.Value
            repParams.IdFacility = CmFacility.Value
            repParams.IdInsur = CmInsur.Value

            ' Display names are looked up only for specific selections; for ids of zero or less
            ' the name fields stay unset.
            If repParams.IdProvider > 0 Then
                Dim Phys As DataRow = Main.DM.Phys.GetRowById(repParams.IdProvider)
                repParams.ProviderName = Phys("LASTNAME").ToString.Trim & ", " & Phys("FIRSTNAME").ToString.Trim
            End If
            If repParams.IdPatGroup > 0 Then
                repParams.PatGroupName = Main.DM.PatGroup.GetNameById(repParams.IdPatGroup)
            End If
            If repParams.IdFacility > 0 Then
                ' The facility name is the first column of the returned row, trimmed.
                repParams.FacilityName = Main.DM.GetDataRow("SELECT FACILITY FROM FACILITY WHERE ID = " & repParams.IdFacility)(0).ToString.Trim
            End If
            If repParams.IdInsur > 0 Then
                repParams.InsurName = Main.DM.Insur.GetNameById(repParams.IdInsur).ToString
            End If
            repParams.IsIncludeYTD = ChIncludeYTD.Checked
            repParams.YTD = TxYTD.Value
            repParams.IdAccident = CmClaimsConditions.Value

            ' The report is generated before the viewer opens, and only after that are the
            ' parameters persisted.
            Dim rptTr As New RptTransactions(repParams)
            Dim rpt = rptTr.GetReport
            Dim oFrReportsViewer = New FrReportsViewer(rpt)
            oFrReportsViewer.WindowState = FormWindowState.Maximized
            oFrReportsViewer.MdiParent = Main.oFrMain
            oFrReportsViewer.Show()
            '********************************************
            Main.RP.SaveRptTransactionsParams(repParams)
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RbDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbDetail.Click
        RbDetail.Checked = True
        RbSummary.Checked = False
        SetControls()
    End Sub

    Private Sub RbSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbSummary.Click
        RbDetail.Checked = False
        RbSummary.Checked = True
        SetControls()
    End Sub

    Private Sub RbFileDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbFileDate.Click
        ' Unlike the detail and summary handlers, the file-date and DOS handlers ignore clicks
        ' until loading has finished.
        If IsLoaded Then
            RbFileDate.Checked = True
            RbDOS.Checked = False
            SetControls()
        End If
    End Sub

    Private Sub RbDOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbDOS.Click
        If IsLoaded Then
            RbFileDate.Checked = False
            RbDOS.Checked = True
            SetControls()
        End If
    End Sub

    Private Sub LoadData()
        If Params.ReportType = Reports.ReportType.Summary Then
            RbSummary.Checked = True
            RbDetail.Checked = False
        Else
            RbSummary.Checked = False
            RbDetail.Checked = True
        End If
        TxFrom.Value = Params.ReportFrom
        TxTo.Value = Params.ReportTo
        ' The YTD start is always January 1 of the current year, whatever YTD was saved.
        TxYTD.Value = New Date(Today.Year, 1, 1)
        RbFileDate.Checked = Params.IsFileDate
        RbDOS.Checked = Not Params.IsFileDate
        ' Only the insurer is restored among the combos; provider, patient group, facility and
        ' condition are left as their reload put them.
        ChIncludeYTD.Checked = Params.IsIncludeYTD
        CmInsur.Value = Params.IdInsur
        IsLoaded = True
    End Sub

    Private Function IsValid() As Boolean
        Return True
    End Function

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        KeepActionButtonsVisible()
    End Sub

    ''' <summary>
    ''' For example, with a working area 1080 high, maxH is 1040, so a 1200-high form shrinks to
    ''' 1040 and turns on scrolling; the floors of 300 and 320 stop a small screen from shrinking it
    ''' further.
    ''' </summary>
    Private Sub KeepActionButtonsVisible()
        If BtOK IsNot Nothing AndAlso BtCancel IsNot Nothing Then
            Dim scr = Screen.FromControl(Me)
            Dim area = scr.WorkingArea
            Dim maxH = Math.Max(300, area.Height - 40)
            Dim maxW = Math.Max(320, area.Width - 40)
            If Me.Height > maxH Then
                Me.Height = (maxH)
                Me.AutoScroll = True
            End If
            If Me.Width > maxW Then
                Me.Width = maxW
                Me.AutoScroll = True
            End If
            ' The form is moved up or left just enough to fit, but never past the area's top or
            ' left edge.
            If Me.Bottom > area.Bottom Then Me.Top = Math.Max(area.Top, area.Bottom - Me.Height)
            If Me.Right > area.Right Then Me.Left = Math.Max(area.Left, area.Right - Me.Width)
            If Me.Top < area.Top Then Me.Top = area.Top
            If Me.Left < area.Left Then Me.Left = area.Left

            RePos()
        End If
    End Sub

    Public Overrides Sub RePos()
        SuspendLayout()
        ' make sure OK/Cancel are visible
        Dim btBottom = Math.Max(0, ClientSize.Height - BtCancel.Height - 8)
        Dim minLeft = 5
        ' For example, with a client width of 500 and both buttons 75 wide, OK.Left is 338 (Right
        ' 413), and Cancel.Left is the larger of 419 and 419, so there is a 6-pixel gap; when the
        ' width is small, minLeft and OK.Right keep the buttons from overlapping.
        BtOK.Left = Math.Max(minLeft, ClientSize.Width - BtCancel.Width - BtOK.Width - 12)
        BtOK.Top = btBottom
        BtCancel.Left = Math.Max(BtOK.Right + 6, ClientSize.Width - BtCancel.Width - 6)
        BtCancel.Top = btBottom

        ResumeLayout(False)
    End Sub

    Private Sub SaveReportParams()
        ' Only the dates, the date basis, the report type and the YTD flag are stored here; the
        ' selected ids are not.
        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value
        Params.YTD = TxYTD.Value
        Params.IsFileDate = RbFileDate.Checked
        ' The file-date choice is also copied into Main.US.LsIsFileDate.
        Main.US.LsIsFileDate = RbFileDate.Checked
        If RbDetail.Checked Then
            Params.ReportType = Reports.ReportType.Detail
        Else
            Params.ReportType = Reports.ReportType.Summary
        End If
        Params.IsIncludeYTD = ChIncludeYTD.Checked
    End Sub

End Class
