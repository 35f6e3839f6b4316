' Builds one RptUB04Data report object for each page requested for printing. Each object is filled
' from a claim, its patient, insurers, providers, facility and transaction lines. GetRepUB04 runs
' a set of queries per page and normalises DBNull values in the main claim row through
' EnsureNullableIntegerDefaults and the SI/TI blanking blocks. It then copies and looks up each
' field through Main.DM helpers. The parent form's IsBillPrimary, IsBillSecondary and
' IsBillTertiary flags decide which insurer supplies addresses, ids, group numbers and print
' options. GetRelationShip, GetRowInt and GetSafeString turn relation names and nullable column
' values into the codes, integers and strings the report expects.
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
''' <summary>
''' The only field is the parent form, and every report object is created fresh inside GetRepUB04
''' and returned, so nothing built for one call is kept for the next.
''' </summary>
Public Class GetDataUB04
#Region "Members"
    ''' <summary>
    ''' Parent report form; its IsBillPrimary, IsBillSecondary and IsBillTertiary properties are
    ''' read on every page to choose which insurer fills the payer-dependent fields.
    ''' </summary>
    Private MyParent As FrRpt1500
#End Region
#Region "Methods"
    ''' <summary>
    ''' The form is only stored here; its billing flags are read when GetRepUB04 runs, so their
    ''' values at that moment are the ones that count.
    ''' </summary>
    Public Sub New(ByVal oMyparent As FrRpt1500)
        MyParent = oMyparent
    End Sub
    ''' <summary>
    ''' Returns an array with one element per entry of arPages, in the same order; each entry must
    ''' be a Page1500 whose IdClaim names an existing claim. Pages are handled independently, so a
    ''' claim that spans several pages is queried again for each one. Each page's ServLineFrom,
    ''' ServLineTo and ServSubPage choose which transaction lines land on it.
    ''' </summary>
    Public Function GetRepUB04(ByVal arPages As ArrayList) As RptUB04Data()
        ' Upper bound Count - 1 gives exactly Count slots; with zero pages the bound is -1, giving
        ' an empty array, and the loop below never runs.
        Dim arRep(arPages.Count - 1) As RptUB04Data
        Dim IdClaim As Integer
        Dim cSql As String
        Dim dv1, dv3, dv4 As DataView
        Dim rep As RptUB04Data
        Dim rw1 As DataRow
        Dim rw2 As DataRowView
        Dim rw4, rwFac As DataRow
        Dim svc As RptUB04Data.Service
        Dim rw3F As DataRow
        Dim rw3P, rw3 As DataRowView
        Dim rwpat2 As DataRow
        Dim iIdPat2 As Integer
        Dim rwI As DataRow
        ' These holders are declared once outside the loop, which is why they are reset to empty
        ' at the start of the provider section on every page.
        Dim cNPI, cProvUPIN, cRefNumQ, cRefProvUPIN, cRefProvNPI, cBillNPI, opNPI As String

        For jPage = 0 To arPages.Count - 1
            ' The cast throws for any list item that is not a Page1500.
            IdClaim = CType(arPages.Item(jPage), Page1500).IdClaim
            ' Main claim row: CLAIMS is inner-joined to both patient tables, so a claim lacking
            ' either patient row returns nothing. Every other table is a left join, so a missing
            ' insurer, provider, facility or UB procedure row comes back as DBNull columns. PHYS
            ' is joined five times (rendering, referring through the patient, operating,
            ' attending, other) and INSURDETAILS three times. The prefixed aliases keep all these
            ' columns apart in the single result row.
            cSql = "select CLAIMS.*, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.MIDDLENAME, PATIENT1.PATRECNUM, " & _
                   "PATIENT2.DOB, PATIENT2.SEX, PATIENT2.IDMARITAL, PATIENT2.IDEMPLSTAT, PATIENT2.ADDRESS1, " & _
                   "PATIENT2.CITY, PATIENT2.IDSTATE as PATIDSTATE, PATIENT2.ZIPCODE, PATIENT2.ZIPEXT, " & _
                   "PATIENT2.HOMEPHONE, PATIENT1.PAN, PATIENT2.ISSIGN, " & _
                   "PINS.IDINSUR AS PIIDINSUR, PINS.IDPATINS AS PIIDPATINS, PINS.ASSAME AS PIASSAME, " & _
                   "PINS.IDNO AS PIIDNO, PINS.LASTNAME AS PILASTNAME, " & _
                   "PINS.FIRSTNAM AS PIFIRSTNAM, PINS.ISSIGN AS PIISSIGN, " & _
                   "PINS.GROUPNO AS PIGROUPNO, PINS.ADDRESS AS PIADDRESS, PINS.CITY AS PICITY, " & _
                   "PINS.IDSTATE AS PIIDSTATE, PINS.ZIPCODE AS PIZIPCODE, PINS.ZIPEXT AS PIZIPEXT, " & _
                   "PINS.EMPLOYER AS PIEMPLOYER, PINS.SEX AS PISEX, " & _
                   "PINS.DOB AS PIDOB, " & _
                   "SINS.IDINSUR AS SIIDINSUR, SINS.IDPATINS AS SIIDPATINS, " & _
                   "SINS.ASSAME AS SIASSAME, SINS.IDNO AS SIIDNO, SINS.LASTNAME AS SILASTNAME, " & _
                   "SINS.FIRSTNAM AS SIFIRSTNAM, " & _
                   "SINS.ISSIGN AS SIISSIGN, SINS.GROUPNO AS SIGROUPNO, SINS.ADDRESS AS SIADDRESS, " & _
                   "SINS.CITY AS SICITY, SINS.IDSTATE AS SIIDSTATE, " & _
                   "SINS.ZIPCODE AS SIZIPCODE, SINS.ZIPEXT AS SIZIPEXT, SINS.EMPLOYER AS SIEMPLOYER, " & _
                   "SINS.SEX AS SISEX, " & _
                   "SINS.DOB AS SIDOB, " & _
                   "TINS.IDINSUR AS TIIDINSUR, TINS.IDPATINS AS TIIDPATINS, " & _
                   "TINS.ASSAME AS TIASSAME, TINS.IDNO AS TIIDNO, TINS.LASTNAME AS TILASTNAME, " & _
                   "TINS.FIRSTNAM AS TIFIRSTNAM, " & _
                   "TINS.ISSIGN AS TIISSIGN, TINS.GROUPNO AS TIGROUPNO, TINS.ADDRESS AS TIADDRESS, " & _
                   "TINS.CITY AS TICITY, TINS.IDSTATE AS TIIDSTATE, " & _
                   "TINS.ZIPCODE AS TIZIPCODE, TINS.ZIPEXT AS TIZIPEXT, TINS.EMPLOYER AS TIEMPLOYER, " & _
                   "TINS.SEX AS TISEX, " & _
                   "TINS.DOB AS TIDOB, " & _
                   " MARITAL.NAME as MARITAL, EMPLSTAT.NAME as EMPLSTAT, " & _
                   "FACILITY.FACILITY, FACILITY.ADDRESS as FADDRESS, FACILITY.CITY as FCITY, " & _
                   "FACILITY.IDSTATE as FIDSTATE, FACILITY.ZIP as FZIPCODE, FACILITY.ZIPEXT as FZIPEXT, " & _
                   "FACILITY.PHONE as FPHONE, FACILITY.FAX as FFAX, FACILITY.FACNPI, FACILITY.PNAME as FPNAME, " & _
                   "FACILITY.PADDRESS as FPADDRESS, FACILITY.PCITY as FPCITY, FACILITY.PIDSTATE as FPIDSTATE, " & _
                   "FACILITY.PZIP as FPZIPCODE, FACILITY.PZIPEXT as FPZIPEXT, FACILITY.COMMERCID as FCOMMERCID, " & _
                   "FACILITY.PPHONE AS FPPHONE, FACILITY.PFAX as FPFAX, FACILITY.PNPI as FPNPI, FACILITY.PTAXID as FPTAXID, " & _
                   "PHYS.ID as PHYSID, PHYS.FIRSTNAME as PROVFNAME, PHYS.LASTNAME as PROVLNAME, " & _
                   "PHYS.MIDDLENAME as PROVMNAME, PHYS.TITLE as PROVTITLE, PHYS.ADDRESS1 as PROVADDR," & _
                   "PHYS.ADDRESS2 as PROVADDR2, " & _
                   "PHYS.CITY as PROVCITY, " & _
                   "PHYS.IDSTATE as PROVSTATE, PHYS.ZIP as PROVZIP, PHYS.ZIPEXT as PROVZIPEXT, " & _
                   "PHYS.PHONE as PROVPHONE, PHYS.PROVNPI, PHYS.BILLNPI, PHYS.PROVUPIN, " & _
                   "PHYS.TAXID as PROVTAXID, PHYS.NAME33 as PROVNAME33, " & _
                   "PHYS.TAXISSSN as PROVTAXSSN,PHYS.CODE as PROVCODE, PHYS.COMMERCID AS PHYSCOMMERCID, " & _
                   "REFER.ID as REFERID, REFER.FIRSTNAME as REFFNAME, REFER.LASTNAME as REFLNAME, " & _
                   "REFER.MIDDLENAME as REFMNAME, " & _
                   "REFER.PROVNPI as REFPROVNPI, REFER.LICENSE as RLICENSE, " & _
                   "REFER.REFLICENSE as REFLICENSE, REFER.PROVUPIN as REFPROVUPIN, " & _
                   "REFER.TITLE as REFTITLE, OperatingProv.ID as OpProvID, " & _
                   "OperatingProv.FIRSTNAME as OpProvFNAME, " & _
                   "OperatingProv.LASTNAME as OpProvLNAME, OperatingProv.MIDDLENAME as OpProvMNAME, " & _
                   "OperatingProv.PROVNPI as OpProvNPI, OperatingProv.LICENSE as OpProvLicense, " & _
                   "OperatingProv.IDLICTYPE as OpProvIdLicType, " & _
                   "ATTENDINGPROV.FIRSTNAME as ATTENDINGPROVFIRSTNAME, " & _
                   "ATTENDINGPROV.LASTNAME as ATTENDINGPROVLASTNAME, ATTENDINGPROV.PROVNPI as ATTENDINGPROVPROVNPI, " & _
                   "ATTENDINGPROV.LICENSE as ATTENDINGLicense, ATTENDINGPROV.IDLICTYPE as ATTENDINGIdLicType, " & _
                   "OtherProvider.FIRSTNAME as OtherPROVFIRSTNAME, " & _
                   "OtherProvider.LASTNAME as OtherPROVLASTNAME, OtherProvider.PROVNPI as OtherPROVPROVNPI, " & _
                   "UBPROCS.IDPRINPROC, UBPROCS.PRINDATE, UBPROCS.IDADMITDX, UBPROCS.IDPATRSN1, " & _
                   "UBPROCS.IDPATRSN2, UBPROCS.IDPATRSN3, " & _
                   "UBPROCS.IDOTHPROC1, UBPROCS.PROC1DATE, UBPROCS.IDOTHPROC2,UBPROCS.PROC2DATE, " & _
                   "UBPROCS.IDOTHPROC3, UBPROCS.PROC3DATE, " & _
                   "UBPROCS.IDOTHPROC4, UBPROCS.PROC4DATE, UBPROCS.IDOTHPROC5, UBPROCS.PROC5DATE " & _
                   "from CLAIMS " & _
                   "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                   "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                   "LEFT JOIN UBPROCS ON CLAIMS.ID=UBPROCS.IDCLAIMS " & _
                   "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " & _
                   "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " & _
                   "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " & _
                   "left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID left join PHYS REFER on PATIENT2.IDPHYSREF=REFER.ID " & _
                   "left join PHYS OperatingProv on CLAIMS.IDORDPROV=OperatingProv.ID " & _
                   "left join PHYS ATTENDINGPROV on CLAIMS.IDATNDPROV=ATTENDINGPROV.ID " & _
                   "left join PHYS OtherProvider on CLAIMS.IDOTHRPROV=OtherProvider.ID " & _
                   "left join MARITAL on PATIENT2.IDMARITAL=MARITAL.ID " & _
                   "left join EMPLSTAT on PATIENT2.IDEMPLSTAT=EMPLSTAT.ID " & _
                   "left join FACILITY on FACILITY.ID=CLAIMS.IDFACILITY " & _
                   "where CLAIMS.ID in (" & IdClaim.ToString & ") order by CLAIMS.DOS"
            ' dv1 holds that single claim row; rw1 below reads row 0 of its table.
            dv1 = Main.DM.GetData(cSql)

            ' Transaction lines of the claim, sorted by service date and then id. The order
            ' matters because service lines are later picked by position. Missing diagnosis codes
            ' come back as ten spaces rather than DBNull.
            cSql = "select TRANSACT.*, SERVPL.CODE as SERVPL, " & _
                   "IFNULL(D1.CODE,space(10)) as DIAGCODE1 , IFNULL(D2.CODE,space(10)) as DIAGCODE2, " & _
                   "IFNULL(D3.CODE,space(10)) as DIAGCODE3, IFNULL(D4.CODE,space(10)) as DIAGCODE4, " & _
                   "IFNULL(D5.CODE,space(10)) as DIAGCODE5, IFNULL(D6.CODE,space(10)) as DIAGCODE6 " & _
                   "from TRANSACT " & _
                   "left join SERVPL on TRANSACT.IDSERVPL=SERVPL.ID " & _
                   "left join DIAGNOS as D1 on TRANSACT.IDDIAGNOS=D1.ID " & _
                   "left join DIAGNOS as D2 on TRANSACT.IDDIAGNOS2=D2.ID " & _
                   "left join DIAGNOS as D3 on TRANSACT.IDDIAGNOS3=D3.ID " & _
                   "left join DIAGNOS as D4 on TRANSACT.IDDIAGNOS4=D4.ID " & _
                   "left join DIAGNOS as D5 on TRANSACT.IDDIAGNOS5=D5.ID " & _
                   "left join DIAGNOS as D6 on TRANSACT.IDDIAGNOS6=D6.ID " & _
                   "where IDCLAIMS in (" & IdClaim.ToString & ") order by SERVFROM, transact.id"
            dv3 = Main.DM.GetData(cSql)

            cSql = "select IDCLAIMS, sum(AMOUNT) as PAID from PAYNADJ where PAYNADJ.PNBTYPE<>" & Main.CN_BILLED_2.ToString & " and " & _
                   "PAYNADJ.PNBTYPE<>" & Main.CN_ADJUSTMENTS_3.ToString & " and " & _
                   "PAYNADJ.PNBTYPE<>" & Main.CN_REASSIGN_8.ToString & " and " & _
                   "PAYNADJ.PNBTYPE<>" & Main.CN_PAT_RESPONSIBILITY_10.ToString & " and " & _
                   "IDCLAIMS in(" & IdClaim.ToString & " ) group by IDCLAIMS"
            Main.DM.GetData(cSql)

            cSql = "select ID, IDCLAIMS, PNBDATE, PNBTYPE, PNBTYPE2 from PAYNADJ where IDCLAIMS in(" & IdClaim.ToString & ") " & _
                " order by IDCLAIMS, ID, PNBDATE"
            Main.DM.GetData(cSql)

            ' dvState is reused for every _GetStateByID lookup on this page: facility, patient,
            ' provider, guarantor and insurer states.
            cSql = "select * from STATES"
            Dim dvState As DataView = Main.DM.GetData(cSql)

            cSql = "select * from INSTYPE"
            Main.DM.GetData(cSql)

            ' dv4 holds every insurer row; ScanFind below looks the primary, secondary and
            ' tertiary insurers up in it by id.
            cSql = "select * from INSUR"
            dv4 = Main.DM.GetData(cSql)

            cSql = "select * from PATINS"

            ' Attaching the page object lets the service-line range and sub-page number travel
            ' with the report.
            rep = New RptUB04Data()
            rep.Page1500 = CType(arPages.Item(jPage), Page1500)

            ' Only the first row is used; an empty result, such as an unknown claim id, makes
            ' Rows(0) throw.
            rw1 = dv1.Table.Rows(0)
            ' Must run before any CType(..., Integer) on rw1. The left joins leave DBNull in id
            ' columns, and converting DBNull to Integer throws. Replacing it with 0 also makes the
            ' later "> 0" checks read as "not set".
            EnsureNullableIntegerDefaults(rw1)

            ' Guarantor details come from this second patient row and are read near the end of the
            ' page.
            rwpat2 = Main.DM.Patient.GetRowById2(CType(rw1("IDPATIENT"), Integer))
            ' The query selected by this same id, so the value does not change; it feeds the later
            ' per-claim lookups.
            IdClaim = CType(rw1("ID"), Integer)
            iIdPat2 = CType(rw1("IDPATIENT"), Integer)
            ' IsInstitutional is assigned only when the claim names a facility and that facility
            ' row is found; otherwise it keeps the report object's default.
            If CType(rw1("IDFACILITY"), Integer) > 0 Then
                rwFac = Main.DM.Facility.GetRowById(CType(rw1("IDFACILITY"), Integer))
                If rwFac IsNot Nothing Then
                    rep.IsInstitutional = CType(rwFac("INSTITUTE"), Boolean)
                End If
            End If
            ' Hospital dates are cast directly and are not in the defaults list, so these columns
            ' must not be null.
            rep.HospFrom = CType(rw1("HOSPFROM"), Date)
            rep.HospTo = CType(rw1("HOSPTO"), Date)
            rep.IsPrimaryInsurance = CType(rw1("IDINSURPRI"), Integer) > 0
            rep.IsSecondaryInsurance = CType(rw1("IDINSURSEC"), Integer) > 0
            rep.IsTertiaryInsurance = CType(rw1("IDINSURTER"), Integer) > 0
            ' A blank or missing FACILITY name marks the claim as having no facility, because
            ' DBNull gives an empty string through ToString. The facility block below is then
            ' skipped, leaving those report fields at their defaults.
            rep.IsFacName = CType(IIf(rw1("FACILITY").ToString().Trim().Length = 0, False, True), Boolean)

            If rep.IsFacName Then
                rep.Facility = rw1("FACILITY").ToString.Trim
                rep.FacAddress = rw1("FADDRESS").ToString.Trim
                rep.FacCity = rw1("FCITY").ToString.Trim
                rep.FacCommercialId = rw1("FCOMMERCID").ToString.Trim
                rep.FacNPI = rw1("FACNPI").ToString.Trim
                ' FIDSTATE and FPIDSTATE are in the defaults list, so a facility without a state
                ' is looked up as id 0 in dvState.
                rep.FacState = Main._GetStateByID(CType(rw1("FIDSTATE"), Integer), dvState)
                rep.FacZipCode = rw1("FZIPCODE").ToString.Trim
                rep.FacZipExt = rw1("FZIPEXT").ToString.Trim
                rep.FacPhone = rw1("FPHONE").ToString.Trim
                rep.FacFax = rw1("FFAX").ToString.Trim
                rep.FacPAddress = rw1("FPADDRESS").ToString.Trim
                rep.FacPCity = rw1("FPCITY").ToString.Trim
                rep.FacPFax = rw1("FPFAX").ToString.Trim
                rep.FacPName = rw1("FPNAME").ToString.Trim
                rep.FacPPhone = rw1("FPPHONE").ToString.Trim
                rep.FacPState = Main._GetStateByID(CType(rw1("FPIDSTATE"), Integer), dvState)
                rep.FacPZip = rw1("FPZIPCODE").ToString.Trim
                rep.FacPZipExt = rw1("FPZIPEXT").ToString.Trim
                rep.FacPNPI = rw1("FPNPI").ToString.Trim
                rep.FacPTaxId = rw1("FPTAXID").ToString.Trim
            End If

            ' Seventeen diagnosis ids: six numbered columns, then letters G through Q. All are in
            ' the defaults list, so an unset one is looked up as id 0.
            rep.cDiag1 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOS1"), Integer))
            rep.cDiag2 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOS2"), Integer))
            rep.cDiag3 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOS3"), Integer))
            rep.cDiag4 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOS4"), Integer))
            rep.cDiag5 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOS5"), Integer))
            rep.cDiag6 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOS6"), Integer))
            rep.cDiag7 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSG"), Integer))
            rep.cDiag8 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSH"), Integer))
            rep.cDiag9 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSI"), Integer))
            rep.cDiag10 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSJ"), Integer))
            rep.cDiag11 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSK"), Integer))
            rep.cDiag12 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSL"), Integer))
            rep.cDiag13 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSM"), Integer))
            rep.cDiag14 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSN"), Integer))
            rep.cDiag15 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSO"), Integer))
            rep.cDiag16 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSP"), Integer))
            rep.cDiag17 = Main.DM.Diagnos.GetCodeById(CType(rw1("IDDIAGNOSQ"), Integer))


            ' Present-on-admission codes use the same A to Q lettering as the diagnosis slots and
            ' are looked up the same way.
            rep.POACodeA = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEA"), Integer))
            rep.POACodeB = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEB"), Integer))
            rep.POACodeC = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEC"), Integer))
            rep.POACodeD = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODED"), Integer))
            rep.POACodeE = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEE"), Integer))
            rep.POACodeF = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEF"), Integer))
            rep.POACodeG = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEG"), Integer))
            rep.POACodeH = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEH"), Integer))
            rep.POACodeI = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEI"), Integer))
            rep.POACodeJ = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEJ"), Integer))
            rep.POACodeK = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEK"), Integer))
            rep.POACodeL = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEL"), Integer))
            rep.POACodeM = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEM"), Integer))
            rep.POACodeN = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEN"), Integer))
            rep.POACodeO = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEO"), Integer))
            rep.POACodeP = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEP"), Integer))
            rep.POACodeQ = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOACODEQ"), Integer))

            ' The three E codes use the diagnosis lookup table; their present-on-admission codes
            ' follow.
            rep.ECodeA = Main.DM.Diagnos.GetCodeById(CType(rw1("IDECODEA"), Integer))
            rep.ECodeB = Main.DM.Diagnos.GetCodeById(CType(rw1("IDECODEB"), Integer))
            rep.ECodeC = Main.DM.Diagnos.GetCodeById(CType(rw1("IDECODEC"), Integer))

            rep.POAECodeA = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOAECODA"), Integer))
            rep.POAECodeB = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOAECODB"), Integer))
            rep.POAECodeC = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOAECODC"), Integer))

            rep.POAPrincipalDiagnos = Main.DM.POACodes.GetCodeById(CType(rw1("IDPOAPRIN"), Integer))

            rep.cPrincipalDiagnos = Main.DM.Diagnos.GetCodeById(CType(rw1("IDPRINDIAG"), Integer))

            ' The billing mode is copied onto the report so later steps and the report layout can
            ' read it without the form.
            rep.IsBillSecondary = MyParent.IsBillSecondary
            rep.IsBillTertiary = MyParent.IsBillTertiary

            rep.cPAN = GetSafeString(rw1("PAN"))

            ' A null tax id gives an empty id and type UNKNOWN. Otherwise PROVTAXSSN picks SSN
            ' when true and EIN when false. PROVTAXSSN is not null-checked, so it must be filled
            ' whenever PROVTAXID is.
            If TypeOf rw1("PROVTAXID") Is System.DBNull Then
                rep.cProvTaxID = ""
                rep.nProvTaxType = RptUB04Data.TaxType.UNKNOWN
            Else
                rep.cProvTaxID = GetSafeString(rw1("PROVTAXID"))
                If CType(rw1("PROVTAXSSN"), Boolean) Then
                    rep.nProvTaxType = RptUB04Data.TaxType.SSN
                Else
                    rep.nProvTaxType = RptUB04Data.TaxType.EIN
                End If
            End If

            ' When the secondary insurer join found nothing, the SI columns are filled with 0,
            ' empty text or False. Later casts and string reads on them then behave as "no
            ' secondary insurer" instead of failing on DBNull. The tertiary block below does the
            ' same for the TI columns.
            If TypeOf (rw1("SIIDINSUR")) Is System.DBNull Then
                rw1("SIIDINSUR") = 0
                rw1("SIIDNO") = ""
                rw1("SIGROUPNO") = ""
                rw1("SIEMPLOYER") = ""
                rw1("SIASSAME") = False
                rw1("SILASTNAME") = ""
                rw1("SIFIRSTNAM") = ""
                rw1("SIADDRESS") = ""
                rw1("SICITY") = ""
                rw1("SIIDSTATE") = 0
                rw1("SIZIPCODE") = ""
                rw1("SIZIPEXT") = ""
                rw1("SIIDPATINS") = 0
                rw1("SIISSIGN") = False
                rw1("SISEX") = ""
            End If

            If TypeOf (rw1("TIIDINSUR")) Is System.DBNull Then
                rw1("TIIDINSUR") = 0
                rw1("TIIDNO") = ""
                rw1("TIGROUPNO") = ""
                rw1("TIEMPLOYER") = ""
                rw1("TIASSAME") = False
                rw1("TILASTNAME") = ""
                rw1("TIFIRSTNAM") = ""
                rw1("TIADDRESS") = ""
                rw1("TICITY") = ""
                rw1("TIIDSTATE") = 0
                rw1("TIZIPCODE") = ""
                rw1("TIZIPEXT") = ""
                rw1("TIIDPATINS") = 0
                rw1("TIISSIGN") = False
                rw1("TISEX") = ""
            End If

            ' Missing insurers now carry id 0. The later IsNot Nothing checks treat a Nothing
            ' result from ScanFind as that insurer being absent.
            rw2 = Main.ScanFind(CType(rw1("PIIDINSUR"), Integer), dv4)
            rw3P = Main.ScanFind(CType(rw1("SIIDINSUR"), Integer), dv4)
            rw3 = Main.ScanFind(CType(rw1("TIIDINSUR"), Integer), dv4)

            rep.PriInsName = Main.rwStr(rw2, "NAME").Trim
            rep.SecInsName = Main.rwStr(rw3P, "NAME").Trim
            rep.TerInsName = Main.rwStr(rw3, "NAME").Trim

            ' When the insured is the patient (ASSAME true), the relation is "18". Otherwise the
            ' PATINS relation name goes through GetRelationShip. If no INSURDETAILS row comes
            ' back, PriInsRelation keeps its default.
            cSql = String.Format("SELECT ASSAME, PATINS.NAME from INSURDETAILS LEFT JOIN PATINS ON PATINS.ID = INSURDETAILS.IDPATINS WHERE INSURDETAILS.ID = {0}", CType(rw1("IDINSURPRI"), Integer))
            Dim rwTemp2 = Main.DM.GetDataRow(cSql)
            If rwTemp2 IsNot Nothing Then
                If CType(rwTemp2("ASSAME"), Boolean) Then
                    rep.PriInsRelation = "18"
                Else
                    rep.PriInsRelation = GetRelationShip(rwTemp2("NAME").ToString())
                End If
            End If

            cSql = String.Format("SELECT ASSAME, PATINS.NAME FROM INSURDETAILS LEFT JOIN PATINS ON PATINS.ID = INSURDETAILS.IDPATINS WHERE INSURDETAILS.ID = {0}", CType(rw1("IDINSURSEC"), Integer))
            Dim rwTemp3 = Main.DM.GetDataRow(cSql)
            ' The secondary relation is set only when the secondary insurer was also found in dv4;
            ' the tertiary relation below has no such extra check.
            If rw3P IsNot Nothing Then
                If rwTemp3 IsNot Nothing Then
                    If CType(rwTemp3("ASSAME"), Boolean) Then
                        rep.SecInsRelation = "18"
                    Else
                        rep.SecInsRelation = GetRelationShip(rwTemp3("NAME").ToString())
                    End If
                End If
            End If

            cSql = String.Format("SELECT ASSAME, PATINS.NAME FROM INSURDETAILS LEFT JOIN PATINS ON PATINS.ID = INSURDETAILS.IDPATINS WHERE INSURDETAILS.ID = {0}", CType(rw1("IDINSURTER"), Integer))
            Dim rwTemp = Main.DM.GetDataRow(cSql)
            If rwTemp IsNot Nothing Then
                If CType(rwTemp("ASSAME"), Boolean) Then
                    rep.TerInsRelation = "18"
                Else
                    rep.TerInsRelation = GetRelationShip(rwTemp("NAME").ToString())
                End If
            End If

            If rw2 IsNot Nothing Then
                If CType(rw2("ISPRNTSEC"), Boolean) Then

                End If
            End If


            ' Payer address priority: the secondary insurer when billing secondary and it was
            ' found, else the tertiary when billing tertiary and found, else the primary. The zip
            ' is ZIP and ZIPEXT joined by one space, so "12345" and "6789" give "12345 6789".
            If MyParent.IsBillSecondary AndAlso rw3P IsNot Nothing Then
                rep.cInsAddress = Main.rwStr(rw3P, "ADDRESS").Trim
                rep.cInsCity = Main.rwStr(rw3P, "CITY").Trim
                rep.cInsZipCode = Main.rwStr(rw3P, "ZIP").Trim & " " & Main.rwStr(rw3P, "ZIPEXT").Trim
                rep.cInsState = Main._GetStateByID(Main.rwInt(rw3P, "IDSTATE"), dvState).ToUpper
            ElseIf MyParent.IsBillTertiary AndAlso rw3 IsNot Nothing Then
                rep.cInsAddress = Main.rwStr(rw3, "ADDRESS").Trim
                rep.cInsCity = Main.rwStr(rw3, "CITY").Trim
                rep.cInsZipCode = Main.rwStr(rw3, "ZIP").Trim & " " & Main.rwStr(rw3, "ZIPEXT").Trim
                rep.cInsState = Main._GetStateByID(Main.rwInt(rw3, "IDSTATE"), dvState).ToUpper
            ElseIf rw2 IsNot Nothing Then
                rep.cInsAddress = Main.rwStr(rw2, "ADDRESS").Trim
                rep.cInsCity = Main.rwStr(rw2, "CITY").Trim
                rep.cInsZipCode = Main.rwStr(rw2, "ZIP").Trim & " " & Main.rwStr(rw2, "ZIPEXT").Trim
                rep.cInsState = Main._GetStateByID(Main.rwInt(rw2, "IDSTATE"), dvState).ToUpper
            End If

            ' The report's revenue code always comes from the primary insurer's IDUBREV, whatever
            ' the billing mode.
            Dim drInsUBRev As arUbRevs.drUBRev = Main.DM.UBRevs.GetUBRev(Main.rwInt(rw2, "IDUBREV"))
            If drInsUBRev IsNot Nothing Then
                rep.InsurUBRev = drInsUBRev.Code
            End If

            ' Both dates come from SERVFROM: the earliest and the latest service start. For
            ' example, lines on the 3rd, 10th and 7th give the 3rd to the 10th. With no
            ' transaction lines, both keep their defaults.
            If dv3 IsNot Nothing AndAlso dv3.Count > 0 Then
                rep.DoSFrom = CType(dv3.ToTable.Compute("MIN(SERVFROM)", ""), Date)
                rep.DoSTo = CType(dv3.ToTable.Compute("MAX(SERVFROM)", ""), Date)
            End If

            ' Patient identity and address are trimmed and uppercased; the state is looked up in
            ' dvState by PATIDSTATE.
            rep.PatLastName = GetSafeString(rw1("LASTNAME")).Trim.ToUpper
            rep.PatFirstName = GetSafeString(rw1("FIRSTNAME")).Trim.ToUpper
            rep.PatMiddleName = GetSafeString(rw1("MIDDLENAME")).Trim.ToUpper
            rep.MedicalRecordNumber = GetSafeString(rw1("PATRECNUM")).Trim.ToUpper
            rep.PCCN = rw1("PCCNREF").ToString.Trim
            rep.PatAddress = GetSafeString(rw1("ADDRESS1")).Trim.ToUpper
            rep.PatCity = GetSafeString(rw1("CITY")).Trim.ToUpper
            rep.PatState = Main._GetStateByID(CType(rw1("PATIDSTATE"), Integer), dvState).ToUpper
            rep.PatZipCode = Main.GetZipText(rw1, "ZIPCODE", "ZIPEXT")
            rep.PatPhone = GetSafeString(rw1("HOMEPHONE")).Trim.ToUpper
            rep.dDOB = CType(rw1("DOB"), Date)
            rep.cSex = GetSafeString(rw1("SEX")).Trim.ToUpper
            rep.Admission = CType(rw1("HOSPFROM"), Date)
            rep.PriEmployersName = GetSafeString(rw1("PIEMPLOYER")).Trim.ToUpper
            rep.SecEmployersName = GetSafeString(rw1("SIEMPLOYER")).Trim.ToUpper
            rep.TerEmployersName = GetSafeString(rw1("TIEMPLOYER")).Trim.ToUpper
            ' ISICD10 is cast directly and is not in the defaults list, so it must not be null.
            rep.IsICD10 = CType(rw1("ISICD10"), Boolean)

            ' Runs only when the claim has an insured-details id. It starts from the patient's own
            ' name and address, then overrides them with the chosen details row when that insured
            ' is not the patient. The row is picked by billing mode in this order: secondary,
            ' tertiary, primary, and the claim's IDINSURDET when no mode is set.
            If CType(rw1("IDINSURDET"), Integer) > 0 Then
                rep.InsuredName = rep.PatLastName.Trim & ", " & rep.PatFirstName.Trim
                rep.InsuredAddress = rep.PatAddress
                rep.InsuredCity = rep.PatCity
                rep.InsuredState = rep.PatState
                rep.InsuredZipCode = rep.PatZipCode

                Dim rwInsDetails As DataRow = Nothing

                Select Case True
                    Case MyParent.IsBillSecondary
                        rwInsDetails = Main.DM.InsurDetails.GetRowById(CType(rw1("IDINSURSEC"), Integer))
                    Case MyParent.IsBillTertiary
                        rwInsDetails = Main.DM.InsurDetails.GetRowById(CType(rw1("IDINSURTER"), Integer))
                    Case MyParent.IsBillPrimary
                        rwInsDetails = Main.DM.InsurDetails.GetRowById(CType(rw1("IDINSURPRI"), Integer))
                    Case Else
                        rwInsDetails = Main.DM.InsurDetails.GetRowById(CType(rw1("IDINSURDET"), Integer))
                End Select

                If rwInsDetails IsNot Nothing Then
                    If Not CType(rwInsDetails("ASSAME"), Boolean) Then
                        rep.InsuredName = rwInsDetails("LASTNAME").ToString.Trim & ", " & rwInsDetails("FIRSTNAM").ToString.Trim
                        rep.InsuredAddress = rwInsDetails("ADDRESS").ToString.Trim
                        rep.InsuredCity = rwInsDetails("CITY").ToString.Trim
                        ' Unlike the patient state, the insured state is the NAME column of the
                        ' STATES row; it stays the patient's state when no row is found.
                        Dim rwState As DataRow = Main.DM.States.GetRowById(CType(rwInsDetails("IDSTATE"), Integer))
                        If rwState IsNot Nothing Then
                            rep.InsuredState = rwState("NAME").ToString
                        End If
                        rep.InsuredZipCode = rwInsDetails("ZIPCODE").ToString.Trim
                    End If
                End If
            End If

            ' Admission source and patient status stay at their defaults when their lookups find
            ' no row.
            Dim rwAdmCode As DataRow = Main.DM.AdmCodes.GetRowById(CType(rw1("IDADMSRC"), Integer))
            If rwAdmCode IsNot Nothing Then
                rep.cAdmissionCode = rwAdmCode("CODE").ToString.Trim
            End If

            rep.cDischargeCode = Main.DM.AdmHR.GetNameById(CType(rw1("IDDISCRGHR"), Integer))
            ' The discharge value is cut to its first two characters and trimmed, so "01 Home"
            ' gives "01" and "7 x" gives "7". Values of two characters or fewer are kept as they
            ' are.
            If rep.cDischargeCode.Trim <> "" AndAlso rep.cDischargeCode.Length > 2 Then rep.cDischargeCode = rep.cDischargeCode.Substring(0, 2).Trim

            Dim rwPatStat As DataRow = Main.DM.PatStat.GetRowById(CType(rw1("IDPATSTAT"), Integer))
            If rwPatStat IsNot Nothing Then
                rep.cPatientStatus = rwPatStat("CODE").ToString.Trim
            End If
            ' Condition and occurrence codes live in a separate per-claim row; without it, all
            ' these fields keep their defaults. The eleven condition ids fill slots 18 to 28.
            ' Occurrence codes and dates fill pairs 31a to 34b and spans 35a to 36b. The dates are
            ' cast directly, so those columns must not be null.
            Dim rwOccurCodes As DataRow = Main.DM.ClaimsOccurNCond.GetRowByIdClaim(IdClaim)
            If rwOccurCodes IsNot Nothing Then
                rep.cCondCode18 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE1"), Integer))
                rep.cCondCode19 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE2"), Integer))
                rep.cCondCode20 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE3"), Integer))
                rep.cCondCode21 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE4"), Integer))
                rep.cCondCode22 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE5"), Integer))
                rep.cCondCode23 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE6"), Integer))
                rep.cCondCode24 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE7"), Integer))
                rep.cCondCode25 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE8"), Integer))
                rep.cCondCode26 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCODE9"), Integer))
                rep.cCondCode27 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCOD10"), Integer))
                rep.cCondCode28 = Main.DM.PatCond.GetCodeById(CType(rwOccurCodes("IDCNDCOD11"), Integer))

                rep.OccurCode31a = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE1"), Integer))
                rep.OccurCode31b = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE2"), Integer))
                rep.OccurDate31a = CType(rwOccurCodes("OCRDATE1"), Date)
                rep.OccurDate31b = CType(rwOccurCodes("OCRDATE2"), Date)

                rep.OccurCode32a = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE3"), Integer))
                rep.OccurCode32b = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE4"), Integer))
                rep.OccurDate32a = CType(rwOccurCodes("OCRDATE3"), Date)
                rep.OccurDate32b = CType(rwOccurCodes("OCRDATE4"), Date)

                rep.OccurCode33a = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE5"), Integer))
                rep.OccurCode33b = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE6"), Integer))
                rep.OccurDate33a = CType(rwOccurCodes("OCRDATE5"), Date)
                rep.OccurDate33b = CType(rwOccurCodes("OCRDATE6"), Date)

                rep.OccurCode34a = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE7"), Integer))
                rep.OccurCode34b = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRCODE8"), Integer))
                rep.OccurDate34a = CType(rwOccurCodes("OCRDATE7"), Date)
                rep.OccurDate34b = CType(rwOccurCodes("OCRDATE8"), Date)

                rep.OccurSpanCode35a = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRSPAN1"), Integer))
                rep.OccurSpanDateFrom35a = CType(rwOccurCodes("OCRSPANDF1"), Date)
                rep.OccurSpanDateTo35a = CType(rwOccurCodes("OCRSPANDT1"), Date)

                rep.OccurSpanCode35b = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRSPAN2"), Integer))
                rep.OccurSpanDateFrom35b = CType(rwOccurCodes("OCRSPANDF2"), Date)
                rep.OccurSpanDateTo35b = CType(rwOccurCodes("OCRSPANDT2"), Date)

                rep.OccurSpanCode36a = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRSPAN3"), Integer))
                rep.OccurSpanDateFrom36a = CType(rwOccurCodes("OCRSPANDF3"), Date)
                rep.OccurSpanDateTo36a = CType(rwOccurCodes("OCRSPANDT3"), Date)

                rep.OccurSpanCode36b = Main.DM.Occur.GetCodeById(CType(rwOccurCodes("IDOCRSPAN4"), Integer))
                rep.OccurSpanDateFrom36b = CType(rwOccurCodes("OCRSPANDF4"), Date)
                rep.OccurSpanDateTo36b = CType(rwOccurCodes("OCRSPANDT4"), Date)
            End If
            ' The claim's own IDSTATE is turned into a state code here, separately from the
            ' patient state computed above.
            rep.State = Main.DM.States.GetCodeById(CType(rw1("IDSTATE"), Integer))

            ' Reset on every page, because the branches below assign these only when the column is
            ' not null; otherwise the previous page's values would carry over.
            cNPI = ""
            cProvUPIN = ""
            cRefNumQ = ""
            cRefProvUPIN = ""
            cRefProvNPI = ""

            cBillNPI = ""
            opNPI = ""

            If TypeOf (rw1("REFLICENSE")) Is System.DBNull Then
                rep.RefLicense = ""
            Else
                rep.RefLicense = GetSafeString(rw1("REFLICENSE"))
            End If

            If Not TypeOf (rw1("PROVUPIN")) Is System.DBNull Then
                cProvUPIN = GetSafeString(rw1("PROVUPIN"))
            End If

            If Not TypeOf (rw1("REFPROVUPIN")) Is System.DBNull Then
                cRefProvUPIN = GetSafeString(rw1("REFPROVUPIN"))
            End If

            If Not TypeOf (rw1("REFPROVNPI")) Is System.DBNull Then
                cRefProvNPI = GetSafeString(rw1("REFPROVNPI"))
            End If

            If Not TypeOf (rw1("RLICENSE")) Is System.DBNull Then
                cRefNumQ = GetSafeString(rw1("RLICENSE"))
            End If

            If Not TypeOf (rw1("PROVNPI")) Is System.DBNull Then
                cNPI = GetSafeString(rw1("PROVNPI"))
            End If

            If Not TypeOf (rw1("OPPROVNPI")) Is System.DBNull Then
                opNPI = GetSafeString(rw1("OPPROVNPI"))
            End If

            If Not TypeOf (rw1("BILLNPI")) Is System.DBNull Then
                cBillNPI = GetSafeString(rw1("BILLNPI"))
            End If

            ' For Medicare, an empty rendering-provider UPIN selects "0B" with the referring
            ' license text, and a non-empty one selects "1C" with the referring UPIN. Any other
            ' insurance type selects "1G" with the referring RLICENSE value.
            If rep.nInsType = RptUB04Data.InsuranceType.MEDICARE Then
                If cProvUPIN = "" Then
                    rep.ReffUPINCode = "0B"
                    rep.ReffUPIN = rep.RefLicense
                Else
                    rep.ReffUPINCode = "1C"
                    rep.ReffUPIN = cRefProvUPIN
                End If
            Else
                rep.ReffUPINCode = "1G"
                rep.ReffUPIN = cRefNumQ
            End If

            rep.ReffNPICode = "NPI"
            rep.ReffNPI = cRefProvNPI

            rep.ProvNPI = cNPI
            rep.ProvUPIN = cProvUPIN

            rep.BillNPI = cBillNPI
            rep.OpProvNPI = opNPI

            ' The insurer NPI qualifier and the provider's per-insurer ids are filled only when a
            ' primary insurer exists, and they are always keyed by the primary insurer. The
            ' operating provider gets the same qualifier and ids only when one is on the claim.
            If CType(rw1("PIIDINSUR"), Integer) > 0 Then

                rep.InsurNPICode = Main.DM.GetInsurNPICode(CType(rw1("PIIDINSUR"), Integer))

                rep.ProvNPICode = rep.InsurNPICode
                rep.ProvInsurCode24J = Main.DM.GetPhysInsIdCode(CType(rw1("PHYSID"), Integer), CType(rw1("PIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID24JElectronic)
                rep.ProvInsurCode33 = Main.DM.GetPhysInsIdCode(CType(rw1("PHYSID"), Integer), CType(rw1("PIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33)

                If CType(rw1("OpProvID"), Integer) > 0 Then
                    rep.OpProvNPICode = rep.InsurNPICode
                    rep.OpProvInsurCode24J = Main.DM.GetPhysInsIdCode(CType(rw1("OpProvID"), Integer), CType(rw1("PIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID24JElectronic)
                    rep.OpProvInsurCode33 = Main.DM.GetPhysInsIdCode(CType(rw1("OpProvID"), Integer), CType(rw1("PIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33)
                Else
                    rep.OpProvInsurCode24J = ""
                    rep.OpProvInsurCode33 = ""
                End If
            End If

            ' All transaction rows are gathered in query order, so service line n maps to list
            ' item n - 1. ServLineTo must not exceed the number of rows.
            Dim arR As New ArrayList
            For i2 As Integer = 0 To dv3.Count - 1
                arR.Add(dv3.Table.Rows(i2))
            Next
            If arR.Count > 0 Then
                If rep.Page1500.ServLineTo - rep.Page1500.ServLineFrom = 0 Then
                    rep.oServices = New RptUB04Data.Service(0) {}
                Else
                    rep.oServices = New RptUB04Data.Service(rep.Page1500.ServLineTo - rep.Page1500.ServLineFrom) {}
                End If
                ' a1 is zero-based across the whole claim: lines From..To become items
                ' From-1..To-1.
                For a1 As Integer = rep.Page1500.ServLineFrom - 1 To rep.Page1500.ServLineTo - 1
                    rw3F = CType(arR.Item(a1), DataRow)
                    svc = New RptUB04Data.Service()
                    svc.dServFrom = CType(rw3F("SERVFROM"), Date)
                    Dim nUnitCharge As Decimal = CType(rw3F("UNITSCHARG"), Decimal)
                    svc.nCharges = nUnitCharge
                    svc.nNonCoveredCharges = CType(rw3F("NONCVRCHRG"), Decimal)
                    ' Because a1 counts across the whole claim, MINUTCHARG is added only to the
                    ' claim's first line, and only on the page that shows it.
                    If a1 = 0 Then
                        svc.nCharges = svc.nCharges + CType(rw1("MINUTCHARG"), Decimal)
                    End If
                    ' Revenue code and name, and the UB code and its fee, are set only when their
                    ' lookups find a row; otherwise those service fields keep their defaults.
                    Dim iIdUBRev As Integer = CType(rw3F("IDUBREV"), Integer)
                    Dim drUBRev As arUbRevs.drUBRev = Main.DM.UBRevs.GetUBRev(iIdUBRev)
                    If drUBRev IsNot Nothing Then
                        svc.UBRev = drUBRev.Code
                        svc.UBRevName = drUBRev.Name
                    End If

                    Dim iIdUBCode As Integer = CType(rw3F("IDUBCODE"), Integer)
                    Dim drUBCode As arUbCodes.drUBCode = Main.DM.UBCodes.GetUBCode(iIdUBCode)
                    If drUBCode IsNot Nothing Then
                        svc.UBCode = drUBCode.Code
                        svc.UBCodeFee = drUBCode.Fee
                    End If
                    ' Units are read as an Integer and stored as a Decimal.
                    svc.UBCodeUnits = New Decimal(CType(rw3F("UNITSDAYS"), Integer))

                    svc.cModifier1 = Main.DM.Modifier.GetCodeById(CType(rw3F("IDMODIF1"), Integer))
                    svc.cModifier2 = Main.DM.Modifier.GetCodeById(CType(rw3F("IDMODIF2"), Integer))
                    svc.cModifier3 = Main.DM.Modifier.GetCodeById(CType(rw3F("IDMODIF3"), Integer))

                    ' The sub-page total sums each shown line's charges, including the MINUTCHARG
                    ' added to the first line.
                    rep.nTotalChargeSubPage += svc.nCharges

                    rep.oServices((a1 - (rep.Page1500.ServSubPage - 1) * 22)) = svc
                Next
            End If

            ' The claim total comes from the claim row, independent of which lines this page
            ' shows.
            rep.nTotalCharge = CType(rw1("TOTALCHARG"), Decimal)

            ' A null rendering-provider first name is treated as no rendering provider at all, and
            ' every provider field is blanked.
            If TypeOf rw1("PROVFNAME") Is DBNull Then
                rep.ProvLastname = ""
                rep.ProvFirstname = ""
                rep.ProvMiddlename = ""
                rep.ProvCode = ""
                rep.ProvTitle = ""
                rep.ProvAddress = ""
                rep.ProvAddress2 = ""
                rep.ProvCity = ""
                rep.ProvState = ""
                rep.ProvZipCode = ""
                rep.ProvPhone = ""
                rep.ProvAdditionalID = ""
                rep.ProvAdditionalID2 = ""
                rep.ProvName33 = ""
                rep.ProvCommercialId = ""
            Else

                rep.ProvLastname = GetSafeString(rw1("PROVLNAME")).Trim.ToUpper
                rep.ProvFirstname = GetSafeString(rw1("PROVFNAME")).Trim.ToUpper
                rep.ProvMiddlename = GetSafeString(rw1("PROVMNAME")).Trim.ToUpper
                rep.ProvCode = GetSafeString(rw1("PROVCODE")).Trim.ToUpper
                rep.ProvTitle = GetSafeString(rw1("PROVTITLE")).Trim.ToUpper
                rep.ProvAddress = GetSafeString(rw1("PROVADDR")).Trim.ToUpper
                rep.ProvAddress2 = GetSafeString(rw1("PROVADDR2")).Trim.ToUpper
                rep.ProvCity = GetSafeString(rw1("PROVCITY")).Trim.ToUpper
                rep.ProvState = Main._GetStateByID(CType(rw1("PROVSTATE"), Integer), dvState).Trim.ToUpper
                rep.ProvZipCode = Main.GetZipText(rw1, "PROVZIP", "PROVZIPEXT")
                rep.ProvPhone = GetSafeString(rw1("PROVPHONE")).Trim
                rep.ProvName33 = GetSafeString(rw1("PROVNAME33")).Trim
                rep.ProvCommercialId = GetSafeString(rw1("PHYSCOMMERCID")).Trim

                ' The additional provider ids use the ID33 and ID33B id types for the insurer that
                ' matches the billing mode: secondary, else tertiary, else primary.
                If MyParent.IsBillSecondary Then
                    rep.ProvAdditionalID = Main.DM.Phys.GetID(CType(rw1("PHYSID"), Integer), CType(rw1("SIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33)
                ElseIf MyParent.IsBillTertiary Then
                    rep.ProvAdditionalID = Main.DM.Phys.GetID(CType(rw1("PHYSID"), Integer), CType(rw1("TIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33)
                Else
                    rep.ProvAdditionalID = Main.DM.Phys.GetID(CType(rw1("PHYSID"), Integer), CType(rw1("PIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33)
                End If

                If MyParent.IsBillSecondary Then
                    rep.ProvAdditionalID2 = Main.DM.Phys.GetID(CType(rw1("PHYSID"), Integer), CType(rw1("SIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33B)
                ElseIf MyParent.IsBillTertiary Then
                    rep.ProvAdditionalID2 = Main.DM.Phys.GetID(CType(rw1("PHYSID"), Integer), CType(rw1("TIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33B)
                Else
                    rep.ProvAdditionalID2 = Main.DM.Phys.GetID(CType(rw1("PHYSID"), Integer), CType(rw1("PIIDINSUR"), Integer), bsDbfDatasetPhys.IDType.ID33B)
                End If
            End If

            ' For the operating provider, OpProvLicense gets the code looked up from the license
            ' type and OpProvQualifier gets the raw license text. The attending provider below
            ' stores them the other way round.
            If TypeOf rw1("OpProvFNAME") Is DBNull Then
                rep.OpProvLastname = ""
                rep.OpProvFirstname = ""
                rep.OpProvMiddlename = ""
            Else
                rep.OpProvLastname = GetSafeString(rw1("OpProvLNAME")).Trim.ToUpper
                rep.OpProvFirstname = GetSafeString(rw1("OpProvFNAME")).Trim.ToUpper
                rep.OpProvMiddlename = GetSafeString(rw1("OpProvMNAME")).Trim.ToUpper
                rep.OpProvLicense = Main.DM.InsTypePB33.GetCodeById(CType(rw1("OpProvIdLicType"), Integer))
                rep.OpProvQualifier = rw1("OpProvLicense").ToString
            End If
            ' Keeps the first two characters of the trimmed admission-hour name when it is not
            ' blank. The trimmed name needs at least two characters for Substring to succeed.
            rep.AdmHR = Main.DM.AdmHR.GetNameById(CType(rw1("IDADMHR"), Integer))
            If rep.AdmHR.Trim <> "" Then
                rep.AdmHR = rep.AdmHR.Trim.Substring(0, 2)
            End If
            rep.AdmType = Main.DM.AdmTypes.GetCodeById(CType(rw1("IDADMTYPE"), Integer))
            ' The bill type is trimmed; the admission type is kept as returned.
            rep.BillType = Main.DM.BillTypes.GetCodeById(CType(rw1("IDBILLTYPE"), Integer)).Trim

            ' The box 38 and 8B print flags come from the insurer for the billing mode. Select
            ' Case True takes the first true case, so primary is tested first here. Any mode that
            ' is neither primary nor secondary reads the tertiary insurer. The flags keep their
            ' defaults when the chosen insurer row is missing.
            Select Case True
                Case MyParent.IsBillPrimary
                    If rw2 IsNot Nothing Then
                        rep.IsPrintInsuranceInBox38 = CType(rw2("ISPRINTINSURBOX38"), Boolean)
                        rep.IsPrintPatientNameIn8B = CType(rw2("ISPRINTUBPATNAME8B"), Boolean)
                    End If
                Case MyParent.IsBillSecondary
                    Dim rwIns = Main.DM.Insur.GetRowById(CType(rw1("SIIDINSUR"), Integer))

                    If rwIns IsNot Nothing Then
                        rep.IsPrintInsuranceInBox38 = CType(rwIns("ISPRINTINSURBOX38"), Boolean)
                        rep.IsPrintPatientNameIn8B = CType(rwIns("ISPRINTUBPATNAME8B"), Boolean)
                    End If
                Case Else
                    Dim rwIns = Main.DM.Insur.GetRowById(CType(rw1("TIIDINSUR"), Integer))

                    If rwIns IsNot Nothing Then
                        rep.IsPrintInsuranceInBox38 = CType(rwIns("ISPRINTINSURBOX38"), Boolean)
                        rep.IsPrintPatientNameIn8B = CType(rwIns("ISPRINTUBPATNAME8B"), Boolean)
                    End If
            End Select

            ' Guarantor fields come from the second patient row; the state again goes through
            ' dvState.
            If rwpat2 IsNot Nothing Then
                rep.IsGrn = CType(rwpat2("ISGRN"), Boolean)
                rep.PatGrnAddress = GetSafeString(rwpat2("GRADDRESS1")).Trim
                rep.PatGrnCity = GetSafeString(rwpat2("GRCITY")).Trim
                rep.PatGrnFirstName = GetSafeString(rwpat2("GRFIRSTNAM")).Trim
                rep.PatGrnLastName = GetSafeString(rwpat2("GRLASTNAME")).Trim
                rep.PatGrnMiddleName = GetSafeString(rwpat2("GRMIDNAME")).Trim
                rep.PatGrnState = Main._GetStateByID(CType(rwpat2("GRIDSTATE"), Integer), dvState).Trim
                rep.PatGrnZipCode = GetSafeString(rwpat2("GRZIPCODE")).Trim
            End If


            ' Accept-assignment is true only when the insurer's ASSIGNMENT is "Y" after trimming
            ' and uppercasing, so "y " also counts. A missing insurer leaves the flag at its
            ' default.
            If rw2 IsNot Nothing Then
                If rw2("ASSIGNMENT").ToString.Trim.ToUpper = "Y" Then
                    rep.IsPriAcceptAssignment = True
                Else
                    rep.IsPriAcceptAssignment = False
                End If
            End If

            If rw3P IsNot Nothing Then
                If rw3P("ASSIGNMENT").ToString.Trim.ToUpper = "Y" Then
                    rep.IsSecAcceptAssignment = True
                Else
                    rep.IsSecAcceptAssignment = False
                End If
            End If

            If rw3 IsNot Nothing Then
                If rw3("ASSIGNMENT").ToString.Trim.ToUpper = "Y" Then
                    rep.IsTerAcceptAssignment = True
                Else
                    rep.IsTerAcceptAssignment = False
                End If
            End If

            ' The whole value-codes row is handed to the report; claims without one leave
            ' rwValueCodes unset.
            Dim rwUbValue As DataRow = Main.DM.GetDataRow("SELECT * FROM UBVALUECODES WHERE IDCLAIMS = " & IdClaim.ToString)
            If rwUbValue IsNot Nothing Then
                rep.rwValueCodes = rwUbValue
            End If

            ' Each payer id is filled only when that insurer's ISPRINTPAYORIDBOX51 flag is set.
            If rw2 IsNot Nothing AndAlso CType(rw2("ISPRINTPAYORIDBOX51"), Boolean) Then
                rep.PriPayerId = rw2("PAYORIDUB04").ToString.Trim
            End If

            If rw3P IsNot Nothing AndAlso CType(rw3P("ISPRINTPAYORIDBOX51"), Boolean) Then
                rep.SecPayerId = rw3P("PAYORIDUB04").ToString.Trim
            End If

            If rw3 IsNot Nothing AndAlso CType(rw3("ISPRINTPAYORIDBOX51"), Boolean) Then
                rep.TerPayerId = rw3("PAYORIDUB04").ToString.Trim
            End If

            ' Information release and benefits assignment are claim-level codes; secondary and
            ' tertiary copies are made only when those insurers exist.
            rep.PriInfoRelease = Main.DM.UBInfoRelease.GetCodeById(CType(rw1("IDINFOREL"), Integer))
            If rw3P IsNot Nothing Then
                rep.SecInfoRelease = rep.PriInfoRelease
            End If
            If rw3 IsNot Nothing Then
                rep.TerInfoRelease = rep.PriInfoRelease
            End If

            rep.PriAcceptAssignment = Main.DM.UBBenefitsAssign.GetCodeById(CType(rw1("IDBENASSGN"), Integer))
            If rw3P IsNot Nothing Then
                rep.SecAcceptAssignment = rep.PriAcceptAssignment
            End If
            If rw3 IsNot Nothing Then
                rep.TerAcceptAssignment = rep.PriAcceptAssignment
            End If
            ' Payment flags come from the claim's payment and adjustment status as computed by
            ' Main.DM.
            Dim ePaynAdjStaus As PaynAdjStatus = Main.DM.GetPaynAdjStatus(CType(rw1("ID"), Integer))

            rep.IsPriPayment = ePaynAdjStaus.Is_PAYMENT_PRIMARY_11
            rep.IsSecPayment = ePaynAdjStaus.Is_PAYMENT_SECONDARY_12
            rep.IsTerPayment = ePaynAdjStaus.Is_TERTIARY_5

            ' Each amount is taken from the claim's payment and adjustment records selected by the
            ' two constants passed.
            rep.PriPayment = Main.DM.GetPaynAdjAmount(IdClaim, Main.CN_PRIMARY_1, Main.CN_PAYMENT_1)
            rep.SecPayment = Main.DM.GetPaynAdjAmount(IdClaim, Main.CN_PAYMENT_1, Main.CN_SECONDARY_2)
            rep.TerPayment = Main.DM.GetPaynAdjAmount(IdClaim, Main.CN_PAYMENT_1, Main.CN_TERTIARY_6)
            rep.PriAmountDue = CType(rw1("TOTALCHARG"), Decimal)

            Dim pPri As Decimal = Main.DM.GetPaynAdjAmount(IdClaim, Main.CN_ADJUSTMENTS_3, Main.CN_PRIMARY_1)
            Dim pSec As Decimal = Main.DM.GetPaynAdjAmount(IdClaim, Main.CN_ADJUSTMENTS_3, Main.CN_SECONDARY_2)

            ' Amounts due cascade. The secondary amount is the total charge minus the primary
            ' payment and primary adjustments. The tertiary amount is the secondary amount minus
            ' the secondary payment and adjustments. For example, a total of 500 with 300 paid and
            ' 50 adjusted leaves 150; then 100 paid and 20 adjusted leaves 30. Each amount is set
            ' only when the status shows the claim was billed to that payer.
            If ePaynAdjStaus.Is_BILLED_SECONDARY_22 Then
                rep.SecAmountDue = rep.PriAmountDue - rep.PriPayment - pPri
            End If

            If ePaynAdjStaus.Is_BILLED_TERTIARY_25 Then
                rep.TerAmountDue = rep.SecAmountDue - rep.SecPayment - pSec
            End If

                ' When the insured for a payer is the patient, the patient's names are copied.
                ' Otherwise the last and first names are read from INSURDETAILS and the middle
                ' name is left empty. Each block runs only if that insurer was found in dv4.
                If rw2 IsNot Nothing Then
                    If CType(rw1("PIASSAME"), Boolean) Then
                        rep.lPriAsSame = True
                        rep.cPriLastName = GetSafeString(rw1("LASTNAME")).Trim().ToUpper()
                        rep.cPriFirstName = GetSafeString(rw1("FIRSTNAME")).Trim().ToUpper()
                        rep.cPriMiddleName = GetSafeString(rw1("MIDDLENAME")).Trim().ToUpper()
                    Else
                        rep.lPriAsSame = False
                        ' The row is fetched by the claim's insured id for that payer, appended to
                        ' the query as text.
                        Dim rwx As DataRow = Main.DM.GetDataRow("SELECT LASTNAME, FIRSTNAM FROM INSURDETAILS WHERE ID = " & rw1("IDINSURPRI").ToString)
                        If rwx IsNot Nothing Then
                            rep.cPriLastName = rwx("LASTNAME").ToString().Trim().ToUpper()
                            rep.cPriFirstName = rwx("FIRSTNAM").ToString().Trim().ToUpper()
                            rep.cPriMiddleName = ""
                        End If
                        rwx = Nothing
                    End If
                End If
                If rw3P IsNot Nothing Then
                    ' SIASSAME and TIASSAME were set to False above when no insurer was joined, so
                    ' these casts do not meet DBNull.
                    If CType(rw1("SIASSAME"), Boolean) Then
                        rep.lSecAsSame = True
                        rep.cSecLastName = GetSafeString(rw1("LASTNAME")).Trim().ToUpper()
                        rep.cSecFirstName = GetSafeString(rw1("FIRSTNAME")).Trim().ToUpper()
                        rep.cSecMiddleName = GetSafeString(rw1("MIDDLENAME")).Trim().ToUpper()
                    Else
                        rep.lSecAsSame = False
                        Dim rwx As DataRow = Main.DM.GetDataRow("SELECT LASTNAME, FIRSTNAM FROM INSURDETAILS WHERE ID = " & rw1("IDINSURSEC").ToString)
                        If rwx IsNot Nothing Then
                            rep.cSecLastName = rwx("LASTNAME").ToString().Trim().ToUpper()
                            rep.cSecFirstName = rwx("FIRSTNAM").ToString().Trim().ToUpper()
                            rep.cSecMiddleName = ""
                        End If
                    End If
                End If

                If rw3 IsNot Nothing Then
                    If CType(rw1("TIASSAME"), Boolean) Then
                        rep.lTerAsSame = True
                        rep.cTerLastName = GetSafeString(rw1("LASTNAME")).Trim().ToUpper()
                        rep.cTerFirstName = GetSafeString(rw1("FIRSTNAME")).Trim().ToUpper()
                        rep.cTerMiddleName = GetSafeString(rw1("MIDDLENAME")).Trim().ToUpper()
                    Else
                        rep.lTerAsSame = False
                        Dim rwx As DataRow = Main.DM.GetDataRow("SELECT LASTNAME, FIRSTNAM FROM INSURDETAILS WHERE ID = " & rw1("IDINSURTER").ToString)
                        If rwx IsNot Nothing Then
                            rep.cTerLastName = rwx("LASTNAME").ToString().Trim().ToUpper()
                            rep.cTerFirstName = rwx("FIRSTNAM").ToString().Trim().ToUpper()
                            rep.cTerMiddleName = ""
                        End If
                    End If
                End If

                ' Member ids keep their natural order whatever the billing mode, unlike the group
                ' numbers below.
                rep.PriIdNo = GetSafeString(rw1("PIIDNO")).Trim.ToUpper
                rep.SecIdNo = GetSafeString(rw1("SIIDNO")).Trim.ToUpper
                rep.TerIdNo = GetSafeString(rw1("TIIDNO")).Trim.ToUpper

                ' Group numbers rotate so the billed payer's group number lands in the Pri slot.
                ' Secondary billing swaps primary and secondary, tertiary billing swaps primary
                ' and tertiary, and primary billing keeps the natural order.
                If MyParent.IsBillSecondary Then
                    rep.PriPatientGroupNo = GetSafeString(rw1("SIGROUPNO")).Trim.ToUpper
                    rep.SecPatientGroupNo = GetSafeString(rw1("PIGROUPNO")).Trim.ToUpper
                    rep.TerPatientGroupNo = GetSafeString(rw1("TIGROUPNO")).Trim.ToUpper
                ElseIf MyParent.IsBillTertiary Then
                    rep.PriPatientGroupNo = GetSafeString(rw1("TIGROUPNO")).Trim.ToUpper
                    rep.SecPatientGroupNo = GetSafeString(rw1("SIGROUPNO")).Trim.ToUpper
                    rep.TerPatientGroupNo = GetSafeString(rw1("PIGROUPNO")).Trim.ToUpper
                Else
                    rep.PriPatientGroupNo = GetSafeString(rw1("PIGROUPNO")).Trim.ToUpper
                    rep.SecPatientGroupNo = GetSafeString(rw1("SIGROUPNO")).Trim.ToUpper
                    rep.TerPatientGroupNo = GetSafeString(rw1("TIGROUPNO")).Trim.ToUpper
                End If

                ' Prior authorization is looked up from its id; the document control numbers are
                ' copied as text, with DBNull becoming empty strings.
                rep.PriPriorAuth = Main.DM.PriorAut.GetCodeById(CType(rw1("IDPRIORAUT"), Integer))
                rep.DCNPrimary = rw1("DCNPRI").ToString.Trim
                rep.DCNSecondary = rw1("DCNSEC").ToString.Trim
                rep.DCNTertiary = rw1("DCNTER").ToString.Trim
            rep.cPPSCODE = rw1("PPSCODE").ToString.Trim

            ' UBPROCS columns come from a left join and are not in the defaults list. GetRowInt
            ' therefore reads DBNull or an absent column as 0, and codes are set only for positive
            ' ids. Procedure codes are looked up in the diagnosis table.
            If GetRowInt(rw1, "IDADMITDX") > 0 Then rep.cAdmitDX = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDADMITDX")).Trim
            If GetRowInt(rw1, "IDPATRSN1") > 0 Then rep.cPatReason1 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDPATRSN1")).Trim
            If GetRowInt(rw1, "IDPATRSN2") > 0 Then rep.cPatReason2 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDPATRSN2")).Trim
            If GetRowInt(rw1, "IDPATRSN3") > 0 Then rep.cPatReason3 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDPATRSN3")).Trim


            If GetRowInt(rw1, "IDPRINPROC") > 0 Then rep.cPrincipalProc = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDPRINPROC")).Trim
            ' Procedure dates are assigned only when present, so the report's default date stays
            ' otherwise.
            If Not TypeOf rw1("PRINDATE") Is DBNull Then rep.dPrincipalDate = CType(rw1("PRINDATE"), Date)

            If GetRowInt(rw1, "IDOTHPROC1") > 0 Then rep.cOtherProc1 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDOTHPROC1")).Trim
            If Not TypeOf rw1("PROC1DATE") Is DBNull Then rep.dOtherProcDate1 = CType(rw1("PROC1DATE"), Date)

            If GetRowInt(rw1, "IDOTHPROC2") > 0 Then rep.cOtherProc2 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDOTHPROC2")).Trim
            If Not TypeOf rw1("PROC2DATE") Is DBNull Then rep.dOtherProcDate2 = CType(rw1("PROC2DATE"), Date)

            If GetRowInt(rw1, "IDOTHPROC3") > 0 Then rep.cOtherProc3 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDOTHPROC3")).Trim
            If Not TypeOf rw1("PROC3DATE") Is DBNull Then rep.dOtherProcDate3 = CType(rw1("PROC3DATE"), Date)

            If GetRowInt(rw1, "IDOTHPROC4") > 0 Then rep.cOtherProc4 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDOTHPROC4")).Trim
            If Not TypeOf rw1("PROC4DATE") Is DBNull Then rep.dOtherProcDate4 = CType(rw1("PROC4DATE"), Date)

            If GetRowInt(rw1, "IDOTHPROC5") > 0 Then rep.cOtherProc5 = Main.DM.Diagnos.GetCodeById(GetRowInt(rw1, "IDOTHPROC5")).Trim
            If Not TypeOf rw1("PROC5DATE") Is DBNull Then rep.dOtherProcDate5 = CType(rw1("PROC5DATE"), Date)


            ' Attending and other provider fields are filled only when the claim names that
            ' provider. The license type goes through GetRowInt because it is not in the defaults
            ' list.
            If CType(rw1("IDATNDPROV"), Integer) > 0 Then
                rep.AttendingProviderFirstName = rw1("ATTENDINGPROVFIRSTNAME").ToString.Trim
                rep.AttendingProviderLastName = rw1("ATTENDINGPROVLASTNAME").ToString.Trim
                rep.AttendingProviderNPI = rw1("ATTENDINGPROVPROVNPI").ToString.Trim
                rep.AttendingProviderQualifier = Main.DM.InsTypePB33.GetCodeById(GetRowInt(rw1, "ATTENDINGIdLicType"))
                rep.AttendingProviderLicense = rw1("ATTENDINGLicense").ToString
            End If

            If CType(rw1("IDOTHRPROV"), Integer) > 0 Then
                rep.OtherProviderFirstName = rw1("OtherPROVFIRSTNAME").ToString.Trim
                rep.OtherProviderLastName = rw1("OtherPROVLASTNAME").ToString.Trim
                rep.OtherProviderNPI = rw1("OtherPROVPROVNPI").ToString.Trim
            End If

            ' Company name and contact come from the lowest-id SYSINFO row and are cut to 20
            ' characters; for example, a 25-character name keeps its first 20.
            rw4 = Main.DM.GetFirstRow("SYSINFO ORDER BY ID")
            If rw4 IsNot Nothing Then
                If GetSafeString(rw4("NAME")).Trim.Length > 20 Then
                    rep.cCompanyName = GetSafeString(rw4("NAME")).Substring(0, 20)
                Else
                    rep.cCompanyName = GetSafeString(rw4("NAME"))
                End If
                If GetSafeString(rw4("CONTACT")).Trim.Length > 20 Then
                    rep.cContact = GetSafeString(rw4("CONTACT")).Substring(0, 20)
                Else
                    rep.cContact = GetSafeString(rw4("CONTACT"))
                End If
            End If

            ' The box 80 print flag follows the same billing-mode selection as boxes 38 and 8B.
            Select Case True
                Case MyParent.IsBillPrimary
                    If rw2 IsNot Nothing Then rep.IsPrintInsuranceInBox80 = CType(rw2("ISPRINTINSURBOX80"), Boolean)
                Case MyParent.IsBillSecondary
                    Dim rinSec As DataRow = Main.DM.Insur.GetRowById(CType(rw1("SIIDINSUR"), Integer))
                    If rinSec IsNot Nothing Then rep.IsPrintInsuranceInBox80 = CType(rinSec("ISPRINTINSURBOX80"), Boolean)
                Case Else
                    Dim rinTer As DataRow = Main.DM.Insur.GetRowById(CType(rw1("TIIDINSUR"), Integer))
                    If rinTer IsNot Nothing Then rep.IsPrintInsuranceInBox80 = CType(rinTer("ISPRINTINSURBOX80"), Boolean)
            End Select

            ' The Primary* payer fields are filled only when the claim has no remarks. If the
            ' secondary insurer is of the Medicare type, the primary insurer's data is used.
            ' Otherwise the secondary insurer is used when billing secondary, else the primary.
            rep.Remarks = GetSafeString(rw1("REMARKS")).Trim
            If rep.Remarks.Trim = "" Then
                If rep.IsSecondaryInsurance AndAlso rw3P IsNot Nothing Then
                    If CType(rw3P("IDINSTYPE"), Integer) = Main.DM.InsType.oMedicare.ID Then
                        rep.IsSecondaryMedicare = True
                    Else
                        rep.IsSecondaryMedicare = False
                    End If
                End If

                If rep.IsSecondaryMedicare AndAlso rw2 IsNot Nothing Then
                    rep.PrimaryAddress = GetSafeString(rw2("ADDRESS")).Trim
                    rep.PrimaryCity = GetSafeString(rw2("CITY")).Trim
                    rep.PrimaryName = GetSafeString(rw2("NAME")).Trim
                    rep.PrimaryState = Main._GetStateByID(CType(rw2("IDSTATE"), Integer), dvState).Trim
                    rep.PrimaryZipCode = GetSafeString(rw2("ZIP")).Trim
                Else
                    Dim rwx As DataRow
                    If rep.IsBillSecondary Then
                        rwx = Main.DM.Insur.GetRowById(CType(rw1("SIIDINSUR"), Integer))
                    Else
                        rwx = Main.DM.Insur.GetRowById(CType(rw1("PIIDINSUR"), Integer))
                    End If
                    If rwx IsNot Nothing Then
                        rep.PrimaryAddress = GetSafeString(rwx("ADDRESS")).Trim
                        rep.PrimaryCity = GetSafeString(rwx("CITY")).Trim
                        rep.PrimaryName = GetSafeString(rwx("NAME")).Trim
                        rep.PrimaryState = Main._GetStateByID(CType(rwx("IDSTATE"), Integer), dvState).Trim
                        rep.PrimaryZipCode = GetSafeString(rwx("ZIP")).Trim
                    End If
                End If
            End If

            ' Each of the qualifiers A to D is filled only for a positive id. Code "B3", compared
            ' case-insensitively, takes its descriptions from the rendering provider's TAXONOMY
            ' and PROVNPI. Any other code uses the qualifier's own NAME. Both the qualifier row
            ' and the provider row must exist, since their columns are read without a Nothing
            ' check.
            If CType(rw1("IDUBCODEQA"), Integer) > 0 Then
                rwI = Main.DM.UBCodesQualifier.GetRowById(CType(rw1("IDUBCODEQA"), Integer))
                rep.UBCodeQualifierA = rwI("CODE").ToString.Trim
                If rep.UBCodeQualifierA.Trim.ToUpper = "B3" Then
                    rep.UBCodeQualifierDescA = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("TAXONOMY").ToString.Trim
                    rep.UBCodeQualifierDescAA = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("PROVNPI").ToString.Trim
                Else
                    rep.UBCodeQualifierDescA = rwI("NAME").ToString.Trim
                End If
                rwI = Nothing
            End If
            If CType(rw1("IDUBCODEQB"), Integer) > 0 Then
                rwI = Main.DM.UBCodesQualifier.GetRowById(CType(rw1("IDUBCODEQB"), Integer))
                rep.UBCodeQualifierB = rwI("CODE").ToString.Trim
                If rep.UBCodeQualifierB.Trim.ToUpper = "B3" Then
                    rep.UBCodeQualifierDescB = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("TAXONOMY").ToString.Trim
                    rep.UBCodeQualifierDescBB = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("PROVNPI").ToString.Trim
                Else
                    rep.UBCodeQualifierDescB = rwI("NAME").ToString.Trim
                End If
                rwI = Nothing
            End If

            If CType(rw1("IDUBCODEQC"), Integer) > 0 Then
                rwI = Main.DM.UBCodesQualifier.GetRowById(CType(rw1("IDUBCODEQC"), Integer))
                rep.UBCodeQualifierC = rwI("CODE").ToString.Trim
                If rep.UBCodeQualifierC.Trim.ToUpper = "B3" Then
                    rep.UBCodeQualifierDescC = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("TAXONOMY").ToString.Trim
                    rep.UBCodeQualifierDescCC = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("PROVNPI").ToString.Trim
                Else
                    rep.UBCodeQualifierDescC = rwI("NAME").ToString.Trim
                End If
                rwI = Nothing
            End If

            If CType(rw1("IDUBCODEQD"), Integer) > 0 Then
                rwI = Main.DM.UBCodesQualifier.GetRowById(CType(rw1("IDUBCODEQD"), Integer))
                rep.UBCodeQualifierD = rwI("CODE").ToString.Trim
                If rep.UBCodeQualifierD.Trim.ToUpper = "B3" Then
                    rep.UBCodeQualifierDescD = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("TAXONOMY").ToString.Trim
                    rep.UBCodeQualifierDescDD = Main.DM.Phys.GetRowById(CType(rw1("IDRENDPROV"), Integer))("PROVNPI").ToString.Trim
                Else
                    rep.UBCodeQualifierDescD = rwI("NAME").ToString.Trim
                End If
                rwI = Nothing
            End If
            ' The result slot matches the page's position in arPages.
            arRep(jPage) = rep
        Next

        Return arRep
    End Function

    ''' <summary>
    ''' Maps a relationship name to its code, ignoring case and surrounding spaces: " spouse " gives
    ''' "01" and "Child" gives "19". Unknown names fall to "18", the same code as "SELF" and as
    ''' insureds marked ASSAME. s must not be Nothing, since ToUpper is called on it.
    ''' </summary>
    Private Function GetRelationShip(ByVal s As String) As String
        Dim Code As String = ""

        Select Case s.ToUpper.Trim
            Case "SPOUSE"
                Code = "01"
            Case "OTHER"
                Code = "G8"
            Case "CHILD"
                Code = "19"
            Case "SELF"
                Code = "18"
            Case "EMPLOYEE"
                Code = "20"
            Case "ORGAN DONOR"
                Code = "21"
            Case "CADAVER DONOR"
                Code = "40"
            Case "LIFE PARTNER"
                Code = "53"
            Case Else
                Code = "18"
        End Select

        Return Code

    End Function

    ''' <summary>
    ''' Returns 0 for a missing row, an unknown column or DBNull, so optional columns such as
    ''' left-joined ones read as "not set". Any other value is converted with CType.
    ''' </summary>
    Private Function GetRowInt(ByVal rw As DataRow, ByVal columnName As String) As Integer
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(columnName) OrElse TypeOf rw(columnName) Is System.DBNull Then
            Return 0
        End If
        Return CType(rw(columnName), Integer)
    End Function


    ''' <summary>
    ''' DBNull and Nothing become an empty string; any other value goes through CType to String.
    ''' </summary>
    Private Function GetSafeString(ByVal value As Object) As String
        If value Is Nothing OrElse TypeOf value Is System.DBNull Then
            Return ""
        End If
        Return CType(value, String)
    End Function

    ''' <summary>
    ''' Replaces DBNull with 0 in the listed columns of the row, in place, so the caller's later
    ''' Integer casts and "&gt; 0" tests see 0 for "not set". Non-null values are left untouched.
    ''' UBPROCS columns are not covered and go through GetRowInt instead.
    ''' </summary>
    Private Sub EnsureNullableIntegerDefaults(ByVal rw As DataRow)
        If rw Is Nothing Then Exit Sub

        ' Each name must match an alias from the claim query, such as PATIDSTATE or OpProvID; a
        ' name that matches no column is skipped silently by the Contains test.
        Dim cols() As String = {"IDFACILITY", "IDINSURPRI", "IDINSURSEC", "IDINSURTER", "IDINSURDET", _
                                "FIDSTATE", "FPIDSTATE", "PATIDSTATE", "IDSTATE", "PHYSID", "IDRENDPROV", _
                                "IDDIAGNOS1", "IDDIAGNOS2", "IDDIAGNOS3", "IDDIAGNOS4", "IDDIAGNOS5", "IDDIAGNOS6", _
                                "IDDIAGNOSG", "IDDIAGNOSH", "IDDIAGNOSI", "IDDIAGNOSJ", "IDDIAGNOSK", "IDDIAGNOSL", _
                                "IDDIAGNOSM", "IDDIAGNOSN", "IDDIAGNOSO", "IDDIAGNOSP", "IDDIAGNOSQ", _
                                "IDPOACODEA", "IDPOACODEB", "IDPOACODEC", "IDPOACODED", "IDPOACODEE", _
                                "IDPOACODEF", "IDPOACODEG", "IDPOACODEH", "IDPOACODEI", "IDPOACODEJ", _
                                "IDPOACODEK", "IDPOACODEL", "IDPOACODEM", "IDPOACODEN", "IDPOACODEO", _
                                "IDPOACODEP", "IDPOACODEQ", "IDECODEA", "IDECODEB", "IDECODEC", _
                                "IDPOAECODA", "IDPOAECODB", "IDPOAECODC", "IDPOAPRIN", "IDPRINDIAG", _
                                "PIIDINSUR", "SIIDINSUR", "TIIDINSUR", "IDADMSRC", "IDDISCRGHR", _
                                "IDPATSTAT", "OpProvID", "OpProvIdLicType", "PROVSTATE", "IDADMHR", _
                                "IDADMTYPE", "IDBILLTYPE", "IDINFOREL", "IDBENASSGN", "IDPRIORAUT", _
                                "IDATNDPROV", "IDOTHRPROV", "IDUBCODEQA", "IDUBCODEQB", "IDUBCODEQC", "IDUBCODEQD"}

        For Each c As String In cols
            If rw.Table.Columns.Contains(c) AndAlso TypeOf rw(c) Is System.DBNull Then
                rw(c) = 0
            End If
        Next
    End Sub
#End Region
End Class
