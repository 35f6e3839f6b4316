Option Strict Off
Option Explicit On

Partial Public Class FrPatientEdit
    Inherits bsFormRf

#Region "Properties"




#End Region

#Region "Controls"

#End Region

#Region "Custom Procedures"


#Region "Save Procedure"

        Private Function GetDecimalFromInsuranceRow(ByVal rw As DataRow, ByVal sColumn As String) As Decimal
            If rw Is Nothing Then Return 0D
            If Not rw.Table.Columns.Contains(sColumn) Then Return 0D
            If IsDBNull(rw(sColumn)) Then Return 0D
            If Not IsNumeric(rw(sColumn).ToString()) Then Return 0D
            Return CDec(rw(sColumn))
        End Function

        Private Sub EnsureInsurDetailsColumn(ByVal sColumnName As String, ByVal sColumnDefinition As String, Optional ByVal nMinCharacterLength As Integer = 0)
            Dim sCheckSql As String
            Dim sAlterSql As String
            Dim nExistingLength As Integer

            sCheckSql = "SELECT COUNT(*) FROM information_schema.COLUMNS " & _
                        "WHERE TABLE_SCHEMA = DATABASE() AND UPPER(TABLE_NAME) = 'INSURDETAILS' " & _
                        "AND UPPER(COLUMN_NAME) = '" & sColumnName.Trim().ToUpper() & "'"

            If Main.DM.GetDataFieldInt(sCheckSql) > 0 Then
                If nMinCharacterLength > 0 Then
                    sCheckSql = "SELECT IFNULL(CHARACTER_MAXIMUM_LENGTH,0) FROM information_schema.COLUMNS " & _
                                "WHERE TABLE_SCHEMA = DATABASE() AND UPPER(TABLE_NAME) = 'INSURDETAILS' " & _
                                "AND UPPER(COLUMN_NAME) = '" & sColumnName.Trim().ToUpper() & "'"
                    nExistingLength = Main.DM.GetDataFieldInt(sCheckSql)
                    If nExistingLength > 0 AndAlso nExistingLength < nMinCharacterLength Then
                        sAlterSql = "ALTER TABLE INSURDETAILS MODIFY COLUMN " & sColumnName.Trim() & " " & sColumnDefinition
                        Main.DM.Execute(sAlterSql)
                    End If
                End If
                Return
            End If

            sAlterSql = "ALTER TABLE INSURDETAILS ADD COLUMN " & sColumnName.Trim() & " " & sColumnDefinition
            Main.DM.Execute(sAlterSql)
        End Sub

        '********************************************************************************
        '******************* Main Function of SAVE PROCEDURE ****************************
        '********************************************************************************
        Private Sub SaveTempPatient()

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            IsDataChanged2 = True

            '...If PAN and in fact is empty, we should name in order he can save it
            If Not Main.SI.IsPAN2 Then
                If TxLastName.Text.Trim.Length = 0 Then TxLastName.Text = TxPan.Text.Trim
                If TxFirstName.Text.Trim.Length = 0 Then TxFirstName.Text = TxPan.Text.Trim
            End If

            rwPatient1("LASTNAME") = TxLastName.Text
            rwPatient1("SUFFIXNAME") = TxSuffix.Text
            rwPatient1("MIDDLENAME") = TxMiddleName.Text
            rwPatient1("FIRSTNAME") = TxFirstName.Text
            rwPatient1("PAN") = TxPan.Text
            rwPatient2("HOMEPHONE") = TxPhone1.Text
            rwPatient2("WORKPHONE") = TxPhone2.Value
            rwPatient2("DATE") = TxDate.Value
            rwPatient2("ADDRESS1") = TxAddress1.Text
            rwPatient2("ADDRESS2") = TxAddress2.Text
            rwPatient2("CITY") = TxCity.Text
            rwPatient2("IDSTATE") = CmState.Value
            rwPatient2("ZIPCODE") = TxZipCode.Text
            rwPatient2("ZIPEXT") = TxZipCode.TextExt
            rwPatient2("CONTACT") = TxContact.Text
            rwPatient2("CONREL") = TxConRel.Text
            rwPatient2("CONPHONE") = TxConPhone.Value
            rwPatient2("GRLASTNAME") = TxGrLastName.Text.Trim
            rwPatient2("GRFIRSTNAM") = TxGrFirstName.Text.Trim
            rwPatient2("GRADDRESS1") = TxGrAddress1.Text.Trim
            rwPatient2("GRADDRESS2") = TxGrAddress2.Text.Trim
            rwPatient2("GRZIPCODE") = TxGrZipCode.Text
            rwPatient2("GRZIPEXT") = TxGrZipCode.TextExt
            rwPatient2("GRCITY") = TxGrCity.Text.Trim
            rwPatient2("GRIDSTATE") = CmbGrState.Value
            If RbGrYes.Checked AndAlso
                TxGrLastName.Text.Trim.Length = 0 AndAlso
                TxGrFirstName.Text.Trim.Length = 0 AndAlso
                TxGrAddress1.Text.Trim.Length = 0 AndAlso
                TxGrAddress2.Text.Trim.Length = 0 AndAlso
                TxGrZipCode.Text.Trim.Length = 0 AndAlso
                TxGrCity.Text.Trim.Length = 0 AndAlso
                CmbGrState.Value = 0 Then
                RbGrYes.Checked = False
            End If
            rwPatient2("ISGRN") = DataValueForColumn(rwPatient2, "ISGRN", RbGrYes.Checked)
            rwPatient2("SSN") = TxSSN.Value

            rwPatient2("DOB") = TxDOB.Value
            rwPatient2("ISSIGN") = DataValueForColumn(rwPatient2, "ISSIGN", ChSignature.Checked)

            rwPatient2("ISRETIRE") = DataValueForColumn(rwPatient2, "ISRETIRE", ChRetire.Checked)

            Select Case CmSex.SelectedIndex
                Case 0 : rwPatient2("SEX") = "F"
                Case 1 : rwPatient2("SEX") = "M"
                Case Else : rwPatient2("SEX") = " "
            End Select

            rwPatient2("IDMARITAL") = CmMarital.Value
            rwPatient2("IDEMPLSTAT") = CmEmpStatus.Value
            rwPatient2("IDPHYSPROV") = CmProvider.Value
            rwPatient2("IDPHYSREF") = CmProvRef.Value

            rwPatient2("NOINSUR") = DataValueForColumn(rwPatient2, "NOINSUR", RbInsuranceNo.Checked)

            rwPatient2("IDPATGROUP") = CmPatGroup.Value

            '------------------------ SAVE BLOCK ------------------------
            IdPatient = Main.DM.Patient.SaveRowById(rwPatient1, rwPatient2, IdPatient)

            'changes 8/22/17
            IsPatSave = True
            SaveInsurance()

            Main.DM.SavePatientNotes(IdPatient, TxNote.Text.Trim)

            SavePatientDefaults()

            '... refresh parent form
            Main.RF.RefreshData(Main.RF.C_Patients, 1)

            '... reset values
            IsDataChanged = False
            lNewPan = False

            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Sub
        Private Sub TracePatientSaveLength(ByVal stage As String)
            If Not SaveLengthTrace.Enabled Then Exit Sub
            SaveLengthTrace.Write(stage & " | PatientEdit id=" & IdPatient.ToString())
            SaveLengthTrace.LogValue(stage, "UI.TxLastName", TxLastName.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxFirstName", TxFirstName.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxMiddleName", TxMiddleName.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxSuffix", TxSuffix.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxPan", TxPan.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxAddress1", TxAddress1.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxAddress2", TxAddress2.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxCity", TxCity.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxContact", TxContact.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxConRel", TxConRel.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxGrLastName", TxGrLastName.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxGrFirstName", TxGrFirstName.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxGrMidName", TxGrMidName.Text)
            SaveLengthTrace.LogValue(stage, "UI.TxMedicalRecordNo", TxMedicalRecordNo.Text)
            SaveLengthTrace.LogRowState(stage, "PATIENT1", rwPatient1)
            SaveLengthTrace.LogRowState(stage, "PATIENT2", rwPatient2)

            Dim p1 = {"LASTNAME", "FIRSTNAME", "MIDDLENAME", "SUFFIXNAME", "PAN", "PATRECNUM"}
            For Each col In p1
                SaveLengthTrace.LogRowField(stage, "PATIENT1", rwPatient1, col)
            Next

            Dim p2 = {"ADDRESS1", "ADDRESS2", "CITY", "CONTACT", "CONREL", "CONPHONE", _
                      "GRLASTNAME", "GRFIRSTNAM", "GRMIDNAME", "GRADDRESS1", "GRADDRESS2", "GRCITY"}
            For Each col In p2
                SaveLengthTrace.LogRowField(stage, "PATIENT2", rwPatient2, col)
            Next
        End Sub
        Private Sub TracePatientReloadedValues()
            If Not SaveLengthTrace.Enabled OrElse IdPatient <= 0 Then Exit Sub
            Dim rwPatient1Reloaded = Main.DM.Patient.GetRowById1(IdPatient)
            Dim rwPatient2Reloaded = Main.DM.Patient.GetRowById2(IdPatient)

            Dim p1 = {"LASTNAME", "FIRSTNAME", "MIDDLENAME", "SUFFIXNAME", "PAN", "PATRECNUM"}
            For Each col In p1
                SaveLengthTrace.LogRowField("PatientEdit.POST_RELOAD", "PATIENT1", rwPatient1Reloaded, col)
            Next

            Dim p2 = {"ADDRESS1", "ADDRESS2", "CITY", "CONTACT", "CONREL", "CONPHONE", _
                      "GRLASTNAME", "GRFIRSTNAM", "GRMIDNAME", "GRADDRESS1", "GRADDRESS2", "GRCITY"}
            For Each col In p2
                SaveLengthTrace.LogRowField("PatientEdit.POST_RELOAD", "PATIENT2", rwPatient2Reloaded, col)
            Next
        End Sub

        '********************************************************************************
        '******************* SAVE PATIENT PROCEDURE *************************************
        '********************************************************************************
        Private Sub SavePatient()
            If lCopy Then IdPatient = 0

            Dim rw As DataRow
            Dim n, nCopay As Integer
            Dim IsCCI As Boolean
            Dim dCSD As Decimal

            IsDataChanged2 = True

            '********************************************************************************
            '******************* ASSIGN VALUES **********************************************
            '********************************************************************************

            '...PAN
            TracePatientSaveLength("PatientEdit.BEFORE_ASSIGN")

            If Main.SI.IsPAN2 Then
                If TxPan.Text.Trim = "" Then CalcNewPAN()
            Else
                Dim nPan As Integer = 0
                Try
                    nPan = Integer.Parse(TxPan.Text.Trim)
                Catch
                    nPan = 0
                End Try
                Dim rwPanKay = Main.DM.GetFirstRow("PAN_KEY order by ID")
                Dim nPanKey As Integer = 0
                If Not rwPanKay Is Nothing Then
                    nPanKey = CInt(rwPanKay("P_KEY"))
                    If nPan >= nPanKey Then
                        Main.DM.Execute("update PAN_KEY set P_KEY=" & (nPan + 1).ToString)
                    End If
                End If
            End If

            rwPatient1("LASTNAME") = TxLastName.Text
            rwPatient1("SUFFIXNAME") = TxSuffix.Text
            rwPatient1("MIDDLENAME") = TxMiddleName.Text
            rwPatient1("FIRSTNAME") = TxFirstName.Text

            rwPatient2("DOB") = TxDOB.Value

            rwPatient1("PAN") = TxPan.Text
            rwPatient2("HOMEPHONE") = TxPhone1.Value
            rwPatient2("WORKPHONE") = TxPhone2.Value
            rwPatient2("DATE") = TxDate.Value

            rwPatient2("COUNTRY") = TxCountry.Text.Trim
            rwPatient2("ADDRESS1") = TxAddress1.Text
            rwPatient2("ADDRESS2") = TxAddress2.Text
            rwPatient2("CITY") = TxCity.Text
            rwPatient2("IDSTATE") = CmState.Value
            rwPatient2("ZIPCODE") = TxZipCode.Text
            rwPatient2("ZIPEXT") = TxZipCode.TextExt
            rwPatient2("CONTACT") = TxContact.Text
            rwPatient2("CONREL") = TxConRel.Text
            rwPatient2("CONPHONE") = TxConPhone.Value
            rwPatient2("GRLASTNAME") = TxGrLastName.Text.Trim
            rwPatient2("GRFIRSTNAM") = TxGrFirstName.Text.Trim
            rwPatient2("GRMIDNAME") = TxGrMidName.Text
            rwPatient2("GRADDRESS1") = TxGrAddress1.Text.Trim
            rwPatient2("GRADDRESS2") = TxGrAddress2.Text.Trim
            rwPatient2("GRZIPCODE") = TxGrZipCode.Text
            rwPatient2("GRZIPEXT") = TxGrZipCode.TextExt
            rwPatient2("GRCITY") = TxGrCity.Text.Trim
            rwPatient2("GRIDSTATE") = CmbGrState.Value

            rwPatient2("ISRETIRE") = ChRetire.Checked
            rwPatient2("GRCOUNTRY") = TxGrCountry.Text.Trim
            rwPatient2("EMERGENCYCONTACT") = TxEmergencyContact.Text.Trim
            rwPatient2("EMERGENCYPHONE") = TxEmergencyPhone.Value
            If RbGrYes.Checked AndAlso
                TxGrLastName.Text.Trim.Length = 0 AndAlso
                TxGrFirstName.Text.Trim.Length = 0 AndAlso
                TxGrMidName.Text.Trim.Length = 0 AndAlso
                TxGrAddress1.Text.Trim.Length = 0 AndAlso
                TxGrAddress2.Text.Trim.Length = 0 AndAlso
                TxGrZipCode.Text.Trim.Length = 0 AndAlso
                TxGrCity.Text.Trim.Length = 0 AndAlso
                CmbGrState.Value = 0 Then
                RbGrYes.Checked = False
            End If
            rwPatient2("ISGRN") = DataValueForColumn(rwPatient2, "ISGRN", RbGrYes.Checked)
            rwPatient2("IDPAYGROUP") = CmPatientPayGroups.Value
            rwPatient2("SSN") = TxSSN.Value.Trim

            rwPatient2("DOB") = TxDOB.Value
            rwPatient2("ISSIGN") = DataValueForColumn(rwPatient2, "ISSIGN", ChSignature.Checked)

            rwPatient2("ISRETIRE") = DataValueForColumn(rwPatient2, "ISRETIRE", ChRetire.Checked)

            Select Case CmSex.SelectedIndex
                Case 0 : rwPatient2("SEX") = "F"
                Case 1 : rwPatient2("SEX") = "M"
                Case Else : rwPatient2("SEX") = " "
            End Select

            rwPatient2("IDMARITAL") = CmMarital.Value
            rwPatient2("IDEMPLSTAT") = CmEmpStatus.Value
            rwPatient2("IDPHYSPROV") = CmProvider.Value

            rwPatient2("IDPHYSREF") = CmProvRef.Value
            rwPatient2("NOINSUR") = DataValueForColumn(rwPatient2, "NOINSUR", RbInsuranceNo.Checked)

            rwPatient2("IDPATGROUP") = CmPatGroup.Value
            rwPatient2("WEIGHT") = TxWeight.Value
            rwPatient2("HEIGHT") = TxHeight.Value

            '... Insurance -  primary
            n = GrInsurance.RowCount
            rwPatient2("ISNOTE") = IIf(TxNote.Text.Trim = "", False, True)

            IsCCI = False
            dCSD = 0

            Dim sLabel$

            Dim lPrimaryInsurance As Boolean


            If n > 0 Then
                For i As Integer = 0 To n - 1
                    rw = tbInsurance.Rows(i)

                    sLabel = rw("_LABEL").ToString.Trim

                    If sLabel.Equals("Primary") And rw("_ACTIVE").Equals("YES") Then

                        If IsDBNull(rw("COPAYIND")) Then
                            IsCCI = False 'CheckiIn
                        Else
                            IsCCI = CBool(rw("COPAYIND")) 'CheckiIn
                        End If

                        If IsDBNull(rw("COPAYDOL")) Then
                            dCSD = 0
                        Else
                            dCSD = rw("COPAYDOL")
                        End If
                        If IsDBNull(rw("COPAYPER")) Then
                            nCopay = 0
                        Else
                            nCopay = rw("COPAYPER")
                        End If
                    End If

                    If rw("_ACTIVE").Equals("YES") Then
                        lPrimaryInsurance = True
                    End If
                Next
            End If

            If (n < 1) Or Not lPrimaryInsurance Or RbInsuranceNo.Checked Then
                rwPatient2("NOINSUR") = True
            Else
                rwPatient2("NOINSUR") = False
            End If

            rwPatient1("_COPAYPRI") = Main.DM.GetCoPay(IsCCI, dCSD, nCopay)

            '...Other custom fields :)
            rwPatient1("PATRECNUM") = TxMedicalRecordNo.Text.Trim

            TracePatientSaveLength("PatientEdit.AFTER_ASSIGN")

            '********************************************************************************
            '******************* SAVE BLOCK *************************************************
            '********************************************************************************
            If IdPatient = 0 Then
                IdPatient = Main.DM.Patient.SaveRowById(rwPatient1, rwPatient2, IdPatient)
            Else
                Main.DM.Patient.SaveRowById(rwPatient1, rwPatient2, IdPatient)
            End If

            TracePatientSaveLength("PatientEdit.AFTER_SAVE_CALL")
            TracePatientReloadedValues()

            SaveInsurance()

            Main.DM.SavePatientNotes(IdPatient, TxNote.Text.Trim)

            SavePatientDefaults()

            Main.IdAddedPatient = IdPatient

            '... refresh parent form
            Main.RF.RefreshData(Main.RF.C_Patients, 1)

            '... reset values
            IsDataChanged = False
            lNewPan = False

            IsPatSave = True

            If IdPatient > 0 And Main.SI.HL7_IsADT And Main.LC_HL7 Then
                Try
                    Main.GenerateADT(IdPatient)
                Catch ex As Exception
                    Main.tr(ex.Message)
                End Try
            End If

        End Sub

        Private Sub SavePatientDefaults()
            '... patient Defaults
            If IdPatient < 1 Then Exit Sub

            If PatDef Is Nothing Then
                PatDef = New arPatDefaults.drPatDefault(IdPatient)
            End If

            PatDef.Id = IdPatient
            PatDef.IdDiagnos1 = CmDiag1.Value
            PatDef.IdDiagnos2 = CmDiag2.Value
            PatDef.IdDiagnos3 = CmDiag3.Value
            PatDef.IdDiagnos4 = CmDiag4.Value
            PatDef.IdDiagnos5 = CmDiag5.Value
            PatDef.IdDiagnos6 = CmDiag6.Value

            PatDef.IdDiagnosA = CmDiagnosA.Value
            PatDef.IdDiagnosB = CmDiagnosB.Value
            PatDef.IdDiagnosC = CmDiagnosC.Value
            PatDef.IdDiagnosD = CmDiagnosD.Value
            PatDef.IdDiagnosE = CmDiagnosE.Value
            PatDef.IdDiagnosF = CmDiagnosF.Value
            PatDef.IdDiagnosG = CmDiagnosG.Value
            PatDef.IdDiagnosH = CmDiagnosH.Value
            PatDef.IdDiagnosI = CmDiagnosI.Value
            PatDef.IdDiagnosJ = CmDiagnosJ.Value
            PatDef.IdDiagnosK = CmDiagnosK.Value
            PatDef.IdDiagnosL = CmDiagnosL.Value

            PatDef.IdState = CmStates.Value

            PatDef.LastSeen = TxLastseen.Value
            PatDef.CurIllness = TxCurIllness.Value
            PatDef.IdCondRel = CmCondition.Value
            PatDef.IdPriorAut = CmPriorAut.Value
            PatDef.Box19 = TxBox19.Text.Trim
            PatDef.LocDate = TxLocDate.Value
            PatDef.CasualityNumber = TxCasualityNumber.Text.Trim

            '... 04/24/2015
            PatDef.Recall = TxRecall.Value
            PatDef.RecallNote = TxRecallNote.Text
            PatDef.IsNotChargeIntRate = ChChargeIntRate.Checked
            PatDef.IsNotChargeFilingFee = ChChargeFilingFee.Checked

            '... claim 08232017
            PatDef.IdOtherProvider = CmOtherProvider.Value
            PatDef.IdQualifier = CmCurrentIllnessQualifier.Value

            Main.DM.SavePatientDefData(PatDef)
        End Sub

#End Region


#End Region


#Region " Control Events "

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Main.DM.RecordUnLock(IdPatient, 1)

        If Not tbInsurance Is Nothing Then
            tbInsurance.Clear()
            tbInsurance = Nothing
        End If
        If Not tbClosedClaims Is Nothing Then
            tbClosedClaims.Clear()
            tbClosedClaims = Nothing
        End If

        rwPatient1 = Nothing
        rwPatient2 = Nothing

        Main.RF.Close(Me)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
    End Sub


    Private Sub FrPatientEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub LbPendingBal_Click(sender As Object, e As EventArgs) Handles LbPendingBal.Click
    End Sub
#End Region

End Class
