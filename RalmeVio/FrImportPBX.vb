' Copies data from two desktop database files into the application's own tables: a main file
' chosen in Tx1 and a common file chosen in Tx2. Run drives the import through fixed steps for
' facilities, providers, referral physicians, carriers, patients with their policies, modifiers,
' procedure codes and adjustment types, then optionally prior authorizations and claims. Each Save
' step reads a whole source table through GetDataTable, GetDataTableCommon or a query helper, then
' matches each row to a target row by trimmed code. It either updates that row or fills a new one.
' The two OleDb connections are created once and cached in fields, and the same ProgressBar1 and
' window caption are reused as progress display by every step.
Imports System.Data.OleDb
Public Class FrImportPBX

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Stores the chosen path in Tx1; that text becomes the data source of the main connection the
    ''' first time GetOldDbConnection runs.
    ''' </summary>
    Private Sub Bt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt1.Click
        Dim ofd As New OpenFileDialog()
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Tx1.Text = ofd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen path in Tx2, the data source of the common connection that supplies
    ''' carriers, procedure codes and ICD9 lookups.
    ''' </summary>
    Private Sub Bt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt2.Click
        Dim ofd As New OpenFileDialog()
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Tx2.Text = ofd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Checks that both files exist, locks the buttons, and then starts Run either on a worker
    ''' thread or directly on the UI thread.
    ''' </summary>
    Private Sub BtRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRun.Click

        ' File.Exists returns False for an empty or invalid path, so an untouched text box stops
        ' here with a message and nothing is disabled.
        If Not System.IO.File.Exists(Tx1.Text) Then
            MsgBox("please select MAIN database file")
            Exit Sub
        End If

        If Not System.IO.File.Exists(Tx2.Text) Then
            MsgBox("please select COMMON database file")
            Exit Sub
        End If

        ' Only BtClose is enabled again at the end of Run, so BtRun stays disabled and an import
        ' cannot be started twice from the same form.
        BtClose.Enabled = False
        BtRun.Enabled = False

        ' A Yes answer in dev mode gives the same threaded start as the normal path, and No calls
        ' Run directly on the UI thread.
        If Main.IsDev Then
            Dim iResponse As MsgBoxResult = MsgBox("Start in threaded mode?", MsgBoxStyle.YesNo)

            If iResponse = MsgBoxResult.Yes Then
                ' The thread's only work is Run, and Run at once marshals itself back to the
                ' form's thread, so this thread just waits for that call to end.
                Dim Th As New System.Threading.Thread(AddressOf Me.Run)
                Th.Start()
                Exit Sub
            End If

            ' When called here, InvokeRequired is False and the steps run inline inside the click
            ' handler.
            Run()

        Else
            Dim Th As New System.Threading.Thread(AddressOf Me.Run)
            Th.Start()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Performs every import step in dependency order and then removes PaynAdj rows that ended up
    ''' without a type.
    ''' </summary>
    Private Sub Run()
        ' On a worker thread, Invoke runs Run again synchronously on the thread that owns the form
        ' and returns after it finishes. All control and data access below therefore happens on
        ' the UI thread.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf Run))
            Exit Sub
        End If
        ' The order matters because later steps resolve codes saved by earlier ones. Providers
        ' look up FACILITY codes, and patients look up PHYS, INSUR and state codes. Procedure
        ' codes look up modifiers, prior authorizations look up patients, and claims use all of
        ' these plus adjustment type names.
        LbStatus.Text = "Adding Facilities ..." : SaveFacilities()
        LbStatus.Text = "Adding Providers ..." : SaveProviders()
        LbStatus.Text = "Adding Other Providers ..." : SaveOtherProviders()
        LbStatus.Text = "Adding Insurances ..." : SaveInsurances()
        LbStatus.Text = "Adding Patients Insurances ..." : SavePatients()
        LbStatus.Text = "Adding Modifiers ..." : SaveModifiers()
        LbStatus.Text = "Adding Procedure Codes ..." : SaveProcCodes()
        LbStatus.Text = "Adding Adjustment Types ..." : SaveAdjustmentTypes()

        ' With ChNoClaims ticked, only the reference data and patients are imported, and no prior
        ' authorization, claim, service line or payment rows are written.
        If Not ChNoClaims.Checked Then
            LbStatus.Text = "Adding Prior Authorization Numbers ..." : SavePriorAuth()
            LbStatus.Text = "Adding Claims && Procedures ..." : SaveClaims()
        End If

        ' This runs whether or not claims were imported and applies to the whole paynadj table,
        ' not just to rows written by this run.
        DM.Execute("delete from paynadj where PNBTYPE = 0 or PNBTYPE2 = 0")

        LbStatus.Text = "Process completed :)"
        BtClose.Enabled = True
    End Sub

    ''' <summary>
    ''' Formats a bare 10-digit number as a masked phone. Example: "5551234567" gives "(555)
    ''' 123-4567".
    ''' </summary>
    Private Function GetHomePhone(ByVal sValue As String) As String
        Dim sRet As String = "(   )                   "

        ' Any length other than 10 falls through to the blank mask, so a value such as
        ' "555-123-4567" (12 characters) is not converted and its digits are lost.
        If sValue.Length = 0 Then
            GetHomePhone = sRet : Exit Function
        ElseIf sValue.Length = 10 Then
            sRet = "(" & sValue.Substring(0, 3) & ") " & sValue.Substring(3, 3) & "-" & sValue.Substring(6)
            GetHomePhone = sRet : Exit Function
        End If

        GetHomePhone = sRet
    End Function

    ''' <summary>
    ''' Same conversion as GetHomePhone, with an extension placeholder appended to 10-digit numbers.
    ''' </summary>
    Private Function GetWorkPhone(ByVal sValue As String) As String
        Dim sRet As String = "(   )                   "

        If sValue.Length = 0 Then
            GetWorkPhone = sRet : Exit Function
        ElseIf sValue.Length = 10 Then
            ' Example: "5551234567" gives "(555) 123-4567 ext" followed by blank padding where the
            ' extension would go.
            sRet = "(" & sValue.Substring(0, 3) & ") " & sValue.Substring(3, 3) & "-" & sValue.Substring(6) & " ext      "
            GetWorkPhone = sRet : Exit Function
        End If

        GetWorkPhone = sRet
    End Function

    ''' <summary>
    ''' Upserts each LOCATION row of the main file into FACILITY, keyed by the trimmed ID copied to
    ''' CODE.
    ''' </summary>
    Private Sub SaveFacilities()
        Dim tbl As DataView = GetDataTable("LOCATION")
        Dim dr As DataRow, n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ' The IIf yields tbl.Count in every case, since a count is never negative. The loop
            ' sets Value to at most Count - 1, so the bar never shows completely full.
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                ' The existence test doubles single quotes so an ID containing an apostrophe still
                ' forms a valid SQL literal, and compares against UPPER(TRIM(CODE)) in the target
                ' table.
                If DM.GetDataCount("SELECT ID FROM FACILITY WHERE UPPER(TRIM(CODE)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'") > 0 Then
                    dr = DM.Facility.GetRowByCode(tbl(n)("ID").ToString.Trim)
                Else
                    dr = DM.Facility.GetNewRow()
                End If

                dr("CODE") = tbl(n)("ID").ToString.Trim
                dr("FACILITY") = tbl(n)("NAME").ToString.Trim
                ' NAME fills both FACILITY and PNAME, and ADDRESSTWO is stored in PADDRESS.
                dr("PNAME") = tbl(n)("NAME").ToString.Trim
                dr("ADDRESS") = tbl(n)("ADDRESSONE").ToString.Trim
                dr("PADDRESS") = tbl(n)("ADDRESSTWO").ToString.Trim
                dr("ZIP") = tbl(n)("ZIPCODE").ToString.Trim
                dr("CITY") = tbl(n)("CITY").ToString.Trim
                dr("IDSTATE") = DM.States.GetIdByCode(tbl(n)("STATE").ToString.Trim)

                ' Phone and fax go through GetHomePhone, so only 10-character values survive;
                ' anything else is stored as the blank mask.
                dr("PHONE") = GetHomePhone(tbl(n)("PHONE").ToString.Trim)
                dr("PFAX") = GetHomePhone(tbl(n)("FAX").ToString.Trim)

                dr("PTAXID") = tbl(n)("IDNumber").ToString.Trim
                dr("FACNPI") = tbl(n)("NPI").ToString.Trim
                DM.Facility.SaveRow(dr)
                ProgressBar1.Value = n
                ' The caption shows the first column of the current source row as a running
                ' indicator of which record is being processed.
                Me.Text = tbl(n).Item(0).ToString.Trim

            Next

            ' Resetting to 0 leaves the bar empty between steps, because the next step overwrites
            ' Minimum and Maximum anyway.
            ProgressBar1.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Upserts each PROVIDER row of the main file into PHYS with the PROVIDER flag set, keyed by ID
    ''' as CODE.
    ''' </summary>
    Private Sub SaveProviders()
        Dim tbl As DataView = GetDataTable("PROVIDER")
        Dim dr As DataRow, n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                If DM.GetDataCount("SELECT ID FROM PHYS WHERE UPPER(TRIM(CODE)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'") > 0 Then
                    dr = DM.Phys.GetRowByCode(tbl(n)("ID").ToString.Trim)
                Else
                    dr = DM.Phys.GetNewRow()
                End If

                dr("CODE") = tbl(n)("ID").ToString.Trim
                dr("FIRSTNAME") = tbl(n)("FIRSTNAME").ToString.Trim
                dr("MIDDLENAME") = tbl(n)("MIDDLE").ToString.Trim
                dr("LASTNAME") = tbl(n)("LASTNAME").ToString.Trim
                ' The length test uses the untrimmed PRACTICEID. The lookup needs SaveFacilities
                ' to have run first, since it resolves against FACILITY codes saved there.
                If tbl(n)("PRACTICEID").ToString.Length > 0 Then
                    dr("IDFACILITY") = DM.GetDataFieldInt("SELECT ID FROM FACILITY WHERE UPPER(TRIM(CODE)) = '" & Replace(tbl(n)("PRACTICEID").ToString.Trim.ToUpper, "'", "''") & "'")
                End If

                dr("TAXID") = tbl(n)("TAXID").ToString.Trim
                ' TAXISSSN is only ever set to True here. When TAXIDTYPE is "E", an existing row
                ' keeps whatever value it already had, and a new row keeps its initial value.
                If Not tbl(n)("TAXIDTYPE").ToString.Trim.ToUpper.Equals("E") Then
                    dr("TAXISSSN") = True
                End If

                dr("PROVUPIN") = tbl(n)("UPIN").ToString.Trim
                dr("LICENSE") = tbl(n)("licenseNumber").ToString.Trim
                ' The specialty code is matched case-insensitively against PHYSSPECIALTY; an empty
                ' code leaves IDPHYSSPEC untouched.
                If tbl(n)("SpecialtyCode").ToString.Trim.Length > 0 Then
                    dr("IDPHYSSPEC") = DM.GetDataFieldInt("select ID from PHYSSPECIALTY WHERE UPPER(TRIM(CODE)) = '" & tbl(n)("SpecialtyCode").ToString.Trim.ToUpper.Replace("'", "''") & "'")
                End If

                dr("PROVNPI") = tbl(n)("NPI").ToString.Trim
                dr("TAXONOMY") = tbl(n)("TAXONOMY").ToString.Trim

                ' PROVIDER is set but never cleared, which lets SaveOtherProviders add its own
                ' flag to the same PHYS row later.
                dr("PROVIDER") = True
                DM.Phys.SaveRow(dr)
                ProgressBar1.Value = n
            Next

            ProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Upserts REFERRAL rows into the same PHYS table as providers, marking them with PROVREF.
    ''' </summary>
    Private Sub SaveOtherProviders()
        Dim tbl As DataView = GetDataTable("REFERRAL")
        Dim dr As DataRow, n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                ' A referral whose ID equals a provider's code finds the PHYS row written by
                ' SaveProviders, so that row is updated and ends up with both the PROVIDER and
                ' PROVREF flags.
                If DM.GetDataCount("SELECT ID FROM PHYS WHERE UPPER(TRIM(CODE)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'") > 0 Then
                    dr = DM.Phys.GetRowByCode(tbl(n)("ID").ToString.Trim)
                Else
                    dr = DM.Phys.GetNewRow()
                End If

                dr("CODE") = tbl(n)("ID").ToString.Trim
                dr("FIRSTNAME") = tbl(n)("FIRSTNAME").ToString.Trim
                dr("MIDDLENAME") = tbl(n)("MIDDLE").ToString.Trim
                dr("LASTNAME") = tbl(n)("LASTNAME").ToString.Trim

                dr("ADDRESS1") = tbl(n)("ADDRESSONE").ToString.Trim
                dr("ADDRESS2") = tbl(n)("ADDRESSTWO").ToString.Trim
                dr("CITY") = tbl(n)("CITY").ToString.Trim
                dr("IDSTATE") = DM.States.GetIdByCode(tbl(n)("STATE").ToString.Trim)
                dr("ZIP") = tbl(n)("ZIPCODE").ToString.Trim

                ' The phone column here is TELEPHONE rather than PHONE, and both it and FAX go
                ' through the 10-character GetHomePhone conversion.
                dr("PHONE") = GetHomePhone(tbl(n)("TELEPHONE").ToString.Trim)
                dr("FAX") = GetHomePhone(tbl(n)("FAX").ToString.Trim)

                dr("PROVNPI") = tbl(n)("NPI").ToString.Trim
                dr("PROVREF") = True
                DM.Phys.SaveRow(dr)
                Me.Text = tbl(n).Item(0).ToString.Trim
                ProgressBar1.Value = n
            Next

            ProgressBar1.Value = 0

        End If
    End Sub

    ''' <summary>
    ''' Upserts carriers into INSUR, keyed by ID as CODE.
    ''' </summary>
    Private Sub SaveInsurances()
        ' Reads from the common file rather than the main one, through the second cached
        ' connection.
        Dim tbl As DataView = GetDataTableCommon("CARRIER")
        Dim dr As DataRow, n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                If DM.GetDataCount("SELECT ID FROM INSUR WHERE UPPER(TRIM(CODE)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'") > 0 Then
                    dr = DM.Insur.GetRowByCode(tbl(n)("ID").ToString.Trim)
                Else
                    dr = DM.Insur.GetNewRow()
                End If

                dr("CODE") = tbl(n)("ID").ToString.Trim
                dr("NAME") = tbl(n)("NAME").ToString.Trim
                dr("ADDRESS") = tbl(n)("ADDRESSONE").ToString.Trim
                dr("ADDRESS2") = tbl(n)("ADDRESSTWO").ToString.Trim
                dr("CITY") = tbl(n)("CITY").ToString.Trim
                dr("IDSTATE") = DM.States.GetIdByCode(tbl(n)("STATE").ToString.Trim)
                dr("ZIP") = tbl(n)("ZIPCODE").ToString.Trim
                dr("PHONE") = GetHomePhone(tbl(n)("PHONE").ToString.Trim)
                dr("FAX") = GetHomePhone(tbl(n)("FAX").ToString.Trim)

                dr("IDENTIF") = tbl(n)("EMCCODE").ToString.Trim
                ' CBool throws on a value it cannot convert, which would stop Run at this row. Any
                ' convertible non-zero or True value gives "Y".
                dr("ASSIGNMENT") = IIf(CBool(tbl(n)("ACCEPTASSIGNMENT")), "Y", "N")
                ' Example: EMCCODE "12345" gives BILLTYPE "Electronic", while an empty EMCCODE
                ' gives the space-padded "Paper" value.
                If tbl(n)("EMCCODE").ToString.Trim.Length > 0 Then
                    dr("BILLTYPE") = "Electronic"
                Else
                    dr("BILLTYPE") = "Paper     "
                End If

                DM.Insur.SaveRow(dr)
                Me.Text = tbl(n).Item(0).ToString.Trim
                ProgressBar1.Value = n
            Next

            ProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Upserts PROCEDURECODE rows from the common file into PROCCODE, giving every code a default
    ''' of one unit at one dollar.
    ''' </summary>
    Private Sub SaveProcCodes()
        Dim tbl As DataView = GetDataTableCommon("PROCEDURECODE")
        Dim dr As DataRow, n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                If DM.GetDataCount("SELECT ID FROM PROCCODE WHERE UPPER(TRIM(CODE)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'") > 0 Then
                    dr = DM.ProcCode.GetRowByCode(tbl(n)("ID").ToString.Trim)
                Else
                    dr = DM.ProcCode.GetNewRow()
                End If

                dr("CODE") = tbl(n)("ID").ToString.Trim
                dr("NAME") = tbl(n)("Description").ToString.Trim
                ' These defaults overwrite DOLLARS, ISDOLLARS and UNIT on existing rows too, so a
                ' re-import resets any fee edited in the target.
                dr("DOLLARS") = 1
                dr("ISDOLLARS") = True
                dr("UNIT") = 1
                ' Modifier codes resolve only if SaveModifiers has already saved them; Run calls
                ' that step just before this one.
                If tbl(n)("MODIFIERONE").ToString.Trim.Length > 0 Then
                    dr("IDMODIF") = DM.Modifier.GetIdByCode(tbl(n)("MODIFIERONE").ToString.Trim)
                End If
                If tbl(n)("MODIFIERTWO").ToString.Trim.Length > 0 Then
                    dr("IDMODIF2") = DM.Modifier.GetIdByCode(tbl(n)("MODIFIERTWO").ToString.Trim)
                End If

                DM.ProcCode.SaveRow(dr)
                ProgressBar1.Value = n
            Next

            ProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Collects every distinct modifier code used in the four modifier columns of the Transaction
    ''' table and inserts the codes not already known.
    ''' </summary>
    Private Sub SaveModifiers()
        Dim dr As DataRow, n As Integer
        Dim tbl As DataView

        ' Passes 1 to 4 map to MODIFIERONE through MODIFIERFOUR in GetModifiers. A code met in an
        ' earlier pass is found by GetIdByCode in later passes, so it is inserted once.
        Dim x As Integer = 1
        Do
            tbl = GetModifiers(x)
            If Not tbl Is Nothing Then
                For n = 0 To tbl.Count - 1
                    ' Blank codes are skipped, and a code is added only when GetIdByCode returns 0
                    ' or less. Existing modifiers are never updated, and this step does not move
                    ' the progress bar.
                    If tbl(n)(0).ToString.Trim.Length > 0 AndAlso DM.Modifier.GetIdByCode(tbl(n)(0).ToString.Trim) <= 0 Then
                        dr = DM.Modifier.GetNewRow()
                        dr("CODE") = tbl(n)(0).ToString.Trim
                        DM.Modifier.SaveRow(dr)
                        Me.Text = tbl(n)(0).ToString.Trim
                    End If
                Next
            End If


            x += 1
        Loop While x <= 4
    End Sub

    ''' <summary>
    ''' Adds each distinct description of Type 3 transactions as a PayType name, so that SaveClaims
    ''' can later resolve an adjustment's Description to IDPAYTYPE.
    ''' </summary>
    Private Sub SaveAdjustmentTypes()
        Dim tbl As DataView = GetAdjustmentTypes
        Dim dr As DataRow, n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                ' Matching is by name, and only names with no existing id are inserted. Existing
                ' pay types are left as they are.
                If tbl(n)(0).ToString.Trim.Length > 0 AndAlso DM.PayType.GetIdByName(tbl(n)(0).ToString.Trim) <= 0 Then
                    dr = DM.PayType.GetNewRow()
                    dr("NAME") = tbl(n)(0).ToString.Trim
                    DM.PayType.SaveRow(dr)
                    Me.Text = tbl(n)(0).ToString.Trim
                End If
                ProgressBar1.Value = n
            Next

            ProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Creates PriorAut rows from the distinct authorization combinations found on bills, linking
    ''' each one to the patient imported by SavePatients.
    ''' </summary>
    Private Sub SavePriorAuth()
        Dim tbl As DataView = GetPriorAuth()
        Dim dr As DataRow, n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                ' Column 0 is PRIORAUTH in the GetPriorAuth query. An authorization code that
                ' already has an id is skipped, so the first row for a code wins. Because the
                ' query sorts by CURRENTSERIES, that first row is the one with the lowest series
                ' value.
                If tbl(n)(0).ToString.Trim.Length > 0 AndAlso DM.PriorAut.GetIdByCode(tbl(n)(0).ToString.Trim) <= 0 Then
                    dr = DM.PriorAut.GetNewRow()
                    ' The patient is resolved by PAN, so SavePatients must have run first; Run
                    ' orders the steps that way.
                    dr("IDPATIENT") = DM.Patient.GetIdByPAN(tbl(n)("PATIENTID").ToString.Trim)
                    dr("CODE") = tbl(n)("PRIORAUTH").ToString.Trim
                    ' An empty TOTALSERIES stores "0" as the visit limit.
                    dr("MAXVISITS") = IIf(tbl(n)("TOTALSERIES").ToString.Trim.Length > 0, tbl(n)("TOTALSERIES").ToString.Trim, "0")
                    If tbl(n)("AUTHORIZEDUNTIL").ToString.Trim.Length > 0 Then
                        dr("MAXDATE") = CDate(tbl(n)("AUTHORIZEDUNTIL"))
                    End If

                    ' Example: CURRENTSERIES empty gives VISITED "0" and disabled; "3" gives
                    ' VISITED "3" and leaves ISDISABLED as the new row supplied it; "0" gives
                    ' VISITED "0" and disabled.
                    If tbl(n)("CURRENTSERIES").ToString.Trim.Length = 0 Then
                        dr("VISITED") = "0"
                        dr("ISDISABLED") = 1
                    Else
                        dr("VISITED") = tbl(n)("CURRENTSERIES").ToString.Trim
                        If CInt(tbl(n)("CURRENTSERIES")) = 0 Then
                            dr("ISDISABLED") = 1
                        End If
                    End If

                    DM.PriorAut.SaveRow(dr)

                    Me.Text = tbl(n)(0).ToString.Trim
                End If
                ProgressBar1.Value = n
            Next

            ProgressBar1.Value = 0

        End If

    End Sub

    'In RalmeVio claim date is the first day of service
    'In BravaZo claim date is record create date

    'FromDate = Service Date
    'CREATED = Record Date
    'DateLastSeen = Start Care

    'Region "PaynAdj.[TYPE]"
    '		1				Transactions
    '		2				Payments
    '		3				Adjustments
    '		4				Billing
    'End Region

    'Region "PaynAdj.SUBTYPE (Payments)"
    '		P				Primary Insurance
    '		S				Secondary Insurance
    '		G				Patient
    '		+				Patient Refunds
    'End Region

    Private Sub SaveClaims()
        ' Inserts claims, their service lines and their payment, adjustment and billed rows from
        ' the main file's BILLS and Transaction tables. It then runs the balance and flag updates
        ' for each new claim.
        Dim dr As DataRow
        Dim n As Integer
        Dim x As Integer = 0
        ' Bills that already have a claim with the same REFID are skipped by the filter below, so
        ' a repeated run adds only new bills and never updates claims already imported.
        Dim tbl As DataView = GetDataTable("BILLS")

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            ' OrderingProID and DateLastSeen may be missing from some source files. Checking the
            ' columns once prevents an exception when those fields are read per row.
            Dim haveOrderingProvider As Boolean = tbl.ToTable.Columns.Contains("OrderingProID")
            Dim haveDateLastSeen As Boolean = tbl.ToTable.Columns.Contains("DateLastSeen")

            For n = 0 To tbl.Count - 1
                ' A bill is imported only if its ChargeTotal is non-zero, its FromDate is on or
                ' after the date in TxDoSDate, and no claim has its ID as REFID. CDec and CDate
                ' throw on values they cannot convert.
                If CDec(tbl(n)("ChargeTotal")) <> 0 AndAlso CDate(tbl(n)("FromDate")) >= TxDoSDate.Value AndAlso DM.GetDataCount("SELECT 1 FROM CLAIMS WHERE UPPER(TRIM(REFID)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'") <= 0 Then

                    '1. Create new claim record if the claim not exists
                    dr = DM.Claims.GetNewRow()
                    ' REFID keeps the source bill ID, and the existence test above checks this
                    ' value on later runs.
                    dr("REFID") = tbl(n)("ID").ToString.Trim
                    dr("IDPATIENT") = DM.Patient.GetIdByPAN(tbl(n)("PatientID").ToString.Trim)
                    ' When the patient lookup by PAN yields 0, the bill is skipped before anything
                    ' is saved.
                    If CInt(dr("IDPATIENT")) = 0 Then Continue For

                    ' FILEDATE takes the bill's record creation date when present and otherwise
                    ' falls back to the first service date.
                    If tbl(n)("CREATED").ToString.Trim.Length > 0 Then
                        dr("FILEDATE") = CDate(tbl(n)("CREATED").ToString.Trim)

                    Else
                        dr("FILEDATE") = CDate(tbl(n)("FromDate"))

                    End If

                    dr("BOX19") = tbl(n)("REMARK").ToString.Trim

                    ' Providers are resolved by their code in PHYS, the same table used for both
                    ' imported providers and referral physicians.
                    dr("IDRENDPROV") = DM.Phys.GetIdByCode(tbl(n)("PROVIDERID").ToString.Trim)
                    dr("TOTALCHARG") = CDec(tbl(n)("ChargeTotal"))
                    ' BALANCE starts equal to the total charge and is recalculated by
                    ' UpdateClaimBalances after the payment rows are written.
                    dr("BALANCE") = CDec(tbl(n)("ChargeTotal"))
                    dr("DOS") = CDate(tbl(n)("FromDate"))

                    If tbl(n)("FIRSTSYMPTOM").ToString.Trim.Length > 0 Then
                        dr("LOCDATE") = CDate(tbl(n)("FIRSTSYMPTOM"))
                    End If

                    ' CBool throws on a value it cannot convert. Only a true EMPLOYRELATED sets
                    ' the condition; otherwise IDCLACON is left unset.
                    If CBool(tbl(n)("EMPLOYRELATED")) Then
                        dr("IDCLACON") = DM.Clacon.GetIdByName("Employment")
                    End If

                    ' Diagnosis IDs in the bill are internal IDs of the common file. GetICD9Code
                    ' turns each into its ICD9 code, which is then matched against the target's
                    ' diagnosis codes. The remaining claim fields up to the save are inside this
                    ' block.
                    If tbl(n)("DiagIDOne").ToString.Trim.Length > 0 Then
                        dr("IDDIAGNOS1") = DM.Diagnos.GetIdByCode(GetICD9Code(tbl(n)("DiagIDOne").ToString.Trim))
                        If tbl(n)("DiagIDTwo").ToString.Trim.Length > 0 Then
                            dr("IDDIAGNOS2") = DM.Diagnos.GetIdByCode(GetICD9Code(tbl(n)("DiagIDTwo").ToString.Trim))
                        End If
                        If tbl(n)("DiagIDThree").ToString.Trim.Length > 0 Then
                            dr("IDDIAGNOS3") = DM.Diagnos.GetIdByCode(GetICD9Code(tbl(n)("DiagIDThree").ToString.Trim))
                        End If
                        If tbl(n)("DiagIDFour").ToString.Trim.Length > 0 Then
                            dr("IDDIAGNOS4") = DM.Diagnos.GetIdByCode(GetICD9Code(tbl(n)("DiagIDFour").ToString.Trim))
                        End If

                        If tbl(n)("ReferralId").ToString.Trim.Length > 0 Then
                            dr("IDREFPROV") = DM.Phys.GetIdByCode(tbl(n)("ReferralId").ToString.Trim)
                        End If

                        If haveOrderingProvider AndAlso tbl(n)("OrderingProID").ToString.Trim.Length > 0 Then
                            dr("IDORDPROV") = DM.Phys.GetIdByCode(tbl(n)("OrderingProID").ToString.Trim)
                        End If

                        If tbl(n)("SuperProID").ToString.Trim.Length > 0 Then
                            dr("IDOTHRPROV") = DM.Phys.GetIdByCode(tbl(n)("SuperProID").ToString.Trim)
                        End If

                        If tbl(n)("HospitalStart").ToString.Trim.Length > 0 Then
                            dr("HOSPFROM") = CDate(tbl(n)("HospitalStart").ToString.Trim)
                        End If

                        If tbl(n)("HospitalEnd").ToString.Trim.Length > 0 Then
                            dr("HOSPTO") = CDate(tbl(n)("HospitalEnd").ToString.Trim)
                        End If

                        If haveDateLastSeen AndAlso tbl(n)("DateLastSeen").ToString.Trim.Length > 0 Then
                            dr("LASTSEEN") = CDate(tbl(n)("DateLastSeen").ToString.Trim)
                        End If

                        ' IDINSUR is found by going from the policy to its CarrierID in the main
                        ' file and then to the INSUR row with that code. IDINSURPRI is then the
                        ' patient's INSURDETAILS row that SavePatients wrote as Primary for that
                        ' carrier.
                        If tbl(n)("PRIPOLICYID").ToString.Trim.Length > 0 Then
                            dr("IDINSUR") = DM.Insur.GetIdByCode(GetCarrierIdByBillId(tbl(n)("PRIPOLICYID").ToString))
                            ' INSTYPE was written space-padded by SavePatients, and UPPER(TRIM())
                            ' lets it match 'PRIMARY' here.
                            dr("IDINSURPRI") = DM.GetDataFieldInt("SELECT ID FROM INSURDETAILS WHERE IDPATIENT = " & dr("IDPATIENT").ToString.Trim & " AND UPPER(TRIM(INSTYPE)) = 'PRIMARY' AND IDINSUR = " & dr("IDINSUR").ToString.Trim)
                        End If
                        If tbl(n)("SECPOLICYID").ToString.Trim.Length > 0 Then
                            ' The carrier filter uses the carrier of the secondary policy.
                            dr("IDINSURSEC") = DM.GetDataFieldInt("SELECT ID FROM INSURDETAILS WHERE IDPATIENT = " & dr("IDPATIENT").ToString.Trim & " AND UPPER(TRIM(INSTYPE)) = 'SECONDARY' AND IDINSUR = " & DM.Insur.GetIdByCode(GetCarrierIdByBillId(tbl(n)("SECPOLICYID").ToString)).ToString.Trim)
                        End If
                        ' LocationId is matched against the FACILITY codes written by
                        ' SaveFacilities.
                        dr("IDFACILITY") = DM.Facility.GetIdByCode(tbl(n)("LocationId").ToString.Trim)
                        If tbl(n)("PRIORAUTH").ToString.Trim.Length > 0 Then
                            dr("IDPRIORAUT") = DM.PriorAut.GetIdByCode(tbl(n)("PRIORAUTH").ToString.Trim)
                        End If

                        ' The value returned by SaveRow is used as the claim's ID for every child
                        ' row below, and a result of 0 or less skips the children.
                        x = DM.Claims.SaveRow(dr)

                        '2. Add claim procedures
                        If x > 0 Then
                            ' Type 1 transactions of the bill are its service lines; the other
                            ' types are read separately by GetPaynadjById.
                            Dim trans As DataView = GetServiceLinesById(tbl(n)("ID").ToString.Trim)

                            If Not trans Is Nothing AndAlso trans.Count > 0 Then
                                Dim y As Integer
                                For y = 0 To trans.Count - 1

                                    Dim dr1 As DataRow = DM.Transact.GetNewRow()

                                    dr1("IDPATIENT") = dr("IDPATIENT")
                                    dr1("IDCLAIMS") = x

                                    ' Each diagnosis pointer copies the claim's matching diagnosis
                                    ' id when the line's indicator is non-blank, and otherwise
                                    ' stores 0. Example: indicators "A" and blank give IDDIAGNOS
                                    ' equal to the claim's first diagnosis and IDDIAGNOS2 equal to
                                    ' 0.
                                    dr1("IDDIAGNOS") = IIf(trans(y)("DiagIndicatorOne").ToString.Trim.Length > 0, dr("IDDIAGNOS1"), 0).ToString
                                    dr1("IDDIAGNOS2") = IIf(trans(y)("DiagIndicatorTwo").ToString.Trim.Length > 0, dr("IDDIAGNOS2"), 0).ToString
                                    dr1("IDDIAGNOS3") = IIf(trans(y)("DiagIndicatorThree").ToString.Trim.Length > 0, dr("IDDIAGNOS3"), 0).ToString
                                    dr1("IDDIAGNOS4") = IIf(trans(y)("DiagIndicatorFour").ToString.Trim.Length > 0, dr("IDDIAGNOS4"), 0).ToString

                                    ' TransactionID is used untrimmed as the procedure code,
                                    ' unlike the other code lookups in this method.
                                    dr1("IDPROCCODE") = DM.ProcCode.GetIdByCode(trans(y)("TransactionID").ToString)
                                    dr1("IDSERVPL") = DM.ServPl.GetIdByCode(trans(y)("PlaceOfService").ToString.Trim)
                                    ' Both ends of the service range take the single transaction
                                    ' DATE, so every imported line covers exactly one day.
                                    dr1("SERVFROM") = CDate(trans(y)("DATE"))
                                    dr1("SERVTO") = CDate(trans(y)("DATE"))
                                    dr1("UNITSCHARG") = CDec(trans(y)("AMOUNT"))
                                    ' AMOUNT goes to UNITSCHARG and UNITS to UNITSDAYS; CInt
                                    ' rounds a fractional unit count to the nearest integer.
                                    dr1("UNITSDAYS") = CInt(trans(y)("UNITS"))

                                    ' Each of the four modifier slots is filled only when the
                                    ' source has a code, using the modifiers saved earlier by
                                    ' SaveModifiers.
                                    If trans(y)("ModifierOne").ToString.Trim.Length > 0 Then
                                        dr1("IDMODIF1") = DM.Modifier.GetIdByCode(trans(y)("ModifierOne").ToString.Trim)
                                    End If

                                    If trans(y)("ModifierTwo").ToString.Trim.Length > 0 Then
                                        dr1("IDMODIF2") = DM.Modifier.GetIdByCode(trans(y)("ModifierTwo").ToString.Trim)
                                    End If

                                    If trans(y)("ModifierThree").ToString.Trim.Length > 0 Then
                                        dr1("IDMODIF3") = DM.Modifier.GetIdByCode(trans(y)("ModifierThree").ToString.Trim)
                                    End If

                                    If trans(y)("ModifierFour").ToString.Trim.Length > 0 Then
                                        dr1("IDMODIF4") = DM.Modifier.GetIdByCode(trans(y)("ModifierFour").ToString.Trim)
                                    End If

                                    If CBool(trans(y)("Emergency")) Then
                                        dr1("EMG") = "Y"
                                    End If

                                    DM.Transact.SaveRow(dr1)
                                Next

                                '3. Add payments, adjustments and billed fee transactions
                                Dim paynAdjs As DataView = GetPaynadjById(tbl(n)("ID").ToString.Trim)

                                ' Payments and adjustments are read only inside the service line
                                ' block, so a bill without any Type 1 transaction gets a claim but
                                ' no PaynAdj rows.
                                If Not paynAdjs Is Nothing AndAlso paynAdjs.Count > 0 Then
                                    For y = 0 To paynAdjs.Count - 1

                                        Dim dr1 As DataRow = DM.PaynAdj.GetNewRow()

                                        dr1("IDPATIENT") = dr("IDPATIENT")
                                        dr1("IDCLAIMS") = x

                                        ' The amount is stored as a positive value, and the
                                        ' payment type and subtype fields carry its meaning. Only
                                        ' the adjustment refund case below makes it negative
                                        ' again.
                                        dr1("AMOUNT") = Math.Abs(CDec(paynAdjs(y)("AMOUNT")))
                                        dr1("PNBDATE") = CDate(paynAdjs(y)("EntryDate"))
                                        ' The type codes are the ones listed in the region comment
                                        ' above. Type 1 never reaches this loop because
                                        ' GetPaynadjById excludes it.
                                        Dim iType As Integer = CInt(paynAdjs(y)("TYPE"))

                                        'Region "PaynAdj.[TYPE]"
                                        '		1				Transactions
                                        '		2				Payments
                                        '		3				Adjustments
                                        '		4				Billing
                                        'End Region

                                        Select Case iType
                                            ' A payment with a subtype other than P, S or G sets
                                            ' no PNBTYPE2 here, so its value is whatever GetNewRow
                                            ' supplied. The check before saving then decides
                                            ' whether it is kept.
                                            Case 2  'Payments
                                                dr1("PNBTYPE") = CN_PAYMENT_1

                                                'Region "PaynAdj.SUBTYPE (Payments)"
                                                '		P				Primary Insurance
                                                '		S				Secondary Insurance
                                                '		G				Patient
                                                '		+				Patient Refunds
                                                'End Region

                                                If paynAdjs(y)("SUBTYPE").ToString.Trim.ToUpper = "P" Then
                                                    ' Primary and secondary insurance payments are
                                                    ' linked to the INSURDETAILS rows found for the
                                                    ' claim above; a patient payment gets no insurance
                                                    ' detail.
                                                    dr1("PNBTYPE2") = CN_PRIMARY_1
                                                    dr1("IDINSURDET") = dr("IDINSURPRI")
                                                End If
                                                If paynAdjs(y)("SUBTYPE").ToString.Trim.ToUpper = "S" Then
                                                    dr1("PNBTYPE2") = CN_SECONDARY_2
                                                    dr1("IDINSURDET") = dr("IDINSURSEC")
                                                End If
                                                If paynAdjs(y)("SUBTYPE").ToString.Trim.ToUpper = "G" Then
                                                    dr1("PNBTYPE2") = CN_PATIENT_3
                                                End If

                                            ' Every adjustment is booked against the primary
                                            ' insurance and its detail row, whatever its subtype.
                                            Case 3  'Adjustments
                                                dr1("PNBTYPE") = CN_ADJUSTMENTS_3
                                                dr1("PNBTYPE2") = CN_PRIMARY_1
                                                dr1("IDINSURDET") = dr("IDINSURPRI")
                                                ' The pay type is resolved from Description against
                                                ' the names SaveAdjustmentTypes inserted.
                                                If paynAdjs(y)("AMOUNT").ToString.Trim.Length > 0 Then
                                                    dr1("IDPAYTYPE") = DM.PayType.GetIdByName(paynAdjs(y)("Description").ToString.Trim)
                                                End If

                                                ' Example: an adjustment of 25.00 with subtype "+"
                                                ' is stored as -25.00, while any other subtype keeps
                                                ' 25.00.
                                                If paynAdjs(y)("SUBTYPE").ToString.Trim.ToUpper = "+" Then
                                                    dr1("AMOUNT") = CDec(dr1("AMOUNT")) * -1
                                                End If

                                            ' A billing row is kept either as a patient statement
                                            ' dated by BILLEDDATE, or as an insurance billing
                                            ' whose DATE falls inside one of the bill's billed
                                            ' date ranges. All other billing rows are skipped.
                                            Case 4  'Billing 
                                                dr1("PNBTYPE") = CN_BILLED_2
                                                Select Case paynAdjs(y)("TRANSACTIONID").ToString.Trim.ToUpper
                                                    Case "PT COPA", "PT BALA"
                                                        ' Patient copay and balance billing rows without a
                                                        ' billed date are skipped entirely.
                                                        If paynAdjs(y)("BILLEDDATE").ToString.Trim.Length = 0 Then
                                                            Continue For
                                                        End If
                                                        dr1("PNBTYPE2") = CN_PATIENT_3
                                                        dr1("PNBDATE") = CDate(paynAdjs(y)("BILLEDDATE"))

                                                    Case Else
                                                        ' 12/30/1899 marks a range end as not set. A range
                                                        ' is tested only when neither of its ends still
                                                        ' holds this marker.
                                                        Dim prInit = #12/30/1899#
                                                        Dim prLast = #12/30/1899#
                                                        Dim scInit = #12/30/1899#
                                                        Dim scLast = #12/30/1899#
                                                        Dim trInit = #12/30/1899#
                                                        Dim trLast = #12/30/1899#
                                                        ' Ranges are checked in the order primary,
                                                        ' secondary, tertiary, and the first one containing
                                                        ' the date wins. Example: a primary range from the
                                                        ' 5th to the 20th and a DATE on the 10th gives
                                                        ' primary; a DATE on the 25th moves on to the
                                                        ' secondary range.
                                                        Dim billDate = CDate(paynAdjs(y)("DATE"))

                                                        If tbl(n)("PriBilledInit").ToString.Trim.Length > 0 Then
                                                            prInit = CDate(tbl(n)("PriBilledInit"))
                                                        End If
                                                        If tbl(n)("PriBilledLast").ToString.Trim.Length > 0 Then
                                                            prLast = CDate(tbl(n)("PriBilledLast"))
                                                        End If

                                                        If tbl(n)("SecBilledInit").ToString.Trim.Length > 0 Then
                                                            scInit = CDate(tbl(n)("SecBilledInit"))
                                                        End If
                                                        If tbl(n)("SecBilledLast").ToString.Trim.Length > 0 Then
                                                            scLast = CDate(tbl(n)("SecBilledLast"))
                                                        End If

                                                        If tbl(n)("TerBilledInit").ToString.Trim.Length > 0 Then
                                                            trInit = CDate(tbl(n)("TerBilledInit"))
                                                        End If
                                                        If tbl(n)("TerBilledLast").ToString.Trim.Length > 0 Then
                                                            trLast = CDate(tbl(n)("TerBilledLast"))
                                                        End If

                                                        'PRIMARY
                                                        If prInit <> #12/30/1899# AndAlso prLast <> #12/30/1899# AndAlso billDate >= prInit AndAlso billDate <= prLast Then
                                                            dr1("PNBTYPE2") = CN_PRIMARY_1
                                                            dr1("PNBDATE") = billDate

                                                        ElseIf scInit <> #12/30/1899# AndAlso scLast <> #12/30/1899# AndAlso billDate >= scInit AndAlso billDate <= scLast Then
                                                            dr1("PNBTYPE2") = CN_SECONDARY_2
                                                            dr1("PNBDATE") = billDate

                                                        ElseIf trInit <> #12/30/1899# AndAlso trLast <> #12/30/1899# AndAlso billDate >= trInit AndAlso billDate <= trLast Then
                                                            dr1("PNBTYPE2") = CN_TERTIARY_6
                                                            dr1("PNBDATE") = billDate
                                                        Else
                                                            ' A billing date outside every set range means the
                                                            ' billing cannot be assigned to a payer, so the row
                                                            ' is not saved.
                                                            Continue For
                                                        End If

                                                End Select
                                            ' Type values other than 2, 3 and 4 are skipped.
                                            Case Else
                                                Continue For
                                        End Select

                                        ' Rows whose type or subtype is still 0 at this point are
                                        ' not saved. Run's final delete removes any such rows that
                                        ' exist in paynadj.
                                        If CInt(dr1("PNBTYPE")) = 0 Or CInt(dr1("PNBTYPE2")) = 0 Then
                                            Continue For
                                        End If

                                        DM.PaynAdj.SaveRow(dr1)
                                    Next
                                End If
                            End If    'trans Count > 0, Service lines
                        End If    'x > 0, claim save

                        ' Progress is updated once per imported claim; skipped bills leave the bar
                        ' unchanged.
                        ProgressBar1.Value = n
                        ' These calls run after every service line and PaynAdj row of the claim is
                        ' written, so balances and flags see the complete set. They also run when
                        ' the claim save returned 0 or less, with that value as the claim id.
                        UpdatePaynAdjAfterInsuranceChanged(x)
                        UpdateClaimInsuranceHistory(x, CInt(dr("IdPatient")))
                        DM.UpdateClaimBalances(x, CInt(dr("IdPatient")))
                        DM.UpdatePatientBalance(CInt(dr("IdPatient")))
                        DM.CalcClaimPaynAdjFlags(x)
                        Me.Text = tbl(n).Item(0).ToString.Trim
                    End If
                End If    'bills
            Next

            ProgressBar1.Value = 0
        End If    'tbl bills
    End Sub


    ''' <summary>
    ''' Upserts patients keyed by PAN, then rewrites each patient's note and insurance details from
    ''' the main file's PATIENT and POLICY tables.
    ''' </summary>
    Private Sub SavePatients()
        Dim tbl As DataView = GetDataTable("PATIENT")
        Dim row1 As DataRow
        Dim row2 As DataRow

        Dim n As Integer

        If Not tbl Is Nothing Then
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = IIf(tbl.Count > 0, tbl.Count, 0)
            ProgressBar1.Value = 0

            For n = 0 To tbl.Count - 1
                Dim idPatient As Integer = 0

                ' A patient counts as existing when a PATIENT1 row has the same trimmed source ID
                ' as PAN.
                If DM.GetDataCount("SELECT ID FROM PATIENT1 WHERE UPPER(TRIM(PAN)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'") > 0 Then
                    ' In quick mode existing patients are skipped entirely: no demographics, note
                    ' or insurance are updated, and the progress bar is not moved for them.
                    If ChIsQuickMode.Checked Then Continue For

                    ' The patient id found here is passed to SaveRowById below so the update goes
                    ' to the same patient.
                    idPatient = DM.GetDataFieldInt("SELECT ID FROM PATIENT1 WHERE UPPER(TRIM(PAN)) = '" & Replace(tbl(n)("ID").ToString.Trim, "'", "''") & "'")
                    row1 = DM.Patient.GetRowById1(idPatient)
                    row2 = DM.Patient.GetRowById2(idPatient)
                Else
                    ' Id 0 asks both halves for new rows. Since idPatient stays 0, SaveRowById is
                    ' expected to create the patient, and the id it returns is used for the note
                    ' and insurance rows.
                    row1 = DM.Patient.GetRowById1(0)
                    row2 = DM.Patient.GetRowById2(0)
                End If

                row1("PAN") = tbl(n)("ID").ToString.Trim

                row2("SSN") = tbl(n)("SSN").ToString.Trim

                row1("FIRSTNAME") = tbl(n)("FirstName").ToString.Trim
                row1("MIDDLENAME") = tbl(n)("Middle").ToString.Trim
                row1("LASTNAME") = tbl(n)("LastName").ToString.Trim
                row2("ADDRESS1") = tbl(n)("ADDRESSONE").ToString.Trim
                row2("ADDRESS2") = tbl(n)("ADDRESSTWO").ToString.Trim
                row2("CITY") = tbl(n)("CITY").ToString.Trim
                row2("IDSTATE") = DM.States.GetIdByCode(tbl(n)("STATE").ToString.Trim)

                ' A ZIP longer than 6 characters is read as ZIP+4, with a separator unless it has
                ' exactly 9 characters. For example,
                ' "12345-6789" becomes "12345" and "6789". Values of 6 characters or fewer are
                ' stored whole.
                If tbl(n)("ZIPCODE").ToString.Trim.Length > 6 Then
                    row2("ZIPCODE") = tbl(n)("ZIPCODE").ToString.Trim.Substring(0, 5)
                    ' Example: "123456789" has 9 characters, so the extension starts at index 5
                    ' and is "6789".
                    row2("ZIPEXT") = tbl(n)("ZIPCODE").ToString.Trim.Substring(If(tbl(n)("ZIPCODE").ToString.Trim.Length = 9, 5, 6))
                Else
                    row2("ZIPCODE") = tbl(n)("ZIPCODE").ToString.Trim
                End If

                row2("HOMEPHONE") = GetHomePhone(tbl(n)("HOMEPHONE").ToString.Trim)
                ' Some source files have no CELLPHONE column, and the check avoids an exception
                ' when reading it.
                If tbl.Table.Columns.Contains("CELLPHONE") Then
                    row2("CONPHONE") = GetHomePhone(tbl(n)("CELLPHONE").ToString.Trim)
                End If
                ' The work phone is stored in CONTACT with GetWorkPhone's extension placeholder;
                ' home and cell numbers use the plain mask.
                row2("CONTACT") = GetWorkPhone(tbl(n)("WORKPHONE").ToString.Trim)

                ' Only a null birth date is skipped; a present value that CDate cannot convert
                ' throws and stops the import.
                If Not IsDBNull(tbl(n)("BIRTHDATE")) Then
                    row2("DOB") = CDate(tbl(n)("BIRTHDATE"))
                End If

                row2("SEX") = tbl(n)("GENDER").ToString.Trim
                ' Marital status is always reset to 0, including on existing patients.
                row2("IDMARITAL") = 0

                ' Provider and referral codes resolve against PHYS, so SaveProviders and
                ' SaveOtherProviders must have run before this step.
                If tbl(n)("BILLPROVIDERID").ToString.Trim.Length > 0 Then
                    row2("IDPHYSPROV") = DM.GetDataFieldInt("SELECT ID FROM PHYS WHERE UPPER(TRIM(CODE)) = '" & tbl(n)("BILLPROVIDERID").ToString.Trim.ToUpper.Replace("'", "''") & "'")
                End If

                If tbl(n)("ReferralID").ToString.Trim.Length > 0 Then
                    row2("IDPHYSREF") = DM.GetDataFieldInt("SELECT ID FROM PHYS WHERE UPPER(TRIM(CODE)) = '" & tbl(n)("ReferralID").ToString.Trim.ToUpper.Replace("'", "''") & "'")
                End If

                row2("COUNTRY") = "USA"
                row2("ISSIGN") = True
                If tbl(n)("AlertNote").ToString.Trim.Length > 0 Then
                    row2("ISNOTE") = True
                End If

                ' Both halves are saved together; the returned id replaces idPatient, which
                ' matters for new patients that came in with id 0.
                idPatient = DM.Patient.SaveRowById(row1, row2, idPatient)

                Dim row3 As DataRow
                ' Each patient keeps one note row. It is created if missing and otherwise
                ' overwritten with AlertNote and the current time, even when AlertNote is empty.
                row3 = DM.PatNotes.GetRowByForeignId("IDPATIENT", idPatient)
                If row3 Is Nothing Then
                    row3 = DM.PatNotes.GetNewRow
                    row3.Item("ID") = 0
                    row3.Item("IDPATIENT") = idPatient
                    row3.Item("NOTE") = tbl(n)("AlertNote").ToString.Trim
                    row3.Item("DATE") = Now
                    DM.PatNotes.SaveRowById(row3, 0)
                Else
                    row3.Item("NOTE") = tbl(n)("AlertNote").ToString.Trim
                    row3.Item("DATE") = Now
                    DM.PatNotes.SaveRowById(row3, CInt(row3("ID")))
                End If

                Dim sPrimaryPolicyId As String = ""
                Dim sSecondaryPolicyId As String = ""

                ' A patient without a primary policy is marked as having no insurance and skips
                ' the policy steps. Any INSURDETAILS rows it already had are left in place.
                If tbl(n)("PrimaryPolicyID").ToString.Trim.Length <= 0 Then
                    DM.Execute("update patient2 set NOINSUR = 1 where id = " + idPatient.ToString)
                    Continue For
                End If

                sPrimaryPolicyId = tbl(n)("PrimaryPolicyID").ToString.Trim
                sSecondaryPolicyId = tbl(n)("SecondaryPolicyId").ToString.Trim

                ' All existing insurance details of the patient are deleted before the primary and
                ' secondary rows are recreated, so a re-import does not add duplicate rows.
                DM.Execute("DELETE FROM INSURDETAILS WHERE IDPATIENT = " + idPatient.ToString)

                If sPrimaryPolicyId.Length > 0 Then
                    Dim pRow As DataRow = GetPolicyRowById(sPrimaryPolicyId)
                    ' If the primary policy row is missing, the rest of this patient is skipped.
                    ' That includes the secondary policy and the progress update, and the details
                    ' were already deleted above.
                    If pRow Is Nothing Then Continue For

                    Dim iRow As DataRow = DM.InsurDetails.GetNewRow
                    iRow.Item("IDPATIENT") = idPatient
                    iRow.Item("IDINSUR") = DM.GetDataFieldInt("SELECT ID FROM INSUR WHERE UPPER(TRIM(CODE)) = '" & pRow("CARRIERID").ToString.Trim.ToUpper.Replace("'", "''") & "'")
                    iRow.Item("ISACTIVE") = True
                    iRow.Item("IDNO") = pRow("IDNUMBER").ToString.Trim
                    iRow.Item("GROUPNO") = pRow("GROUPNUMBER").ToString.Trim
                    iRow.Item("COPAYDOL") = pRow("COPAYMENT").ToString.Trim
                    ' The padded type strings are matched in SaveClaims through
                    ' UPPER(TRIM(INSTYPE)), which is how claims find these rows.
                    iRow.Item("INSTYPE") = "Primary                       "
                    iRow.Item("ASSAME") = True
                    DM.InsurDetails.SaveRow(iRow)
                End If

                If sSecondaryPolicyId.Length > 0 Then
                    Dim pRow As DataRow = GetPolicyRowById(sSecondaryPolicyId)
                    ' A missing secondary policy row skips only the remaining caption and progress
                    ' update, since the primary row is already saved.
                    If pRow Is Nothing Then Continue For

                    Dim iRow As DataRow = DM.InsurDetails.GetNewRow
                    iRow.Item("IDPATIENT") = idPatient
                    iRow.Item("IDINSUR") = DM.GetDataFieldInt("SELECT ID FROM INSUR WHERE UPPER(TRIM(CODE)) = '" & pRow("CARRIERID").ToString.Trim.ToUpper.Replace("'", "''") & "'")
                    iRow.Item("ISACTIVE") = True
                    iRow.Item("IDNO") = pRow("IDNUMBER").ToString.Trim
                    iRow.Item("COPAYDOL") = pRow("COPAYMENT").ToString.Trim

                    iRow.Item("INSTYPE") = "Secondary                     "
                    ' The secondary row takes GROUPNAME as the plan name and stores no group
                    ' number, unlike the primary row.
                    iRow.Item("INSPLANNAM") = pRow("GROUPNAME").ToString.Trim

                    iRow.Item("ASSAME") = True
                    DM.InsurDetails.SaveRow(iRow)
                End If

                Me.Text = tbl(n).Item(0).ToString.Trim
                ProgressBar1.Value = n

            Next

            ProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Cached connection to the main file. It is built on first use and reused by every main-file
    ''' query for the lifetime of the form.
    ''' </summary>
    Private oleConn As OleDbConnection
    ''' <summary>
    ''' The path and password are read only when the connection is first built, so editing Tx1 or
    ''' TxPassword after any query has run has no effect on this form.
    ''' </summary>
    Private Function GetOldDbConnection() As OleDbConnection
        If oleConn Is Nothing Then
            If TxPassword.Text.Trim.Length > 0 Then
                oleConn = New OleDbConnection(String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Persist Security Info=False;Jet OLEDB:Database Password={1}", Tx1.Text.Trim, TxPassword.Text.Trim))
            Else
                ' Without a password the connection string simply omits the database password
                ' setting. The connection is not opened here; OleDbDataAdapter.Fill opens and
                ' closes a closed connection itself.
                oleConn = New OleDbConnection(String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Persist Security Info=False;", Tx1.Text.Trim))
            End If
        End If
        Return oleConn
    End Function
    Private oleConn2 As OleDbConnection
    ''' <summary>
    ''' Same lazy, cached construction as GetOldDbConnection, but for the common file in Tx2 with
    ''' the same password field.
    ''' </summary>
    Private Function GetOldDbConnectionCommon() As OleDbConnection
        If oleConn2 Is Nothing Then
            If TxPassword.Text.Trim.Length > 0 Then
                oleConn2 = New OleDbConnection(String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Persist Security Info=False;Jet OLEDB:Database Password={1}", Tx2.Text.Trim, TxPassword.Text.Trim))
            Else
                oleConn2 = New OleDbConnection(String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Persist Security Info=False;", Tx2.Text.Trim))
            End If
        End If
        Return oleConn2
    End Function

    ''' <summary>
    ''' Loads an entire main-file table into a DataTable and returns its default view. The table
    ''' name is inserted into the SQL as given.
    ''' </summary>
    Public Function GetDataTable(ByVal tblName As String) As DataView
        Dim oleCmd As OleDbCommand = New OleDbCommand("SELECT * FROM " & tblName, GetOldDbConnection)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        Try
            ' On any load error the message is shown and Nothing is returned. Every Save step
            ' treats Nothing as "skip this step", so Run continues with the next one.
            adapter.Fill(tbl)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try

        Return tbl.DefaultView
    End Function

    ''' <summary>
    ''' Maps a diagnosis ID from the main file to its ICD9 code through the common file's Diagnosis
    ''' table, returning an empty string when no row matches.
    ''' </summary>
    Public Function GetICD9Code(ByVal IdDiagnos As String) As String
        Dim sqlStr As String = "SELECT Diagnosis.ICD9 FROM Diagnosis WHERE (((Diagnosis.ID)=?))"
        Dim oleCmd As OleDbCommand = New OleDbCommand(sqlStr, GetOldDbConnectionCommon)
        ' OLE DB binds ? placeholders by position, so the parameter name does not matter; the ID
        ' is passed trimmed as text.
        oleCmd.Parameters.AddWithValue("@ID", IdDiagnos.Trim)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        adapter.Fill(tbl)
        If tbl.Rows.Count > 0 Then
            Return tbl.Rows(0)("ICD9").ToString
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Same as GetDataTable but reads from the common file, used for CARRIER and PROCEDURECODE.
    ''' </summary>
    Public Function GetDataTableCommon(ByVal tblName As String) As DataView
        Dim oleCmd As OleDbCommand = New OleDbCommand("SELECT * FROM " & tblName, GetOldDbConnectionCommon)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        Try
            adapter.Fill(tbl)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try

        Return tbl.DefaultView
    End Function

    ''' <summary>
    ''' Returns the first POLICY row with the given ID from the main file, or Nothing when there is
    ''' none; SavePatients uses Nothing to skip the policy.
    ''' </summary>
    Public Function GetPolicyRowById(ByVal idPolicy As String) As DataRow
        Dim oleCmd As OleDbCommand = New OleDbCommand("SELECT * FROM POLICY WHERE ID = ?", GetOldDbConnection)
        oleCmd.Parameters.AddWithValue("@ID", idPolicy.ToString)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        adapter.Fill(tbl)
        If tbl.Rows.Count > 0 Then
            Return tbl.Rows(0)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a bill's Type 1 transactions, which SaveClaims stores as claim service lines.
    ''' </summary>
    Public Function GetServiceLinesById(ByVal BillID As String) As DataView
        Dim sqlStr As String = "SELECT " & _
                                    "Transaction.* " & _
                                "FROM [Transaction] " & _
                                "WHERE (((Transaction.BillID)=?) AND ((Transaction.Type)=1))"

        Dim oleCmd As OleDbCommand = New OleDbCommand(sqlStr, GetOldDbConnection)
        oleCmd.Parameters.AddWithValue("@BillID", BillID.ToString)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        Try
            ' On failure the error and the SQL text are shown, and End then terminates the whole
            ' application.
            adapter.Fill(tbl)
        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox(oleCmd.CommandText.ToString)
            End
            Return Nothing
        End Try

        Return tbl.DefaultView
    End Function

    ''' <summary>
    ''' Returns every transaction of a bill whose Type is not 1, which SaveClaims sorts into
    ''' payments, adjustments and billings. Load errors are not caught here.
    ''' </summary>
    Public Function GetPaynadjById(ByVal BillID As String) As DataView
        Dim sqlStr As String = "SELECT " & _
                                "Transaction.* " & _
                            "FROM [Transaction] " & _
                            "WHERE (((Transaction.BillID)=?) AND ((Transaction.Type) <> 1))"

        Dim oleCmd As OleDbCommand = New OleDbCommand(sqlStr, GetOldDbConnection)
        oleCmd.Parameters.AddWithValue("@BillID", BillID.ToString)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        adapter.Fill(tbl)

        Return tbl.DefaultView
    End Function

    ''' <summary>
    ''' Returns the CarrierID of the policy with the given ID, but only when exactly one row
    ''' matches. Zero or several matches give an empty string, which then finds no INSUR code in
    ''' SaveClaims.
    ''' </summary>
    Public Function GetCarrierIdByBillId(ByVal PolicyId As String) As String
        Dim sqlStr As String = "SELECT CarrierID FROM Policy WHERE ID = ?"
        Dim oleCmd As OleDbCommand = New OleDbCommand(sqlStr, GetOldDbConnection)
        oleCmd.Parameters.AddWithValue("@ID", PolicyId.ToString)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        adapter.Fill(tbl)
        If Not tbl Is Nothing AndAlso tbl.Rows.Count = 1 Then
            Return tbl.Rows(0)(0).ToString
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Returns the distinct values of one modifier column of Transaction, chosen by number.
    ''' </summary>
    Public Function GetModifiers(ByVal ModifierNumber As Integer) As DataView
        Dim oleCmd As OleDbCommand

        Select Case ModifierNumber
            Case 1
                oleCmd = New OleDbCommand("SELECT DISTINCT TRANSACTION.MODIFIERONE FROM [TRANSACTION]", GetOldDbConnection)
            Case 2
                oleCmd = New OleDbCommand("SELECT DISTINCT TRANSACTION.MODIFIERTWO FROM [TRANSACTION]", GetOldDbConnection)
            Case 3
                oleCmd = New OleDbCommand("SELECT DISTINCT TRANSACTION.MODIFIERTHREE FROM [TRANSACTION]", GetOldDbConnection)
            ' Any number other than 1, 2 or 3 selects the fourth modifier column; SaveModifiers
            ' passes 4 here.
            Case Else
                oleCmd = New OleDbCommand("SELECT DISTINCT TRANSACTION.MODIFIERFOUR FROM [TRANSACTION]", GetOldDbConnection)

        End Select

        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        adapter.Fill(tbl)

        Return tbl.DefaultView
    End Function

    ''' <summary>
    ''' Distinct descriptions of adjustment transactions (Type 3), returned as a single-column view
    ''' read by column 0 in SaveAdjustmentTypes.
    ''' </summary>
    Public Function GetAdjustmentTypes() As DataView
        Dim oleCmd As OleDbCommand = New OleDbCommand("SELECT DISTINCT Transaction.Description FROM [Transaction] WHERE (((Transaction.Type)=3))", GetOldDbConnection)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        adapter.Fill(tbl)

        Return tbl.DefaultView
    End Function

    ''' <summary>
    ''' Builds one row per distinct combination of authorization, patient, series counts and expiry
    ''' among bills with a non-blank authorization code.
    ''' </summary>
    Public Function GetPriorAuth() As DataView
        Dim oleCmd As OleDbCommand
        Dim sqlStr As String = _
            " SELECT BILLS.PRIORAUTH, BILLS.PATIENTID, BILLS.TOTALSERIES, BILLS.AUTHORIZEDUNTIL, BILLS.CURRENTSERIES " & _
            " FROM BILLS " & _
            " WHERE (((TRIM([PRIORAUTH]))<>'')) " & _
            " GROUP BY PRIORAUTH,PATIENTID,TOTALSERIES,BILLS.AUTHORIZEDUNTIL, BILLS.CURRENTSERIES " & _
            " ORDER BY CURRENTSERIES, PRIORAUTH "

        ' Sorting by CURRENTSERIES then PRIORAUTH decides which duplicate of a code SavePriorAuth
        ' meets first and therefore keeps.
        oleCmd = New OleDbCommand(sqlStr, GetOldDbConnection)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(oleCmd)
        Dim tbl As New DataTable
        adapter.Fill(tbl)

        Return tbl.DefaultView
    End Function

    ''' <summary>
    ''' Run re-enables this button only after the import has finished.
    ''' </summary>
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub
End Class
