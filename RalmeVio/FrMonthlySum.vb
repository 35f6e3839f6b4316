''' <summary>
''' A dialog that collects the options for the monthly summary report, fills its controls from the
''' saved parameters, and on OK writes the controls back into the parameters, saves them and runs
''' the report. Construction goes through FormNew, which sets up the lookup combos and month lists,
''' then calls LoadData, which sets IsLoaded, and then SetControls. The provider and patient-group
''' radio buttons choose which lookup combo is active, and the inactive combo is reset to
''' C_ID_ALLPROVIDERS. The Params field is the shared state: LoadData sets it, SaveReportParams
''' fills it, and BtOk_Click hands it to RptMonthlySum.
''' </summary>
Public Class FrMonthlySum
  Inherits bsFormRf

  ''' <summary>
  ''' Working parameter object, read by LoadData into the controls and written back by
  ''' SaveReportParams before the report runs.
  ''' </summary>
  Private Params As RptMonthlySum.RptParams

  Public Sub New()
    InitializeComponent()
    FormNew()
  End Sub

  Public Sub New(oParams As RptMonthlySum.RptParams)
    Params = oParams
    InitializeComponent()
    FormNew()
  End Sub

  ''' <summary>
  ''' Order matters here: the month lists must be filled before LoadData sets their SelectedIndex,
  ''' and SetControls does nothing until LoadData has set IsLoaded.
  ''' </summary>
  Private Sub FormNew()

    CmProvider.AllowEmptyValue = False
    CmProvider.AllowAddItem = False
    CmProvider.AllowAllProviders = True

    CmPatGroup.AllowEmptyValue = False
    CmPatGroup.AllowAddItem = False
    CmPatGroup.AllowAllProviders = True

    CmProvider.ReloadData()
    CmPatGroup.ReloadData()

    ' Index 0 holds "01", so SelectedIndex + 1 is the month number; for example "03" sits at index
    ' 2 and is saved as month 3.
    CmMonthFrom.Items.Clear()
    CmMonthFrom.Items.Add("01")
    CmMonthFrom.Items.Add("02")
    CmMonthFrom.Items.Add("03")
    CmMonthFrom.Items.Add("04")
    CmMonthFrom.Items.Add("05")
    CmMonthFrom.Items.Add("06")
    CmMonthFrom.Items.Add("07")
    CmMonthFrom.Items.Add("08")
    CmMonthFrom.Items.Add("09")
    CmMonthFrom.Items.Add("10")
    CmMonthFrom.Items.Add("11")
    CmMonthFrom.Items.Add("12")
    ' DropDownList stops free typing, so the month can only come from the twelve listed entries.
    CmMonthFrom.DropDownStyle = ComboBoxStyle.DropDownList
    CmMonthFrom.MaxDropDownItems = 12

    CmMonthYTD.Items.Clear()
    CmMonthYTD.Items.Add("01")
    CmMonthYTD.Items.Add("02")
    CmMonthYTD.Items.Add("03")
    CmMonthYTD.Items.Add("04")
    CmMonthYTD.Items.Add("05")
    CmMonthYTD.Items.Add("06")
    CmMonthYTD.Items.Add("07")
    CmMonthYTD.Items.Add("08")
    CmMonthYTD.Items.Add("09")
    CmMonthYTD.Items.Add("10")
    CmMonthYTD.Items.Add("11")
    CmMonthYTD.Items.Add("12")
    CmMonthYTD.DropDownStyle = ComboBoxStyle.DropDownList
    CmMonthYTD.MaxDropDownItems = 12

    CmInsurances.AllowAddItem = False
    CmInsurances.AllowAllProviders = False

    CmInsurances.ReloadData()
    ' The insurance combo is usable only while grouping by insurance is checked;
    ' ChGroupedByInsur_CheckedChanged keeps the two in step afterwards.
    CmInsurances.Enabled = ChGroupedByInsur.Checked

    LoadData()

    SetControls()

    Main.WaitDelete()

  End Sub

  ''' <summary>
  ''' Restores the normal cursor and puts focus on the first month.
  ''' </summary>
  Private Sub FormShown(sender As Object, e As System.EventArgs) Handles Me.Shown
    Cursor = Cursors.Default
    CmMonthFrom.Focus()
  End Sub

  ''' <summary>
  ''' Enables the provider or the patient-group combo to match the radio buttons; it is skipped
  ''' while LoadData is still setting controls.
  ''' </summary>
  Private Sub SetControls()
    If Not IsLoaded Then Exit Sub

    ' With zero or one patient-group entries, group mode is switched off and provider mode is
    ' forced, whatever the saved parameters said.
    If CmPatGroup.ItemsCol1.Count < 2 Then
      RbPatGroups.Enabled = False
      RbPatGroups.Checked = False
      RbProvider.Checked = True
    End If

    If RbProvider.Checked Then
      CmProvider.Enabled = True
      CmPatGroup.Enabled = False
    Else
      CmProvider.Enabled = False
      CmPatGroup.Enabled = True
    End If


  End Sub

  ''' <summary>
  ''' If SaveReportParams returns False, the form stays open and no report is run.
  ''' </summary>
  Private Sub BtOk_Click(sender As System.Object, e As System.EventArgs) Handles BtOk.Click
    If Not SaveReportParams() Then Exit Sub

    Dim Report As New RptMonthlySum(Params)
    Report.RunReport()

    Cursor = Cursors.Default

    Me.Close()
  End Sub

  Private Sub BtCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtCancel.Click
    DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Switching to provider mode resets the group combo to the all value, so a group picked earlier
  ''' does not linger; the group handler below mirrors this.
  ''' </summary>
  Private Sub RbProvider_CheckedChanged(sender As Object, e As System.EventArgs) Handles RbProvider.CheckedChanged
    If Not IsLoaded Then Exit Sub

    If RbProvider.Checked Then
      CmPatGroup.Value = C_ID_ALLPROVIDERS
    End If

    SetControls()
  End Sub

  Private Sub RbPatGroups_CheckedChanged(sender As Object, e As System.EventArgs) Handles RbPatGroups.CheckedChanged
    If Not IsLoaded Then Exit Sub

    If RbPatGroups.Checked Then
      CmProvider.Value = C_ID_ALLPROVIDERS
    End If

    SetControls()
  End Sub

  ''' <summary>
  ''' Normalizes the typed year when the field loses focus, so SaveReportParams converts a checked
  ''' value with CInt.
  ''' </summary>
  Private Sub TxYearFrom_LostFocus(sender As Object, e As System.EventArgs) Handles TxYearFrom.LostFocus
    TxYearFrom.Value = CheckYear(TxYearFrom.Value)
  End Sub

  Private Sub TxYearYTD_LostFocus(sender As Object, e As System.EventArgs) Handles TxYearYTD.LostFocus
    TxYearYTD.Value = Main.CheckYear(TxYearYTD.Value)
    ' After the year-to-date year, focus goes back to the first month combo.
    CmMonthFrom.Focus()
  End Sub

  Private Sub CmMonthFrom_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmMonthFrom.KeyDown
    ' Enter acts like Tab, moving forward through tab stops and wrapping at the end.
    If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CmMonthFrom, True, True, True, True)
  End Sub

  Private Sub RbProvider_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RbProvider.KeyDown
    If e.KeyCode = Keys.Enter Then Me.SelectNextControl(RbProvider, True, True, True, True)
  End Sub

  Private Sub RbPatGroups_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RbPatGroups.KeyDown
    If e.KeyCode = Keys.Enter Then Me.SelectNextControl(RbPatGroups, True, True, True, True)
  End Sub

  Private Sub CmMonthYTD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmMonthYTD.KeyDown
    If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CmMonthYTD, True, True, True, True)
  End Sub

  Private Sub LoadData()

    ' The saved parameters become the working object that SaveReportParams later fills and saves.
    Params = Main.RP.LoadRptMonthlySumParams()

    ' A stored MonthFrom of 1 to 12 maps to index 0 to 11; for example, month 12 selects index 11.
    CmMonthFrom.SelectedIndex = Params.MonthFrom - 1
    Params.YearFrom = CheckYear(Params.YearFrom)
    TxYearFrom.Value = Params.YearFrom

    ' Only the combo for the saved mode gets the saved id; the other is set to the all value, as
    ' the radio handlers do.
    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      RbProvider.Checked = True
      RbPatGroups.Checked = False
      CmProvider.Value = Params.IdProvider
      CmPatGroup.Value = C_ID_ALLPROVIDERS

    Else
      RbProvider.Checked = False
      RbPatGroups.Checked = True
      CmProvider.Value = C_ID_ALLPROVIDERS
      CmPatGroup.Value = Params.IdPatGroup
    End If

    ChPrimaryPayments.Checked = Params.PrimaryPayments
    ChSecondaryPayments.Checked = Params.SecondaryPayments
    ChTertiaryPayments.Checked = Params.TertiaryPayments
    ChPatientPay.Checked = Params.PatientPay
    ChAdjustments.Checked = Params.Adjustments
    ChCoPay.Checked = Params.CoPay
    ChRefund.Checked = Params.Refund
    ChDeductible.Checked = Params.DeductibleBilled
    ChDeductiblePaid.Checked = Params.DeductiblePaid
    ChVisits.Checked = Params.Visits
    ChNewPatients.Checked = Params.NewPatients

    CmMonthYTD.SelectedIndex = Params.MonthYTD - 1

    Params.YearYTD = CheckYear(Params.YearYTD)
    TxYearYTD.Value = Params.YearYTD

    ' IsLoaded is set last so that the CheckedChanged handlers fired by the assignments above
    ' return early.
    IsLoaded = True
  End Sub

  ''' <summary>
  ''' Returns False when a single selected provider or group row cannot be found; in that case
  ''' Params is partly updated but not saved.
  ''' </summary>
  Private Function SaveReportParams() As Boolean

    Params.MonthFrom = CmMonthFrom.SelectedIndex + 1

    Params.YearFrom = CInt(TxYearFrom.Value)

    If RbProvider.Checked Then

      Params.ReportSelectBy = Reports.ReportSelectBy.Providers
      Params.IdProvider = CmProvider.Value

      ' The all-providers choice builds the full provider list, ordered by last then first name,
      ' with SC.GetUserFilterIn appended to the ID condition.
      If CmProvider.Value = C_ID_ALLPROVIDERS Then

        Params.IsAllProviders = True

        Params.Providers = New arProviders

        Dim dv As DataView = DM.GetData("select * from PHYS where PROVIDER and ID" & SC.GetUserFilterIn() & " order by LASTNAME,FIRSTNAME")
        Dim row As DataRowView

        If dv IsNot Nothing AndAlso dv.Count > 0 Then

          Dim i As Integer

          For i = 0 To dv.Count - 1

            row = dv.Item(i)

            Params.Providers.AddProvider(CInt(row("ID")), CStr(row("LASTNAME")), CStr(row("FIRSTNAME")))
            ' ItemLast is the provider just added, so the title attaches to the same entry.
            Params.Providers.ItemLast.Title = CStr(row("TITLE")).Trim()
          Next i

        End If

        row = Nothing

        dv.Dispose()
        dv = Nothing
      Else

        Params.IsAllProviders = False

        Dim rowPhys As DataRow = DM.Phys.GetRowById2(CmProvider.Value)

        If rowPhys Is Nothing Then
          Return False
        Else
          Params.Providers = New arProviders
          Params.Providers.AddProvider(CInt(rowPhys("ID")), CStr(rowPhys("LASTNAME")), CStr(rowPhys("FIRSTNAME")))
          Params.Providers.ItemLast.Title = CStr(rowPhys("TITLE")).Trim()
          rowPhys = Nothing
        End If
      End If
    Else

      Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups
      Params.IdPatGroup = CmPatGroup.Value

      ' Any value of zero or less counts as all groups here, while the provider branch compares
      ' against C_ID_ALLPROVIDERS.
      If CmPatGroup.Value <= 0 Then

        Params.IsAllPatGroups = True

        Params.PatGroups = New arPatGroups

        Dim dv As DataView = DM.GetData("select * from PATGROUP order by CODE,NAME")
        Dim row As DataRowView

        If dv IsNot Nothing AndAlso dv.Count > 0 Then

          Dim i As Integer

          For i = 0 To dv.Count - 1

            row = dv.Item(i)

            Params.PatGroups.AddPatGroup(CInt(row("ID")), CStr(row("CODE")), CStr(row("NAME")))
          Next i

        End If

        row = Nothing

        dv.Dispose()
        dv = Nothing
      Else

        Params.IsAllPatGroups = False

        Dim rowPatGroup As DataRow = DM.PatGroup.GetRowById2(CmPatGroup.Value)

        If rowPatGroup Is Nothing Then
          Return False
        Else
          Params.PatGroups = New arPatGroups
          Params.PatGroups.AddPatGroup(CInt(rowPatGroup("ID")), CStr(rowPatGroup("CODE")), CStr(rowPatGroup("NAME")))
          rowPatGroup = Nothing
        End If
      End If
    End If

    Params.PrimaryPayments = ChPrimaryPayments.Checked
    Params.SecondaryPayments = ChSecondaryPayments.Checked
    Params.TertiaryPayments = ChTertiaryPayments.Checked
    Params.PatientPay = ChPatientPay.Checked
    Params.Adjustments = ChAdjustments.Checked
    Params.CoPay = ChCoPay.Checked
    Params.Refund = ChRefund.Checked
    Params.DeductibleBilled = ChDeductible.Checked
    Params.DeductiblePaid = ChDeductiblePaid.Checked
    Params.Visits = ChVisits.Checked
    Params.NewPatients = ChNewPatients.Checked

    Params.MonthYTD = CmMonthYTD.SelectedIndex + 1

    Params.YearYTD = CInt(TxYearYTD.Value)

    ' The selected month is turned into a month number, and the previous month is that number
    ' minus one, split back into year and month by the helpers, which handle any year change.
    Params.DataMonthNumber = Main.GetMonthNumber(Params.YearFrom, Params.MonthFrom)
    Params.DataPrevMonthNumber = Params.DataMonthNumber - 1
    Params.YearFromPrev = GetYearFromMonthNumber(Params.DataPrevMonthNumber)
    Params.MonthFromPrev = GetMonthFromMonthNumber(Params.DataPrevMonthNumber)

    Params.IsGroupByInsur = ChGroupedByInsur.Checked
    ' The insurance id is saved even when grouping by insurance is off; IsGroupByInsur records
    ' whether it applies.
    Params.IdInsurance = CmInsurances.Value

    ' Saved before returning, so the next LoadData starts from these choices even if the report
    ' fails.
    Main.RP.SaveRptMonthlySumParams(Params)

    Return True

  End Function

  ''' <summary>
  ''' Keeps the insurance combo usable only while grouping by insurance is checked.
  ''' </summary>
  Private Sub ChGroupedByInsur_CheckedChanged(sender As Object, e As EventArgs) Handles ChGroupedByInsur.CheckedChanged
    CmInsurances.Enabled = ChGroupedByInsur.Checked
  End Sub


End Class
