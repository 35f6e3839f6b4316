' Loads and checks the data of the UB-04 claim edit form. Occurrence and condition codes, patient
' and insurance values are read into the form's controls, with Mode (C_EDIT or C_NEW) deciding
' whether they come from stored rows or get defaults. Service lines are loaded into dvTransact by
' LoadDataTransact and bound to GridTransact by GridTransactInit. The add, edit and delete buttons
' then change that view through FrUB04ProcEdit or direct deletes, and each one refreshes
' TotalCharge with UpdateTotalCharge. CheckData runs the required-field and inactive-diagnosis
' checks that must pass before the claim is saved.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports RalmeVio.Utilities
Imports System
Imports System.Data
Imports MySql.Data.MySqlClient

Partial Public Class FrClaimUB04Edit
    Inherits bsFormRf

#Region "      UB-04 variables"

#Region "        UB-04 Occurrence Codes And Dates block"
    'Occurrence Codes And Dates block
    Private Sub LoadOccurNCond()
        ' In edit mode every field comes from the stored row for IdClaim. In any other mode only
        ' the date fields are reset to 1/1/1900, and the code combos keep whatever they already
        ' hold.
        If Mode = C_EDIT Then
            Dim Dv As DataView = DM.GetData("SELECT * FROM CLAIMOCCURNCOND WHERE IDCLAIMS = " & IdClaim)
            ' When the claim has no CLAIMOCCURNCOND row, the controls keep their current values
            ' and rwClaimOccuNCond is not assigned here.
            If Dv.Count > 0 Then
                ' Only the first matching row is used, and it is kept in the class-level
                ' rwClaimOccuNCond rather than in a local variable.
                rwClaimOccuNCond = Dv(0).Row
                CmOccurCode1.Value = rwClaimOccuNCond("IDOCRCODE1")
                CmOccurCode2.Value = rwClaimOccuNCond("IDOCRCODE2")
                CmOccurCode3.Value = rwClaimOccuNCond("IDOCRCODE3")
                CmOccurCode4.Value = rwClaimOccuNCond("IDOCRCODE4")
                CmOccurCode5.Value = rwClaimOccuNCond("IDOCRCODE5")
                CmOccurCode6.Value = rwClaimOccuNCond("IDOCRCODE6")
                CmOccurCode7.Value = rwClaimOccuNCond("IDOCRCODE7")
                CmOccurCode8.Value = rwClaimOccuNCond("IDOCRCODE8")

                TxOccurCode1Date.Value = rwClaimOccuNCond("OCRDATE1")
                TxOccurCode2Date.Value = rwClaimOccuNCond("OCRDATE2")
                TxOccurCode3Date.Value = rwClaimOccuNCond("OCRDATE3")
                TxOccurCode4Date.Value = rwClaimOccuNCond("OCRDATE4")
                TxOccurCode5Date.Value = rwClaimOccuNCond("OCRDATE5")
                TxOccurCode6Date.Value = rwClaimOccuNCond("OCRDATE6")
                TxOccurCode7Date.Value = rwClaimOccuNCond("OCRDATE7")
                TxOccurCode8Date.Value = rwClaimOccuNCond("OCRDATE8")

                CmOccurSpanCode1.Value = rwClaimOccuNCond("IDOCRSPAN1")
                CmOccurSpanCode2.Value = rwClaimOccuNCond("IDOCRSPAN2")
                CmOccurSpanCode3.Value = rwClaimOccuNCond("IDOCRSPAN3")
                CmOccurSpanCode4.Value = rwClaimOccuNCond("IDOCRSPAN4")

                TxOccurSpanCode1DateFrom.Value = rwClaimOccuNCond("OCRSPANDF1")
                TxOccurSpanCode2DateFrom.Value = rwClaimOccuNCond("OCRSPANDF2")
                TxOccurSpanCode3DateFrom.Value = rwClaimOccuNCond("OCRSPANDF3")
                TxOccurSpanCode4DateFrom.Value = rwClaimOccuNCond("OCRSPANDF4")

                TxOccurSpanCode1DateTo.Value = rwClaimOccuNCond("OCRSPANDT1")
                TxOccurSpanCode2DateTo.Value = rwClaimOccuNCond("OCRSPANDT2")
                TxOccurSpanCode3DateTo.Value = rwClaimOccuNCond("OCRSPANDT3")
                TxOccurSpanCode4DateTo.Value = rwClaimOccuNCond("OCRSPANDT4")

                ' The condition combos numbered 18 to 28 map in order to columns 1 to 11, so
                ' CmPatCondCode18 gets IDCNDCODE1 and CmPatCondCode28 gets IDCNDCOD11. The last
                ' two column names have no E before the number.
                CmPatCondCode18.Value = rwClaimOccuNCond("IDCNDCODE1")
                CmPatCondCode19.Value = rwClaimOccuNCond("IDCNDCODE2")
                CmPatCondCode20.Value = rwClaimOccuNCond("IDCNDCODE3")
                CmPatCondCode21.Value = rwClaimOccuNCond("IDCNDCODE4")
                CmPatCondCode22.Value = rwClaimOccuNCond("IDCNDCODE5")
                CmPatCondCode23.Value = rwClaimOccuNCond("IDCNDCODE6")
                CmPatCondCode24.Value = rwClaimOccuNCond("IDCNDCODE7")
                CmPatCondCode25.Value = rwClaimOccuNCond("IDCNDCODE8")
                CmPatCondCode26.Value = rwClaimOccuNCond("IDCNDCODE9")
                CmPatCondCode27.Value = rwClaimOccuNCond("IDCNDCOD10")
                CmPatCondCode28.Value = rwClaimOccuNCond("IDCNDCOD11")
            End If
        Else
            ' For a claim that is not being edited, 1/1/1900 serves as the empty date for both the
            ' single occurrence dates and the span from/to dates.
            TxOccurSpanCode1DateFrom.Value = #1/1/1900#
            TxOccurSpanCode2DateFrom.Value = #1/1/1900#
            TxOccurSpanCode3DateFrom.Value = #1/1/1900#
            TxOccurSpanCode4DateFrom.Value = #1/1/1900#

            TxOccurSpanCode1DateTo.Value = #1/1/1900#
            TxOccurSpanCode2DateTo.Value = #1/1/1900#
            TxOccurSpanCode3DateTo.Value = #1/1/1900#
            TxOccurSpanCode4DateTo.Value = #1/1/1900#

            TxOccurCode1Date.Value = #1/1/1900#
            TxOccurCode2Date.Value = #1/1/1900#
            TxOccurCode3Date.Value = #1/1/1900#
            TxOccurCode4Date.Value = #1/1/1900#
            TxOccurCode5Date.Value = #1/1/1900#
            TxOccurCode6Date.Value = #1/1/1900#
            TxOccurCode7Date.Value = #1/1/1900#
            TxOccurCode8Date.Value = #1/1/1900#
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Adds up AMOUNT over the claim's PAYNADJ rows whose PNBTYPE is 1, 3, 5 or 6. For example,
    ''' amounts 50 (type 1), 25.50 (type 3) and 10 (type 2) give 75.50.
    ''' </summary>
    Private Function CalculatePaid(nClaimsID As Integer) As Decimal
        Dim DvSum As DataView = DM.GetData("select sum(AMOUNT) as SUMAMOUNT from PAYNADJ where IDCLAIMS=" & nClaimsID.ToString & " and PNBTYPE in (" & "1," & "3," & "5," & "6)")
        If DvSum.Table.Rows.Count = 0 Then Return 0
        ' SQL SUM yields NULL when no row matches, so a claim with no such payments returns 0
        ' instead of failing on the DBNull.
        If TypeOf (DvSum.Table.Rows(0)("SUMAMOUNT")) Is DBNull Then Return 0
        ' The cell comes back as Object and is converted implicitly to the Decimal return type.
        Return DvSum.Table.Rows(0)("SUMAMOUNT")
    End Function

    Private Function IsOverlaping() As Boolean
        Return False
    End Function

    Private Sub CalculateTotalMinutes()
    End Sub

    Private Sub CalculateMinutesIntoUnits()
    End Sub

    Private Sub CalculateMinDollars()
    End Sub

    ''' <summary>
    ''' Totals UNITSCHARG over the rows the view currently shows, so a line removed through
    ''' DeleteProcLine no longer counts. For example, lines of 100 and 1234.50 give 1334.50, which
    ''' is shown as "$ 1,334.50". When dvTransact is Nothing the total is 0.
    ''' </summary>
    Private Sub UpdateTotalCharge()
        Dim Dttl As Decimal = 0
        If Not (dvTransact Is Nothing) Then
            Dim Dr As DataRowView
            For n As Integer = 0 To dvTransact.Count - 1
                Dr = dvTransact(n)
                ' CDec throws on DBNull, so every line in the view needs a UNITSCHARG value.
                Dttl += CDec(Dr("UNITSCHARG"))
            Next
        End If
        TotalCharge = Dttl
        ' The format adds thousands separators and always shows two decimals, so a zero total
        ' shows as "$ 0.00".
        TxTotalCharge.Text = "$ " & TotalCharge.ToString("###,##0.00").Trim
    End Sub

    ''' <summary>
    ''' Takes the patient from TxPAN.ID, loads the two patient rows and the primary, secondary and
    ''' tertiary insurance rows, and points the four insurance combos at that patient. It then fills
    ''' the insurer-based defaults, the fee rate, the rounding flag and the credit label.
    ''' </summary>
    Private Sub LoadPatientData()
        'Patient Insurance block
        IdPatient = TxPAN.ID
        rwPatient1 = DM.Patient.GetRowById1(IdPatient)
        rwPatient2 = DM.Patient.GetRowById2(IdPatient)
        rwPriIns = DM.GetInsDetRowByType(IdPatient, PRIMARY)
        rwSecIns = DM.GetInsDetRowByType(IdPatient, SECONDARY)
        rwTerIns = DM.GetInsDetRowByType(IdPatient, TERTIARY)
        ' With no second patient row the physician provider id falls back to 0.
        If rwPatient2 Is Nothing Then IdPhysProv = 0 Else IdPhysProv = rwPatient2("IDPHYSPROV")
        ' Edit mode reads rwClaims("DOS"), so rwClaims must already be loaded before this runs.
        ' Each combo gets its mode, patient and date before ReLoadData, so that the reload uses
        ' the new values.
        If Mode = C_EDIT Then
            CmInsurance.IsEditMode = True
            CmInsurance.IdPatient = IdPatient
            CmInsurance.ExpDate = rwClaims("DOS")
            CmInsurance.ReLoadData()

            CmInsurancePri.IsEditMode = True
            CmInsurancePri.IdPatient = IdPatient
            CmInsurancePri.ExpDate = rwClaims("DOS")
            CmInsurancePri.ReLoadData()

            CmInsuranceSec.IsEditMode = True
            CmInsuranceSec.IdPatient = IdPatient
            CmInsuranceSec.ExpDate = rwClaims("DOS")
            CmInsuranceSec.ReLoadData()

            CmInsuranceTer.IsEditMode = True
            CmInsuranceTer.IdPatient = IdPatient
            CmInsuranceTer.ExpDate = rwClaims("DOS")
            CmInsuranceTer.ReLoadData()
        Else
            CmInsurance.IsEditMode = False
            CmInsurance.IdPatient = IdPatient
            CmInsurance.ExpDate = #1/1/1900#
            CmInsurance.ReLoadData()

            CmInsurancePri.IsEditMode = False
            CmInsurancePri.IdPatient = IdPatient
            CmInsurancePri.ExpDate = #1/1/1900#
            CmInsurancePri.ReLoadData()

            CmInsuranceSec.IsEditMode = False
            CmInsuranceSec.IdPatient = IdPatient
            CmInsuranceSec.ExpDate = #1/1/1900#
            CmInsuranceSec.ReLoadData()

            CmInsuranceTer.IsEditMode = False
            CmInsuranceTer.IdPatient = IdPatient
            CmInsuranceTer.ExpDate = #1/1/1900#
            CmInsuranceTer.ReLoadData()
        End If
        If rwPatient1 Is Nothing Then
            TxPANValue.Text = ""
        Else
            ' CStr on the PAN cell throws if the column holds DBNull.
            TxPANValue.Text = CStr(rwPatient1("PAN")).Trim
        End If
        If rwPatient2 Is Nothing Then
            nDefaultModifier1A = 0
            nDefaultModifier1B = 0
            nDefaultModifier1C = 0
            rwIns = Nothing
        Else
            rwIns = Nothing
            If Not (rwPriIns Is Nothing) Then
                ' The primary insurer's admission and UB code defaults overwrite the form only for
                ' a new claim, or for an edited claim whose IDINSURDET and IDINSURPRI are both 0,
                ' so choices already saved on a claim are kept. OrElse means rwClaims is not read
                ' at all in new mode.
                If Mode = C_NEW OrElse (CInt(rwClaims("IDINSURDET")) = 0 AndAlso CInt(rwClaims("IDINSURPRI")) = 0) Then
                    rwIns = DM.Insur.GetRowById2(rwPriIns("IDINSUR"), False)
                    CmInsurancePri.Value = rwPriIns("ID")
                    If Not (rwIns Is Nothing) Then
                        CmAdmissionHR.Value = rwIns("IDADMHR")
                        CmAdmissionTypes.Value = rwIns("IDADMTYPE")
                        CmAdmCodes.Value = rwIns("IDADMSOURCE")
                        CmUBCodesQualifierA.Value = rwIns("IDUBCODEQA")
                        CmUBCodesQualifierB.Value = rwIns("IDUBCODEQB")
                        CmUBCodesQualifierC.Value = rwIns("IDUBCODEQC")
                        CmUBCodesQualifierD.Value = rwIns("IDUBCODEQD")
                        TxUBCodeQA1.Text = rwIns("UBCODEQA1").ToString.Trim
                        TxUBCodeQB1.Text = rwIns("UBCODEQB1").ToString.Trim
                        TxUBCodeQC1.Text = rwIns("UBCODEQC1").ToString.Trim
                        TxUBCodeQD1.Text = rwIns("UBCODEQD1").ToString.Trim
                    End If
                End If
            End If

            ' The secondary and tertiary combos are set whenever the patient has those rows, in
            ' edit mode as well.
            If Not (rwSecIns Is Nothing) Then
                CmInsuranceSec.Value = rwSecIns("ID")
            End If
            If Not (rwTerIns Is Nothing) Then
                CmInsuranceTer.Value = rwTerIns("ID")
            End If
            ' rwIns is the primary insurer row loaded just above for this patient, or Nothing, so
            ' the default modifier comes from that row.
            If rwIns Is Nothing Then
                nDefaultModifier1A = 0
                nDefaultModifier1B = 0
                nDefaultModifier1C = 0
            Else
                ' Only modifier A takes a default from the insurer; B and C are always reset to 0.
                nDefaultModifier1A = rwIns("IDMODIF")
                nDefaultModifier1B = 0
                nDefaultModifier1C = 0
            End If
        End If

        ' The rate depends on the primary insurance combo, so it has to be read after
        ' CmInsurancePri.Value may have been set above.
        If TxPAN.ID > 0 Then
            nFeeRate = DM.Patient.GetRate(TxPAN.ID, CmInsurancePri.Value)
        Else
            nFeeRate = 0
        End If
        If TxPAN.ID > 0 Then
            IsRoundMinutes2Up = DM.GetRoundMinutes2Up(TxPAN.ID, False)
        Else
            IsRoundMinutes2Up = False
        End If
        ' The copay is appended with its default ToString form, with no currency formatting.
        LbFloatCoPay.Text = "Credit = $" & DM.GetPatientCopay(IdPatient).ToString
    End Sub

    Private Sub LoadFacilityData()

    End Sub

    ''' <summary>
    ''' Refreshes only the credit label for the given patient, in the same way as the last step of
    ''' LoadPatientData.
    ''' </summary>
    Private Sub UpdateTotalBalanceDue(ByVal nIdPatient As Integer)
        Dim rwPatient2 As DataRow = DM.Patient.GetRowById2(nIdPatient)
        LbFloatCoPay.Text = "Credit = $" & DM.GetPatientCopay(nIdPatient).ToString
    End Sub

