' Saves the UB-04 claim edit form to the database. SaveData copies the form's controls into the
' claim row rwClaims and saves it through Main.DM.Claims.SaveRowById, which sets IdClaim. It then
' writes the records that hang off the claim, each keyed by that IdClaim: value codes, insurance
' history, transaction lines, procedures, and occurrence and condition codes. Last, it saves the
' patient's default state and recalculates the claim and patient balances. The claim row has to be
' saved first, because every later step reads IdClaim, and the balances are recalculated only
' after all the lines are written.
Partial Public Class FrClaimUB04Edit
    Inherits bsFormRf

    Private Sub SaveData()
        'save diagnoscodes
        Dim cDiagnosA As Integer
        Dim cDiagnosB As Integer
        Dim cDiagnosC As Integer
        Dim cDiagnosD As Integer
        Dim cDiagnosE As Integer
        Dim cDiagnosF As Integer
        Dim cDiagnosG As Integer
        Dim cDiagnosH As Integer
        Dim cDiagnosI As Integer
        Dim cDiagnosJ As Integer
        Dim cDiagnosK As Integer
        Dim cDiagnosL As Integer
        Dim cDiagnosM As Integer
        Dim cDiagnosN As Integer
        Dim cDiagnosO As Integer
        Dim cDiagnosP As Integer
        Dim cDiagnosQ As Integer

        cDiagnosA = CmDiagnosA.Value
        cDiagnosB = CmDiagnosB.Value
        cDiagnosC = CmDiagnosC.Value
        cDiagnosD = CmDiagnosD.Value
        cDiagnosE = CmDiagnosE.Value
        cDiagnosF = CmDiagnosF.Value
        cDiagnosG = CmDiagnosG.Value
        cDiagnosH = CmDiagnosH.Value
        cDiagnosI = CmDiagnosI.Value
        cDiagnosJ = CmDiagnosJ.Value
        cDiagnosK = CmDiagnosK.Value
        cDiagnosL = CmDiagnosL.Value
        cDiagnosM = CmDiagnosM.Value
        cDiagnosN = CmDiagnosN.Value
        cDiagnosO = CmDiagnosO.Value
        cDiagnosP = CmDiagnosP.Value
        cDiagnosQ = CmDiagnosQ.Value


        ' Slots A to F go into columns numbered 1 to 6, while slots G to Q go into columns named
        ' by letter; a changed column name has to match the table exactly.
        rwClaims.Item("IDDIAGNOS1") = cDiagnosA
        rwClaims.Item("IDDIAGNOS2") = cDiagnosB
        rwClaims.Item("IDDIAGNOS3") = cDiagnosC
        rwClaims.Item("IDDIAGNOS4") = cDiagnosD
        rwClaims.Item("IDDIAGNOS5") = cDiagnosE
        rwClaims.Item("IDDIAGNOS6") = cDiagnosF
        rwClaims.Item("IDDIAGNOSG") = cDiagnosG
        rwClaims.Item("IDDIAGNOSH") = cDiagnosH
        rwClaims.Item("IDDIAGNOSI") = cDiagnosI
        rwClaims.Item("IDDIAGNOSJ") = cDiagnosJ
        rwClaims.Item("IDDIAGNOSK") = cDiagnosK
        rwClaims.Item("IDDIAGNOSL") = cDiagnosL
        rwClaims.Item("IDDIAGNOSM") = cDiagnosM
        rwClaims.Item("IDDIAGNOSN") = cDiagnosN
        rwClaims.Item("IDDIAGNOSO") = cDiagnosO
        rwClaims.Item("IDDIAGNOSP") = cDiagnosP
        rwClaims.Item("IDDIAGNOSQ") = cDiagnosQ

        ' POA codes A to Q pair with diagnosis slots A to Q by letter, and IDPOAPRIN goes with the
        ' principal diagnosis set further down.
        rwClaims.Item("IDPOACODEA") = CmPOACodeA.Value
        rwClaims.Item("IDPOACODEB") = CmPOACodeB.Value
        rwClaims.Item("IDPOACODEC") = CmPOACodeC.Value
        rwClaims.Item("IDPOACODED") = CmPOACodeD.Value
        rwClaims.Item("IDPOACODEE") = CmPOACodeE.Value
        rwClaims.Item("IDPOACODEF") = CmPOACodeF.Value
        rwClaims.Item("IDPOACODEG") = CmPOACodeG.Value
        rwClaims.Item("IDPOACODEH") = CmPOACodeH.Value
        rwClaims.Item("IDPOACODEI") = CmPOACodeI.Value
        rwClaims.Item("IDPOACODEJ") = CmPOACodeJ.Value
        rwClaims.Item("IDPOACODEK") = CmPOACodeK.Value
        rwClaims.Item("IDPOACODEL") = CmPOACodeL.Value
        rwClaims.Item("IDPOACODEM") = CmPOACodeM.Value
        rwClaims.Item("IDPOACODEN") = CmPOACodeN.Value
        rwClaims.Item("IDPOACODEO") = CmPOACodeO.Value
        rwClaims.Item("IDPOACODEP") = CmPOACodeP.Value
        rwClaims.Item("IDPOACODEQ") = CmPOACodeQ.Value
        rwClaims.Item("IDPOAPRIN") = CmPOACodePrincipalDiagnos.Value

        ' IDCLACON is written as 0 on every save, so any earlier value in the row is overwritten.
        rwClaims.Item("IDCLACON") = 0
        rwClaims.Item("IDRENDPROV") = CmRenderingProv.Value
        rwClaims.Item("IDREFPROV") = CmReferringProv.Value
        rwClaims.Item("IDORDPROV") = CmOperatingProv.Value
        rwClaims.Item("IDSVPROV") = CmSupervisingProv.Value
        rwClaims.Item("IDOTHRPROV") = CmOtherProv.Value
        rwClaims.Item("IDFACILITY") = CmFacility.Value
        rwClaims.Item("IDATNDPROV") = CmAttendingProv.Value

        ' The same billing insurance detail id is stored in IDINSURDET further down, so IDINSUR
        ' and IDINSURDET always come from one selection.
        Dim IdInsurDetBill As Integer = GetSelectedBillingInsurDetailsId()

        ' IDINSUR is looked up only for a positive id. For example, id 57 runs "SELECT IDINSUR
        ' FROM INSURDETAILS WHERE ID = 57", while zero or a negative id stores 0 and skips the
        ' query.
        If IdInsurDetBill > 0 Then
            rwClaims.Item("IDINSUR") = Main.DM.GetDataFieldInt("SELECT IDINSUR FROM INSURDETAILS WHERE ID = " + IdInsurDetBill.ToString())
        Else
            rwClaims.Item("IDINSUR") = 0
        End If

        ' ISRENASPRO is True only when the chosen rendering provider is exactly IdPhysProv; any
        ' other selection, including none, stores False.
        If CmRenderingProv.Value = IdPhysProv Then
            rwClaims.Item("ISRENASPRO") = True
        Else
            rwClaims.Item("ISRENASPRO") = False
        End If
        rwClaims.Item("HOSPFROM") = TxAdmissionDate.Value
        rwClaims.Item("HOSPTO") = TxDischargeDate.Value
        rwClaims.Item("IDDISCRGHR") = CmDischargeHR.Value

        rwClaims.Item("IDPATIENT") = TxPAN.ID
        rwClaims.Item("DOS") = GetDOS()
        rwClaims.Item("ISNOTBILL") = IsNotBill
        rwClaims.Item("ISUB04") = True
        rwClaims.Item("IDSTATE") = CmState.Value
        rwClaims.Item("IDPRIORAUT") = CmPriorAuth.Value

        rwClaims.Item("FILEDATE") = TxFileDate.Value
        ' No control supplies the anesthesia times, so both ANESFROM and ANESTO get the same blank
        ' time pattern on every save.
        Dim strTime As String = "  :  "
        rwClaims.Item("ANESFROM") = strTime
        rwClaims.Item("ANESTO") = strTime

        rwClaims.Item("IDADMHR") = CmAdmissionHR.Value
        rwClaims.Item("IDADMTYPE") = CmAdmissionTypes.Value
        rwClaims.Item("IDBILLTYPE") = CmBillType.Value

        rwClaims.Item("IDBENASSGN") = CmBenefitsAssign.Value
        rwClaims.Item("IDINFOREL") = CmInfoRelease.Value
        rwClaims.Item("TOTALCHARG") = TotalCharge
        rwClaims.Item("REMARKS") = TxRemarks.Text.Trim

        'Add UB04 fields for Plain files
        rwClaims.Item("IDPRINDIAG") = CmPrincipalDiagnos.Value
        rwClaims.Item("IDECODEA") = CmECodeDiagnosA.Value
        rwClaims.Item("IDECODEB") = CmECodeDiagnosB.Value
        rwClaims.Item("IDECODEC") = CmECodeDiagnosC.Value
        rwClaims.Item("IDPOAECODA") = CmPOAECodeA.Value
        rwClaims.Item("IDPOAECODB") = CmPOAECodeB.Value
        rwClaims.Item("IDPOAECODC") = CmPOAECodeC.Value
        rwClaims.Item("PPSCODE") = TxPPS.Text.Trim

        ' PAID is True only when the charge is positive and equals Paid exactly. For example,
        ' TotalCharge 150 with Paid 150 gives True, and Paid 100 gives False. A zero charge gives
        ' False even when Paid is also 0, so a zero-charge claim is never flagged as paid.
        If TotalCharge > 0 Then
            rwClaims.Item("PAID") = (TotalCharge = Paid)
        Else
            rwClaims.Item("PAID") = False
        End If

        rwClaims.Item("DCNPRI") = TxDCNPri.Text.Trim
        rwClaims.Item("DCNSEC") = TxDCNSec.Text.Trim
        rwClaims.Item("DCNTER") = TxDCNTer.Text.Trim

        rwClaims.Item("IDADMSRC") = CmAdmCodes.Value
        rwClaims.Item("IDPATSTAT") = CmPatStat.Value
        rwClaims.Item("IDINSURDET") = IdInsurDetBill

        rwClaims.Item("IDUBCODEQA") = CmUBCodesQualifierA.Value
        rwClaims.Item("IDUBCODEQB") = CmUBCodesQualifierB.Value
        rwClaims.Item("IDUBCODEQC") = CmUBCodesQualifierC.Value
        rwClaims.Item("IDUBCODEQD") = CmUBCodesQualifierD.Value
        ' The UB code texts and PCCNREF are stored exactly as typed, unlike REMARKS, PPSCODE and
        ' the DCN fields, which are trimmed.
        rwClaims.Item("UBCODEQA1") = TxUBCodeQA1.Text
        rwClaims.Item("UBCODEQB1") = TxUBCodeQB1.Text
        rwClaims.Item("UBCODEQC1") = TxUBCodeQC1.Text
        rwClaims.Item("UBCODEQD1") = TxUBCodeQD1.Text
        rwClaims.Item("PCCNREF") = TxPCCNRef.Text
        rwClaims.Item("ISICD10") = IsUseICD10
        ' This runs just before the row is saved, so the rebill columns are never null when
        ' written, whatever state the row was loaded in.
        NormalizeClaimRebillFields(rwClaims)

        ' The id that SaveRowById returns replaces IdClaim, and every later step, including the
        ' delete in SaveValueCodes, uses this value.
        IdClaim = Main.DM.Claims.SaveRowById(rwClaims, IdClaim)

        'to avoid invalid total paid amount
        Main.UpdatePaynAdjAfterInsuranceChanged(IdClaim)

        ' The audit entry says "Claim Added" on every call, in edit mode as well as new mode, and
        ' records the charge as text.
        Main.DM.SaveAuditTrailData(DataManager.AuditTrailModule.Claims, IdPatient, dClaimDos, TotalCharge.ToString, "Claim Added")

        ' Save Value COdes 
        SaveValueCodes()

        ' New claims build the insurance history with no insurance arguments. Edit mode passes the
        ' primary, secondary and tertiary selections now on the form. Any other Mode leaves the
        ' history as it is.
        If Mode = Main.C_NEW Then
            'create an insurance history array according to the claim status
            Main.UpdateClaimInsuranceHistory(IdClaim, IdPatient)

        ElseIf Mode = Main.C_EDIT Then
            'if user change insurance detail set , update insurance history array 
            Main.UpdateClaimInsuranceHistory(IdClaim, IdPatient, CmInsurancePri.Value, CmInsuranceSec.Value, CmInsuranceTer.Value)
        End If
        'Save transactions data
        SaveTransactions()

        ' Save Procedures
        SaveProcs()

        ' Save Occur and condition Code.
        SaveOccurNCond()

        ' Saving PatDef with the form's state makes the state chosen on this claim the patient's
        ' stored default.
        IsDataChanged2 = True
        PatDef.IdState = CmState.Value
        Main.DM.SavePatientDefData(PatDef)

        ' Balances are recalculated only after the claim row and transactions are written, so they
        ' include the lines just added or changed.
        Main.DM.UpdateClaimBalances(IdClaim, IdPatient)
        Main.DM.UpdatePatientBalance(IdPatient)


        Dim bIsDev As Boolean = Main.IsDev

    End Sub

    ''' <summary>
    ''' Sets defaults only for rebill columns that exist in the row's table and are currently null:
    ''' False, an empty string and 0. A value that is already set is left alone. A row of Nothing,
    ''' or one with no table, does nothing.
    ''' </summary>
    Private Sub NormalizeClaimRebillFields(ByVal rw As DataRow)
        If rw Is Nothing OrElse rw.Table Is Nothing Then Exit Sub

        If rw.Table.Columns.Contains("NEEDSREBILLED") AndAlso rw.IsNull("NEEDSREBILLED") Then
            rw("NEEDSREBILLED") = False
        End If

        If rw.Table.Columns.Contains("REBILLREASON") AndAlso rw.IsNull("REBILLREASON") Then
            rw("REBILLREASON") = ""
        End If

        If rw.Table.Columns.Contains("REBILLBY") AndAlso rw.IsNull("REBILLBY") Then
            rw("REBILLBY") = 0
        End If
    End Sub
    ''' <summary>
    ''' Replaces the claim's value codes by deleting and then inserting. The delete runs even when
    ''' rwValueCodes is Nothing, so in that case the claim ends up with no value-code row. The
    ''' function always returns True.
    ''' </summary>
    Private Function SaveValueCodes() As Boolean

        'Delete old row if any 
        Main.DM.Execute("DELETE FROM UBVALUECODES WHERE IDCLAIMS = " + IdClaim.ToString())

        'Save new codes row 
        If Not rwValueCodes Is Nothing Then
            ' The claim id is written as text, and the row is saved with id 0, so each call adds
            ' the row again after the delete above.
            rwValueCodes.Item("IDCLAIMS") = IdClaim.ToString()
            Main.DM.UB04ClaimValueCodes.SaveRowById(rwValueCodes, 0)
        End If

        Return True
    End Function


    ''' <summary>
    ''' Keeps one occurrence and condition row per claim. If none is found, a new row with ID 0 is
    ''' created; otherwise the first row the query returns is reused. Passing that row's ID to
    ''' SaveRowById means an existing row is updated rather than duplicated. The function always
    ''' returns True.
    ''' </summary>
    Private Function SaveOccurNCond() As Boolean
        Dim dvOcurnCond As DataView

        ' IdClaim must already hold the saved claim's id here, which is why SaveData calls this
        ' only after the claim row is saved.
        dvOcurnCond = Main.DM.GetData("SELECT * FROM CLAIMOCCURNCOND WHERE IDCLAIMS = " + IdClaim.ToString())

        If dvOcurnCond.Count = 0 Then
            rwClaimOccuNCond = dvOcurnCond.Table.NewRow
            rwClaimOccuNCond.Item("ID") = 0
        Else
            rwClaimOccuNCond = dvOcurnCond.Item(0).Row
        End If

        'setting the row value and saving rwOccNCode
        rwClaimOccuNCond("IDOCRCODE1") = CmOccurCode1.Value
        ' Occurrence codes 1 to 8 are set here and their dates just below, one date per code slot
        ' in the same order.
        rwClaimOccuNCond("IDOCRCODE2") = CmOccurCode2.Value
        rwClaimOccuNCond("IDOCRCODE3") = CmOccurCode3.Value
        rwClaimOccuNCond("IDOCRCODE4") = CmOccurCode4.Value
        rwClaimOccuNCond("IDOCRCODE5") = CmOccurCode5.Value
        rwClaimOccuNCond("IDOCRCODE6") = CmOccurCode6.Value
        rwClaimOccuNCond("IDOCRCODE7") = CmOccurCode7.Value
        rwClaimOccuNCond("IDOCRCODE8") = CmOccurCode8.Value

        rwClaimOccuNCond("OCRDATE1") = TxOccurCode1Date.Value
        rwClaimOccuNCond("OCRDATE2") = TxOccurCode2Date.Value
        rwClaimOccuNCond("OCRDATE3") = TxOccurCode3Date.Value
        rwClaimOccuNCond("OCRDATE4") = TxOccurCode4Date.Value
        rwClaimOccuNCond("OCRDATE5") = TxOccurCode5Date.Value
        rwClaimOccuNCond("OCRDATE6") = TxOccurCode6Date.Value
        rwClaimOccuNCond("OCRDATE7") = TxOccurCode7Date.Value
        rwClaimOccuNCond("OCRDATE8") = TxOccurCode8Date.Value

        rwClaimOccuNCond("IDOCRSPAN1") = CmOccurSpanCode1.Value
        rwClaimOccuNCond("IDOCRSPAN2") = CmOccurSpanCode2.Value
        rwClaimOccuNCond("IDOCRSPAN3") = CmOccurSpanCode3.Value
        rwClaimOccuNCond("IDOCRSPAN4") = CmOccurSpanCode4.Value

        ' Each of the four span codes has a from date (DF columns) and a to date (DT columns) with
        ' the same slot number.
        rwClaimOccuNCond("OCRSPANDF1") = TxOccurSpanCode1DateFrom.Value
        rwClaimOccuNCond("OCRSPANDF2") = TxOccurSpanCode2DateFrom.Value
        rwClaimOccuNCond("OCRSPANDF3") = TxOccurSpanCode3DateFrom.Value
        rwClaimOccuNCond("OCRSPANDF4") = TxOccurSpanCode4DateFrom.Value

        rwClaimOccuNCond("OCRSPANDT1") = TxOccurSpanCode1DateTo.Value
        rwClaimOccuNCond("OCRSPANDT2") = TxOccurSpanCode2DateTo.Value
        rwClaimOccuNCond("OCRSPANDT3") = TxOccurSpanCode3DateTo.Value
        rwClaimOccuNCond("OCRSPANDT4") = TxOccurSpanCode4DateTo.Value

        ' The condition code controls numbered 18 to 28 fill columns 1 to 11 in order. From slot
        ' 10 onward the column name is shortened to IDCNDCOD plus the number.
        rwClaimOccuNCond("IDCNDCODE1") = CmPatCondCode18.Value
        rwClaimOccuNCond("IDCNDCODE2") = CmPatCondCode19.Value
        rwClaimOccuNCond("IDCNDCODE3") = CmPatCondCode20.Value
        rwClaimOccuNCond("IDCNDCODE4") = CmPatCondCode21.Value
        rwClaimOccuNCond("IDCNDCODE5") = CmPatCondCode22.Value
        rwClaimOccuNCond("IDCNDCODE6") = CmPatCondCode23.Value
        rwClaimOccuNCond("IDCNDCODE7") = CmPatCondCode24.Value
        rwClaimOccuNCond("IDCNDCODE8") = CmPatCondCode25.Value

        rwClaimOccuNCond("IDCNDCODE9") = CmPatCondCode26.Value
        rwClaimOccuNCond("IDCNDCOD10") = CmPatCondCode27.Value
        rwClaimOccuNCond("IDCNDCOD11") = CmPatCondCode28.Value

        ' The claim and patient ids are set on every save, so a newly created row is linked before
        ' it is written.
        rwClaimOccuNCond("IDCLAIMS") = IdClaim
        rwClaimOccuNCond("IDPATIENT") = IdPatient

        Main.DM.ClaimsOccurNCond.SaveRowById(rwClaimOccuNCond, CInt(rwClaimOccuNCond("ID")))
        Return True

    End Function

    ''' <summary>
    ''' Walks every row in dvTransact. A row whose ID is 0 is added through AddOneLine, and the new
    ''' id is written back into the row, so saving again updates that line instead of adding it a
    ''' second time. All other rows go through UpdateOneLine. The function always returns True.
    ''' </summary>
    Private Function SaveTransactions() As Boolean
        Dim rwLoopTransact As DataRowView

        For Each rwLoopTransact In dvTransact
            If CInt(rwLoopTransact.Item("ID")) = 0 Then
                rwLoopTransact.Item("ID") = AddOneLine(rwLoopTransact)
            Else
                'update transaction data row 
                UpdateOneLine(rwLoopTransact)
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Writes the claim's single UBPROCS record. When HaveProcedures is False it inserts a row with
    ''' a new key from Main.PK.GetNewId. Otherwise it updates every UBPROCS row whose idclaims
    ''' matches this claim. Each value is built into the SQL text, with dates formatted by
    ''' Main.DtoC.
    ''' </summary>
    Private Function SaveProcs() As Boolean

        ' When a procedure slot has no code (0), its date control is reset to 12/30/1899, the zero
        ' point of OLE Automation dates. Because the control itself changes, the form also shows
        ' the reset date.
        If CmPrincProcDiagnosV3.Value = 0 Then TxPrincipalProcDate.Value = #12/30/1899#
        If CmOtherProcDiagnosV3A.Value = 0 Then TxOtherProc1.Value = #12/30/1899#
        If CmOtherProcDiagnosV3B.Value = 0 Then TxOtherProc2.Value = #12/30/1899#
        If CmOtherProcDiagnosV3C.Value = 0 Then TxOtherProc3.Value = #12/30/1899#
        If CmOtherProcDiagnosV3D.Value = 0 Then TxOtherProc4.Value = #12/30/1899#
        If CmOtherProcDiagnosV3E.Value = 0 Then TxOtherProc5.Value = #12/30/1899#

        'if not Have procedures Adding procs
        If Not HaveProcedures Then
            Main.DM.Execute("insert into UBPROCS " + _
                           "(ID,IDCLAIMS,IDPRINPROC,PRINDATE,IDADMITDX,IDPATRSN1,IDPATRSN2,IDPATRSN3," + _
                           "IDOTHPROC1,PROC1DATE,IDOTHPROC2,PROC2DATE,IDOTHPROC3,PROC3DATE,IDOTHPROC4,PROC4DATE,IDOTHPROC5,PROC5DATE) " + _
                           "VALUES(" + Main.PK.GetNewId.ToString + "," + IdClaim.ToString + "," + _
                           CmPrincProcDiagnosV3.Value.ToString + "," + Main.DtoC(TxPrincipalProcDate.Value) + "," + _
                           CmAdmitDXDiagnos.Value.ToString + "," + _
                           CmPatReasonDiagnos1.Value.ToString + "," + CmPatReasonDiagnos2.Value.ToString + "," + CmPatReasonDiagnos3.Value.ToString + "," + _
                           CmOtherProcDiagnosV3A.Value.ToString + "," + Main.DtoC(TxOtherProc1.Value) + "," + _
                           CmOtherProcDiagnosV3B.Value.ToString + "," + Main.DtoC(TxOtherProc2.Value) + "," + _
                           CmOtherProcDiagnosV3C.Value.ToString + "," + Main.DtoC(TxOtherProc3.Value) + "," + _
                           CmOtherProcDiagnosV3D.Value.ToString + "," + Main.DtoC(TxOtherProc4.Value) + "," + _
                           CmOtherProcDiagnosV3E.Value.ToString + "," + Main.DtoC(TxOtherProc5.Value) + ")")
        Else
            'Update row
            Main.DM.Execute("UPDATE UBPROCS SET " + _
                            "IDPRINPROC=" + CmPrincProcDiagnosV3.Value.ToString + "," + _
                            "PRINDATE=" + Main.DtoC(TxPrincipalProcDate.Value) + "," + _
                            "IDOTHPROC1=" + CmOtherProcDiagnosV3A.Value.ToString + "," + _
                            "PROC1DATE=" + Main.DtoC(TxOtherProc1.Value) + "," + _
                            "IDOTHPROC2=" + CmOtherProcDiagnosV3B.Value.ToString + "," + _
                            "PROC2DATE=" + Main.DtoC(TxOtherProc2.Value) + "," + _
                            "IDOTHPROC3=" + CmOtherProcDiagnosV3C.Value.ToString + "," + _
                            "PROC3DATE=" + Main.DtoC(TxOtherProc3.Value) + "," + _
                            "IDOTHPROC4=" + CmOtherProcDiagnosV3D.Value.ToString + "," + _
                            "PROC4DATE=" + Main.DtoC(TxOtherProc4.Value) + "," + _
                            "IDOTHPROC5=" + CmOtherProcDiagnosV3E.Value.ToString + "," + _
                            "PROC5DATE=" + Main.DtoC(TxOtherProc5.Value) + "," + _
                            "IDADMITDX=" + CmAdmitDXDiagnos.Value.ToString + "," + _
                            "IDPATRSN1=" + CmPatReasonDiagnos1.Value.ToString + "," + _
                            "IDPATRSN2=" + CmPatReasonDiagnos2.Value.ToString + "," + _
                            "IDPATRSN3=" + CmPatReasonDiagnos3.Value.ToString + _
                            " where idclaims=" + IdClaim.ToString)

        End If
        ' The function always returns True, whichever statement ran.
        Return True

    End Function

End Class
