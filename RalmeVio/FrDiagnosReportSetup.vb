' Collects a diagnosis code, an insurance filter and a date range, then builds DiagnosisReport
' parameters and shows the rendered report in a maximized viewer started through Main.RF.Run. The
' two radio buttons decide which diagnosis combo is enabled and which one is read when printing.
' The print handler checks the code selection and then the dates before any report is built.
Imports ReportsLibrary.DiagnosisReport

Public Class FrDiagnosReportSetup
	Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		CmInsurances.AllowAddItem = False
		' With AllowAllProviders on, the combo also offers an "All Insurances" entry, and
		' BtPrint_Click tests for its id.
		CmInsurances.AllowAllProviders = True
		CmInsurances.AllProvidersString = "All Insurances"
		CmInsurances.AllowEmptyValue = False
		CmInsurances.ReloadData()
		SetControls()
	End Sub

	Private Sub BTCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTCancel.Click
        Close()
    End Sub

    Private Sub BtPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtPrint.Click


		Dim nn As Integer = 0
		' The ICD-10 check runs second and overwrites nn, so if both conditions held, the ICD-10
		' value would be used.
		If RbICD9.Checked AndAlso CmDiagnos9.Value > 0 Then
			nn = CmDiagnos9.Value
		End If
		If RbICD10.Checked AndAlso CmDiagnos10.Value > 0 Then
			nn = CmDiagnos10.Value
		End If
		If nn = 0 Then
			MsgBox("Please select Diagnosis Code")
			If RbICD9.Checked Then
				CmDiagnos9.Focus()
			Else
				CmDiagnos10.Focus()
			End If
		Else
			' The date #12/30/1899# is treated as "not filled" for either date box.
			If (TxTo.Value = #12/30/1899#) Or (TxFrom.Value = #12/30/1899#) Then
				MsgBox("Please fill in dates")
			Else
				Dim RepPrms As New ReportsLibrary.DiagnosisReport.ReportParams
                With RepPrms
                    ' IsAllInsurs is True only when the combo value equals Main.C_ID_ALLPROVIDERS;
                    ' IdInsur still receives that value either way.
                    .IsAllInsurs = IIf(CmInsurances.Value = Main.C_ID_ALLPROVIDERS, True, False)
                    .IdInsur = CmInsurances.Value
                    .FromDate = TxFrom.Value
                    .ToDate = TxTo.Value
					.IdDiagnos = nn
					.DiagnosCode = "Code : " & Main.DM.Diagnos.GetCodeById(.IdDiagnos).Trim
                End With

                Dim cls As New ReportsLibrary.DiagnosisReport(RepPrms, Main.DM.GetConnection)

                Dim ff = New FrReportsViewer(cls.RunReport)
                ff.WindowState = FormWindowState.Maximized
                Main.RF.Run(ff)

            End If
        End If

	End Sub


	Private Sub SetControls()
		' If neither radio button is checked, neither branch runs and both combos keep their
		' designer Enabled state.
		If (RbICD9.Checked = True) Then
			CmDiagnos9.Enabled = True
			CmDiagnos10.Enabled = False
		End If
		If (RbICD10.Checked = True) Then
			CmDiagnos10.Enabled = True
			CmDiagnos9.Enabled = False
		End If
	End Sub

	Private Sub RbICD9_CheckedChanged(sender As Object, e As EventArgs) Handles RbICD9.CheckedChanged, RbICD10.CheckedChanged
		SetControls()
	End Sub
End Class