#Region "        Check Data block"
    ''' <summary>
    ''' An inactive diagnosis stops validation at once: a warning is shown, that combo gets focus
    ''' and the result is False. Empty required fields are instead collected into one message. The
    ''' facility check is collected first but reported only after all the diagnosis checks, so an
    ''' inactive diagnosis is reported ahead of a missing facility.
    ''' </summary>
    Private Function CheckData() As Boolean
        Dim sMessage As String = ""
        Dim sAdd As String
        If CmFacility.Value = 0 Then
            sAdd = "Facility"
            AddErrorField(sMessage, sAdd)
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmDiagnosA.Value) Then
            MsgBox("Diagnose " & CmDiagnosA.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmDiagnosA.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmDiagnosB.Value) Then
            MsgBox("Diagnose " & CmDiagnosB.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmDiagnosB.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmDiagnosC.Value) Then
            MsgBox("Diagnose " & CmDiagnosC.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmDiagnosC.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmDiagnosD.Value) Then
            MsgBox("Diagnose " & CmDiagnosD.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmDiagnosD.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmDiagnosE.Value) Then
            MsgBox("Diagnose " & CmDiagnosE.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmDiagnosE.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmDiagnosF.Value) Then
            MsgBox("Diagnose " & CmDiagnosF.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmDiagnosF.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmAdmitDXDiagnos.Value) Then
            MsgBox("Diagnose " & CmAdmitDXDiagnos.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmAdmitDXDiagnos.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmPatReasonDiagnos1.Value) Then
            MsgBox("Diagnose " & CmPatReasonDiagnos1.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmPatReasonDiagnos1.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmPatReasonDiagnos2.Value) Then
            MsgBox("Diagnose " & CmPatReasonDiagnos2.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmPatReasonDiagnos2.Focus()
            Return False
        End If
        If DM.Diagnos.IsInActiveDiagnose(CmPatReasonDiagnos3.Value) Then
            MsgBox("Diagnose " & CmPatReasonDiagnos3.ValueCode.Trim & " Is InActive", CStl(MsgBoxStyle.Exclamation), "Warning")
            CmPatReasonDiagnos3.Focus()
            Return False
        End If

        If TxPAN.ID = 0 Then
            sAdd = "Name"
            AddErrorField(sMessage, sAdd)
        End If
        If CmRenderingProv.Value = 0 Then
            sAdd = "Rendering Provider"
            AddErrorField(sMessage, sAdd)
        End If
        ' The count comes from dvTransact, so LoadDataTransact must have run before validation.
        If Me.GetServiceLinesCount() = 0 Then
            sAdd = "Procedures"
            AddErrorField(sMessage, sAdd)
        End If

        ' For example, if both facility and rendering provider are empty, the message lists
        ' "Facility, Rendering Provider".
        If sMessage.Length > 0 Then
            MessageBox.Show("You left following fields empty: " & sMessage & "." & vbCr & " Please fill them in before saving UB-04 Claim data.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' CheckHPPS is reached only once every required field is present.
        If Not CheckHPPS() Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The first entry is stored as given, and later ones are trimmed and appended after ", ".
    ''' sMessage is ByRef, so the caller's string grows with each call.
    ''' </summary>
    Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
        If sMessage.Length = 0 Then
            sMessage = sAdd
        Else
            sMessage &= ", " & sAdd.Trim
        End If
    End Sub
#End Region


#End Region


    Protected Overrides Function ProcessMnemonic(charCode As Char) As Boolean
        Return MyBase.ProcessMnemonic(charCode)
    End Function

    Private Function CheckHPPS() As Boolean
        ' Check for valid Bill Type in (11,12,18,21,22)
        Dim sBillType As String = CmBillType.Text.Trim
        ' Only text longer than two characters is cut to its first two characters before the
        ' match; for example, "111 Inpatient" becomes "11".
        If sBillType.Length > 2 Then
            sBillType = sBillType.Substring(0, 2)
            Select Case sBillType
                Case "11", "12", "18", "21", "22"
                Case Else
            End Select
        End If

        If Mode = C_NEW Then
            Return True
        Else
            Return True
        End If
    End Function

    Private Function GetServiceLinesCount() As Integer
        Return dvTransact.Count
    End Function

    Private Sub FormResize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' A close is cancelled only when warnings are enabled, data has changed and the user answers
    ''' No. In every other case the form closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        If WarnOnDataChanged And IsDataChanged Then
            If MessageBox.Show("Data was changed. Are you sure you want to cancel changes?", C_MED, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                e.Cancel = True
                Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handle is destroyed once the form has really closed, so the incomplete claim is removed
    ''' before the form is handed to RF.Close.
    ''' </summary>
    Private Sub Form_HandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Me.DeleteIncompleteClaim()
        RF.Close(Me)
    End Sub

    Private Sub BtAddProcLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAddProcLine.Click
        ' The IsLoaded guard ignores clicks while the form is still loading. The total is
        ' recomputed after the dialog returns, so its changes show up at once.
        If Not IsLoaded Then Return
        AddProcLine()
        UpdateTotalCharge()
    End Sub

    Private Sub BtDeleteProcLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDeleteProcLine.Click
        If Not IsLoaded Then Return
        DeleteProcLine()
        UpdateTotalCharge()
    End Sub

    Private Sub BtEditProcLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEditProcLine.Click
        If Not IsLoaded Then Return
        EditProcLine()
        UpdateTotalCharge()
    End Sub

    ''' <summary>
    ''' Opens FrUB04ProcEdit modally with this form passed in, then disposes it after RF.RunModal
    ''' returns.
    ''' </summary>
    Public Sub AddProcLine()
        Dim CForm As New FrUB04ProcEdit(Me)
        RF.RunModal(CForm)
        CForm.Dispose()
    End Sub

    Private Sub DeleteProcLine()
        ' With no current grid row nothing happens. The confirmation shows the line's date of
        ' service as MM/dd/yyyy.
        If GridTransact.CurrentRowIndex < 0 Then Return
        If MsgBox("Delete Line DoS : " & CDate(dvTransact(GridTransact.CurrentRowIndex)("SERVFROM")).ToString("MM/dd/yyyy") & "?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return
        Dim nIdTransact As Integer = 0
        Dim nCurr As Integer = 0
        nIdTransact = dvTransact(GridTransact.CurrentRowIndex)("ID")
        nCurr = GridTransact.CurrentRowIndex
        ' Lines with a positive ID are already stored, so the TRANSACT row and its PAYNADJDETAILS
        ' rows are deleted in the database. Lines not yet saved are only removed from the view.
        If nIdTransact > 0 Then
            DM.Transact.DeleteRowById(nIdTransact)
            DM.Execute("DELETE FROM PAYNADJDETAILS WHERE IDTRANSACT = " & nIdTransact.ToString)
        End If
        ' The row is read again by CurrentRowIndex after the database delete, which relies on the
        ' grid selection staying the same in between.
        dvTransact(GridTransact.CurrentRowIndex).Delete()
        ' Selection moves to the previous row, or to the first row when the first line was
        ' deleted; for example, deleting row 3 selects row 2.
        If GridTransact.RowCount > 0 Then
            If nCurr = 0 Then
                GridTransact.Select(0)
            Else
                GridTransact.Select(nCurr - 1)
            End If
        End If
    End Sub

    Private Sub EditProcLine()
        If GridTransact Is Nothing OrElse GridTransact.CurrentRowIndex < 0 Then Return
        ' The dialog gets the selected DataRowView and its grid index, so it edits that line in
        ' place rather than adding a new one.
        Dim CForm As New FrUB04ProcEdit(Me, dvTransact(GridTransact.CurrentRowIndex), GridTransact.CurrentRowIndex)
        RF.RunModal(CForm)
        CForm.Dispose()
    End Sub

    Private Function LoadDataTransact() As Boolean
        ' Loads only the UB-04 lines (ISUB04 true) of IdClaim, ordered by id. The LEFT JOINs turn
        ' missing code, revenue or modifier references into empty strings. The function returns
        ' True whenever GetData returns a view, including an empty one.
        dvTransact = DM.GetData("SELECT transact.id, SERVFROM, ifnull(ubcodes.CODE,'') as HPPSCODE, ifnull(ubrevs.CODE,'') as REVCODE, ifnull(mod1.CODE,'') as MODIF1, ifnull(mod2.CODE,'') as MODIF2, ifnull(mod3.CODE,'') as MODIF3, transact.UNITSCHARG, transact.UNITSDAYS, transact.NONCVRCHRG, transact.IDUBCODE, TRANSACT.IDUBREV, transact.IDMODIF1, transact.IDMODIF2,transact.IDMODIF3 FROM TRANSACT LEFT join ubcodes on ubcodes.ID = transact.IDUBCODE Left join ubrevs on ubrevs.id = transact.IDUBREV left join modifier mod1 on mod1.id = transact.IDMODIF1 left join modifier mod2 on mod2.id = transact.IDMODIF2 left join modifier mod3 on mod3.id = transact.IDMODIF3 WHERE transact.ISUB04 AND IDCLAIMS = " & IdClaim.ToString & " order by transact.id ")
        If Not (dvTransact Is Nothing) Then Return True
        Return False
    End Function

    Private Sub GridTransactInit()
        GridTransact.Clear()
        Dim bi As New bsDataGrid.bsBrowseInfo
        ' The table style maps to the view's table name, so that the columns defined below are
        ' applied to this data.
        GridTransact.TableStyles(0).MappingName = dvTransact.Table.TableName
        ' A width of 0 hides the ID column while keeping it in the view for DeleteProcLine and
        ' EditProcLine.
        bi.AddTextColumn("ID", "ID", 0)
        bi.AddTextColumn("SERVFROM", "DOS", 65)
        bi.AddTextColumn("REVCODE", "Revenue", 115)
        bi.AddTextColumn("HPPSCODE", "HPPS", 115)
        bi.AddTextColumn("MODIF1", "Modifier 1", 55)
        bi.AddTextColumn("MODIF2", "Modifier 2", 55)
        bi.AddTextColumn("MODIF3", "Modifier 3", 55)
        bi.AddTextColumn("UNITSDAYS", "Units", 60)
        bi.AddTextColumn("UNITSCHARG", "Dollars", 70)
        bi.AddTextColumn("NONCVRCHRG", "Non-Covered", 70)
        dvTransact.AllowNew = True
        ' Sorting on ID keeps the lines in the same order in which the query loaded them.
        dvTransact.Sort = "[ID]"
        GridTransact.InitializeColumns(bi)
        GridTransact.DataSource = dvTransact
    End Sub

    ''' <summary>
    ''' Returns a detached row with dvTransact's columns, which is not yet part of the table or the
    ''' view.
    ''' </summary>
    Public Function GetNewRowTransact() As DataRow
        Return dvTransact.Table.NewRow
    End Function

    ''' <summary>
    ''' Copies each field of rw into a new view row. EndEdit commits it to the table, and then the
    ''' total is recomputed and the last grid row is selected. The function returns True in every
    ''' case.
    ''' </summary>
    Public Function SetRowTransact(rw As DataRow) As Boolean
        Dim rwV As DataRowView = dvTransact.AddNew()
        rwV("SERVFROM") = rw("SERVFROM")
        rwV("IDUBCODE") = rw("IDUBCODE")
        rwV("IDUBREV") = rw("IDUBREV")
        rwV("IDMODIF1") = rw("IDMODIF1")
        rwV("IDMODIF2") = rw("IDMODIF2")
        rwV("IDMODIF3") = rw("IDMODIF3")
        rwV("SERVFROM") = rw("SERVFROM")
        rwV("UNITSCHARG") = rw("UNITSCHARG")
        rwV("UNITSDAYS") = rw("UNITSDAYS")
        rwV("NONCVRCHRG") = rw("NONCVRCHRG")
        rwV("MODIF1") = rw("MODIF1")
        rwV("MODIF2") = rw("MODIF2")
        rwV("MODIF3") = rw("MODIF3")
        rwV("HPPSCODE") = rw("HPPSCODE")
        rwV("REVCODE") = rw("REVCODE")
        rwV("ID") = rw("ID")
        rwV.EndEdit()
        UpdateTotalCharge()
        GridTransact.SelectRow(dvTransact.Count - 1)
        Return True
    End Function

End Class
