' Builds a RepStatement for one claim of one patient by reading three views: the patient row
' joined with up to four insurance detail rows, the claim's rendering provider, and the claim
' itself. Trimmed fields are then copied into the result. The insured party is taken from the
' primary insurance if there is one, otherwise from the secondary, otherwise from the patient. The
' provider and facility blocks are blanked when the claim has none. Two in-memory columns are
' added to the claim view before FillClaim reads them, and adjustment, balance and patient portion
' are added at the end.
Option Strict Off
Imports Telerik.Reporting.Drawing
Imports Telerik.Reporting.Styles
Imports Telerik.Reporting
Imports RalmeVio.BillCareProviderListReport
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Linq
Imports ClosedXML.Excel
Imports RalmeVio.ClaimsList
Imports RalmeVio.TecsysReportTable
Imports MySql.Data.MySqlClient
Imports System.Web.Services
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Web
Imports Ionic.Zip
Imports BBS.TracerErrorLogging
Imports ExtAPI
Imports Newtonsoft.Json

Partial Friend Class DataManager

    ''' <summary>
    ''' Expects IdClaim to be a claim of IdPatient; if it is not, the patient query returns no row
    ''' and indexing row 0 below fails.
    ''' </summary>
    Friend Function GetRepStatementByIdClaim(IdClaim As Integer, IdPatient As Integer) As RepStatement
        ' Each of the four insurance joins gets its own column prefix (PI, SI, TI, II) so their
        ' identical column names stay apart. Left joins keep the row when a claim slot has no
        ' insurer, leaving those columns DBNull. The IINS join is dropped when IdInsurDET equals
        ' IdInsurPri, so the same policy is not read twice.
        Dim DtPat = Main.DM.GetData("select PATIENT2.*, " _
                                    & "PINS.IDINSUR AS PIIDINSUR,PINS.IDNO AS PIIDNO,PINS.EMPLOYER AS PIEMPLOYER,PINS.ASSAME AS PIASSAME, " _
                                    & "PINS.ADDRESS AS PIADDRESS,PINS.CITY AS PICITY,PINS.FIRSTNAM AS PIFIRSTNAM,PINS.LASTNAME AS PILASTNAME, " _
                                    & "PINS.IDSTATE AS PIIDSTATE,PINS.ZIPCODE AS PIZIPCODE,PINS.ZIPEXT AS PIZIPEXT, " _
                                    & "SINS.IDINSUR AS SIIDINSUR,SINS.IDNO AS SIIDNO,SINS.EMPLOYER AS SIEMPLOYER,SINS.ASSAME AS SIASSAME, " _
                                    & "SINS.ADDRESS AS SIADDRESS,SINS.CITY AS SICITY,SINS.FIRSTNAM AS SIFIRSTNAM,SINS.LASTNAME AS SILASTNAME, " _
                                    & "SINS.IDSTATE AS SIIDSTATE,SINS.ZIPCODE AS SIZIPCODE,SINS.ZIPEXT AS SIZIPEXT, " _
                                    & "TINS.IDINSUR AS TIIDINSUR,TINS.IDNO AS TIIDNO,TINS.EMPLOYER AS TIEMPLOYER,TINS.ASSAME AS TIASSAME, " _
                                    & "TINS.ADDRESS AS TIADDRESS,TINS.CITY AS TICITY,TINS.FIRSTNAM AS TIFIRSTNAM,TINS.LASTNAME AS TILASTNAME, " _
                                    & "TINS.IDSTATE AS TIIDSTATE,TINS.ZIPCODE AS TIZIPCODE,TINS.ZIPEXT AS TIZIPEXT, " _
                                    & "IINS.IDINSUR AS IIIDINSUR,IINS.IDNO AS IIIDNO,IINS.EMPLOYER AS IIEMPLOYER,IINS.ASSAME AS IIASSAME, " _
                                    & "IINS.ADDRESS AS IIADDRESS,IINS.CITY AS IICITY,IINS.FIRSTNAM AS IIFIRSTNAM,IINS.LASTNAME AS IILASTNAME, " _
                                    & "IINS.IDSTATE AS IIIDSTATE,IINS.ZIPCODE AS IIZIPCODE,IINS.ZIPEXT AS IIZIPEXT, " _
                                    & "PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.MIDDLENAME,PATIENT1.PAN " _
                                    & "from PATIENT2 join PATIENT1 on PATIENT2.ID=PATIENT1.ID " _
                                    & "join claims on claims.idpatient = patient2.id " _
                                    & "left join Insurdetails PINS on PINS.ID = Claims.IDInsurPRI " _
                                    & "left join insurdetails SINS on SINS.ID = Claims.IdInsurSEC " _
                                    & "left join insurdetails TINS on TINS.ID = Claims.IdInsurTER " _
                                    & "left join insurdetails IINS on IINS.ID = Claims.IdInsurDET and not (claims.idinsurdet = claims.IdinsurPri) " _
                                    & "where PATIENT2.ID = " & IdPatient.ToString & " and Claims.Id = " & IdClaim.ToString)
        ' Yields an empty view when the claim has no matching PHYS row; ScanFind below then has
        ' nothing to match.
        Dim DtProv = Main.DM.GetData("select * from PHYS where ID = (select IDRENDPROV from CLAIMS where ID in (" & IdClaim.ToString & "))")

        Dim DtClaims = Main.DM.GetData("select * from CLAIMS where CLAIMS.ID = " & IdClaim.ToString)
        ' SUMDUE and ISSUMDUE exist only in memory on the claim view; they carry the amount due
        ' into FillClaim and are never read from the database.
        DtClaims.Table.Columns.Add("SUMDUE", GetType(Decimal))
        DtClaims.Table.Columns.Add("ISSUMDUE", GetType(Boolean))
        ' One states view is fetched here and reused for every state ID conversion below.
        Dim DvStates As DataView = Main.DM.States.GetDataView
        Dim Res As New RepStatement
        Res.sIdClaims = IdClaim.ToString

        ' In a single-line If, every colon-separated statement belongs to the Then part. A missing
        ' insurer therefore gets ID 0 and empty IDNO and EMPLOYER together, so the later CInt
        ' checks and CStr calls do not hit DBNull.
        Dim DrPat As DataRowView = DtPat(0)
        If DrPat("PIIDINSUR") Is DBNull.Value Then DrPat("PIIDINSUR") = 0 : DrPat("PIIDNO") = "" : DrPat("PIEMPLOYER") = ""
        If DrPat("SIIDINSUR") Is DBNull.Value Then DrPat("SIIDINSUR") = 0 : DrPat("SIIDNO") = "" : DrPat("SIEMPLOYER") = ""
        If DrPat("TIIDINSUR") Is DBNull.Value Then DrPat("TIIDINSUR") = 0 : DrPat("TIIDNO") = "" : DrPat("TIEMPLOYER") = ""
        If DrPat("IIIDINSUR") Is DBNull.Value Then DrPat("IIIDINSUR") = 0 : DrPat("IIIDNO") = "" : DrPat("IIEMPLOYER") = ""
        Res.cPatientLastname = CStr(DrPat("LASTNAME")).Trim
        Res.cPatientFirstname = CStr(DrPat("FIRSTNAME")).Trim
        Res.cPatientMiddlename = CStr(DrPat("MIDDLENAME")).Trim
        Res.cPatientAccount = CStr(DrPat("PAN")).Trim
        Res.cPatientAddress1 = CStr(DrPat("ADDRESS1")).Trim
        Res.cPatientAddress2 = CStr(DrPat("ADDRESS2")).Trim
        Res.SSN = CStr(DrPat("SSN")).Trim
        Res.cPatientCity = CStr(DrPat("CITY")).Trim
        ' The patient's numeric IDSTATE is turned into text through the shared states view and
        ' upper-cased.
        Res.cPatientState = _GetStateByID(CInt(DrPat("IDSTATE")), DvStates).ToUpper
        ' The zip text is built from the row plus the names of its zip and extension columns; the
        ' same helper serves patient, guarantor, insured, provider and facility.
        Res.cPatientZip = GetZipText(DrPat, "ZIPCODE", "ZIPEXT")
        Res.cPatientCountry = CStr(DrPat("COUNTRY")).Trim

        ' The guarantor fields are filled whether or not IsGrn is set.
        Res.IsGrn = CBool(DrPat("ISGRN"))
        Res.GrLastname = CStr(DrPat("GRLASTNAME")).Trim
        Res.GrFirstname = CStr(DrPat("GRFIRSTNAM")).Trim
        Res.GrAddress1 = CStr(DrPat("GRADDRESS1")).Trim
        Res.GrAddress2 = CStr(DrPat("GRADDRESS2")).Trim
        Res.GrCity = CStr(DrPat("GRCITY")).Trim
        Res.GrState = _GetStateByID(CInt(DrPat("GRIDSTATE")), DvStates).ToUpper
        Res.GrZipCode = GetZipText(DrPat, "GRZIPCODE", "GRZIPEXT")
        Res.InsPriEmployer = CStr(DrPat("PIEMPLOYER")).Trim
        Res.InsPriIdNo = CStr(DrPat("PIIDNO")).Trim

        Res.GrCountry = CStr(DrPat("GRCOUNTRY")).Trim


        ' The insurer fields start empty so they still have values when there is no primary
        ' insurer; the secondary branch never fills them.
        Res.InsPriAddress = ""
        Res.InsPriCity = ""
        Res.InsPriName = ""
        Res.InsPriState = ""
        Res.InsPriZip = ""
        Res.InsCountry = ""
        ' Priority is primary, then secondary, then the patient. For example, PIIDINSUR was null
        ' (now 0) and SIIDINSUR is 7: the secondary branch runs and fills the insured fields
        ' either from the patient or from the SI columns.
        If CInt(DrPat("PIIDINSUR")) > 0 Then
            Dim DW As DataRow = DM.Insur.GetRowById(CInt(DrPat("PIIDINSUR")))
            Res.InsPriAddress = CStr(DW("ADDRESS")).Trim
            Res.InsPriCity = CStr(DW("CITY")).Trim
            Res.InsPriName = CStr(DW("NAME")).Trim
            ' The state here is the CODE column of the state row found by ID, not the
            ' _GetStateByID text used elsewhere.
            Res.InsPriState = rwStr(DM.States.GetRowById2(CInt(DW("IDSTATE"))), "CODE")
            Res.InsPriZip = CStr(DW("ZIP")).Trim
            Res.InsCountry = CStr(DW("COUNTRY")).Trim
            ' When ASSAME is set, the insured is the patient, so the patient's own name and
            ' address are copied.
            If CBool(DrPat("PIASSAME")) Then
                Res.cInsuredAddress = CStr(DrPat("ADDRESS1")).Trim
                Res.cInsuredCity = CStr(DrPat("CITY")).Trim
                Res.cInsuredFirstname = CStr(DrPat("FIRSTNAME")).Trim
                Res.cInsuredLastname = CStr(DrPat("LASTNAME")).Trim
                Res.cInsuredMiddlename = CStr(DrPat("MIDDLENAME")).Trim
                Res.cInsuredState = _GetStateByID(CInt(DrPat("IDSTATE")), DvStates).ToUpper
                Res.cInsuredZip = GetZipText(DrPat, "ZIPCODE", "ZIPEXT")
            Else

                Res.cInsuredAddress = CStr(DrPat("PIADDRESS")).Trim
                Res.cInsuredCity = CStr(DrPat("PICITY")).Trim
                Res.cInsuredFirstname = CStr(DrPat("PIFIRSTNAM")).Trim
                Res.cInsuredLastname = CStr(DrPat("PILASTNAME")).Trim
                ' Middle name is blank because the query selects no middle-name column from
                ' insurance details.
                Res.cInsuredMiddlename = ""
                Res.cInsuredState = _GetStateByID(CInt(DrPat("PIIDSTATE")), DvStates).ToUpper
                Res.cInsuredZip = GetZipText(DrPat, "PIZIPCODE", "PIZIPEXT")
            End If

        ElseIf CInt(DrPat("SIIDINSUR")) > 0 Then
            If CBool(DrPat("SIASSAME")) Then
                Res.cInsuredAddress = CStr(DrPat("ADDRESS1")).Trim
                Res.cInsuredCity = CStr(DrPat("CITY")).Trim
                Res.cInsuredFirstname = CStr(DrPat("FIRSTNAME")).Trim
                Res.cInsuredLastname = CStr(DrPat("LASTNAME")).Trim
                Res.cInsuredMiddlename = CStr(DrPat("MIDDLENAME")).Trim
                Res.cInsuredState = _GetStateByID(CInt(DrPat("IDSTATE")), DvStates).ToUpper
                Res.cInsuredZip = GetZipText(DrPat, "ZIPCODE", "ZIPEXT")
            Else

                Res.cInsuredAddress = CStr(DrPat("SIADDRESS")).Trim
                Res.cInsuredCity = CStr(DrPat("SICITY")).Trim
                Res.cInsuredFirstname = CStr(DrPat("SIFIRSTNAM")).Trim
                Res.cInsuredLastname = CStr(DrPat("SILASTNAME")).Trim
                Res.cInsuredMiddlename = ""
                Res.cInsuredState = _GetStateByID(CInt(DrPat("SIIDSTATE")), DvStates).ToUpper
                Res.cInsuredZip = GetZipText(DrPat, "SIZIPCODE", "SIZIPEXT")
            End If
        Else
            ' With no primary or secondary insurer, the patient is reported as the insured.
            Res.cInsuredAddress = CStr(DrPat("ADDRESS1")).Trim
            Res.cInsuredCity = CStr(DrPat("CITY")).Trim
            Res.cInsuredFirstname = CStr(DrPat("FIRSTNAME")).Trim
            Res.cInsuredLastname = CStr(DrPat("LASTNAME")).Trim
            Res.cInsuredMiddlename = CStr(DrPat("MIDDLENAME")).Trim
            Res.cInsuredState = _GetStateByID(CInt(DrPat("IDSTATE")), DvStates).ToUpper
            Res.cInsuredZip = GetZipText(DrPat, "ZIPCODE", "ZIPEXT")
        End If

        Dim DrClaim As DataRowView = DtClaims(0)
        Dim DrProv As DataRowView

        ' A rendering provider ID of 0 or less means no provider, and the lookup is skipped.
        If CInt(DrClaim("IDRENDPROV")) > 0 Then
            DrProv = ScanFind(CInt(DrClaim("IDRENDPROV")), DtProv)
        Else
            DrProv = Nothing
        End If


        ' When no provider is found, every provider field, including TaxId, is set to an empty
        ' string rather than left unset.
        If DrProv Is Nothing Then
            Res.cProviderAddress = ""
            Res.cProviderCity = ""
            Res.cProviderFirstname = ""
            Res.cProviderLastname = ""
            Res.cProviderLicense = ""
            Res.TaxId = ""
            Res.cProviderMiddlename = ""
            Res.cProviderPhone = ""
            Res.cProviderState = ""
            Res.cProviderTitle = ""
            Res.cProviderZip = ""
        Else
            Res.cProviderAddress = CStr(DrProv("ADDRESS1")).Trim
            Res.cProviderCity = CStr(DrProv("CITY")).Trim
            Res.cProviderFirstname = CStr(DrProv("FIRSTNAME")).Trim
            Res.cProviderLastname = CStr(DrProv("LASTNAME")).Trim
            Res.cProviderLicense = CStr(DrProv("LICENSE")).Trim
            Res.cProviderMiddlename = CStr(DrProv("MIDDLENAME")).Trim
            ' The phone goes through RemovePhoneExt after trimming; the facility phone below is
            ' treated the same way.
            Res.cProviderPhone = RemovePhoneExt(CStr(DrProv("PHONE")).Trim)
            Res.cProviderState = _GetStateByID(CInt(DrProv("IDSTATE")), DvStates).ToUpper
            Res.cProviderTitle = CStr(DrProv("TITLE")).Trim
            Res.cProviderZip = GetZipText(DrProv, "ZIP", "ZIPEXT")
            Res.TaxId = CStr(DrProv("TAXID")).Trim
        End If

        ' Facility fields are written only when LsStatIsFacilityInfo is set; otherwise they keep
        ' whatever value RepStatement gives them.
        If US.LsStatIsFacilityInfo Then
            Res.cFacilityAddress = ""
            Res.cFacilityCity = ""
            Res.cFacilityCode = ""
            Res.cFacilityName = ""
            Res.cFacilityPhone = ""
            Res.cFacilityZip = ""
            Res.cFacilityState = ""
            If DtClaims.Count > 0 Then
                Dim DrFac As DataRow
                ' A facility ID of 0 or less means no facility, and the fields stay empty.
                If CInt(DtClaims(0)("IDFACILITY")) > 0 Then
                    DrFac = DM.Facility.GetRowById2(CInt(DtClaims(0)("IDFACILITY")))
                Else
                    DrFac = Nothing
                End If
                If Not DrFac Is Nothing Then
                    Res.cFacilityAddress = CStr(DrFac("ADDRESS")).Trim
                    Res.cFacilityCity = CStr(DrFac("CITY")).Trim
                    Res.cFacilityCode = CStr(DrFac("CODE")).Trim
                    Res.cFacilityName = CStr(DrFac("FACILITY")).Trim
                    Res.cFacilityPhone = RemovePhoneExt(CStr(DrFac("PHONE")).Trim)
                    Res.cFacilityZip = GetZipText(DrFac, "ZIP", "ZIPEXT")
                    Res.cFacilityState = _GetStateByID(CInt(DrFac("IDSTATE")), DvStates).ToUpper
                End If
            End If
        End If

        ' Adjustment and balance are set to zero because the lines below add to them with +=.
        Res.nAdjustment = 0.0
        Res.Balance = 0.0
        Res.IsPatReassign = False
        ' The claim's whole BALANCE is marked as the sum due before FillClaim reads these two
        ' columns.
        DtClaims(0)("ISSUMDUE") = True
        DtClaims(0)("SUMDUE") = DtClaims(0)("BALANCE")

        ' This is the same single claim row. IdClaim is re-read from its ID column, which equals
        ' the parameter because of the query filter.
        DrClaim = DtClaims(0)
        IdClaim = CInt(DrClaim("ID"))
        ' A null ISUB04 counts as False: AndAlso skips the CBool call when the value is DBNull.
        FillClaim(IdClaim, DrClaim, Res, DrPat, CBool(DrClaim("ISSUMDUE")), CDec(DrClaim("SUMDUE")), Not IsDBNull(DrClaim("ISUB04")) AndAlso CBool(DrClaim("ISUB04")))
        ' Each amount is added to the value already on Res; PatPortion is not reset in this method
        ' before its addition.
        Res.nAdjustment += DM.GetClaimAdjustment(IdClaim)
        Res.Balance += CDec(DrClaim("BALANCE"))
        Res.PatPortion += CDec(DrClaim("PATPORT"))
        ' IsPatReassign only changes from False to True here, when the claim's ISPATREASS flag is
        ' set.
        If CBool(DrClaim("ISPATREASS")) Then Res.IsPatReassign = True
        Return Res
    End Function

End Class
