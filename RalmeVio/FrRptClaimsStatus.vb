' Collects and persists the settings for the claims status report, then runs it or exports it to
' Excel. The constructor prepares the three selection combos, fills every control from the stored
' parameters in LoadData, and then enables the controls and lays out the buttons. The Params
' object is shared by these steps: LoadData reads it, SaveData overwrites it from the controls and
' stores it through Main.RP, and each button builds a new RptClaimsStatus from it. The IsLoaded
' flag makes the radio handlers and SetControls ignore events raised while the controls are still
' being filled.
Imports Telerik.Reporting
Public Class FrRptClaimsStatus

    ''' <summary>
    ''' One parameter object for the form's whole life, so a second Excel export reuses the values
    ''' saved by the first.
    ''' </summary>
    Private Params As RptClaimsStatus.RptParams

#Region "Initialization "
    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' The combos are configured and reloaded before LoadData assigns stored ids to them;
    ''' SetControls runs after LoadData because it exits early until LoadData sets IsLoaded. The
    ''' wait cursor stays on until Form_Shown resets it.
    ''' </summary>
    Private Sub FormNew()

        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        Me.CmPatGroup.AllowEmptyValue = False
        Me.CmPatGroup.AllowAddItem = False
        Me.CmPatGroup.AllowAllProviders = True

        Me.CmFacilities.AllowEmptyValue = False
        Me.CmFacilities.AllowAddItem = False
        Me.CmFacilities.AllowAllProviders = True

        CmProvider.ReloadData()
        CmPatGroup.ReloadData()
        CmFacilities.ReloadData()

        LoadData()

        SetControls()

        RePos()
        Me.ResumeLayout(False)
    End Sub

#End Region

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Each form is shifted by the offsets from Main.GetRandPos, so repeated openings do not
        ' land exactly on top of one another.
        Me.Left += Main.GetRandPos()
        Me.Top += Main.GetRandPos()
        IsLoaded = True
    End Sub

    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Shown
        Main.WaitDelete()
        Me.Cursor = Cursors.Default
        Me.TxFrom.Focus()
    End Sub

    ''' <summary>
    ''' Enables exactly one of the three combos: the provider combo, the patient group combo, or,
    ''' when neither of those radios is checked, the facilities combo.
    ''' </summary>
    Private Sub SetControls()
        If Not IsLoaded Then
            Exit Sub
        End If

        ' With fewer than two entries, for example a single item, grouping by patient group is
        ' turned off; unchecking it can send the selection to the facilities branch below.
        If (CmPatGroup.ItemsCol1.Count < 2) Then
            RbPatGroups.Enabled = False
            RbPatGroups.Checked = False
        End If

        TxFrom.Enabled = True
        TxTo.Enabled = True

        If RbProvider.Checked Then
            CmProvider.Enabled = True
            CmPatGroup.Enabled = False
            CmFacilities.Enabled = False
            Exit Sub
        End If

        If RbPatGroups.Checked Then
            CmProvider.Enabled = False
            CmPatGroup.Enabled = True
            CmFacilities.Enabled = False
            Exit Sub
        End If

        CmProvider.Enabled = False
        CmPatGroup.Enabled = False
        CmFacilities.Enabled = True
    End Sub

    ''' <summary>
    ''' The report is built from the Params that SaveData has just stored, and the form closes only
    ''' after RunReport returns.
    ''' </summary>
    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click

        If CheckData() Then
            Me.Cursor = Cursors.WaitCursor
            If SaveData() Then
                Dim Report As New RptClaimsStatus(Params)
                Report.RunReport()
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike OK, this keeps the form open, and the Finally block restores the cursor even if the
    ''' export throws.
    ''' </summary>
    Private Sub BtExcel_Click(sender As Object, e As EventArgs) Handles BtExcel.Click
        If CheckData() Then
            Me.Cursor = Cursors.WaitCursor
            Try
                If SaveData() Then
                    Dim Report As New RptClaimsStatus(Params)
                    Report.ExportToExcel()
                End If
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RbProvider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbProvider.CheckedChanged
        If Not IsLoaded Then
            Exit Sub
        End If

        ' Setting the inactive combos back to the all value gives the same state that LoadData
        ' produces for this mode.
        If Me.RbProvider.Checked Then
            Me.CmPatGroup.Value = C_ID_ALLPROVIDERS
            Me.CmFacilities.Value = C_ID_ALLPROVIDERS
        End If

        SetControls()
    End Sub

    Private Sub RbFacilities_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbFacilities.CheckedChanged
        If Not IsLoaded Then
            Exit Sub
        End If

        If Me.RbFacilities.Checked Then
            Me.CmPatGroup.Value = C_ID_ALLPROVIDERS
            Me.CmProvider.Value = C_ID_ALLPROVIDERS
        End If

        SetControls()

    End Sub

    Private Sub RbPatGroups_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbPatGroups.CheckedChanged
        If Not IsLoaded Then
            Exit Sub
        End If

        If Me.RbPatGroups.Checked Then
            Me.CmProvider.Value = C_ID_ALLPROVIDERS
            Me.CmFacilities.Value = C_ID_ALLPROVIDERS
        End If

        SetControls()
    End Sub

    ''' <summary>
    ''' Any ReportSelectBy other than Providers or PatGroups is shown as facilities, mirroring the
    ''' Else branch in SaveData.
    ''' </summary>
    Private Sub LoadData()

        Params = Main.RP.LoadRptClaimsStatusParams()

        TxFrom.Value = Params.ReportFrom
        TxTo.Value = Params.ReportTo
        RbAllClaims.Checked = Params.IsAllClaims
        RbFromRange.Checked = Params.IsRange

        If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
            RbProvider.Checked = True
            RbPatGroups.Checked = False
            RbFacilities.Checked = False

            Me.CmProvider.Value = Params.IdProvider
            Me.CmPatGroup.Value = C_ID_ALLPROVIDERS
            Me.CmFacilities.Value = C_ID_ALLPROVIDERS
        ElseIf Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups Then
            RbProvider.Checked = False
            RbPatGroups.Checked = True
            RbFacilities.Checked = False

            Me.CmProvider.Value = C_ID_ALLPROVIDERS
            Me.CmPatGroup.Value = Params.IdPatGroup
            Me.CmFacilities.Value = C_ID_ALLPROVIDERS
        Else
            RbProvider.Checked = False
            RbPatGroups.Checked = False
            RbFacilities.Checked = True

            Me.CmProvider.Value = C_ID_ALLPROVIDERS
            Me.CmPatGroup.Value = C_ID_ALLPROVIDERS
            Me.CmFacilities.Value = Params.IdFacility
        End If


        ChIsOpenClaims.Checked = Params.IsOpenClaimsOnly
        ChNonBilledClaims.Checked = Params.IsNonBilledClaims
        ChNonPaidClaims.Checked = Params.IsNonPaidClaims


        ' The stored text is trimmed and uppercased before matching, so " office " selects index
        ' 1; any other text, including an empty string, selects index 0. SaveData maps the indexes
        ' back the other way.
        Select Case Params.VisitTypeFilter.Trim.ToUpper
            Case "OFFICE"
                CmVisitType.SelectedIndex = 1
            Case "TELEHEALTH"
                CmVisitType.SelectedIndex = 2
            Case Else
                CmVisitType.SelectedIndex = 0
        End Select


        ' Set only at the end, so the CheckedChanged events raised by the assignments above reach
        ' their handlers while IsLoaded is still false.
        IsLoaded = True
    End Sub

    ''' <summary>
    ''' The date order is checked even when all claims is selected, so an inverted pair of dates
    ''' blocks that choice as well.
    ''' </summary>
    Private Function CheckData() As Boolean

        If Not (RbAllClaims.Checked Or RbFromRange.Checked) Then
            MsgBox("You must select a valid range")
            Return False
        End If

        If TxFrom.Value > TxTo.Value Then
            MsgBox("TO date must be greater than or equal to FROM date", , C_ZENTEVEL)
            TxFrom.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only the active mode's collection and flags are rewritten; the other modes keep their
    ''' previous values. With the all value, the whole list is loaded (providers and patient groups
    ''' sorted by code); otherwise only the single record is loaded. The Id field stores the combo
    ''' value in either case so that LoadData can restore it.
    ''' </summary>
    Private Function SaveData() As Boolean

        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value
        Params.IsAllClaims = RbAllClaims.Checked
        Params.IsRange = RbFromRange.Checked


        If RbProvider.Checked Then
            Params.ReportSelectBy = Reports.ReportSelectBy.Providers
            If CmProvider.Value = C_ID_ALLPROVIDERS Then
                Params.Providers = DM.GetProviders(arProviders.SortFields.CODE)
                Params.IsAllProviders = True
            Else
                Params.Providers = DM.GetProvider(CmProvider.Value)
                Params.IsAllProviders = False
            End If
            Params.IdProvider = CmProvider.Value
        ElseIf RbPatGroups.Checked Then
            Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups
            If CmPatGroup.Value = C_ID_ALLPROVIDERS Then
                Params.PatGroups = DM.GetPatGroups(arPatGroups.SortFields.CODE)
                Params.IsAllPatGroups = True
            Else
                Params.PatGroups = DM.GetPatGroup(CmPatGroup.Value)
                Params.IsAllPatGroups = False
            End If
            Params.IdPatGroup = CmPatGroup.Value
        Else
            Params.ReportSelectBy = Reports.ReportSelectBy.Facilities
            If CmFacilities.Value = C_ID_ALLPROVIDERS Then
                Params.Facilities = DM.GetFacilities()
                Params.IsAllFacilities = True
            Else
                Params.Facilities = DM.GetFacility(CmFacilities.Value)
                Params.IsAllFacilities = False
            End If
            Params.IdFacility = CmFacilities.Value
        End If

        Params.IsOpenClaimsOnly = ChIsOpenClaims.Checked
        Params.IsNonBilledClaims = ChNonBilledClaims.Checked
        Params.IsNonPaidClaims = ChNonPaidClaims.Checked

        If CmVisitType.SelectedIndex = 1 Then
            Params.VisitTypeFilter = "OFFICE"
        ElseIf CmVisitType.SelectedIndex = 2 Then
            Params.VisitTypeFilter = "TELEHEALTH"
        Else
            Params.VisitTypeFilter = ""
        End If

        ' The parameters are stored before the report runs, so the next opening of the form starts
        ' from these choices.
        Main.RP.SaveRptClaimsStatusParams(Params)

        Return True
    End Function

    Private Sub Form_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub

    ''' <summary>
    ''' Places the buttons in a row along the bottom, 3 pixels above the edge. With a client width
    ''' of 400 and 80-pixel buttons, Cancel sits at 315, OK at 230 (ending at 310, a 5-pixel gap)
    ''' and Excel at 145.
    ''' </summary>
    Public Overrides Sub RePos()
        Dim T As Integer

        Me.SuspendLayout()
        T = Me.ClientSize.Height - Me.BtCancel.Height - 3

        Me.BtOK.Left = Me.ClientSize.Width - Me.BtCancel.Width - Me.BtOK.Width - 10
        Me.BtOK.Top = T

        Me.BtExcel.Left = Me.BtOK.Left - Me.BtExcel.Width - 5
        Me.BtExcel.Top = T


        Me.BtCancel.Left = Me.ClientSize.Width - Me.BtCancel.Width - 5
        Me.BtCancel.Top = T

        Me.ResumeLayout(False)

    End Sub

End Class
