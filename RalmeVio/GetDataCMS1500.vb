' Turns one page of claims into an RptCMS1500Data object for the claim-form report. GetRep1500
' picks one of four claim queries from the parent's IsBill* flags, then loads service lines,
' payments and lookup tables. The first claim row feeds the patient, insured, insurer, provider
' and facility fields. The lines from Page1500.ServLineFrom to ServLineTo feed oServices and the
' diagnosis codes. The Safe* helpers map DBNull and Nothing to blank, zero, False or 1/1/1900, and
' EnsureTransactRenderingProviderColumn runs before the line query that joins on
' TRANSACT.IDRENDPROV.
Option Strict Off
Imports Telerik.Reporting.Processing
Imports System.Globalization

''' <summary>
''' Keeps only the parent form between calls. GetRep1500 creates a new RptCMS1500Data each time, so
''' nothing from one page carries into the next.
''' </summary>
Public Class GetDataCMS1500

    ''' <summary>
    ''' Read for its IsBillPrimary, IsBillSecondary, IsBillTertiary and IsBillIndependent flags,
    ''' which pick the query variant and decide which insurer columns feed each field. It is also
    ''' called at the end of GetRep1500 through Set4DiagCodes.
    ''' </summary>
    Dim MyParent As FrRpt1500

    ''' <summary>
    ''' The parent must be set before GetRep1500 runs, since nearly every branch there reads its
    ''' flags.
    ''' </summary>
    Public Sub New(ByVal oMyparent As FrRpt1500)
        MyParent = oMyparent
    End Sub

    ''' <summary>
    ''' CInt also converts strings and decimals, rounding halves to even: 2.5 gives 2 and 3.5 gives
    ''' 4. Text that is not a number throws InvalidCastException.
    ''' </summary>
    Private Shared Function SafeInt(ByVal val As Object) As Integer
        If IsDBNull(val) OrElse val Is Nothing Then Return 0
        Return CInt(val)
    End Function

    ''' <summary>
    ''' Trims the text, so a fixed-width value such as ten spaces comes back as an empty string.
    ''' Several checks below compare against the empty string and depend on this.
    ''' </summary>
    Private Shared Function SafeStr(ByVal val As Object) As String
        If IsDBNull(val) OrElse val Is Nothing Then Return ""
        Return CStr(val).Trim()
    End Function

    ''' <summary>
    ''' CBool treats any nonzero number as True and accepts the strings True and False. Other text
    ''' throws InvalidCastException.
    ''' </summary>
    Private Shared Function SafeBool(ByVal val As Object) As Boolean
        If IsDBNull(val) OrElse val Is Nothing Then Return False
        Return CBool(val)
    End Function

    ''' <summary>
    ''' DBNull, Nothing and the stored empty date 12/30/1899 return 1/1/1900, the "no date" value
    ''' every date check in this class compares against.
    ''' </summary>
    Private Shared Function SafeDate(ByVal val As Object) As Date
        ' OrElse stops before CDate is reached when the value is DBNull or Nothing, because CDate
        ' on DBNull would throw.
        If IsDBNull(val) OrElse val Is Nothing OrElse CDate(val) = #12/30/1899# Then Return #1/1/1900#
        Return CDate(val)
    End Function

    ''' <summary>
    ''' Returning zero for DBNull or Nothing keeps running sums such as nTotalCharge, nBalance and
    ''' nPaid from failing on empty columns.
    ''' </summary>
    Private Shared Function SafeDec(ByVal val As Object) As Decimal
        If IsDBNull(val) OrElse val Is Nothing Then Return 0
        Return CDec(val)
    End Function

    ''' <summary>
    ''' Loads rows for every claim in lPage1500.IdsClaims but takes all header data from the first
    ''' claim row only. The IdClaim passed in is replaced by that row's ID. The ID list must match
    ''' at least one claim, since Rows(0) is read without a check.
    ''' </summary>
    Public Function GetRep1500(ByVal lPage1500 As Page1500) As RptCMS1500Data
        Dim lNrClaim As Integer = lPage1500.IdClaim
        Dim strSelClaims As String
        Dim lNrIns As Integer
        ' Holds an INSTYPE ID as an Integer. It is later reused for the secondary insurer's type,
        ' after its first value has already been copied into nIDInstype.
        Dim strInsType As Integer
        Dim oInsurRelatedToClaimItem As DataRowView
        Dim oInsTypeRelatedToClaimItem As DataRowView
        Dim oInsSecondaryTypeRelatedToClaimItem As DataRowView = Nothing
        Dim rwOrdProv As DataRow
        Dim rwProv As DataRow
        Dim rwFrom As DataRow
        Dim rwService As DataRow
        Dim rwServ As RptCMS1500Data.Service
        Dim rwProc As DataRow
        Dim rwPaid As DataRow

        Dim oInsPrim As DataRowView = Nothing
        Dim oInsDet As DataRowView = Nothing
        Dim oInsSecond As DataRowView = Nothing
        Dim nPrPatInsurId As Integer
        Dim MySettings As RptCMS1500Data
        Dim anesthesia As Boolean

        ' IDs of the PATINS rows named SELF, SPOUSE, CHILD and OTHER. Each stays 0 when no row
        ' with that name exists.
        Dim nIdSelf, nIdSpouse, nIdChild, nIdOther As Integer

        nIdSelf = 0
        nIdSpouse = 0
        nIdChild = 0
        nIdOther = 0
        rwOrdProv = Nothing

        ' Culture passed to Date.ParseExact for the anesthesia times. The ':' in the HH:mm pattern
        ' stands for this culture's time separator, so parsing follows the machine's culture.
        Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture

        ' The four variants differ in their insurer joins. Primary and secondary join PINS to
        ' IDINSURPRI and SINS to IDINSURSEC. Tertiary joins PINS to IDINSURSEC and SINS to
        ' IDINSURTER. The last joins PINS to IDINSURDET and SINS to IDINSURPRI. Every PI* and SI*
        ' column read below therefore refers to a different policy depending on the mode.
        If MyParent.IsBillPrimary Then
            strSelClaims = "select CLAIMS.*, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.MIDDLENAME, PATIENT2.DOB, PATIENT2.SEX, PATIENT2.IDMARITAL, PATIENT2.IDEMPLSTAT, PATIENT2.ADDRESS1, PATIENT2.CITY, PATIENT2.IDSTATE as PATIDSTATE, PATIENT2.ZIPCODE, PATIENT2.ZIPEXT, PATIENT2.HOMEPHONE, PATIENT1.PAN, PATIENT2.ISSIGN, PINS.IDINSUR AS PIIDINSUR, PINS.IDPATINS AS PIIDPATINS, PINS.ASSAME AS PIASSAME, PINS.IDNO AS PIIDNO, PINS.LASTNAME AS PILASTNAME, PINS.FIRSTNAM AS PIFIRSTNAM, PINS.ISSIGN AS PIISSIGN, PINS.GROUPNO AS PIGROUPNO, PINS.ADDRESS AS PIADDRESS, PINS.CITY AS PICITY, PINS.IDSTATE AS PIIDSTATE, PINS.ZIPCODE AS PIZIPCODE, PINS.ZIPEXT AS PIZIPEXT, PINS.EMPLOYER AS PIEMPLOYER, PINS.SEX AS PISEX, PINS.DOB AS PIDOB, PINS.INSPLANNAM as PINSPLANNAM, SINS.IDINSUR AS SIIDINSUR, SINS.IDPATINS AS SIIDPATINS, SINS.ASSAME AS SIASSAME, SINS.IDNO AS SIIDNO, SINS.LASTNAME AS SILASTNAME, SINS.FIRSTNAM AS SIFIRSTNAM, SINS.ISSIGN AS SIISSIGN, SINS.GROUPNO AS SIGROUPNO, SINS.ADDRESS AS SIADDRESS, SINS.CITY AS SICITY, SINS.IDSTATE AS SIIDSTATE, SINS.ZIPCODE AS SIZIPCODE, SINS.ZIPEXT AS SIZIPEXT, SINS.EMPLOYER AS SIEMPLOYER, SINS.SEX AS SISEX, SINS.DOB AS SIDOB, SINS.INSPLANNAM as SINSPLANNAM, MARITAL.NAME as MARITAL, EMPLSTAT.NAME as EMPLSTAT, FACILITY.FACILITY, FACILITY.ADDRESS as FADDRESS, FACILITY.CITY as FCITY, FACILITY.IDSTATE as FIDSTATE, FACILITY.ZIP as FZIPCODE, FACILITY.ZIPEXT as FZIPEXT, FACILITY.COMMERCID as FMCOMMERCIAL, FACILITY.FACNPI, FACILITY.STATENO as FSTATENO, FACILITY.LOCATIONNO AS FLOCATIONNO, PHYS.ID as PHYSID, PHYS.FIRSTNAME as PROVFNAME, PHYS.LASTNAME as PROVLNAME, PHYS.MIDDLENAME as PROVMNAME, PHYS.TITLE as PROVTITLE, PHYS.ADDRESS1 as PROVADDR, PHYS.CITY as PROVCITY, PHYS.IDSTATE as PROVSTATE, PHYS.ZIP as PROVZIP, PHYS.ZIPEXT as PROVZIPEXT, PHYS.PHONE as PROVPHONE, PHYS.PROVNPI, PHYS.BILLNPI, PHYS.PROVUPIN, PHYS.TAXID as PROVTAXID, PHYS.NAME33 as PROVNAME33, PHYS.TAXISSSN as PROVTAXSSN, PHYS.IDENITY as PROVENTITY, PHYS.CLIAID, PHYS.TAXONOMY, PHYS.BILLTAX, REFER.ID as REFERID, REFER.FIRSTNAME as REFFNAME, REFER.LASTNAME as REFLNAME, REFER.MIDDLENAME as REFMNAME, REFER.PROVNPI as REFPROVNPI, REFER.IDLICTYPE as RIDLICTYPE, REFER.LICENSE as RLICENSE, REFER.REFLICENSE as REFLICENSE, REFER.PROVUPIN as REFPROVUPIN, REFER.TITLE as REFTITLE from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID left join PHYS REFER on CLAIMS.IDREFPROV=REFER.ID left join MARITAL on PATIENT2.IDMARITAL=MARITAL.ID left join EMPLSTAT on PATIENT2.IDEMPLSTAT=EMPLSTAT.ID left join FACILITY on FACILITY.ID=CLAIMS.IDFACILITY where CLAIMS.ID in (" & lPage1500.IdsClaims.GetIdsClaimsString() & ") order by CLAIMS.DOS"
        ElseIf MyParent.IsBillSecondary Then
            ' Same as the primary query plus PINS.CARIERCODE. That column exists only in this
            ' variant, so it can be read only in secondary mode.
            strSelClaims = "select CLAIMS.*, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.MIDDLENAME, PATIENT2.DOB, PATIENT2.SEX, PATIENT2.IDMARITAL, PATIENT2.IDEMPLSTAT, PATIENT2.ADDRESS1, PATIENT2.CITY, PATIENT2.IDSTATE as PATIDSTATE, PATIENT2.ZIPCODE, PATIENT2.ZIPEXT, PATIENT2.HOMEPHONE, PATIENT1.PAN, PATIENT2.ISSIGN, PINS.IDINSUR AS PIIDINSUR, PINS.IDPATINS AS PIIDPATINS, PINS.ASSAME AS PIASSAME, PINS.IDNO AS PIIDNO, PINS.LASTNAME AS PILASTNAME, PINS.FIRSTNAM AS PIFIRSTNAM, PINS.ISSIGN AS PIISSIGN, PINS.GROUPNO AS PIGROUPNO, PINS.ADDRESS AS PIADDRESS, PINS.CITY AS PICITY, PINS.IDSTATE AS PIIDSTATE, PINS.ZIPCODE AS PIZIPCODE, PINS.ZIPEXT AS PIZIPEXT, PINS.EMPLOYER AS PIEMPLOYER, PINS.SEX AS PISEX, PINS.DOB AS PIDOB, PINS.INSPLANNAM as PINSPLANNAM, SINS.IDINSUR AS SIIDINSUR, SINS.IDPATINS AS SIIDPATINS, SINS.ASSAME AS SIASSAME, SINS.IDNO AS SIIDNO, SINS.LASTNAME AS SILASTNAME, SINS.FIRSTNAM AS SIFIRSTNAM, SINS.ISSIGN AS SIISSIGN, SINS.GROUPNO AS SIGROUPNO, SINS.ADDRESS AS SIADDRESS, SINS.CITY AS SICITY, SINS.IDSTATE AS SIIDSTATE, SINS.ZIPCODE AS SIZIPCODE, SINS.ZIPEXT AS SIZIPEXT, SINS.EMPLOYER AS SIEMPLOYER, SINS.SEX AS SISEX, SINS.DOB AS SIDOB, SINS.INSPLANNAM as SINSPLANNAM, MARITAL.NAME as MARITAL, EMPLSTAT.NAME as EMPLSTAT, FACILITY.FACILITY, FACILITY.ADDRESS as FADDRESS, FACILITY.CITY as FCITY, FACILITY.IDSTATE as FIDSTATE, FACILITY.ZIP as FZIPCODE, FACILITY.ZIPEXT as FZIPEXT, FACILITY.COMMERCID as FMCOMMERCIAL, FACILITY.FACNPI, FACILITY.STATENO as FSTATENO, FACILITY.LOCATIONNO AS FLOCATIONNO,PHYS.ID as PHYSID, PHYS.FIRSTNAME as PROVFNAME, PHYS.LASTNAME as PROVLNAME, PHYS.MIDDLENAME as PROVMNAME, PHYS.TITLE as PROVTITLE, PHYS.ADDRESS1 as PROVADDR, PHYS.CITY as PROVCITY, PHYS.IDSTATE as PROVSTATE, PHYS.ZIP as PROVZIP, PHYS.ZIPEXT as PROVZIPEXT, PHYS.PHONE as PROVPHONE, PHYS.PROVNPI, PHYS.BILLNPI, PHYS.PROVUPIN, PHYS.TAXID as PROVTAXID, PHYS.NAME33 as PROVNAME33, PHYS.TAXISSSN as PROVTAXSSN, PHYS.IDENITY as PROVENTITY,PHYS.CLIAID, PHYS.TAXONOMY, PHYS.BILLTAX, REFER.ID as REFERID, REFER.FIRSTNAME as REFFNAME, REFER.LASTNAME as REFLNAME, REFER.MIDDLENAME as REFMNAME, REFER.PROVNPI as REFPROVNPI, REFER.IDLICTYPE as RIDLICTYPE, REFER.LICENSE as RLICENSE, REFER.REFLICENSE as REFLICENSE, REFER.PROVUPIN as REFPROVUPIN, REFER.TITLE as REFTITLE, PINS.CARIERCODE from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID left join PHYS REFER on CLAIMS.IDREFPROV=REFER.ID left join MARITAL on PATIENT2.IDMARITAL=MARITAL.ID left join EMPLSTAT on PATIENT2.IDEMPLSTAT=EMPLSTAT.ID left join FACILITY on FACILITY.ID=CLAIMS.IDFACILITY where CLAIMS.ID in (" & lPage1500.IdsClaims.GetIdsClaimsString() & ") order by CLAIMS.DOS"
        ElseIf MyParent.IsBillTertiary Then
            strSelClaims = "select CLAIMS.*, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.MIDDLENAME, PATIENT2.DOB, PATIENT2.SEX, PATIENT2.IDMARITAL, PATIENT2.IDEMPLSTAT, PATIENT2.ADDRESS1, PATIENT2.CITY, PATIENT2.IDSTATE as PATIDSTATE, PATIENT2.ZIPCODE, PATIENT2.ZIPEXT, PATIENT2.HOMEPHONE, PATIENT1.PAN, PATIENT2.ISSIGN, PINS.IDINSUR AS PIIDINSUR, PINS.IDPATINS AS PIIDPATINS, PINS.ASSAME AS PIASSAME, PINS.IDNO AS PIIDNO, PINS.LASTNAME AS PILASTNAME, PINS.FIRSTNAM AS PIFIRSTNAM, PINS.ISSIGN AS PIISSIGN, PINS.GROUPNO AS PIGROUPNO, PINS.ADDRESS AS PIADDRESS, PINS.CITY AS PICITY, PINS.IDSTATE AS PIIDSTATE, PINS.ZIPCODE AS PIZIPCODE, PINS.ZIPEXT AS PIZIPEXT, PINS.EMPLOYER AS PIEMPLOYER, PINS.SEX AS PISEX, PINS.DOB AS PIDOB, PINS.INSPLANNAM as PINSPLANNAM, SINS.IDINSUR AS SIIDINSUR, SINS.IDPATINS AS SIIDPATINS, SINS.ASSAME AS SIASSAME, SINS.IDNO AS SIIDNO, SINS.LASTNAME AS SILASTNAME, SINS.FIRSTNAM AS SIFIRSTNAM, SINS.ISSIGN AS SIISSIGN, SINS.GROUPNO AS SIGROUPNO, SINS.ADDRESS AS SIADDRESS, SINS.CITY AS SICITY, SINS.IDSTATE AS SIIDSTATE, SINS.ZIPCODE AS SIZIPCODE, SINS.ZIPEXT AS SIZIPEXT, SINS.EMPLOYER AS SIEMPLOYER, SINS.SEX AS SISEX, SINS.DOB AS SIDOB, SINS.INSPLANNAM as SINSPLANNAM, MARITAL.NAME as MARITAL, EMPLSTAT.NAME as EMPLSTAT, FACILITY.FACILITY, FACILITY.ADDRESS as FADDRESS, FACILITY.CITY as FCITY, FACILITY.IDSTATE as FIDSTATE, FACILITY.ZIP as FZIPCODE, FACILITY.ZIPEXT as FZIPEXT, FACILITY.COMMERCID as FMCOMMERCIAL, FACILITY.FACNPI, FACILITY.STATENO as FSTATENO, FACILITY.LOCATIONNO AS FLOCATIONNO, PHYS.ID as PHYSID, PHYS.FIRSTNAME as PROVFNAME, PHYS.LASTNAME as PROVLNAME, PHYS.MIDDLENAME as PROVMNAME, PHYS.TITLE as PROVTITLE, PHYS.ADDRESS1 as PROVADDR, PHYS.CITY as PROVCITY, PHYS.IDSTATE as PROVSTATE, PHYS.ZIP as PROVZIP, PHYS.ZIPEXT as PROVZIPEXT, PHYS.PHONE as PROVPHONE, PHYS.PROVNPI, PHYS.BILLNPI, PHYS.PROVUPIN, PHYS.TAXID as PROVTAXID, PHYS.NAME33 as PROVNAME33, PHYS.TAXISSSN as PROVTAXSSN, PHYS.IDENITY as PROVENTITY, PHYS.CLIAID, PHYS.TAXONOMY, PHYS.BILLTAX, REFER.ID as REFERID, REFER.FIRSTNAME as REFFNAME, REFER.LASTNAME as REFLNAME, REFER.MIDDLENAME as REFMNAME, REFER.PROVNPI as REFPROVNPI, REFER.IDLICTYPE as RIDLICTYPE, REFER.LICENSE as RLICENSE, REFER.REFLICENSE as REFLICENSE, REFER.PROVUPIN as REFPROVUPIN, REFER.TITLE as REFTITLE from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURSEC = PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURTER = SINS.ID left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID left join PHYS REFER on CLAIMS.IDREFPROV=REFER.ID left join MARITAL on PATIENT2.IDMARITAL=MARITAL.ID left join EMPLSTAT on PATIENT2.IDEMPLSTAT=EMPLSTAT.ID left join FACILITY on FACILITY.ID=CLAIMS.IDFACILITY where CLAIMS.ID in (" & lPage1500.IdsClaims.GetIdsClaimsString() & ") order by CLAIMS.DOS"
        Else
            ' Also reached when no IsBill flag is set. Adds SUPERVISING.PROVNPI as SUPERVISINGNPI,
            ' a column only this variant returns.
            strSelClaims = "select CLAIMS.*, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.MIDDLENAME, PATIENT2.DOB, PATIENT2.SEX, PATIENT2.IDMARITAL, PATIENT2.IDEMPLSTAT, PATIENT2.ADDRESS1, PATIENT2.CITY, PATIENT2.IDSTATE as PATIDSTATE, PATIENT2.ZIPCODE, PATIENT2.ZIPEXT, PATIENT2.HOMEPHONE, PATIENT1.PAN, PATIENT2.ISSIGN, PINS.IDINSUR AS PIIDINSUR, PINS.IDPATINS AS PIIDPATINS, PINS.ASSAME AS PIASSAME, PINS.IDNO AS PIIDNO, PINS.LASTNAME AS PILASTNAME, PINS.FIRSTNAM AS PIFIRSTNAM, PINS.ISSIGN AS PIISSIGN, PINS.GROUPNO AS PIGROUPNO, PINS.ADDRESS AS PIADDRESS, PINS.CITY AS PICITY, PINS.IDSTATE AS PIIDSTATE, PINS.ZIPCODE AS PIZIPCODE, PINS.ZIPEXT AS PIZIPEXT, PINS.EMPLOYER AS PIEMPLOYER, PINS.SEX AS PISEX, PINS.DOB AS PIDOB, PINS.INSPLANNAM as PINSPLANNAM, SINS.IDINSUR AS SIIDINSUR, SINS.IDPATINS AS SIIDPATINS, SINS.ASSAME AS SIASSAME, SINS.IDNO AS SIIDNO, SINS.LASTNAME AS SILASTNAME, SINS.FIRSTNAM AS SIFIRSTNAM, SINS.ISSIGN AS SIISSIGN, SINS.GROUPNO AS SIGROUPNO, SINS.ADDRESS AS SIADDRESS, SINS.CITY AS SICITY, SINS.IDSTATE AS SIIDSTATE, SINS.ZIPCODE AS SIZIPCODE, SINS.ZIPEXT AS SIZIPEXT, SINS.EMPLOYER AS SIEMPLOYER, SINS.SEX AS SISEX, SINS.DOB AS SIDOB, SINS.INSPLANNAM as SINSPLANNAM, MARITAL.NAME as MARITAL, EMPLSTAT.NAME as EMPLSTAT, FACILITY.FACILITY, FACILITY.ADDRESS as FADDRESS, FACILITY.CITY as FCITY, FACILITY.IDSTATE as FIDSTATE, FACILITY.ZIP as FZIPCODE, FACILITY.ZIPEXT as FZIPEXT, FACILITY.COMMERCID as FMCOMMERCIAL, FACILITY.FACNPI,FACILITY.STATENO as FSTATENO, FACILITY.LOCATIONNO AS FLOCATIONNO,PHYS.ID as PHYSID, PHYS.FIRSTNAME as PROVFNAME, PHYS.LASTNAME as PROVLNAME, PHYS.MIDDLENAME as PROVMNAME, PHYS.TITLE as PROVTITLE, PHYS.ADDRESS1 as PROVADDR, PHYS.CITY as PROVCITY, PHYS.IDSTATE as PROVSTATE, PHYS.ZIP as PROVZIP, PHYS.ZIPEXT as PROVZIPEXT, PHYS.PHONE as PROVPHONE, PHYS.PROVNPI, PHYS.BILLNPI, PHYS.PROVUPIN, PHYS.TAXID as PROVTAXID, PHYS.NAME33 as PROVNAME33, PHYS.TAXISSSN as PROVTAXSSN, PHYS.IDENITY as PROVENTITY, PHYS.CLIAID, PHYS.TAXONOMY, PHYS.BILLTAX, REFER.ID as REFERID, REFER.FIRSTNAME as REFFNAME, REFER.LASTNAME as REFLNAME, REFER.MIDDLENAME as REFMNAME, REFER.PROVNPI as REFPROVNPI, REFER.IDLICTYPE as RIDLICTYPE, REFER.LICENSE as RLICENSE, REFER.REFLICENSE as REFLICENSE, REFER.PROVUPIN as REFPROVUPIN, REFER.TITLE as REFTITLE, SUPERVISING.PROVNPI as SUPERVISINGNPI from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURDET = PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURPRI = SINS.ID left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID left join PHYS REFER on CLAIMS.IDREFPROV=REFER.ID left join PHYS SUPERVISING on CLAIMS.IDSVPROV=SUPERVISING.ID left join MARITAL on PATIENT2.IDMARITAL=MARITAL.ID left join EMPLSTAT on PATIENT2.IDEMPLSTAT=EMPLSTAT.ID left join FACILITY on FACILITY.ID=CLAIMS.IDFACILITY where CLAIMS.ID in (" & lPage1500.IdsClaims.GetIdsClaimsString() & ") order by CLAIMS.DOS"
        End If
        ' The query sorts by CLAIMS.DOS, and the first row of the returned table becomes rwFrom
        ' below.
        Dim ds1 As DataView = DM.GetData(strSelClaims)
        ' Must run before the line query, because that query joins PHYS on TRANSACT.IDRENDPROV and
        ' would fail if the column were absent.
        EnsureTransactRenderingProviderColumn()

        ' The DIAGCODE columns use IFNULL with ten spaces, so an unset diagnosis reads as blanks
        ' that trim to an empty string and CStr never meets DBNull. Lines are ordered by
        ' TRANSACT.ID alone when SI.IsDiffClaims is true, otherwise by SERVFROM and then ID.
        ' ServLineFrom and ServLineTo index into that order.
        strSelClaims = "select TRANSACT.*, LINEPHYS.ID as LINEPHYSID, LINEPHYS.PROVNPI as LINEPROVNPI, LINEPHYS.TAXONOMY as LINEPHYSTAXONOMY, SERVPL.CODE as SERVPL, IFNULL(D1.CODE,space(10)) as DIAGCODE1 , IFNULL(D2.CODE,space(10)) as DIAGCODE2, IFNULL(D3.CODE,space(10)) as DIAGCODE3, IFNULL(D4.CODE,space(10)) as DIAGCODE4 , IFNULL(D5.CODE,space(10)) as DIAGCODE5 , IFNULL(D6.CODE,space(10)) as DIAGCODE6, IFNULL(DG.CODE,space(10)) as DIAGCODEG , IFNULL(DH.CODE,space(10)) as DIAGCODEH, IFNULL(DI.CODE,space(10)) as DIAGCODEI, IFNULL(DJ.CODE,space(10)) as DIAGCODEJ , IFNULL(DK.CODE,space(10)) as DIAGCODEK , IFNULL(DL.CODE,space(10)) as DIAGCODEL from TRANSACT left join PHYS as LINEPHYS on TRANSACT.IDRENDPROV=LINEPHYS.ID left join SERVPL on TRANSACT.IDSERVPL=SERVPL.ID left join DIAGNOS as D1 on TRANSACT.IDDIAGNOS=D1.ID left join DIAGNOS as D2 on TRANSACT.IDDIAGNOS2=D2.ID left join DIAGNOS as D3 on TRANSACT.IDDIAGNOS3=D3.ID left join DIAGNOS as D4 on TRANSACT.IDDIAGNOS4=D4.ID left join DIAGNOS as D5 on TRANSACT.IDDIAGNOS5=D5.ID left join DIAGNOS as D6 on TRANSACT.IDDIAGNOS6=D6.ID left join DIAGNOS as DG on TRANSACT.IDDIAGNOSG=DG.ID left join DIAGNOS as DH on TRANSACT.IDDIAGNOSH=DH.ID left join DIAGNOS as DI on TRANSACT.IDDIAGNOSI=DI.ID left join DIAGNOS as DJ on TRANSACT.IDDIAGNOSJ=DJ.ID left join DIAGNOS as DK on TRANSACT.IDDIAGNOSK=DK.ID left join DIAGNOS as DL on TRANSACT.IDDIAGNOSL=DL.ID where IDCLAIMS in (" & lPage1500.IdsClaims.GetIdsClaimsString() & ") group by ID order by " & IIf(SI.IsDiffClaims, "TRANSACT.ID", "SERVFROM,TRANSACT.ID").ToString()
        Dim ds2 As DataView = DM.GetData(strSelClaims)

        ' Returns one row per claim that has payments of the remaining types. Billed, adjustment,
        ' reassign and patient-responsibility entries are left out of the sum. A claim with only
        ' excluded entries returns no row at all.
        strSelClaims = "select IDCLAIMS, sum(AMOUNT) as PAID from PAYNADJ where PAYNADJ.PNBTYPE<>" & CN_BILLED_2.ToString & " and PAYNADJ.PNBTYPE<>" & CN_ADJUSTMENTS_3.ToString & " and PAYNADJ.PNBTYPE<>" & CN_REASSIGN_8.ToString & " and PAYNADJ.PNBTYPE<>" & CN_PAT_RESPONSIBILITY_10.ToString & " and IDCLAIMS in(" & lPage1500.IdsClaims.GetIdsClaimsString() & " ) group by IDCLAIMS "
        Dim ds3 As DataView = DM.GetData(strSelClaims)

        ' Every PAYNADJ entry of the page's claims. It is used only to look for the
        ' billed-secondary marker on the first claim.
        strSelClaims = "select ID, IDCLAIMS, PNBDATE, PNBTYPE, PNBTYPE2 from PAYNADJ where IDCLAIMS in(" & lPage1500.IdsClaims.GetIdsClaimsString() & ") order by IDCLAIMS, ID, PNBDATE"
        Dim ds33 As DataView = DM.GetData(strSelClaims)

        strSelClaims = "select * from STATES"
        Dim ds5 As DataView = DM.GetData(strSelClaims)

        strSelClaims = "select * from INSTYPE"
        Dim ds6 As DataView = DM.GetData(strSelClaims)

        strSelClaims = "select * from INSUR"
        Dim ds7 As DataView = DM.GetData(strSelClaims)

        strSelClaims = "select * from PATINS"
        ' PATINS holds the relationship names. The loop below turns them into IDs, so relationship
        ' IDs on policy rows can be compared against them.
        Dim ds8 As DataView = DM.GetData(strSelClaims)

        ' Names are compared trimmed and upper-cased, so 'Spouse ' matches SPOUSE. If two rows
        ' share a name, the later row's ID wins.
        For Each R As DataRow In ds8.Table.Rows
            Dim nId As Integer = SafeInt(R("ID"))
            Select Case SafeStr(R("NAME")).ToUpper()
                Case "SELF"
                    nIdSelf = nId
                Case "SPOUSE"
                    nIdSpouse = nId
                Case "CHILD"
                    nIdChild = nId
                Case "OTHER"
                    nIdOther = nId
            End Select
        Next

        ' The relation ties TRANSACT.IDCLAIMS to CLAIMS.ID. By default Relations.Add also creates
        ' a unique constraint on the claim IDs and a foreign-key constraint on the lines. A line
        ' whose IDCLAIMS has no loaded claim therefore makes Add throw.
        Dim ds As New DataSet
        ds1.Table.TableName = "CLAIMS"
        ds2.Table.TableName = "TRANSACT"
        ds.Tables.Add(ds1.Table)
        ds.Tables.Add(ds2.Table)
        ds.Relations.Add("CLAIMS2TRANSACT", ds1.Table.Columns("ID"), ds2.Table.Columns("IDCLAIMS"))

        ' The first claim in DOS order supplies every header field. Other claims on the page
        ' contribute only their lines, charge and balance totals, and paid amounts.
        rwFrom = ds1.Table.Rows(0)
        ' Used later to override the referring provider's license, UPIN and NPI. The ID passed is
        ' 0 when the claim has no ordering provider.
        rwOrdProv = DM.Phys.GetRowById(SafeInt(rwFrom("IDORDPROV")))

        ' A null SIIDINSUR means the SINS join found no row. Filling the SI columns with blanks,
        ' zeros and False lets later code read them without null checks. SIDOB is not filled, and
        ' the DOBSec step tests it for null.
        If IsDBNull(rwFrom("SIIDINSUR")) Then
            rwFrom("SIIDINSUR") = 0
            rwFrom("SIIDNO") = ""
            rwFrom("SIGROUPNO") = ""
            rwFrom("SIEMPLOYER") = ""
            rwFrom("SIASSAME") = False
            rwFrom("SILASTNAME") = ""
            rwFrom("SIFIRSTNAM") = ""
            rwFrom("SIADDRESS") = ""
            rwFrom("SICITY") = ""
            rwFrom("SIIDSTATE") = 0
            rwFrom("SIZIPCODE") = ""
            rwFrom("SIZIPEXT") = ""
            rwFrom("SIIDPATINS") = 0
            rwFrom("SIISSIGN") = False
            rwFrom("SISEX") = ""
        End If

        ' Replaces the IdClaim taken from the page with the first loaded claim's ID. This value
        ' tags the debug claim ID and limits the billed-secondary scan to that claim.
        lNrClaim = SafeInt(rwFrom("ID"))

        ' Fields not assigned below keep the defaults of a new RptCMS1500Data.
        MySettings = New RptCMS1500Data
        MySettings.Page1500 = lPage1500
        MySettings.DebugClaimId = lNrClaim
        MySettings.DebugRenderingProviderId = SafeInt(rwFrom("IDRENDPROV"))
        MySettings.DebugFacilityId = SafeInt(rwFrom("IDFACILITY"))

        ' Set only when all three hold: billing is secondary, the PINS insurer's PB33 equals
        ' DM.InsTypePB33.IdMedicare, and the SINS insurer has ISMEDICAL set. Otherwise
        ' IsSecondaryMediCal keeps its default.
        If MyParent.IsBillSecondary Then
            If SafeInt(rwFrom("PIIDINSUR")) > 0 AndAlso SafeInt(DM.Insur.GetRowById(SafeInt(rwFrom("PIIDINSUR")))("PB33")) = DM.InsTypePB33.IdMedicare AndAlso SafeInt(rwFrom("SIIDINSUR")) > 0 Then
                If SafeBool(DM.Insur.GetRowById(SafeInt(rwFrom("SIIDINSUR")))("ISMEDICAL")) Then
                    MySettings.IsSecondaryMediCal = True
                End If
            End If
        End If
        MySettings.IsBillPrimary = MyParent.IsBillPrimary
        MySettings.IsBillSecondary = MyParent.IsBillSecondary
        MySettings.IsBillTertiary = MyParent.IsBillTertiary
        MySettings.IsBillIndependent = MyParent.IsBillIndependent

        ' Select Case True takes the first true flag in the order primary, secondary, tertiary,
        ' independent. With no flag set, lNrIns stays 0 and oInsPrim stays Nothing.
        lNrIns = 0
        Select Case True
            Case MyParent.IsBillPrimary
                lNrIns = SafeInt(rwFrom("IDINSURPRI"))
            Case MyParent.IsBillSecondary
                lNrIns = SafeInt(rwFrom("IDINSURSEC"))
            Case MyParent.IsBillTertiary
                lNrIns = SafeInt(rwFrom("IDINSURTER"))
            Case MyParent.IsBillIndependent
                lNrIns = SafeInt(rwFrom("IDINSURDET"))
        End Select

        Dim rwIns As DataRow
        ' Goes from the billed policy row in INSURDETAILS to its IDINSUR, and then to the INSUR
        ' row through ScanFind over ds7. A missing policy row or an unknown insurer leaves
        ' oInsPrim as Nothing, so the defaults below apply.
        If lNrIns > 0 Then
            rwIns = DM.GetFirstRow("INSURDETAILS WHERE ID = " & lNrIns.ToString)
            If rwIns IsNot Nothing Then
                oInsPrim = ScanFind(SafeInt(rwIns("IDINSUR")), ds7)
            End If
        End If
        ' The insurer of the PINS policy, whatever the billing mode. It feeds InsPriName and, in
        ' primary and independent mode, Box 26.
        oInsDet = ScanFind(SafeInt(rwFrom("PIIDINSUR")), ds7)
        ' Without a billed insurer, every insurer-driven print option falls back to off, and the
        ' insurance type becomes OTHER further down because strInsType is 0.
        If oInsPrim Is Nothing Then
            strInsType = 0 : MySettings.cInsName = "" : MySettings.cInsAddress = ""
            MySettings.cInsAddress2 = "" : MySettings.cInsCity = "" : MySettings.cInsState = ""
            MySettings.cInsZipCode = ""
            MySettings.lAssignment = False
            MySettings.IsRef19Box = False
            MySettings.IsPrintPatientInBox32 = False
            MySettings.IsInsurPaym1500 = False
            MySettings.IsPrintOnly1stPointer = False
            MySettings.YrFmt4Dgt = False
            MySettings.IsNot24J = False
            anesthesia = False
            MySettings.Is11Blank = False
            MySettings.Is11BranchesBlank = False
            MySettings.RefIdInBox23 = False
            MySettings.IsTopBlank = False
        Else

            ' The billed insurer's print options are copied flag by flag. SafeBool turns a null
            ' flag into False.
            strInsType = SafeInt(oInsPrim("IDINSTYPE"))
            MySettings.cInsName = SafeStr(oInsPrim("NAME")).ToUpper()
            MySettings.cInsAddress = SafeStr(oInsPrim("ADDRESS")).ToUpper()
            MySettings.cInsAddress2 = SafeStr(oInsPrim("ADDRESS2")).ToUpper()
            MySettings.cInsCity = SafeStr(oInsPrim("CITY")).ToUpper()
            MySettings.cInsState = _GetStateByID(SafeInt(oInsPrim("IDSTATE")), ds5).ToUpper()
            MySettings.cInsZipCode = GetZipText(oInsPrim, "ZIP", "ZIPEXT")
            MySettings.IsTopBlank = SafeBool(oInsPrim("ISTOPBLANK"))
            MySettings.IsRef19Box = SafeBool(oInsPrim("REF19BOX"))
            MySettings.IsInsurPaym1500 = SafeBool(oInsPrim("ISPAYM1500"))
            MySettings.IsNot24J = SafeBool(oInsPrim("ISNOT24J"))
            MySettings.YrFmt4Dgt = SafeBool(oInsPrim("YRFMT4DGT"))
            MySettings.Is11Blank = SafeBool(oInsPrim("IS11BLANK"))
            MySettings.IsPrintPriIDinBox11 = SafeBool(oInsPrim("ISIDBOX11"))
            MySettings.Is11BranchesBlank = SafeBool(oInsPrim("ABCD11BLNK"))
            MySettings.RefIdInBox23 = SafeBool(oInsPrim("REFIDBOX23"))
            MySettings.IsPrintNDC24d = SafeBool(oInsPrim("ISPRINTNDC"))
            MySettings.IsPrintYinBox27 = SafeBool(oInsPrim("IsPrintYinBox27"))
            ' Only N, after trimming and upper-casing, turns assignment off. For example 'n '
            ' gives False, while a blank or any other value gives True.
            If SafeStr(oInsPrim("ASSIGNMENT")).ToUpper = "N" Then
                MySettings.lAssignment = False
            Else
                MySettings.lAssignment = True
            End If
            anesthesia = SafeBool(oInsPrim("ANES1500"))
            MySettings.IsBlank31 = SafeBool(oInsPrim("ISBLANK31"))
            MySettings.IsPrintUserNameInBox31 = SafeBool(oInsPrim("ISPRINTUSERINBOX31"))
            MySettings.IsNOTPrintProviderinBox31 = SafeBool(oInsPrim("ISNOTPRINTPROVBOX31"))
            If MySettings.IsPrintUserNameInBox31 Then
                Dim lIdUser As Integer = IdUser
            End If


            MySettings.IsPrintPatientInBox32 = False
            ' Printing the patient in box 32 needs three things: the insurer's ISPATBOX32 flag, a
            ' facility on the claim, and that facility's service place code trimmed to exactly 12.
            ' A facility with no IDSERVPL, or a missing facility row, leaves the flag False.
            If SafeBool(oInsPrim("ISPATBOX32")) AndAlso SafeInt(rwFrom("IDFACILITY")) > 0 Then
                Dim rwFacility As DataRow = DM.Facility.GetRowById(SafeInt(rwFrom("IDFACILITY")))
                If rwFacility IsNot Nothing Then
                    If SafeInt(rwFacility("IDSERVPL")) > 0 Then
                        If DM.ServPl.GetRowById(SafeInt(rwFacility("IDSERVPL")))("CODE").ToString.Trim = "12" Then
                            MySettings.IsPrintPatientInBox32 = True
                        End If
                    End If
                End If
                rwFacility = Nothing
            End If
            MySettings.IsPrintOnly1stPointer = SafeBool(oInsPrim("ISONLY1PT"))

            MySettings.IsTopBlank = SafeBool(oInsPrim("ISTOPBLANK"))
            MySettings.IsPrintTaxonomyIn24J = SafeBool(oInsPrim("PRINTTAXONOMYIN24J"))
            MySettings.IsPrintTaxonomyIn33B = SafeBool(oInsPrim("ISPRINTTAXONOMY33B"))
            ' The column test lets an INSUR table without ISPRINTTAXONOMY32B leave the flag at its
            ' default instead of throwing.
            If oInsPrim.Row.Table.Columns.Contains("ISPRINTTAXONOMY32B") Then
                MySettings.IsPrintTaxonomyIn32B = SafeBool(oInsPrim("ISPRINTTAXONOMY32B"))
            End If

            ' DebugInsurance32B records the 32B decision as it stands after the insurer's own
            ' flag. It is updated again if the fallback query turns the flag on.
            MySettings.DebugInsuranceId = SafeInt(oInsPrim("ID"))
            MySettings.DebugInsurance32B = MySettings.IsPrintTaxonomyIn32B
            MySettings.IsPrintTaxonomyIn32B = MySettings.DebugInsurance32B

            ' Fallback: takes the MAX of ISPRINTTAXONOMY32B over the billed insurer, the claim's
            ' IDINSUR, and the PINS and SINS insurers, so any one of them having it set turns it
            ' on. With IDs 5, 5, 0 and 0 the query asks for ID IN (5,5,0,0). IFNULL makes a result
            ' with no matching rows read as 0.
            If Not MySettings.IsPrintTaxonomyIn32B Then
                MySettings.IsPrintTaxonomyIn32B = DM.GetDataFieldBool("SELECT IFNULL(MAX(ISPRINTTAXONOMY32B),0) FROM INSUR WHERE ID IN (" & SafeInt(oInsPrim("ID")).ToString & "," & SafeInt(rwFrom("IDINSUR")).ToString & "," & SafeInt(rwFrom("PIIDINSUR")).ToString & "," & SafeInt(rwFrom("SIIDINSUR")).ToString & ")")
                MySettings.DebugInsurance32B = MySettings.IsPrintTaxonomyIn32B
            End If

        End If
        ' Copied before strInsType is reused for the secondary insurer, so nIDInstype keeps the
        ' billed insurer's type.
        MySettings.nIDInstype = strInsType
        If strInsType > 0 Then
            oInsTypeRelatedToClaimItem = ScanFind(strInsType, ds6)
        Else
            oInsTypeRelatedToClaimItem = Nothing
        End If
        ' nInsTypePB33 keeps its default when there is no billed insurer.
        If oInsPrim IsNot Nothing Then
            MySettings.nInsTypePB33 = SafeInt(oInsPrim("PB33"))
        End If
        ' The type is matched by its INSTYPE name, upper-cased. A name outside the six listed,
        ' such as HMO, maps to OTHER.
        If oInsTypeRelatedToClaimItem Is Nothing Then
            MySettings.nInsType = RptCMS1500Data.InsuranceType.OTHER
        Else
            Select Case SafeStr(oInsTypeRelatedToClaimItem("NAME")).ToUpper
                Case "BLUE CROSS/SHIELD"
                    MySettings.nInsType = RptCMS1500Data.InsuranceType.BLUE_CROSS_SHIELD
                Case "MEDICARE"
                    MySettings.nInsType = RptCMS1500Data.InsuranceType.MEDICARE
                Case "MEDICAID"
                    MySettings.nInsType = RptCMS1500Data.InsuranceType.MEDICAID
                Case "CHAMPUS"
                    MySettings.nInsType = RptCMS1500Data.InsuranceType.CHAMPUS
                Case "FECA"
                    MySettings.nInsType = RptCMS1500Data.InsuranceType.FECA_BLK_LUNG
                Case "GROUP HEALTH PLAN"
                    MySettings.nInsType = RptCMS1500Data.InsuranceType.GROUP_HEALTH_PLAN
                Case Else
                    MySettings.nInsType = RptCMS1500Data.InsuranceType.OTHER
            End Select
        End If


        ' The secondary type is stored as a plain number rather than the InsuranceType enum. The
        ' value 7 covers no secondary, an unknown insurer, an unknown type and unlisted names.
        ' SIIDINSUR is 0 here when the SI defaults above were applied.
        If SafeInt(rwFrom("SIIDINSUR")) > 0 Then
            oInsSecond = ScanFind(SafeInt(rwFrom("SIIDINSUR")), ds7)
            If oInsSecond Is Nothing Then
                MySettings.nInsSecondaryType = 7
            Else
                strInsType = SafeInt(oInsSecond("IDINSTYPE"))
                oInsSecondaryTypeRelatedToClaimItem = ScanFind(strInsType, ds6)
                If oInsSecondaryTypeRelatedToClaimItem Is Nothing Then
                    MySettings.nInsSecondaryType = 7
                Else
                    Select Case SafeStr(oInsSecondaryTypeRelatedToClaimItem("NAME")).ToUpper
                        Case "BLUE CROSS/SHIELD"
                            MySettings.nInsSecondaryType = 0
                        Case "MEDICARE"
                            MySettings.nInsSecondaryType = 1
                        Case "MEDICAID"
                            MySettings.nInsSecondaryType = 2
                        Case "CHAMPUS"
                            MySettings.nInsSecondaryType = 3
                        Case "FECA"
                            MySettings.nInsSecondaryType = 6
                        Case "GROUP HEALTH PLAN"
                            MySettings.nInsSecondaryType = 5
                        Case Else
                            MySettings.nInsSecondaryType = 7
                    End Select
                End If
            End If
        Else
            MySettings.nInsSecondaryType = 7
        End If


        ' PI* and SI* follow the query variant chosen above. In tertiary mode, for example,
        ' PriIdNo is the number of the IDINSURSEC policy.
        MySettings.PriIdNo = SafeStr(rwFrom("PIIDNO")).ToUpper
        MySettings.SecIdNo = SafeStr(rwFrom("SIIDNO")).ToUpper
        MySettings.PatLastName = SafeStr(rwFrom("LASTNAME")).ToUpper
        MySettings.PatFirstName = SafeStr(rwFrom("FIRSTNAME")).ToUpper
        MySettings.PatMiddleName = SafeStr(rwFrom("MIDDLENAME")).ToUpper
        MySettings.dDOB = SafeDate(rwFrom("DOB"))
        MySettings.cSex = SafeStr(rwFrom("SEX")).ToUpper

        ' Only secondary mode describes the SINS holder as the insured; every other mode, tertiary
        ' included, uses PINS. When the holder is the patient, all three of the patient's names
        ' are copied. Otherwise the middle name is left blank, because the query selects no middle
        ' name for policy holders.
        If MyParent.IsBillSecondary Then
            If SafeBool(rwFrom("SIASSAME")) Then
                MySettings.IsAsSameFirst = True
                MySettings.cILastname = SafeStr(rwFrom("LASTNAME")).ToUpper
                MySettings.cIFirstname = SafeStr(rwFrom("FIRSTNAME")).ToUpper
                MySettings.cIMiddlename = SafeStr(rwFrom("MIDDLENAME")).ToUpper
            Else
                MySettings.IsAsSameFirst = False
                MySettings.cILastname = SafeStr(rwFrom("SILASTNAME")).ToUpper
                MySettings.cIFirstname = SafeStr(rwFrom("SIFIRSTNAM")).ToUpper
                MySettings.cIMiddlename = ""
            End If
        Else
            If SafeBool(rwFrom("PIASSAME")) Then
                MySettings.IsAsSameFirst = True
                MySettings.cILastname = SafeStr(rwFrom("LASTNAME")).ToUpper
                MySettings.cIFirstname = SafeStr(rwFrom("FIRSTNAME")).ToUpper
                MySettings.cIMiddlename = SafeStr(rwFrom("MIDDLENAME")).ToUpper
            Else
                MySettings.IsAsSameFirst = False
                MySettings.cILastname = SafeStr(rwFrom("PILASTNAME")).ToUpper
                MySettings.cIFirstname = SafeStr(rwFrom("PIFIRSTNAM")).ToUpper
                MySettings.cIMiddlename = ""
            End If
        End If
        MySettings.IsAsSamePri = SafeBool(rwFrom("PIASSAME"))
        MySettings.IsAsSameSec = SafeBool(rwFrom("SIASSAME"))
        ' The patient's own address fields always come from PATIENT2, whatever the mode.
        MySettings.PatAddress = SafeStr(rwFrom("ADDRESS1")).ToUpper
        MySettings.PatCity = SafeStr(rwFrom("CITY")).ToUpper
        MySettings.PatState = _GetStateByID(SafeInt(rwFrom("PATIDSTATE")), ds5).ToUpper
        MySettings.PatZipCode = GetZipText(rwFrom, "ZIPCODE", "ZIPEXT")
        MySettings.PatPhone = SafeStr(rwFrom("HOMEPHONE")).ToUpper

        ' Resolves the primary relationship ID, taking the first one found. Order: the PINS
        ' policy's IDPATINS, then the SELF ID when the holder is the patient, then a direct read
        ' of IDPATINS from the IDINSURPRI policy row.
        nPrPatInsurId = SafeInt(rwFrom("PIIDPATINS"))
        If nPrPatInsurId > 0 Then
            MySettings.nIDPatinsPri = nPrPatInsurId
        Else
            If SafeBool(rwFrom("PIASSAME")) Then
                MySettings.nIDPatinsPri = nIdSelf
            Else
                MySettings.nIDPatinsPri = 0
            End If
        End If
        If MySettings.nIDPatinsPri = 0 AndAlso SafeInt(rwFrom("IDINSURPRI")) > 0 Then
            Dim nPatIns As Integer = DM.GetDataFieldInt("SELECT IDPATINS FROM INSURDETAILS WHERE ID = " & SafeInt(rwFrom("IDINSURPRI")).ToString)
            If nPatIns > 0 Then
                MySettings.nIDPatinsPri = nPatIns
            End If
        End If


        ' The secondary relationship has no fallback query. It is SELF when SIASSAME is set,
        ' otherwise SIIDPATINS, which is 0 when the SI defaults were applied.
        If SafeBool(rwFrom("SIASSAME")) Then
            MySettings.nIDPatinsSec = nIdSelf
        Else
            MySettings.nIDPatinsSec = SafeInt(rwFrom("SIIDPATINS"))
        End If
        ' A second chance for the primary relationship. It is reached only while nIDPatinsPri is
        ' still 0 and the PINS insurer is set.
        If MySettings.nIDPatinsPri = 0 AndAlso SafeInt(rwFrom("PIIDINSUR")) > 0 Then
            Dim nPatIns As Integer = DM.GetDataFieldInt("SELECT IDPATINS FROM INSURDETAILS WHERE ID = " & SafeInt(rwFrom("IDINSURPRI")).ToString)
            If nPatIns > 0 Then
                MySettings.nIDPatinsPri = nPatIns
            End If
        End If
        ' Select Case takes the first matching ID. So when nIDPatinsPri is 0 and PATINS has no
        ' SELF row, 0 equals nIdSelf and maps to SELF. With no match at all, RelationShipPri keeps
        ' its default.
        Select Case MySettings.nIDPatinsPri
            Case nIdSelf
                MySettings.RelationShipPri = RptCMS1500Data.Relationship.SELF
            Case nIdSpouse
                MySettings.RelationShipPri = RptCMS1500Data.Relationship.SPOUSE
            Case nIdChild
                MySettings.RelationShipPri = RptCMS1500Data.Relationship.CHILD
            Case nIdOther
                MySettings.RelationShipPri = RptCMS1500Data.Relationship.OTHER
        End Select
        Select Case MySettings.nIDPatinsSec
            Case nIdSelf
                MySettings.RelationShipSec = RptCMS1500Data.Relationship.SELF
            Case nIdSpouse
                MySettings.RelationShipSec = RptCMS1500Data.Relationship.SPOUSE
            Case nIdChild
                MySettings.RelationShipSec = RptCMS1500Data.Relationship.CHILD
            Case nIdOther
                MySettings.RelationShipSec = RptCMS1500Data.Relationship.OTHER
        End Select


        ' Repeats the mode selection used for lNrIns. Both name the policy being billed, so the
        ' two selections must stay in step.
        Dim lInsurFrom As Integer = 0
        Select Case True
            Case MyParent.IsBillPrimary
                lInsurFrom = SafeInt(rwFrom("IDINSURPRI"))
            Case MyParent.IsBillSecondary
                lInsurFrom = SafeInt(rwFrom("IDINSURSEC"))
            Case MyParent.IsBillTertiary
                lInsurFrom = SafeInt(rwFrom("IDINSURTER"))
            Case MyParent.IsBillIndependent
                lInsurFrom = SafeInt(rwFrom("IDINSURDET"))
        End Select


        ' Workers' compensation is inferred from the billed policy row. A non-blank WCCLAIMNO,
        ' WCEMPLOYER or WCADJUSTER, or a WCDATEINJURY that holds a date, makes it True. Only when
        ' none of those apply does a non-null WCSTATE decide, by being non-blank. Each column is
        ' tested for existence first, so rows lacking some of them skip those tests.
        Dim lIsRelatedWorkersCompensation2 As Boolean = False

        If lInsurFrom > 0 Then

            Dim oInsur As DataRow = DM.GetFirstRow("INSURDETAILS WHERE ID = " & lInsurFrom.ToString)
            If oInsur IsNot Nothing Then
                If oInsur.Table.Columns.Contains("WCCLAIMNO") AndAlso Not IsDBNull(oInsur("WCCLAIMNO")) AndAlso oInsur("WCCLAIMNO").ToString.Trim <> "" Then
                    lIsRelatedWorkersCompensation2 = True
                ElseIf oInsur.Table.Columns.Contains("WCEMPLOYER") AndAlso Not IsDBNull(oInsur("WCEMPLOYER")) AndAlso oInsur("WCEMPLOYER").ToString.Trim <> "" Then
                    lIsRelatedWorkersCompensation2 = True
                ElseIf oInsur.Table.Columns.Contains("WCADJUSTER") AndAlso Not IsDBNull(oInsur("WCADJUSTER")) AndAlso oInsur("WCADJUSTER").ToString.Trim <> "" Then
                    lIsRelatedWorkersCompensation2 = True
                ElseIf oInsur.Table.Columns.Contains("WCDATEINJURY") AndAlso Not IsDBNull(oInsur("WCDATEINJURY")) AndAlso IsDate(oInsur("WCDATEINJURY")) Then
                    lIsRelatedWorkersCompensation2 = True
                ElseIf oInsur.Table.Columns.Contains("WCSTATE") AndAlso Not IsDBNull(oInsur("WCSTATE")) Then
                    lIsRelatedWorkersCompensation2 = oInsur("WCSTATE").ToString.Trim <> ""
                Else
                    lIsRelatedWorkersCompensation2 = False
                End If
            End If
        End If


        ' Runs after both relationships were set, so it can override them. A workers' compensation
        ' policy, or a claim condition equal to DM.Clacon.oEmployment's ID, forces both
        ' relationships to OTHER.
        If lIsRelatedWorkersCompensation2 OrElse (Not DM.Clacon.oEmployment Is Nothing AndAlso SafeInt(rwFrom("IDCLACON")) = DM.Clacon.oEmployment.ID) Then
            MySettings.RelationShipPri = RptCMS1500Data.Relationship.OTHER
            MySettings.RelationShipSec = RptCMS1500Data.Relationship.OTHER
        End If

        ' The insured address follows the same holder choice as the insured name. The phone is
        ' filled only when the holder is the patient, because the query selects no phone for
        ' policy holders.
        If MyParent.IsBillSecondary Then
            If SafeBool(rwFrom("SIASSAME")) Then
                MySettings.cIAddress = SafeStr(rwFrom("ADDRESS1")).ToUpper
                MySettings.cICity = SafeStr(rwFrom("CITY")).ToUpper
                MySettings.cIState = _GetStateByID(SafeInt(rwFrom("PATIDSTATE")), ds5).ToUpper
                MySettings.cIZipCode = GetZipText(rwFrom, "ZIPCODE", "ZIPEXT")
                MySettings.cIPhone = SafeStr(rwFrom("HOMEPHONE")).ToUpper
            Else
                MySettings.cIAddress = SafeStr(rwFrom("SIADDRESS")).ToUpper
                MySettings.cICity = SafeStr(rwFrom("SICITY")).ToUpper
                MySettings.cIState = _GetStateByID(SafeInt(rwFrom("SIIDSTATE")), ds5).ToUpper
                MySettings.cIZipCode = GetZipText(rwFrom, "SIZIPCODE", "SIZIPEXT")
                MySettings.cIPhone = ""
            End If
        Else
            If SafeBool(rwFrom("PIASSAME")) Then
                MySettings.cIAddress = SafeStr(rwFrom("ADDRESS1")).ToUpper
                MySettings.cICity = SafeStr(rwFrom("CITY")).ToUpper
                MySettings.cIState = _GetStateByID(SafeInt(rwFrom("PATIDSTATE")), ds5).ToUpper
                MySettings.cIZipCode = GetZipText(rwFrom, "ZIPCODE", "ZIPEXT")
                MySettings.cIPhone = SafeStr(rwFrom("HOMEPHONE")).ToUpper
            Else
                MySettings.cIAddress = SafeStr(rwFrom("PIADDRESS")).ToUpper
                MySettings.cICity = SafeStr(rwFrom("PICITY")).ToUpper
                MySettings.cIState = _GetStateByID(SafeInt(rwFrom("PIIDSTATE")), ds5).ToUpper
                MySettings.cIZipCode = GetZipText(rwFrom, "PIZIPCODE", "PIZIPEXT")
                MySettings.cIPhone = ""
            End If
        End If

        MySettings.nIDMarital = SafeInt(rwFrom("IDMARITAL"))

        ' A null MARITAL means the MARITAL join missed. SINGLE maps to UNMARRIED, and any other
        ' name, such as DIVORCED, maps to OTHER.
        If IsDBNull(rwFrom("MARITAL")) Then
            MySettings.nMarital = RptCMS1500Data.MaritalStatus.UNKNOWN
        Else
            Select Case SafeStr(rwFrom("MARITAL")).ToUpper
                Case "SINGLE"
                    MySettings.nMarital = RptCMS1500Data.MaritalStatus.UNMARRIED
                Case "MARRIED"
                    MySettings.nMarital = RptCMS1500Data.MaritalStatus.MARRIED
                Case Else
                    MySettings.nMarital = RptCMS1500Data.MaritalStatus.OTHER
            End Select
        End If


        MySettings.nIDEmplStat = SafeInt(rwFrom("IDEMPLSTAT"))
        ' Only three names are recognised. A null or unlisted name, such as RETIRED, gives
        ' UNKNOWN.
        If IsDBNull(rwFrom("EMPLSTAT")) Then
            MySettings.nEmplStat = RptCMS1500Data.EmploymentStatus.UNKNOWN
        Else
            Select Case SafeStr(rwFrom("EMPLSTAT")).ToUpper
                Case "EMPLOYED"
                    MySettings.nEmplStat = RptCMS1500Data.EmploymentStatus.EMPLOYED
                Case "FT STUDENT"
                    MySettings.nEmplStat = RptCMS1500Data.EmploymentStatus.FT_STUDENT
                Case "PT STUDENT"
                    MySettings.nEmplStat = RptCMS1500Data.EmploymentStatus.PT_STUDENT
                Case Else
                    MySettings.nEmplStat = RptCMS1500Data.EmploymentStatus.UNKNOWN
            End Select
        End If

        ' Unlike the insured name above, which follows the billing mode, these fill the primary
        ' and secondary slots from PINS and SINS respectively. A zero insurer ID blanks the slot.
        If SafeInt(rwFrom("PIIDINSUR")) > 0 Then
            If SafeBool(rwFrom("PIASSAME")) Then
                MySettings.InsPriLastName = SafeStr(rwFrom("LASTNAME")).ToUpper
                MySettings.InsPriFirstName = SafeStr(rwFrom("FIRSTNAME")).ToUpper
                MySettings.InsPriMiddleName = SafeStr(rwFrom("MIDDLENAME")).ToUpper
            Else
                MySettings.InsPriLastName = SafeStr(rwFrom("PILASTNAME")).ToUpper
                MySettings.InsPriFirstName = SafeStr(rwFrom("PIFIRSTNAM")).ToUpper
                MySettings.InsPriMiddleName = ""
            End If
        Else
            MySettings.InsPriLastName = ""
            MySettings.InsPriFirstName = ""
            MySettings.InsPriMiddleName = ""
        End If

        If SafeInt(rwFrom("SIIDINSUR")) > 0 Then
            If SafeBool(rwFrom("SIASSAME")) Then
                MySettings.InsSecLastName = SafeStr(rwFrom("LASTNAME")).ToUpper
                MySettings.InsSecFirstName = SafeStr(rwFrom("FIRSTNAME")).ToUpper
                MySettings.InsSecMiddleName = SafeStr(rwFrom("MIDDLENAME")).ToUpper
            Else
                MySettings.InsSecLastName = SafeStr(rwFrom("SILASTNAME")).ToUpper
                MySettings.InsSecFirstName = SafeStr(rwFrom("SIFIRSTNAM")).ToUpper
                MySettings.InsSecMiddleName = ""
            End If
        Else
            MySettings.InsSecLastName = ""
            MySettings.InsSecFirstName = ""
            MySettings.InsSecMiddleName = ""
        End If

        MySettings.InsPriGroupNo = ""
        MySettings.InsSecGroupNo = ""
        If SafeInt(rwFrom("PIIDINSUR")) > 0 Then
            MySettings.InsPriGroupNo = SafeStr(rwFrom("PIGROUPNO")).ToUpper
        End If
        If SafeInt(rwFrom("SIIDINSUR")) > 0 Then
            MySettings.InsSecGroupNo = SafeStr(rwFrom("SIGROUPNO")).ToUpper
        End If
        ' 1/1/1900 is the no-date value. It is used both when there is no insurer and, through
        ' SafeDate, when the stored DOB is empty.
        If SafeInt(rwFrom("PIIDINSUR")) > 0 Then
            If SafeBool(rwFrom("PIASSAME")) Then
                MySettings.InsPriDOB = SafeDate(rwFrom("DOB"))
            Else
                MySettings.InsPriDOB = SafeDate(rwFrom("PIDOB"))
            End If
        Else
            MySettings.InsPriDOB = #1/1/1900#
        End If
        If SafeInt(rwFrom("SIIDINSUR")) > 0 Then
            If SafeBool(rwFrom("SIASSAME")) Then
                MySettings.InsSecDOB = SafeDate(rwFrom("DOB"))
            Else
                MySettings.InsSecDOB = SafeDate(rwFrom("SIDOB"))
            End If
        Else
            MySettings.InsSecDOB = #1/1/1900#
        End If
        MySettings.DOBPri = SafeDate(rwFrom("DOB"))
        ' SIDOB is tested for null directly, because the SI defaults never fill it. When it is
        ' null, DOBSec keeps its default.
        If Not IsDBNull(rwFrom("SIDOB")) Then MySettings.DOBSec = SafeDate(rwFrom("SIDOB"))
        MySettings.SexPri = SafeStr(rwFrom("SEX")).ToUpper
        MySettings.SexSec = SafeStr(rwFrom("SISEX")).ToUpper
        If SafeInt(rwFrom("SIIDINSUR")) > 0 Then
            MySettings.InsSecEmployerName = SafeStr(rwFrom("SIEMPLOYER")).ToUpper
        Else
            MySettings.InsSecEmployerName = ""
        End If
        If SafeInt(rwFrom("PIIDINSUR")) > 0 Then
            MySettings.InsPriEmployerName = SafeStr(rwFrom("PIEMPLOYER")).ToUpper
        Else
            MySettings.InsPriEmployerName = ""
        End If
        ' Unlike the other state names, MeState is not upper-cased.
        If SafeInt(rwFrom("IDSTATE")) > 0 Then
            MySettings.MeState = _GetStateByID(SafeInt(rwFrom("IDSTATE")), ds5)
        Else
            MySettings.MeState = ""
        End If


        MySettings.nCondition = SafeInt(rwFrom("IDCLACON"))
        MySettings.LocalUse = SafeStr(rwFrom("BOX10D")).ToUpper

        ' The patient group number follows the billing mode, like the insured name.
        If MyParent.IsBillSecondary Then
            MySettings.cPatientGroupNo = SafeStr(rwFrom("SIGROUPNO")).ToUpper
        Else
            MySettings.cPatientGroupNo = SafeStr(rwFrom("PIGROUPNO")).ToUpper
        End If

        ' dIDOB and cISex use PINS in every mode, while sISex uses SINS. Each follows the patient
        ' when the holder is the patient.
        If SafeBool(rwFrom("PIASSAME")) Then
            MySettings.dIDOB = SafeDate(rwFrom("DOB"))
            MySettings.cISex = SafeStr(rwFrom("SEX")).ToUpper
        Else
            MySettings.dIDOB = SafeDate(rwFrom("PIDOB"))
            MySettings.cISex = SafeStr(rwFrom("PISEX")).ToUpper
        End If
        If SafeBool(rwFrom("SIASSAME")) Then
            MySettings.sISex = SafeStr(rwFrom("SEX")).ToUpper
        Else
            MySettings.sISex = SafeStr(rwFrom("SISEX")).ToUpper
        End If

        ' These replace the employer names set earlier under the insurer-ID checks. The PIEMPLOYER
        ' and SIEMPLOYER values are therefore used even when the matching insurer ID is 0.
        MySettings.InsPriEmployerName = SafeStr(rwFrom("PIEMPLOYER")).ToUpper
        MySettings.InsSecEmployerName = SafeStr(rwFrom("SIEMPLOYER")).ToUpper

        MySettings.CasualityNumber = SafeStr(rwFrom("CASUALITYNUMBER"))

        ' CARIERCODE exists only in the secondary query, which is why it is read only in this
        ' branch.
        If MyParent.IsBillSecondary Then
            oInsurRelatedToClaimItem = ScanFind(SafeInt(rwFrom("SIIDINSUR")), ds7)
            MySettings.PriCarrierCode = rwFrom("CARIERCODE").ToString
        Else
            oInsurRelatedToClaimItem = ScanFind(SafeInt(rwFrom("PIIDINSUR")), ds7)
        End If

        If oInsurRelatedToClaimItem Is Nothing Then
            MySettings.cInsuranceName = ""
        Else
            ' The policy's plan name wins over the insurer name when it is not blank. In tertiary
            ' and independent modes neither branch assigns, so cInsuranceName keeps its default
            ' even when an insurer was found.
            If MyParent.IsBillPrimary Then
                If SafeStr(rwFrom("PINSPLANNAM")) <> "" Then
                    MySettings.cInsuranceName = SafeStr(rwFrom("PINSPLANNAM")).ToUpper
                Else
                    MySettings.cInsuranceName = SafeStr(oInsurRelatedToClaimItem("NAME")).ToUpper
                End If
            Else
                If MyParent.IsBillSecondary Then
                    If SafeStr(rwFrom("SINSPLANNAM")) <> "" Then
                        MySettings.cInsuranceName = SafeStr(rwFrom("SINSPLANNAM")).ToUpper
                    Else
                        MySettings.cInsuranceName = SafeStr(oInsurRelatedToClaimItem("NAME")).ToUpper
                    End If
                End If
            End If
        End If

        If oInsSecond Is Nothing Then
            MySettings.InsSecName = ""
        Else
            MySettings.InsSecName = SafeStr(oInsSecond("NAME")).ToUpper
        End If
        If oInsDet Is Nothing Then
            MySettings.InsPriName = ""
        Else
            MySettings.InsPriName = SafeStr(oInsDet("NAME")).ToUpper
        End If
        MySettings.IsSecondaryInsurance = SafeInt(rwFrom("SIIDINSUR")) > 0
        ' The box 12 signature flag follows the insured chosen for the mode: the patient's ISSIGN
        ' when the holder is the patient, otherwise the policy's own ISSIGN.
        If MyParent.IsBillSecondary Then
            If SafeBool(rwFrom("SIASSAME")) = True Then
                MySettings.lSignature12 = SafeBool(rwFrom("ISSIGN"))
            Else
                MySettings.lSignature12 = SafeBool(rwFrom("SIISSIGN"))
            End If
        Else
            If SafeBool(rwFrom("PIASSAME")) Then
                MySettings.lSignature12 = SafeBool(rwFrom("ISSIGN"))
            Else
                MySettings.lSignature12 = SafeBool(rwFrom("PIISSIGN"))
            End If
        End If
        ' lSignature13 is only ever set to True here. With no insurer, or an assignment of N, it
        ' keeps its default. The raw column is read, so a null ASSIGNMENT becomes an empty string
        ' and counts as not N.
        If Not oInsPrim Is Nothing AndAlso Not oInsPrim("ASSIGNMENT").ToString.Trim.ToUpper.Equals("N") Then
            MySettings.lSignature13 = True
        End If
        ' A real CURRILLNES date wins, and brings its qualifier only when the qualifier is a
        ' number above 0. Otherwise LOCDATE is used and CurrIllnessQualifier is left untouched.
        If SafeDate(rwFrom("CURRILLNES")) <> #1/1/1900# Then
            MySettings.dCurrIllness = SafeDate(rwFrom("CURRILLNES"))
            If SafeInt(rwFrom("CURILLNESSQUALIFIER")) > 0 Then
                MySettings.CurrIllnessQualifier = rwFrom("CURILLNESSQUALIFIER").ToString.Trim
            Else
                MySettings.CurrIllnessQualifier = ""
            End If
        Else
            MySettings.dCurrIllness = SafeDate(rwFrom("LOCDATE"))
        End If
        MySettings.dFirstDate = SafeDate(rwFrom("FIRSTDATE"))
        ' Read with ToString, so a null qualifier gives an empty string.
        MySettings.OtherDateQualifier = rwFrom("OTHERDATEQUALIFIER").ToString.Trim

        MySettings.dUnFrom = SafeDate(rwFrom("UNFROM"))
        MySettings.dUnTo = SafeDate(rwFrom("UNTO"))
        ' Picks the box 17 provider, taking the first one present: referring (DN), then ordering
        ' (DK), then supervising (DQ). SupervisingProviderNPI receives the NPI of whichever of the
        ' three was chosen, and is not cleared when none is found.
        If SafeInt(rwFrom("IDREFPROV")) > 0 Then
            rwProv = DM.Phys.GetRowById(SafeInt(rwFrom("IDREFPROV")))
            MySettings.ProviderQualifierBox17 = "DN"
        ElseIf SafeInt(rwFrom("IDORDPROV")) > 0 Then
            rwProv = DM.Phys.GetRowById(SafeInt(rwFrom("IDORDPROV")))
            MySettings.ProviderQualifierBox17 = "DK"
        ElseIf SafeInt(rwFrom("IDSVPROV")) > 0 Then
            rwProv = DM.Phys.GetRowById(SafeInt(rwFrom("IDSVPROV")))
            MySettings.ProviderQualifierBox17 = "DQ"
        Else
            rwProv = Nothing
        End If
        ' A chosen ID whose row is not found blanks the names and the qualifier, the same as
        ' having no provider.
        If rwProv IsNot Nothing Then
            MySettings.cRLastname = SafeStr(rwProv("LASTNAME")).ToUpper
            MySettings.cRFirstname = SafeStr(rwProv("FIRSTNAME")).ToUpper
            MySettings.cRMiddlename = SafeStr(rwProv("MIDDLENAME")).ToUpper
            MySettings.cRTitle = SafeStr(rwProv("TITLE")).ToUpper
            MySettings.SupervisingProviderNPI = SafeStr(rwProv("PROVNPI")).ToUpper
        Else
            MySettings.cRLastname = ""
            MySettings.cRFirstname = ""
            MySettings.cRMiddlename = ""
            MySettings.cRTitle = ""
            MySettings.ProviderQualifierBox17 = ""
        End If

        Dim cReffUPIN2, cReffNPI2 As String
        Dim cSupervisorUPIN, cSupervisorLic As String
        Dim cProvNPI, cProvBillNPI As String

        cReffUPIN2 = "" : cReffNPI2 = "" : cSupervisorUPIN = "" : cSupervisorLic = ""
        cProvNPI = "" : cProvBillNPI = ""

        ' RefLicense starts from the REFER join. It is replaced by the ordering provider's
        ' REFLICENSE whenever an ordering provider row exists; if that value is null, RefLicense
        ' becomes blank.
        If rwFrom("REFLICENSE") Is System.DBNull.Value Then
            MySettings.RefLicense = ""
        Else
            MySettings.RefLicense = SafeStr(rwFrom("REFLICENSE"))
        End If

        If Not rwOrdProv Is Nothing Then
            If rwOrdProv("REFLICENSE") Is System.DBNull.Value Then
                MySettings.RefLicense = ""
            Else
                MySettings.RefLicense = rwOrdProv("REFLICENSE")
            End If
        End If

        ' cSupervisorUPIN is filled from PHYS.PROVUPIN, which is the rendering provider's UPIN in
        ' the claim query, and ends up in ProvUPIN.
        If Not rwFrom("PROVUPIN") Is System.DBNull.Value Then
            cSupervisorUPIN = SafeStr(rwFrom("PROVUPIN"))
        End If
        ' The referring provider's UPIN, NPI and license come from the REFER join first. An
        ' ordering provider row replaces each of them where its own value is not null.
        If Not (rwFrom("REFPROVUPIN") Is System.DBNull.Value) Then
            cReffUPIN2 = SafeStr(rwFrom("REFPROVUPIN"))
        End If
        If Not rwFrom("REFPROVNPI") Is System.DBNull.Value Then
            cReffNPI2 = SafeStr(rwFrom("REFPROVNPI"))
        End If
        If Not rwFrom("RLICENSE") Is System.DBNull.Value Then
            cSupervisorLic = SafeStr(rwFrom("RLICENSE"))
        End If

        If Not rwOrdProv Is Nothing Then
            If Not rwOrdProv("PROVUPIN") Is System.DBNull.Value Then
                cReffUPIN2 = rwOrdProv("PROVUPIN")
            End If
            If Not rwOrdProv("PROVNPI") Is System.DBNull.Value Then
                cReffNPI2 = rwOrdProv("PROVNPI")
            End If
            If Not rwOrdProv("LICENSE") Is System.DBNull.Value Then
                cSupervisorLic = rwOrdProv("LICENSE")
            End If
        End If

        If Not rwFrom("PROVNPI") Is System.DBNull.Value Then
            cProvNPI = SafeStr(rwFrom("PROVNPI"))
        End If
        If Not rwFrom("BILLNPI") Is System.DBNull.Value Then
            cProvBillNPI = SafeStr(rwFrom("BILLNPI"))
        End If

        ' The license type comes from the referring provider's IDLICTYPE. An ordering provider
        ' affects it only by zeroing it when its own IDLICTYPE is null. Zero falls to Case Else
        ' unless one of the InsTypePB33 IDs is itself 0.
        If rwFrom("RIDLICTYPE") Is System.DBNull.Value Then rwFrom("RIDLICTYPE") = 0
        If Not rwOrdProv Is Nothing Then
            If rwOrdProv("IDLICTYPE") Is System.DBNull.Value Then rwFrom("RIDLICTYPE") = 0
        End If

        ' Each license-type ID picks a qualifier code and the number printed with it. Commercial
        ' uses RefLicense, provider UPIN uses cReffUPIN2, and the rest use cSupervisorLic. For
        ' example, a type equal to IdProviderUPIN with UPIN X gives code 1G and number X. An
        ' unmatched type blanks all three fields.
        Select Case SafeInt(rwFrom("RIDLICTYPE"))
            Case DM.InsTypePB33.IdBlueCross
                MySettings.ReffUPINCode = "1A"
                MySettings.ReffUPIN = cSupervisorLic
                MySettings.RLicense = cSupervisorLic
            Case DM.InsTypePB33.IdBlueShield
                MySettings.ReffUPINCode = "1B"
                MySettings.ReffUPIN = cSupervisorLic
                MySettings.RLicense = cSupervisorLic
            Case DM.InsTypePB33.IdMedicaid
                MySettings.ReffUPINCode = "1D"
                MySettings.ReffUPIN = cSupervisorLic
                MySettings.RLicense = cSupervisorLic
            Case DM.InsTypePB33.IdMedicare
                MySettings.ReffUPINCode = "1C"
                MySettings.ReffUPIN = cSupervisorLic
                MySettings.RLicense = cSupervisorLic
            Case DM.InsTypePB33.IdProviderUPIN
                MySettings.ReffUPINCode = "1G"
                MySettings.ReffUPIN = cReffUPIN2
                MySettings.RLicense = cReffUPIN2
            Case DM.InsTypePB33.IdCommercial
                MySettings.ReffUPINCode = "G2"
                MySettings.ReffUPIN = MySettings.RefLicense
                MySettings.RLicense = MySettings.RefLicense
            Case DM.InsTypePB33.IdStateLicense
                MySettings.ReffUPINCode = "0B"
                MySettings.ReffUPIN = cSupervisorLic
                MySettings.RLicense = cSupervisorLic
            Case DM.InsTypePB33.IdMedicaidZZ
                MySettings.ReffUPINCode = "ZZ"
                MySettings.ReffUPIN = cSupervisorLic
                MySettings.RLicense = cSupervisorLic
            Case DM.InsTypePB33.IdMedicaid9F
                MySettings.ReffUPINCode = "9F"
                MySettings.ReffUPIN = cSupervisorLic
                MySettings.RLicense = cSupervisorLic
            Case Else
                MySettings.ReffUPINCode = ""
                MySettings.ReffUPIN = ""
                MySettings.RLicense = ""
        End Select
        ' The NPI qualifier is set even when cReffNPI2 is empty.
        MySettings.ReffNPICode = "NPI"
        MySettings.ReffNPI = cReffNPI2

        MySettings.ProvNPI = cProvNPI
        MySettings.ProvUPIN = cSupervisorUPIN
        MySettings.BillNPI = cProvBillNPI

        Dim oSupervisorRelatedToClaimItem As DataRow = Nothing
        ' HaveSuperVisor depends only on the claim having an IDSVPROV, so it is True even when the
        ' row lookup returns Nothing.
        If SafeInt(rwFrom("IDSVPROV")) > 0 Then
            oSupervisorRelatedToClaimItem = DM.Phys.GetRowById(SafeInt(rwFrom("IDSVPROV")))
            MySettings.HaveSuperVisor = True
        Else
            MySettings.HaveSuperVisor = False
        End If
        If oSupervisorRelatedToClaimItem IsNot Nothing Then
            If oSupervisorRelatedToClaimItem("PROVNPI") Is System.DBNull.Value Then
                MySettings.SvNpi = ""
            Else
                MySettings.SvNpi = oSupervisorRelatedToClaimItem("PROVNPI")
            End If
            ' Null fields are replaced inside the row that GetRowById returned, not in local
            ' copies. IDLICTYPE gets -1, so it falls to Case Else unless an InsTypePB33 ID is -1.
            ' Option Strict Off allows the Object-to-String assignments below.
            If oSupervisorRelatedToClaimItem("LICENSE") Is System.DBNull.Value Then oSupervisorRelatedToClaimItem("LICENSE") = ""
            If oSupervisorRelatedToClaimItem("PROVUPIN") Is System.DBNull.Value Then oSupervisorRelatedToClaimItem("PROVUPIN") = ""
            If oSupervisorRelatedToClaimItem("REFLICENSE") Is System.DBNull.Value Then oSupervisorRelatedToClaimItem("REFLICENSE") = ""
            If oSupervisorRelatedToClaimItem("IDLICTYPE") Is System.DBNull.Value Then oSupervisorRelatedToClaimItem("IDLICTYPE") = -1
            ' Uses the same qualifier codes as the referring provider, but this list has no
            ' Medicaid ZZ or 9F case. Those types therefore leave SvLicType and SvLicense blank.
            Select Case SafeInt(oSupervisorRelatedToClaimItem("IDLICTYPE"))
                Case DM.InsTypePB33.IdBlueCross
                    MySettings.SvLicType = "1A"
                    MySettings.SvLicense = oSupervisorRelatedToClaimItem("LICENSE")
                Case DM.InsTypePB33.IdBlueShield
                    MySettings.SvLicType = "1B"
                    MySettings.SvLicense = oSupervisorRelatedToClaimItem("LICENSE")
                Case DM.InsTypePB33.IdMedicare
                    MySettings.SvLicType = "1C"
                    MySettings.SvLicense = oSupervisorRelatedToClaimItem("LICENSE")
                Case DM.InsTypePB33.IdMedicaid
                    MySettings.SvLicType = "1D"
                    MySettings.SvLicense = oSupervisorRelatedToClaimItem("LICENSE")
                Case DM.InsTypePB33.IdProviderUPIN
                    MySettings.SvLicType = "1G"
                    MySettings.SvLicense = oSupervisorRelatedToClaimItem("PROVUPIN")
                Case DM.InsTypePB33.IdCommercial
                    MySettings.SvLicType = "G2"
                    MySettings.SvLicense = oSupervisorRelatedToClaimItem("REFLICENSE")
                Case DM.InsTypePB33.IdStateLicense
                    MySettings.SvLicType = "0B"
                    MySettings.SvLicense = oSupervisorRelatedToClaimItem("LICENSE")
                Case Else
                    MySettings.SvLicType = ""
                    MySettings.SvLicense = ""
            End Select
        Else
            MySettings.SvNpi = ""
            MySettings.SvLicType = ""
            MySettings.SvLicense = ""
        End If

        ' Secondary and tertiary modes take insurer-specific provider IDs from SINS, which in
        ' tertiary mode is the IDINSURTER policy; other modes use PINS. The insurer's
        ' ISNOTPRINT33BQUAL flag, or a zero insurer ID, skips all six values and leaves them at
        ' their defaults.
        If MyParent.IsBillSecondary Or MyParent.IsBillTertiary Then
            If SafeInt(rwFrom("SIIDINSUR")) > 0 Then
                If Not DM.Insur.GetFieldBooleanById(SafeInt(rwFrom("SIIDINSUR")), "ISNOTPRINT33BQUAL") Then
                    MySettings.InsurNPICode = DM.GetInsurNPICode(SafeInt(rwFrom("SIIDINSUR")))

                    MySettings.ProvInsurCode24JPersonal = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID24JElectronic)

                    MySettings.ProvInsurCode33ANPI = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID33NPIGroup)
                    MySettings.ProvInsurCode33B = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID33B)
                    MySettings.ProvInsurCodeNPIPersonal = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID33)
                    ' The 33B qualifier is the code that DM.InsTypePB33 gives for the insurer's
                    ' PB33 value.
                    MySettings.ProvInsurCode33BQualifier = DM.InsTypePB33.GetCodeById(SafeInt(DM.Insur.GetRowById(SafeInt(rwFrom("SIIDINSUR")))("PB33")))
                End If
            End If
        Else
            If SafeInt(rwFrom("PIIDINSUR")) > 0 Then
                If Not DM.Insur.GetFieldBooleanById(SafeInt(rwFrom("PIIDINSUR")), "ISNOTPRINT33BQUAL") Then
                    MySettings.InsurNPICode = DM.GetInsurNPICode(SafeInt(rwFrom("PIIDINSUR")))

                    MySettings.ProvInsurCode24JPersonal = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID24JElectronic)

                    MySettings.ProvInsurCode33ANPI = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID33NPIGroup)
                    MySettings.ProvInsurCode33B = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID33B)
                    MySettings.ProvInsurCodeNPIPersonal = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID33)
                    MySettings.ProvInsurCode33BQualifier = DM.InsTypePB33.GetCodeById(SafeInt(DM.Insur.GetRowById(SafeInt(rwFrom("PIIDINSUR")))("PB33")))
                End If
            End If
        End If

        MySettings.dHospFrom = SafeDate(rwFrom("HOSPFROM"))
        MySettings.dHospTo = SafeDate(rwFrom("HOSPTO"))
        ' The 1/1/1900 no-date value goes through DateToEmptyString. A Nothing result becomes an
        ' empty string, and any other result is trimmed.
        Dim cTmp As String = DateToEmptyString(SafeDate(rwFrom("LASTSEEN")))
        MySettings.cLastSeen = If(cTmp Is Nothing, "", cTmp.Trim)
        MySettings.cLocalUse2 = SafeStr(rwFrom("LOCALUSE2")).ToUpper
        ' Anesthesia fields start blank and zero, and are filled only when both times parse below.
        MySettings.cAnesFrom = "" : MySettings.cAnesFromShort = ""
        MySettings.cAnesTo = "" : MySettings.cAnesToShort = ""
        MySettings.nAnesMin = 0
        MySettings.Box19 = SafeStr(rwFrom("BOX19"))
        MySettings.dAcuteMan = SafeDate(rwFrom("ACUTEMAN"))
        MySettings.lOusideLab = SafeBool(rwFrom("OUTSIDELAB"))

        MySettings.nCharges1 = SafeDec(rwFrom("CHARGES1"))
        MySettings.nCharges2 = SafeDec(rwFrom("CHARGES2"))

        Dim nTime As TimeSpan

        MySettings.IsICD10 = SafeBool(rwFrom("ISICD10"))
        If Not oInsPrim Is Nothing Then
            MySettings.IsDontPrintDxDecimal = SafeBool(oInsPrim("ISNOTPRINTDXDECIMAL"))
        Else
            MySettings.IsDontPrintDxDecimal = False
        End If

        ' Collects diagnosis codes from every page line. Its ArDiags list is later spread over the
        ' A to L and 13 to 18 slots by position.
        Dim oUnIqueDXCodeArray As spArrayUnique = New spArrayUnique

        ' All eighteen slots are blanked first, so slots past the end of ArDiags print empty.
        MySettings.cDiagA = ""
        MySettings.cDiagE = ""
        MySettings.cDiagC = ""
        MySettings.cDiagD = ""
        MySettings.cDiagB = ""
        MySettings.cDiagF = ""
        MySettings.cDiagG = ""
        MySettings.cDiagH = ""
        MySettings.cDiagI = ""
        MySettings.cDiagJ = ""
        MySettings.cDiagK = ""
        MySettings.cDiagL = ""

        MySettings.cDiag13 = ""
        MySettings.cDiag14 = ""
        MySettings.cDiag15 = ""
        MySettings.cDiag16 = ""
        MySettings.cDiag17 = ""
        MySettings.cDiag18 = ""

        ' Both ANESFROM and ANESTO must parse with the HH:mm pattern; a failed parse becomes
        ' 1/1/1900. With no date part, ParseExact uses the current date, so a successful parse
        ' never equals that value. A value such as 24:00 fails and leaves every anesthesia field
        ' blank.
        If SafeStr(rwFrom("ANESFROM")) <> "" Then
            Dim TimeFrom As Date
            Dim TimeTo As Date

            Try
                TimeFrom = Date.ParseExact(SafeStr(rwFrom("ANESFROM")), "HH:mm", ci)
            Catch ex As Exception
                TimeFrom = #1/1/1900#
            End Try
            Try
                TimeTo = Date.ParseExact(SafeStr(rwFrom("ANESTO")), "HH:mm", ci)
            Catch ex As Exception
                TimeTo = #1/1/1900#
            End Try

            ' nTime wraps across midnight: 23:30 to 01:15 gives -22:15, and adding one day gives
            ' 1:45. The minutes stored in nAnesMin come from TOTMINUTES, not from nTime.
            If Not (TimeFrom = #1/1/1900# Or TimeTo = #1/1/1900#) Then
                nTime = TimeTo.Subtract(TimeFrom)
                If nTime.Ticks < 0 Then
                    nTime = nTime.Add(New TimeSpan(1, 0, 0, 0))
                End If
                MySettings.nAnesMin = SafeDec(rwFrom("TOTMINUTES"))
                MySettings.cAnesFrom = SafeStr(rwFrom("ANESFROM"))
                MySettings.cAnesFromShort = GetShortTime(MySettings.cAnesFrom)
                MySettings.cAnesTo = SafeStr(rwFrom("ANESTO"))
                MySettings.cAnesToShort = GetShortTime(MySettings.cAnesTo)
            End If
        End If
        ' The frequency code is shown only when it is above 1: a value of 1 gives an empty string
        ' and 7 gives 7. IIf returns Object, hence the ToString call.
        MySettings.cClaimStatusCode = IIf(SafeInt(rwFrom("IDCLMFREQ")) > 1, SafeStr(rwFrom("IDCLMFREQ")), "").ToString()
        MySettings.cOrigRef = SafeStr(rwFrom("CLMFREQREF")).ToUpper
        MySettings.cAutor = DM.PriorAut.GetCodeById(SafeInt(rwFrom("IDPRIORAUT"))).Trim
        MySettings.CliaId = SafeStr(rwFrom("CLIAID"))

        Dim dFirstServiceFromDateRel As Date = #1/1/1900#
        Dim i As Integer
        Dim n As Integer
        Dim nLine As Integer
        ' The totals add TOTALCHARG and BALANCE over every claim on the page, not just the first
        ' one.
        For i = 0 To ds1.Count - 1
            MySettings.nTotalCharge = MySettings.nTotalCharge + SafeDec(ds1(i)("TOTALCHARG"))
            MySettings.nBalance = MySettings.nBalance + SafeDec(ds1(i)("BALANCE"))
        Next

        ' Lines are copied in query order, so ServLineFrom and ServLineTo can index them directly.
        Dim oServicesRelatedToClaimItems As New ArrayList

        ' Service Lines
        For n = 0 To ds2.Count - 1
            oServicesRelatedToClaimItems.Add(ds2.Table.Rows(n))
        Next

        ' With no lines, oServices is never allocated and keeps its default.
        If oServicesRelatedToClaimItems.Count > 0 Then
            ' Page bounds are one-based and inclusive. ServLineFrom 7 and ServLineTo 12 allocate
            ' slots 0 to 5 and read the lines at indexes 6 to 11. A ServLineTo above the line
            ' count makes ArrayList.Item throw ArgumentOutOfRangeException.
            ReDim MySettings.oServices(0 To MySettings.Page1500.ServLineTo - MySettings.Page1500.ServLineFrom)
            Dim nTmp As Integer = 0
            For nLine = MySettings.Page1500.ServLineFrom - 1 To MySettings.Page1500.ServLineTo - 1
                rwService = oServicesRelatedToClaimItems.Item(nLine)
                rwServ = New RptCMS1500Data.Service
                MySettings.oServices(nTmp) = rwServ
                rwServ.dServFrom = SafeDate(rwService("SERVFROM"))
                ' Tracks the earliest real service-from date on the page for dSignature12Date.
                ' 1/1/1900 is kept only when it comes first, and the next line then replaces it.
                ' Dates 3/5, 1/1/1900 and 3/2 end as 3/2.
                If dFirstServiceFromDateRel = #1/1/1900# Then
                    dFirstServiceFromDateRel = rwServ.dServFrom
                ElseIf rwServ.dServFrom <> #1/1/1900# AndAlso dFirstServiceFromDateRel > rwServ.dServFrom Then
                    dFirstServiceFromDateRel = rwServ.dServFrom
                End If
                rwServ.dServTo = SafeDate(rwService("SERVTO"))
                If rwService("SERVPL") Is System.DBNull.Value Then
                    rwServ.cServPl = ""
                Else
                    rwServ.cServPl = CStr(rwService("SERVPL")).Trim.ToUpper
                End If

                ' For each of the twelve slots, the claim-level diagnosis, when set, is added
                ' instead of the line's own code. A claim with IDDIAGNOS1 set therefore adds that
                ' same code once per page line. Blank line codes are added as empty strings.
                If SafeInt(rwFrom("IDDIAGNOS1")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOS1"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODE1")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOS2")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOS2"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODE2")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOS3")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOS3"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODE3")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOS4")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOS4"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODE4")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOS5")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOS5"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODE5")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOS6")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOS6"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODE6")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOSG")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOSG"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODEG")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOSH")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOSH"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODEH")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOSI")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOSI"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODEI")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOSJ")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOSJ"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODEJ")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOSK")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOSK"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODEK")).Trim.ToUpper)
                End If

                If SafeInt(rwFrom("IDDIAGNOSL")) <> 0 Then
                    oUnIqueDXCodeArray.Add(DM.Diagnos.GetCodeById(SafeInt(rwFrom("IDDIAGNOSL"))).Trim.ToUpper)
                Else
                    oUnIqueDXCodeArray.Add(CStr(rwService("DIAGCODEL")).Trim.ToUpper)
                End If

                ' The line keeps its own twelve codes, whatever claim-level codes were added
                ' above.
                rwServ.DiagCode1 = CStr(rwService("DIAGCODE1")).Trim.ToUpper
                rwServ.DiagCode2 = CStr(rwService("DIAGCODE2")).Trim.ToUpper
                rwServ.DiagCode3 = CStr(rwService("DIAGCODE3")).Trim.ToUpper
                rwServ.DiagCode4 = CStr(rwService("DIAGCODE4")).Trim.ToUpper
                rwServ.DiagCode5 = CStr(rwService("DIAGCODE5")).Trim.ToUpper
                rwServ.DiagCode6 = CStr(rwService("DIAGCODE6")).Trim.ToUpper
                rwServ.DiagCodeG = CStr(rwService("DIAGCODEG")).Trim.ToUpper
                rwServ.DiagCodeH = CStr(rwService("DIAGCODEH")).Trim.ToUpper
                rwServ.DiagCodeI = CStr(rwService("DIAGCODEI")).Trim.ToUpper
                rwServ.DiagCodeJ = CStr(rwService("DIAGCODEJ")).Trim.ToUpper
                rwServ.DiagCodeK = CStr(rwService("DIAGCODEK")).Trim.ToUpper
                rwServ.DiagCodeL = CStr(rwService("DIAGCODEL")).Trim.ToUpper

                ' UNITSCHARG is the line charge. The first line may have MINUTCHARG added below.
                rwServ.nCharges = SafeDec(rwService("UNITSCHARG"))

                ' A missing procedure row, or an IDPROCCODE of 0, blanks the code and name and
                ' clears IsPrn1500. The other procedure fields then keep their defaults.
                If SafeInt(rwService("IDPROCCODE")) > 0 Then
                    rwProc = DM.ProcCode.GetRowById2(SafeInt(rwService("IDPROCCODE")))
                    If rwProc Is Nothing Then
                        rwServ.cProcCode = ""
                        rwServ.cProcName = ""
                        rwServ.IsPrn1500 = False
                    Else
                        rwServ.cProcCode = If(IsDBNull(rwProc("CODE")), "", CStr(rwProc("CODE")))
                        rwServ.cProcName = If(IsDBNull(rwProc("NAME")), "", CStr(rwProc("NAME")))
                        rwServ.IsPrn1500 = SafeBool(rwProc("ISPRN1500"))
                        rwServ.cProcType = SafeStr(rwProc("TYPE")).ToUpper
                        rwServ.IsAnesthesia = SafeBool(rwProc("ISANESTHESIA"))
                        rwServ.IsNDC = SafeBool(rwProc("ISUSENDC"))
                        ' NDC number and measure come from the procedure and units from the line,
                        ' and only when the procedure uses NDC.
                        If rwServ.IsNDC Then
                            rwServ.NdcNumber = rwProc("NDCNO").ToString.Trim
                            rwServ.NdcUnits = rwService("NDCUNITS").ToString.Trim
                            rwServ.NdcMeasurements = rwProc("NDCMEASURE").ToString.Trim
                        End If
                    End If
                Else
                    rwServ.cProcCode = ""
                    rwServ.cProcName = ""
                    rwServ.IsPrn1500 = False
                End If

                ' Called with 0 when no modifier is set; the result is stored as returned.
                rwServ.cModifier1 = DM.Modifier.GetCodeById(SafeInt(rwService("IDMODIF1")))
                rwServ.cModifier2 = DM.Modifier.GetCodeById(SafeInt(rwService("IDMODIF2")))
                rwServ.cModifier3 = DM.Modifier.GetCodeById(SafeInt(rwService("IDMODIF3")))
                rwServ.cModifier4 = DM.Modifier.GetCodeById(SafeInt(rwService("IDMODIF4")))

                rwServ.cFamilyPlan = SafeStr(rwService("FAMILYPLAN")).ToUpper
                rwServ.cEMG = SafeStr(rwService("EMG")).ToUpper
                ' The per-line ID uses the line's own rendering provider when it has one. Only
                ' secondary mode uses the SINS insurer here; tertiary falls to PINS, which that
                ' query variant joins to IDINSURSEC.
                If MyParent.IsBillSecondary Then
                    rwServ.cLocalUse = DM.GetPhysInsIdCode(GetServiceRenderingProviderId(rwService, rwFrom), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID24JElectronic)
                Else
                    rwServ.cLocalUse = DM.GetPhysInsIdCode(GetServiceRenderingProviderId(rwService, rwFrom), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID24JElectronic)
                End If
                rwServ.LineProvInsurCode24JPersonal = rwServ.cLocalUse
                rwServ.LineProvNPI = SafeStr(rwService("LINEPROVNPI")).Trim
                rwServ.LinePhysTaxonomy = SafeStr(rwService("LINEPHYSTAXONOMY")).Trim
                If nLine = 0 Then
                    rwServ.nCharges = rwServ.nCharges + SafeDec(rwFrom("MINUTCHARG"))
                End If
                rwServ.IsSuperVising = SafeBool(rwService("ISSUPERVISING"))
                rwServ.EPDSTFamilyPlan = rwService("FAMILYPLAN").ToString.Trim

                ' When the insurer prints anesthesia and the procedure is anesthesia, the count is
                ' the claim's TOTMINUTES. Otherwise an anesthesia procedure adds MININUNITS to the
                ' line units: 3 units plus 2 gives 5.
                If anesthesia Then
                    If rwServ.IsAnesthesia Then
                        rwServ.nDaysOrMinutes = SafeDec(rwFrom("TOTMINUTES"))
                    Else
                        rwServ.nDaysOrMinutes = SafeDec(rwService("UNITSDAYS"))
                    End If
                Else
                    If rwServ.IsAnesthesia Then
                        rwServ.nDaysOrMinutes = SafeDec(rwService("UNITSDAYS")) + SafeDec(rwFrom("MININUNITS"))
                    Else
                        rwServ.nDaysOrMinutes = SafeDec(rwService("UNITSDAYS"))
                    End If
                End If
                ' Any LAB line sets IsLabProc for the whole page; nothing here sets it back to
                ' False.
                If rwServ.cProcType.ToUpper.Trim = "LAB" Then
                    MySettings.IsLabProc = True
                End If
                ' Both page subtotals add the same line charge, so nBalanceSubPage ends equal to
                ' nTotalChargeSubPage. Payments are not subtracted here.
                MySettings.nTotalChargeSubPage = MySettings.nTotalChargeSubPage + rwServ.nCharges
                MySettings.nBalanceSubPage = MySettings.nBalanceSubPage + rwServ.nCharges
                nTmp += 1
            Next
        End If

        Dim cDgnCode As String
        ' Positions 0 to 11 fill slots A to L, and positions 12 to 17 fill slots 13 to 18. With 20
        ' codes, the last two reach Case Else and are not stored in any slot.
        For i = 0 To oUnIqueDXCodeArray.ArDiags.Count - 1
            cDgnCode = oUnIqueDXCodeArray.ArDiags(i)
            Select Case i
                Case 0
                    MySettings.cDiagA = cDgnCode
                Case 1
                    MySettings.cDiagB = cDgnCode
                Case 2
                    MySettings.cDiagC = cDgnCode
                Case 3
                    MySettings.cDiagD = cDgnCode
                Case 4
                    MySettings.cDiagE = cDgnCode
                Case 5
                    MySettings.cDiagF = cDgnCode
                Case 6
                    MySettings.cDiagG = cDgnCode
                Case 7
                    MySettings.cDiagH = cDgnCode
                Case 8
                    MySettings.cDiagI = cDgnCode
                Case 9
                    MySettings.cDiagJ = cDgnCode
                Case 10
                    MySettings.cDiagK = cDgnCode
                Case 11
                    MySettings.cDiagL = cDgnCode
                Case 12
                    MySettings.cDiag13 = cDgnCode
                Case 13
                    MySettings.cDiag14 = cDgnCode
                Case 14
                    MySettings.cDiag15 = cDgnCode
                Case 15
                    MySettings.cDiag16 = cDgnCode
                Case 16
                    MySettings.cDiag17 = cDgnCode
                Case 17
                    MySettings.cDiag18 = cDgnCode
                Case Else
                    mse("")
            End Select
        Next

        ' Called after all eighteen slots are set. It receives the collector and the flag for
        ' printing only the first pointer.
        MyParent.Set4DiagCodes(MySettings, oUnIqueDXCodeArray, MySettings.IsPrintOnly1stPointer)
        MySettings.PhysTaxonomy = SafeStr(rwFrom("TAXONOMY"))
        MySettings.PhysBillTaxonomy = SafeStr(rwFrom("BILLTAX"))
        ' Taxonomy fallback order: the rendering provider joined in the claim query, then a direct
        ' PHYS read by IDRENDPROV, then one by PHYSID. Bill taxonomy follows the same chain. The
        ' facility step below can still fill an empty taxonomy.
        If MySettings.PhysTaxonomy.Trim.Length = 0 AndAlso SafeInt(rwFrom("IDRENDPROV")) > 0 Then
            MySettings.PhysTaxonomy = DM.GetDataFieldString("SELECT IFNULL(TAXONOMY,'') FROM PHYS WHERE ID = " & SafeInt(rwFrom("IDRENDPROV")).ToString()).Trim
        End If
        If MySettings.PhysTaxonomy.Trim.Length = 0 AndAlso SafeInt(rwFrom("PHYSID")) > 0 Then
            MySettings.PhysTaxonomy = DM.GetDataFieldString("SELECT IFNULL(TAXONOMY,'') FROM PHYS WHERE ID = " & SafeInt(rwFrom("PHYSID")).ToString()).Trim
        End If
        If MySettings.PhysBillTaxonomy.Trim.Length = 0 AndAlso SafeInt(rwFrom("IDRENDPROV")) > 0 Then
            MySettings.PhysBillTaxonomy = DM.GetDataFieldString("SELECT IFNULL(BILLTAX,'') FROM PHYS WHERE ID = " & SafeInt(rwFrom("IDRENDPROV")).ToString()).Trim
        End If
        If MySettings.PhysBillTaxonomy.Trim.Length = 0 AndAlso SafeInt(rwFrom("PHYSID")) > 0 Then
            MySettings.PhysBillTaxonomy = DM.GetDataFieldString("SELECT IFNULL(BILLTAX,'') FROM PHYS WHERE ID = " & SafeInt(rwFrom("PHYSID")).ToString()).Trim
        End If

        ' A null PROVTAXID, including when no rendering provider was joined, gives tax type
        ' UNKNOWN. Otherwise, a non-blank insurer-specific TAXID from GetPhysInsIdCode, for the
        ' rendering provider and the claim's IDINSUR, replaces the provider's own ID.
        If rwFrom("PROVTAXID") Is System.DBNull.Value Then
            MySettings.cProvTaxID = ""
            MySettings.nProvTaxType = RptCMS1500Data.TaxType.UNKNOWN
        Else
            MySettings.cProvTaxID = SafeStr(rwFrom("PROVTAXID"))
            Dim sTmp As String = ""
            sTmp = DM.GetPhysInsIdCode(SafeInt(rwFrom("IDRENDPROV")), SafeInt(rwFrom("IDINSUR")), bsDbfDatasetPhys.IDType.TAXID)
            If sTmp.Trim.Length > 0 Then
                MySettings.cProvTaxID = sTmp
            End If
            If SafeBool(rwFrom("PROVTAXSSN")) Then
                MySettings.nProvTaxType = RptCMS1500Data.TaxType.SSN
            Else
                MySettings.nProvTaxType = RptCMS1500Data.TaxType.EIN
            End If
        End If

        MySettings.cPAN = SafeStr(rwFrom("PAN"))

        ' Primary and independent modes take Box 26 from the PINS insurer; secondary and tertiary
        ' take it from the SINS insurer.
        Select Case True
            Case MyParent.IsBillPrimary, MyParent.IsBillIndependent
                If Not oInsDet Is Nothing Then
                    MySettings.Box26Value = SafeStr(oInsDet("BOX26"))
                    MySettings.IsBox26 = SafeBool(oInsDet("ISBOX26"))
                Else
                    MySettings.Box26Value = ""
                    MySettings.IsBox26 = False
                End If
            Case Else
                If Not oInsSecond Is Nothing Then
                    MySettings.Box26Value = SafeStr(oInsSecond("BOX26"))
                    MySettings.IsBox26 = SafeBool(oInsSecond("ISBOX26"))
                Else
                    MySettings.Box26Value = ""
                    MySettings.IsBox26 = False
                End If
        End Select

        MySettings.nAdj = 0
        MySettings.nPaid = 0
        MySettings.nRefund = 0
        MySettings.IsPaid = False
        ' nPaid adds the per-claim sums over every claim on the page. IsPaid turns True as soon as
        ' any claim has a qualifying payment.
        For Each rwPaid In ds3.Table.Rows
            MySettings.nPaid = MySettings.nPaid + SafeDec(rwPaid("PAID"))
            MySettings.IsPaid = True
        Next

        MySettings.IsBilledSecondary = False
        ' PNBTYPE and PNBTYPE2 are joined as text, not added: 1 and 5 give 15. Only entries of the
        ' first claim are checked.
        For Each rwPaid In ds33.Table.Rows
            If SafeInt(rwPaid("IDCLAIMS")) = lNrClaim Then
                If SafeStr(rwPaid("PNBTYPE")) & SafeStr(rwPaid("PNBTYPE2")) = CN_BILLED_SECONDARY_22 Then
                    MySettings.IsBilledSecondary = True
                End If
            End If
        Next

        ' A null PROVFNAME blanks all four physician names, even when a last name is present.
        If rwFrom("PROVFNAME") Is System.DBNull.Value Then
            MySettings.cPhysLastname = ""
            MySettings.cPhysFirstname = ""
            MySettings.cPhysMiddlename = ""
            MySettings.cPhysTitle = ""
        Else
            MySettings.cPhysLastname = SafeStr(rwFrom("PROVLNAME")).ToUpper
            MySettings.cPhysFirstname = SafeStr(rwFrom("PROVFNAME")).ToUpper
            MySettings.cPhysMiddlename = SafeStr(rwFrom("PROVMNAME")).ToUpper
            MySettings.cPhysTitle = SafeStr(rwFrom("PROVTITLE")).ToUpper
        End If


        ' Box 31 and insurer NPI codes are looked up for the PHYSID provider. They use SINS in
        ' secondary and tertiary modes and PINS otherwise.
        If MyParent.IsBillSecondary Or MyParent.IsBillTertiary Then
            MySettings.cProvCode31 = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID31)
            MySettings.ProvNPIInsur = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID33)
            MySettings.ProvBillNPIInsur = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID33NPIGroup)

        Else
            MySettings.cProvCode31 = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID31)
            MySettings.ProvNPIInsur = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID33)
            MySettings.ProvBillNPIInsur = DM.GetPhysInsIdCode(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID33NPIGroup)
        End If


        ' The claim's FILEDATE is printed only when SI.IsFileDateInBox33 is set and billing is
        ' primary. Otherwise the current date and time are used.
        If SI.IsFileDateInBox33 AndAlso MySettings.IsBillPrimary Then
            MySettings.dPrintDate = SafeDate(rwFrom("FILEDATE"))
        Else
            MySettings.dPrintDate = Now
        End If

        ' Either the earliest service-from date on the page, or 1/1/1900 when no page line has a
        ' date.
        MySettings.dSignature12Date = dFirstServiceFromDateRel

        ' A null FACILITY means the facility join missed, so every facility field is blanked.
        ' DebugBox32aSource records where the 32a NPI came from.
        If rwFrom("FACILITY") Is System.DBNull.Value Then
            MySettings.Facility = ""
            MySettings.FacAddress = ""
            MySettings.FacCity = ""
            MySettings.FacState = ""
            MySettings.FacZipCode = ""
            MySettings.FacCommercialId = ""
            MySettings.FacNPI = ""
            MySettings.FacStateLicenseNo = ""
            MySettings.FacLocationNo = ""
            MySettings.DebugBox32aSource = "No FACILITY row"
        Else
            MySettings.Facility = SafeStr(rwFrom("FACILITY")).ToUpper
            MySettings.FacAddress = SafeStr(rwFrom("FADDRESS")).ToUpper
            MySettings.FacCity = SafeStr(rwFrom("FCITY")).ToUpper
            MySettings.FacState = _GetStateByID(SafeInt(rwFrom("FIDSTATE")), ds5).Trim.ToUpper
            MySettings.FacZipCode = GetZipText(rwFrom, "FZIPCODE", "FZIPEXT")
            MySettings.FacCommercialId = SafeStr(rwFrom("FMCOMMERCIAL")).ToUpper
            MySettings.FacStateLicenseNo = SafeStr(rwFrom("FSTATENO"))
            MySettings.FacLocationNo = SafeStr(rwFrom("FLOCATIONNO"))
            MySettings.FacNPI = SafeStr(rwFrom("FACNPI"))
            MySettings.DebugBox32aSource = "FACILITY.FACNPI"

            ' When the taxonomy must be printed in Box 32b and is still empty, take it from
            ' the provider whose NPI matches the Box 32a NPI.
            If MySettings.IsPrintTaxonomyIn32B AndAlso MySettings.PhysTaxonomy.Trim.Length = 0 AndAlso MySettings.FacNPI.Trim.Length > 0 Then
                ' Matches the facility NPI against either PROVNPI or BILLNPI, skips providers with
                ' no taxonomy, and takes a single row. Single quotes in the NPI are doubled so
                ' they stay inside the string literal.
                MySettings.PhysTaxonomy = DM.GetDataFieldString("SELECT IFNULL(TAXONOMY,'') FROM PHYS WHERE (PROVNPI = '" & MySettings.FacNPI.Trim.Replace("'", "''") & "' OR BILLNPI = '" & MySettings.FacNPI.Trim.Replace("'", "''") & "') AND IFNULL(TAXONOMY,'') <> '' LIMIT 1").Trim
            End If

        End If
        ' The rendering provider block is gated on PROVFNAME, like the physician names above.
        ' IsPerson is True only for entity C_ID_PERSON.
        If rwFrom("PROVFNAME") Is System.DBNull.Value Then
            MySettings.ProvLastname = ""
            MySettings.ProvFirstname = ""
            MySettings.ProvMiddlename = ""
            MySettings.ProvTitle = ""
            MySettings.ProvAddress = ""
            MySettings.ProvCity = ""
            MySettings.ProvState = ""
            MySettings.ProvZipCode = ""
            MySettings.ProvPhone = ""
            MySettings.ProvAdditionalID = ""
            MySettings.ProvAdditionalID2 = ""
            MySettings.ProvName33 = ""
            MySettings.IsPerson = False
        Else
            MySettings.ProvLastname = SafeStr(rwFrom("PROVLNAME")).ToUpper
            MySettings.ProvFirstname = SafeStr(rwFrom("PROVFNAME")).ToUpper
            MySettings.ProvMiddlename = SafeStr(rwFrom("PROVMNAME")).ToUpper
            MySettings.ProvTitle = SafeStr(rwFrom("PROVTITLE")).ToUpper
            MySettings.ProvAddress = SafeStr(rwFrom("PROVADDR")).ToUpper
            MySettings.ProvCity = SafeStr(rwFrom("PROVCITY")).ToUpper
            MySettings.ProvState = _GetStateByID(SafeInt(rwFrom("PROVSTATE")), ds5).Trim.ToUpper
            MySettings.ProvZipCode = GetZipText(rwFrom, "PROVZIP", "PROVZIPEXT")
            MySettings.ProvPhone = SafeStr(rwFrom("PROVPHONE"))
            MySettings.ProvName33 = SafeStr(rwFrom("PROVNAME33"))
            If SafeInt(rwFrom("PROVENTITY")) = C_ID_PERSON Then
                MySettings.IsPerson = True
            Else
                MySettings.IsPerson = False
            End If

            ' Only secondary mode uses SINS for the additional IDs; tertiary and the other modes
            ' use PINS.
            If MyParent.IsBillSecondary Then
                MySettings.ProvAdditionalID = DM.Phys.GetID(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID33)
            Else
                MySettings.ProvAdditionalID = DM.Phys.GetID(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID33)
            End If

            If MyParent.IsBillSecondary Then
                MySettings.ProvAdditionalID2 = DM.Phys.GetID(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("SIIDINSUR")), bsDbfDatasetPhys.IDType.ID33B)
            Else
                MySettings.ProvAdditionalID2 = DM.Phys.GetID(SafeInt(rwFrom("PHYSID")), SafeInt(rwFrom("PIIDINSUR")), bsDbfDatasetPhys.IDType.ID33B)
            End If

        End If

        ' Looks for an address override in PHYSIDS: first a row for the rendering provider and the
        ' claim's IDINSUR, otherwise one whose IDTYPE equals the billed insurer's PB33. It runs
        ' after the provider block, so its values replace the address, city, state, zip and phone
        ' set there.
        Dim drOverridePhysAddress As DataRow
        drOverridePhysAddress = DM.GetDataRow(String.Format("SELECT * from PHYSIDS WHERE IdPhys = {0} and IdInsur = {1} ", rwFrom("IDRENDPROV"), SafeInt(rwFrom("IDINSUR"))))
        If drOverridePhysAddress Is Nothing AndAlso Not oInsPrim Is Nothing Then
            drOverridePhysAddress = DM.GetDataRow(String.Format("SELECT * FROM PHYSIDS WHERE IdPhys = {0} and (IDTYPE = {1} ) ", rwFrom("IDRENDPROV"), oInsPrim("PB33")))
        End If
        If Not drOverridePhysAddress Is Nothing Then
            Dim nIdPhysAddress As Integer = 0
            nIdPhysAddress = SafeInt(drOverridePhysAddress("IDPHYSADDR"))
            ' An IDPHYSADDR of 0, or a missing PHYSADDRESS row, leaves the provider's own address
            ' in place.
            If nIdPhysAddress > 0 Then
                Dim drPhysAddress As DataRow = DM.GetDataRow("SELECT * FROM PHYSADDRESS WHERE ID = " & nIdPhysAddress)
                If Not drPhysAddress Is Nothing Then
                    MySettings.ProvAddress = SafeStr(drPhysAddress("ADDRESS1")).ToUpper
                    MySettings.ProvCity = SafeStr(drPhysAddress("CITY")).ToUpper
                    MySettings.ProvState = _GetStateByID(SafeInt(drPhysAddress("IDSTATE")), ds5).Trim.ToUpper
                    MySettings.ProvZipCode = GetZipText(drPhysAddress, "ZIP", "ZIPEXT")
                    MySettings.ProvPhone = SafeStr(drPhysAddress("PHONE"))
                    ' The box 33 name is replaced only when the address row's entity is
                    ' C_ID_NONPERSON; otherwise PROVNAME33 stays.
                    If SafeInt(drPhysAddress("IDENITY")) = C_ID_NONPERSON Then
                        MySettings.ProvName33 = SafeStr(drPhysAddress("NAME33"))
                    End If

                End If
            End If
        End If

        Return (MySettings)
    End Function

    ''' <summary>
    ''' Checks for TRANSACT.IDRENDPROV and adds it as NOT NULL DEFAULT 0 when missing, so existing
    ''' lines read 0 and fall back to the claim's provider. Any failure, including in the ALTER, is
    ''' passed to tr with its message and not rethrown. GetRep1500 then continues, and its line
    ''' query can fail instead.
    ''' </summary>
    Private Sub EnsureTransactRenderingProviderColumn()
        Try
            Dim rwColumns = DM.GetData("SHOW COLUMNS FROM TRANSACT LIKE 'IDRENDPROV'", True)
            If rwColumns.Count = 0 Then
                DM.Execute("ALTER TABLE TRANSACT ADD IDRENDPROV INT NOT NULL DEFAULT 0")
            End If
        Catch ex As Exception
            tr("Unable to ensure TRANSACT.IDRENDPROV: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the line's rendering provider when the line query joined one, otherwise the claim's
    ''' PHYSID. A line whose IDRENDPROV matches no PHYS row reads LINEPHYSID as null, SafeInt gives
    ''' 0, and a claim PHYSID of 42 is returned. The result is 0 when the claim has no provider
    ''' either.
    ''' </summary>
    Private Function GetServiceRenderingProviderId(ByVal rwService As DataRow, ByVal rwClaim As DataRow) As Integer
        Dim nLineProviderId As Integer = 0

        ' The column test lets the method accept line rows without a LINEPHYSID column; for those
        ' rows it returns the claim's provider.
        If rwService.Table.Columns.Contains("LINEPHYSID") Then
            nLineProviderId = SafeInt(rwService("LINEPHYSID"))
        End If

        If nLineProviderId > 0 Then
            Return nLineProviderId
        End If

        Return SafeInt(rwClaim("PHYSID"))
    End Function

End Class
