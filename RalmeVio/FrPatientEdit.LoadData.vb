' Loads a patient record into the edit form for a new, copied or existing patient, and prepares
' the insurance, schedule and transportation grids. LoadData picks its path from FormMode (C_NEW
' or C_EDIT) and lCopy. It reads the INSURDETAILS rows and the two patient rows, then builds the
' in-memory tables tbClosedClaims and tbInsurance. Next it copies each insurance row through the
' shared helpers and fills the controls from rwPatient1 and rwPatient2, using fixed defaults in
' new mode. SafeBool, SafeDate and DataValueForColumn return a default or pass the value through
' when a row, table, column or value is missing. In copy mode the closed claims, documents,
' schedule, cancellation count and transportation steps are skipped.
Imports RalmeVio.Win
Imports RalmeVio.BusinessLogic
Imports RalmeVio.OS.Files

Partial Public Class FrPatientEdit
    Inherits RalmeVio.bsFormRf

    ''' <summary>
    ''' Opens the converter dialog and acts only on OK, passing each entry of SelectedICD10Codes to
    ''' SetICD10Code in list order; a Nothing or empty list changes nothing.
    ''' </summary>
    Private Sub BtICD9Converter_Click(sender As System.Object, e As System.EventArgs) Handles BtICD9Converter.Click
        Dim al As New ArrayList
        Using fr As New FrICD9Converter
            If fr.ShowDialog() = DialogResult.OK Then
                al = fr.SelectedICD10Codes
                If al IsNot Nothing AndAlso al.Count <> 0 Then
                    For i = 0 To al.Count - 1
                        SetICD10Code(al.Item(i).ToString())
                    Next
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns False for a Nothing row, a row with no Table, a missing column or DBNull, so callers
    ''' treat absent data as unchecked. Otherwise CType converts the stored value, which throws if
    ''' it cannot become a Boolean. For example, a row without a NOINSUR column yields False.
    ''' </summary>
    Private Shared Function SafeBool(ByVal row As DataRow, ByVal fieldName As String) As Boolean
        If row Is Nothing OrElse row.Table Is Nothing Then Return False
        If Not row.Table.Columns.Contains(fieldName) Then Return False
        If row.IsNull(fieldName) Then Return False
        Return CType(row.Item(fieldName), Boolean)
    End Function

    ''' <summary>
    ''' Uses the same fallback chain as SafeBool but returns the caller's defaultValue. LoadData
    ''' passes Now for the registration date and a fixed date literal for DOB.
    ''' </summary>
    Private Shared Function SafeDate(ByVal row As DataRow, ByVal fieldName As String, ByVal defaultValue As Date) As Date
        If row Is Nothing OrElse row.Table Is Nothing Then Return defaultValue
        If Not row.Table.Columns.Contains(fieldName) Then Return defaultValue
        If row.IsNull(fieldName) Then Return defaultValue
        Return CType(row.Item(fieldName), Date)
    End Function

    ''' <summary>
    ''' Adapts a value to the target column's type. The value is returned unchanged when the row,
    ''' table or column is missing, and Nothing or DBNull becomes DBNull.Value. Only for SByte,
    ''' Byte, Int16, UInt16 and Int32 columns do Booleans become 1 or 0, and trimmed, upper-cased
    ''' strings "TRUE"/"YES" or "FALSE"/"NO" become 1 or 0. For example, " yes " becomes 1. Other
    ''' strings and other column types pass through.
    ''' </summary>
    Private Shared Function DataValueForColumn(ByVal targetRow As DataRow, ByVal fieldName As String, ByVal value As Object) As Object
        If targetRow Is Nothing OrElse targetRow.Table Is Nothing Then Return value
        If Not targetRow.Table.Columns.Contains(fieldName) Then Return value
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
        Dim columnType As Type = targetRow.Table.Columns(fieldName).DataType
        If columnType Is GetType(SByte) OrElse
           columnType Is GetType(Byte) OrElse
           columnType Is GetType(Int16) OrElse
           columnType Is GetType(UInt16) OrElse
           columnType Is GetType(Int32) Then
            If TypeOf value Is Boolean Then
                Return If(CBool(value), 1, 0)
            End If
            If TypeOf value Is String Then
                Dim text As String = value.ToString().Trim().ToUpper()
                If text = "TRUE" OrElse text = "YES" Then Return 1
                If text = "FALSE" OrElse text = "NO" Then Return 0
            End If
        End If
        ' tbInsurance columns are added without a type, so they are String columns; for the
        ' DEDPERSTART and DEDPEREND calls only the null mapping above applies.
        Return value
    End Function

    Private Sub LoadData()
        ' Stays 0 when no insurance query runs (new mode without lCopy), so the copy loop below
        ' does nothing.
        Dim NoCopyInsurance As Integer
        Dim sql As String
        Dim dvCopy As DataView

        EnsureInsuranceColumns()

        ' New mode always resets LsPatientTabPage to 0. With lCopy it reads the insurance rows of
        ' IdPatient so they can be cloned; IDINSUR > 0 leaves out rows without an insurer.
        If FormMode = C_NEW Then
            Text = "Edit New Patient Data"
            LsPatientTabPage = 0
            If lCopy Then
                sql = " select * from INSURDETAILS where idpatient = " + IdPatient.ToString + " and IDINSUR > 0"
                dvCopy = DM.GetData(sql)
                NoCopyInsurance = dvCopy.Count
            End If
        Else
            Text = "Edit Patient Data"
            ' The IsDev caption shows the patient id. Only under IsDev does edit mode keep the
            ' previous LsPatientTabPage, which is applied to TabControl1 further down.
            If IsDev Then
                Text += " " + IdPatient.ToString
            End If
            sql = " select * from INSURDETAILS where idpatient = " + IdPatient.ToString + " and IDINSUR > 0 "
            dvCopy = DM.GetData(sql)
            NoCopyInsurance = dvCopy.Count
            If Not IsDev Then
                LsPatientTabPage = 0
            End If
        End If

        ' rwPatient1 may already be set before LoadData runs and is fetched only when Nothing. If
        ' it is still Nothing, IsNeedClose is set and the method returns before any control is
        ' filled.
        If rwPatient1 Is Nothing Then
            rwPatient1 = DM.Patient.GetRowById1(IdPatient)
            If rwPatient1 Is Nothing Then
                MsgBox("Data is deleted", MsgBoxStyle.Exclamation, C_ZENTEVEL)
                IsNeedClose = True
                Exit Sub
            End If
        End If
        ' rwPatient2 is fetched the same way when Nothing, but without the deleted-record check.
        If rwPatient2 Is Nothing Then
            rwPatient2 = DM.Patient.GetRowById2(IdPatient)
        End If

        GetPatData()
        ' The closed-claims table is rebuilt on every load with String columns. LoadClosedClaims
        ' fills it only outside copy mode, so a copy starts with an empty table.
        tbClosedClaims = Nothing
        tbClosedClaims = New DataTable("CLOSEDCLAIMS")
        tbClosedClaims.Columns.Add("ID")
        tbClosedClaims.Columns.Add("IDCLAIMS")
        tbClosedClaims.Columns.Add("_ISFIRSTROW")
        tbClosedClaims.Columns.Add("_ISLASTROW")
        tbClosedClaims.Columns.Add("_DATETO")
        tbClosedClaims.Columns.Add("_DATEFROM")
        tbClosedClaims.Columns.Add("_DIAG")
        tbClosedClaims.Columns.Add("_PROC")
        tbClosedClaims.Columns.Add("_UNITS")
        tbClosedClaims.Columns.Add("_TOTAL")
        tbClosedClaims.Columns.Add("ISUB04")
        If Not lCopy Then LoadClosedClaims()

        ' Columns without an underscore mirror INSURDETAILS fields; FIRSTNAME is filled from the
        ' source field FIRSTNAM. Among the underscore columns, only _LABEL (from INSTYPE) and
        ' _ACTIVE (from ISACTIVE) are filled here; the others stay empty in this method.
        tbInsurance = New DataTable("INSURANCE")
        tbInsurance.Columns.Add("ID")
        tbInsurance.Columns.Add("_LABEL")
        tbInsurance.Columns.Add("_INSURANCE")
        tbInsurance.Columns.Add("_NAME")
        tbInsurance.Columns.Add("_COPAY")
        tbInsurance.Columns.Add("_ACTIVE")
        tbInsurance.Columns.Add("IDINSUR")
        tbInsurance.Columns.Add("IDNO")
        tbInsurance.Columns.Add("GROUPNO")
        tbInsurance.Columns.Add("EMPLOYER")
        tbInsurance.Columns.Add("STDATE")
        tbInsurance.Columns.Add("EXPDATE")
        tbInsurance.Columns.Add("COPAYIND")
        tbInsurance.Columns.Add("COPAYDOL")
        tbInsurance.Columns.Add("COPAYPER")
        tbInsurance.Columns.Add("ASSAME")
        tbInsurance.Columns.Add("LASTNAME")
        tbInsurance.Columns.Add("FIRSTNAME")
        tbInsurance.Columns.Add("ADDRESS")
        tbInsurance.Columns.Add("CITY")
        tbInsurance.Columns.Add("IDSTATE")
        tbInsurance.Columns.Add("ZIPCODE")
        tbInsurance.Columns.Add("ZIPEXT")
        tbInsurance.Columns.Add("IDPATINS")
        tbInsurance.Columns.Add("ISSIGN")
        tbInsurance.Columns.Add("SEX")
        tbInsurance.Columns.Add("DOB")
        tbInsurance.Columns.Add("INSCODE")
        tbInsurance.Columns.Add("CARIERCODE")
        tbInsurance.Columns.Add("INSPLANNAM")
        tbInsurance.Columns.Add("IDRSNCODE")
        tbInsurance.Columns.Add("ISMCCROSSOVER")
        tbInsurance.Columns.Add("DEDUCTIBLE")
        tbInsurance.Columns.Add("DEDPERSTART")
        tbInsurance.Columns.Add("DEDPEREND")
        tbInsurance.Columns.Add("_DEDRESET")
        tbInsurance.Columns.Add("_OLDDEDPERSTART")
        tbInsurance.Columns.Add("_OLDDEDPEREND")
        tbInsurance.Columns.Add("_OLDDEDUCTIBLE")
        tbInsurance.Columns.Add("WCCLAIMNO")
        tbInsurance.Columns.Add("WCEMPLOYER")
        tbInsurance.Columns.Add("WCADJUSTER")
        tbInsurance.Columns.Add("WCDATEINJURY")
        tbInsurance.Columns.Add("WCSTATE")

        ' A missing or null NOINSUR leaves the No option unchecked. Both insurance radio buttons
        ' are set again further down according to the mode.
        If SafeBool(rwPatient2, "NOINSUR") Then
            RbInsuranceNo.Checked = True
        Else
            RbInsuranceNo.Checked = False
        End If

        ' Runs in edit mode or copy mode. Row i is read from dvCopy.Table.Rows, the underlying
        ' table order, while the count comes from dvCopy.Count.
        If (FormMode = C_EDIT Or lCopy) AndAlso dvCopy IsNot Nothing Then
            For i As Integer = 0 To NoCopyInsurance - 1
                Dim rwNew As DataRow = tbInsurance.NewRow
                Dim rwCopy As DataRow = dvCopy.Table.Rows(i)
                ' In copy mode each cloned row takes its ID from PK.GetNewId instead of keeping
                ' the source row's ID; edit mode keeps the stored ID.
                If lCopy Then
                    rwNew.Item("ID") = PK.GetNewId
                Else
                    rwNew.Item("ID") = rwCopy.Item("ID")
                End If
                rwNew.Item("_LABEL") = rwCopy.Item("INSTYPE")
                ' ISACTIVE becomes the text "YES" or "NO", and null or missing counts as "NO". The
                ' view sort "_ACTIVE DESC" later puts "YES" rows first.
                If SafeBool(rwCopy, "ISACTIVE") = True Then
                    rwNew.Item("_ACTIVE") = "YES"
                Else
                    rwNew.Item("_ACTIVE") = "NO"
                End If
                rwNew.Item("IDINSUR") = rwCopy.Item("IDINSUR")
                rwNew.Item("IDNO") = rwCopy.Item("IDNO")
                rwNew.Item("GROUPNO") = rwCopy.Item("GROUPNO")
                rwNew.Item("EMPLOYER") = rwCopy.Item("EMPLOYER")
                rwNew.Item("STDATE") = rwCopy.Item("STDATE")
                rwNew.Item("EXPDATE") = rwCopy.Item("EXPDATE")
                rwNew.Item("COPAYIND") = rwCopy.Item("COPAYIND")
                rwNew.Item("COPAYDOL") = rwCopy.Item("COPAYDOL")
                rwNew.Item("COPAYPER") = rwCopy.Item("COPAYPER")
                rwNew.Item("ASSAME") = rwCopy.Item("ASSAME")
                rwNew.Item("LASTNAME") = rwCopy.Item("LASTNAME")
                rwNew.Item("FIRSTNAME") = rwCopy.Item("FIRSTNAM")
                rwNew.Item("ADDRESS") = rwCopy.Item("ADDRESS")
                rwNew.Item("CITY") = rwCopy.Item("CITY")
                rwNew.Item("IDSTATE") = rwCopy.Item("IDSTATE")
                rwNew.Item("ZIPCODE") = rwCopy.Item("ZIPCODE")
                rwNew.Item("ZIPEXT") = rwCopy.Item("ZIPEXT")
                rwNew.Item("IDPATINS") = rwCopy.Item("IDPATINS")
                rwNew.Item("ISSIGN") = rwCopy.Item("ISSIGN")
                rwNew.Item("DOB") = rwCopy.Item("DOB")
                rwNew.Item("SEX") = rwCopy.Item("SEX")
                rwNew.Item("CARIERCODE") = rwCopy.Item("CARIERCODE")
                rwNew.Item("INSPLANNAM") = rwCopy.Item("INSPLANNAM")
                rwNew.Item("IDRSNCODE") = rwCopy.Item("IDRSNCODE")
                rwNew.Item("ISMCCROSSOVER") = rwCopy.Item("ISMCCROSSOVER")
                rwNew.Item("DEDUCTIBLE") = rwCopy.Item("DEDUCTIBLE")
                ' Deductible period dates go through DataValueForColumn so a Nothing source value
                ' is stored as DBNull.Value.
                rwNew.Item("DEDPERSTART") = DataValueForColumn(rwNew, "DEDPERSTART", rwCopy.Item("DEDPERSTART"))
                rwNew.Item("DEDPEREND") = DataValueForColumn(rwNew, "DEDPEREND", rwCopy.Item("DEDPEREND"))
                ' Each workers' compensation field tolerates a source table without that column.
                ' OrElse skips reading Item when Contains is False. Null or missing text fields
                ' become "", while a missing injury date stays DBNull.
                If Not rwCopy.Table.Columns.Contains("WCCLAIMNO") OrElse IsDBNull(rwCopy.Item("WCCLAIMNO")) Then
                    rwNew.Item("WCCLAIMNO") = ""
                Else
                    rwNew.Item("WCCLAIMNO") = rwCopy.Item("WCCLAIMNO")
                End If
                If Not rwCopy.Table.Columns.Contains("WCEMPLOYER") OrElse IsDBNull(rwCopy.Item("WCEMPLOYER")) Then
                    rwNew.Item("WCEMPLOYER") = ""
                Else
                    rwNew.Item("WCEMPLOYER") = rwCopy.Item("WCEMPLOYER")
                End If
                If Not rwCopy.Table.Columns.Contains("WCADJUSTER") OrElse IsDBNull(rwCopy.Item("WCADJUSTER")) Then
                    rwNew.Item("WCADJUSTER") = ""
                Else
                    rwNew.Item("WCADJUSTER") = rwCopy.Item("WCADJUSTER")
                End If
                If Not rwCopy.Table.Columns.Contains("WCDATEINJURY") OrElse IsDBNull(rwCopy.Item("WCDATEINJURY")) Then
                    rwNew.Item("WCDATEINJURY") = DBNull.Value
                Else
                    rwNew.Item("WCDATEINJURY") = rwCopy.Item("WCDATEINJURY")
                End If
                If Not rwCopy.Table.Columns.Contains("WCSTATE") OrElse IsDBNull(rwCopy.Item("WCSTATE")) Then
                    rwNew.Item("WCSTATE") = ""
                Else
                    rwNew.Item("WCSTATE") = rwCopy.Item("WCSTATE")
                End If
                ' INSCODE comes from an exact, case-sensitive match on the trimmed label. Any
                ' other label, such as "primary" or an empty string, maps to INDEPENDENT.
                Select Case CStr(rwNew.Item("_LABEL")).Trim()
                    Case "Primary"
                        rwNew.Item("INSCODE") = PRIMARY
                    Case "Secondary"
                        rwNew.Item("INSCODE") = SECONDARY
                    Case "Tertiary"
                        rwNew.Item("INSCODE") = TERTIARY
                    Case Else
                        rwNew.Item("INSCODE") = INDEPENDENT
                End Select

                ' UpdateVisibleInsuranceColumns receives True only for the row labelled exactly
                ' "Primary", and False for every other row.
                If (rwNew.Item("_LABEL").ToString.Trim.Equals("Primary")) Then
                    UpdateVisibleInsuranceColumns(rwNew, True)
                Else
                    UpdateVisibleInsuranceColumns(rwNew, False)
                End If

                tbInsurance.Rows.Add(rwNew)
            Next

        End If
        Dim dv As New DataView(tbInsurance)

        ' Rows sort by the "YES"/"NO" text descending and then by INSCODE. Because INSCODE is a
        ' String column, that second key compares text rather than numbers.
        dv = New DataView(tbInsurance)
        dv.Sort = "_ACTIVE DESC,INSCODE"
        GrInsurance.DataSource = dv
        GrInsurance.ResizeColumns()
        ApplyInsuranceGridColumnLayout()
        ' Selects the first row of the sorted view, so an active row is selected whenever one
        ' exists.
        GrInsurance.SelectRow(0)

        ' Outside copy mode, documents and defaults load for IdPatient. In new copy mode, the
        ' location, last-seen, current-illness and recall dates are reset to the same literal used
        ' as the DOB default, and the casualty number is cleared. Defaults then come from
        ' IdOriginalPatient.
        If Not lCopy Then
            ReLoadDocs()
            LoadPatientDefaults(IdPatient)
        Else
            If lCopy AndAlso FormMode = C_NEW Then
                TxLocDate.Value = #12/30/1899#
                TxLastseen.Value = #12/30/1899#
                TxCurIllness.Value = #12/30/1899#
                TxRecall.Value = #12/30/1899#
                TxCasualityNumber.Text = ""

                LoadPatientDefaults(IdOriginalPatient)
            End If
        End If

        ' Item order matters: index 0 is F, 1 is M and 2 is blank, matching the SelectedIndex
        ' values chosen from SEX below.
        CmSex.Items.Clear()
        CmSex.Items.Add("F")
        CmSex.Items.Add("M")
        CmSex.Items.Add(" ")

        FillTxText(TxLastName, rwStr(rwPatient1, "LASTNAME"))
        FillTxText(TxMiddleName, rwStr(rwPatient1, "MIDDLENAME"))
        FillTxText(TxFirstName, rwStr(rwPatient1, "FIRSTNAME"))
        FillTxText(TxSuffix, rwStr(rwPatient1, "SUFFIXNAME"))

        ' In new mode without SI.IsPAN2, the value from PK.GetNewId("PAN_KEY") is stored in NewPan
        ' and lNewPan is set True before the value is checked. A value of 0 or less shows an error
        ' and closes the form instead of filling TxPan. With IsPAN2 set, TxPan is left blank.
        lNewPan = False
        If FormMode = C_NEW Then
            If SI.IsPAN2 Then
                TxPan.Text = ""
            Else
                Dim newPanId = PK.GetNewId("PAN_KEY")
                NewPan = newPanId
                lNewPan = True
                If newPanId > 0 Then
                    FillTxText(TxPan, newPanId.ToString)
                Else
                    MsgBox("Error, generate new PAN", CStl(MsgBoxStyle.Exclamation), "Add New Patient")
                    Me.Close()
                End If
            End If
        Else
            FillTxText(TxPan, rwStr(rwPatient1, "PAN"))
        End If

        TxPhone1.Value = rwStr(rwPatient2, "HOMEPHONE")
        TxPhone2.Value = rwStr(rwPatient2, "WORKPHONE")
        ' A new record takes the current time. An existing one uses its stored DATE, or Now when
        ' DATE is null or missing.
        If FormMode = C_NEW Then
            TxDate.Value = Now
        Else
            TxDate.Value = SafeDate(rwPatient2, "DATE", Now)
        End If
        FillTxText(TxAddress1, rwStr(rwPatient2, "ADDRESS1"))
        FillTxText(TxAddress2, rwStr(rwPatient2, "ADDRESS2"))
        FillTxText(TxCity, rwStr(rwPatient2, "CITY"))
        FillTxText(TxCountry, rwStr(rwPatient2, "COUNTRY"))
        CmState.Value = rwInt(rwPatient2, "IDSTATE")
        TxZipCode.Text = rwStr(rwPatient2, "ZIPCODE").Trim
        TxZipCode.TextExt = rwStr(rwPatient2, "ZIPEXT").Trim
        TxZipCode.RefreshBackColor()
        FillTxText(TxContact, rwStr(rwPatient2, "CONTACT"))
        FillTxText(TxConRel, rwStr(rwPatient2, "CONREL"))
        TxConPhone.Value = rwStr(rwPatient2, "CONPHONE")
        TxSSN.Value = rwStr(rwPatient2, "SSN")
        TxDOB.Value = SafeDate(rwPatient2, "DOB", #12/30/1899#)

        ' In new copy mode the insurance choice follows the source NOINSUR. A plain new record
        ' defaults to Yes and gives btAddIns TabIndex 13. Either new case focuses and enables Add
        ' and disables Edit and Delete.
        If FormMode = C_NEW Then
            If lCopy Then
                RbInsuranceYes.Checked = Not SafeBool(rwPatient2, "NOINSUR")
                RbInsuranceNo.Checked = Not RbInsuranceYes.Checked
            Else
                RbInsuranceYes.Checked = True
                RbInsuranceNo.Checked = False
                btAddIns.TabIndex = 13
            End If
            btAddIns.Select()
            btAddIns.Enabled = True
            BtEdit.Enabled = False
            BtDelete.Enabled = False
        Else
            ' The pay group is read only in edit mode; new records leave CmPatientPayGroups unset
            ' here.
            CmPatientPayGroups.Value = rwInt(rwPatient2, "IDPAYGROUP")
            If SafeBool(rwPatient2, "NOINSUR") Then
                RbInsuranceYes.Checked = False
                RbInsuranceNo.Checked = True
            Else
                RbInsuranceYes.Checked = True
                RbInsuranceNo.Checked = False
            End If
        End If

        ' New records default to signature on and retire off. Existing ones read ISSIGN and
        ' ISRETIRE, where null means unchecked.
        If FormMode = C_NEW Then
            ChSignature.Checked = True
            ChRetire.Checked = False
        Else
            ChSignature.Checked = SafeBool(rwPatient2, "ISSIGN")
            ChRetire.Checked = SafeBool(rwPatient2, "ISRETIRE")
        End If


        ' Only the exact values "F" and "M" select an entry. Anything else, including lowercase or
        ' empty, selects the blank item at index 2.
        Select Case rwStr(rwPatient2, "SEX")
            Case "F"
                CmSex.SelectedIndex = 0
            Case "M"
                CmSex.SelectedIndex = 1
            Case Else
                CmSex.SelectedIndex = 2
        End Select

        CmMarital.Value = rwInt(rwPatient2, "IDMARITAL")
        CmEmpStatus.Value = rwInt(rwPatient2, "IDEMPLSTAT")
        ' In new mode a provider is preselected only when CmProvider.IsOneProvider holds;
        ' otherwise the box keeps whatever it had.
        If FormMode = C_NEW Then
            If CmProvider.IsOneProvider Then
                CmProvider.Value = CmProvider.IdOneProvider
            End If
        Else
            CmProvider.Value = rwInt(rwPatient2, "IDPHYSPROV")
        End If

        CmProvRef.Value = rwInt(rwPatient2, "IDPHYSREF")

        CmPatGroup.Value = rwInt(rwPatient2, "IDPATGROUP")

        ' New records default to No for the guarantor option. Existing ones set both radio buttons
        ' from ISGRN, so exactly one is checked.
        If FormMode = C_NEW Then
            RbGrYes.Checked = False
            RbGrNo.Checked = True
        Else
            RbGrYes.Checked = SafeBool(rwPatient2, "ISGRN")
            RbGrNo.Checked = Not SafeBool(rwPatient2, "ISGRN")
        End If

        FillTxText(TxGrLastName, rwStr(rwPatient2, "GRLASTNAME"))
        FillTxText(TxGrFirstName, rwStr(rwPatient2, "GRFIRSTNAM"))
        FillTxText(TxGrMidName, rwStr(rwPatient2, "GRMIDNAME"))
        FillTxText(TxGrAddress1, rwStr(rwPatient2, "GRADDRESS1"))
        FillTxText(TxGrAddress2, rwStr(rwPatient2, "GRADDRESS2"))
        TxGrZipCode.Text = rwStr(rwPatient2, "GRZIPCODE").Trim
        TxGrZipCode.TextExt = rwStr(rwPatient2, "GRZIPEXT").Trim
        FillTxText(TxGrCity, rwStr(rwPatient2, "GRCITY"))
        FillTxText(TxGrCountry, rwStr(rwPatient2, "GRCOUNTRY"))
        CmbGrState.Value = rwInt(rwPatient2, "GRIDSTATE")
        FillTxText(TxEmergencyContact, rwStr(rwPatient2, "EMERGENCYCONTACT"))
        TxEmergencyPhone.Value = rwStr(rwPatient2, "EMERGENCYPHONE")

        ' PATRECNUM, WEIGHT and HEIGHT are read directly rather than through rwStr/SafeDate, so
        ' these columns must exist in the rows. Null weight or height shows as 0.
        FillTxText(TxMedicalRecordNo, rwPatient1.Item("PATRECNUM"))
        TxWeight.Value = If(IsDBNull(rwPatient2("WEIGHT")), 0D, CDec(rwPatient2("WEIGHT")))
        TxHeight.Value = If(IsDBNull(rwPatient2("HEIGHT")), 0D, CDec(rwPatient2("HEIGHT")))

        ' The note limit is raised before the stored notes are assigned to TxNote.
        TxNote.MaxLength = 99999999
        TxNote.Text = DM.GetPatientNotes(IdPatient)

        ' When the ENPATIENT right returned by SC.GetRight reports CanEdit False, both save
        ' buttons are disabled; the form still loads for viewing.
        If SC.GetRight("ENPATIENT").CanEdit = False Then
            BtSave.Enabled = False
            BtSaveAdd.Enabled = False
        End If

        ' CalcSummary runs only when the stored tab index is within range and the form is not a
        ' copy. The tab itself is selected only under IsDev.
        If LsPatientTabPage < TabControl1.TabCount Then
            If IsDev Then
                TabControl1.SelectedIndex = LsPatientTabPage
            End If
            If Not lCopy Then CalcSummary()
        End If

        If IsDev Then
            TabPage3.Text = "&Files #" + TxNote.Text.Length.ToString()
        End If

        ' A copy has no schedule, cancellation count or transportation list of its own, so these
        ' steps run only outside copy mode.
        If Not lCopy Then
            GridInit_PatSchedule()
        End If
        If Not lCopy Then
            TxNumberCancellation.Value = GetNoCancelledVisits()
        End If

        ' GridInit_Transportation always returns True, so LoadTransportation always follows it
        ' here.
        If Not lCopy Then
            'init grid transportation in patient edit form
            If GridInit_Transportation() = True Then
                LoadTransportation()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the patient's schedpat rows dated today or later, joined to the provider and the
    ''' patient's first name. IS_CANCELLED is computed in SQL as 1 for a past date with VISITED = 0.
    ''' The table is named "schedpat" and bound to the grid before UpdatePatScheduleData adds the
    ''' display columns.
    ''' </summary>
    Private Sub LoadPatScheduleData()
        dvPatSchedule = DM.GetData("SELECT S.ID _SELECT, DATE, SCHEDFR, SCHEDTO, VISITED, IDPAT, P.ID PROVIDER_ID, P.FIRSTNAME PROV_FIRSTNAME, P.LASTNAME PROV_LASTNAME, P.CODE, S.NOTES, case when date < curdate() and VISITED = 0 then 1 else 0 end as IS_CANCELLED, PAT.FIRSTNAME FROM schedpat S INNER JOIN phys P ON S.IDPROV = P.ID INNER JOIN PATIENT1 PAT ON PAT.ID = S.IDPAT WHERE IDPAT = " & IdPatient & " and date >= curdate()")
        dvPatSchedule.Table.TableName = "schedpat"
        GridPatSchedules.DataSource = dvPatSchedule
        GridPatSchedules.ResizeColumns()
        GridPatSchedules.SelectRow(0)
        UpdatePatScheduleData()
    End Sub

    Private Sub UpdatePatScheduleData()
        ' Adds four String display columns to the bound table; only SCHEDULE_FROM, SCHEDULE_TO and
        ' PROVIDER_NAME are filled in the loop below.
        dvPatSchedule.Table.Columns.Add("SCHEDULE_FROM", GetType(String))
        dvPatSchedule.Table.Columns.Add("SCHEDULE_TO", GetType(String))
        dvPatSchedule.Table.Columns.Add("PROVIDER_NAME", GetType(String))
        dvPatSchedule.Table.Columns.Add("IS_CANCELLED_TXT", GetType(String))
        If dvPatSchedule IsNot Nothing AndAlso dvPatSchedule.Count > 0 Then
            For Each row As DataRow In dvPatSchedule.Table.Rows
                Dim timeFrom As Integer = CInt(row.Item("SCHEDFR"))
                Dim timeTo As Integer = CInt(row.Item("SCHEDTO"))
                Dim isCancelled As Integer = CInt(row.Item("IS_CANCELLED"))

                ' The integer SCHEDFR and SCHEDTO values are turned into display text by
                ' GetLongTimeFromMinutes.
                Dim schedule_from As String = GetLongTimeFromMinutes(timeFrom)
                Dim schedule_to As String = GetLongTimeFromMinutes(timeTo)
                row("SCHEDULE_FROM") = schedule_from
                row("SCHEDULE_TO") = schedule_to
                Dim firstName As String = CStr(row.Item("PROV_FIRSTNAME"))
                Dim providerName As String = GetFullName(CStr(row.Item("PROV_LASTNAME")), firstName)

                ' The marker is appended with no leading space, giving a name followed directly by
                ' "** Cancelled ** " and the patient's first name from the joined PATIENT1 row.
                If isCancelled = 1 Then
                    providerName = providerName + "** Cancelled ** " + CStr(row.Item("FIRSTNAME"))
                End If

                row("PROVIDER_NAME") = providerName
            Next
        End If
    End Sub

    ''' <summary>
    ''' Counts schedule rows before today that were never visited, the same rule the IS_CANCELLED
    ''' column uses. The count is shown in TxNumberCancellation.
    ''' </summary>
    Private Function GetNoCancelledVisits() As Integer
        Dim sql As String = "SELECT count(*) FROM schedpat WHERE IDPAT = " & IdPatient & " and date < curdate() and VISITED = 0"
        Return DM.GetDataCount(sql)
    End Function

    ''' <summary>
    ''' Makes the schedule grid read-only with no caption and turns on its select and shift-select
    ''' modes.
    ''' </summary>
    Private Function GridInit_PatSchedule() As Boolean
        GridPatSchedules.TabIndex = 1
        GridPatSchedules.ReadOnly = True
        GridPatSchedules.CaptionVisible = False
        GridPatSchedules.IsUseShiftSelectMode = True
        GridPatSchedules.IsUseSelectMode = True

    End Function

    ''' <summary>
    ''' Defines the ID column and the four text columns that LoadTransportation's query returns,
    ''' with fixed widths for the address and city columns.
    ''' </summary>
    Private Function GridInit_Transportation() As Boolean
        GridTransportation.AddColumnId("ID")
        GridTransportation.AddColumnText("NAME", "Description")
        GridTransportation.AddColumnText("ADDRESS1", "Address 1", 150)
        GridTransportation.AddColumnText("ADDRESS2", "Address 2", 100)
        GridTransportation.AddColumnText("City", "City", 70)

        Return True
    End Function

    ''' <summary>
    ''' Does nothing for an IdPatient of 0 or less. Otherwise it loads trimmed addresses owned by
    ''' the patient or marked ISSHARED, and leaves the grid unchanged if the query returns Nothing.
    ''' </summary>
    Private Sub LoadTransportation()
        If IdPatient <= 0 Then
            Exit Sub
        End If

        Dim dt As DataView = DM.GetData("SELECT ID,TRIM(NAME) AS NAME, TRIM(ADDRESS1) AS ADDRESS1, " & _
                                                      "TRIM(ADDRESS2) AS ADDRESS2, TRIM(CITY) AS CITY FROM AMBTRANSADDR WHERE (IDPATIENT = " & IdPatient & " or ISSHARED)")
        If dt IsNot Nothing Then
            GridTransportation.DataSource = dt
        End If
    End Sub

    Private Sub AddItem_Transportation()
        ' Passes 0 as the first argument to the address editor. The Using block disposes the
        ' dialog even when Exit Sub leaves early, and the grid reloads only after OK.
        Using fr As New FrAmbAddressEdit(0, IdPatient)
            If (fr.ShowDialog() <> Windows.Forms.DialogResult.OK) Then Exit Sub
        End Using
        ReLoadTransportation()
    End Sub

    Private Sub EditItem_Transportation()
        ' Opens the same editor for the grid's selected ID and reloads the list only when the
        ' dialog returns OK.
        Using fr As New FrAmbAddressEdit(GridTransportation.GetSelectedId(), IdPatient)
            If (fr.ShowDialog() <> Windows.Forms.DialogResult.OK) Then Exit Sub
        End Using
        ReLoadTransportation()
    End Sub
End Class
