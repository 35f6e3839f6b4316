' Holds the values for one UB-04 institutional claim as public fields: facility and pay-to data,
' patient, dates, condition, occurrence and span codes, diagnoses with POA indicators, procedures,
' providers, up to three payers, and a Service array of claim lines. The class has no behaviour,
' so code elsewhere fills the fields and reads them back. Most strings start as empty text, so
' they can be concatenated or printed without Nothing checks. Payer data repeats in Pri, Sec and
' Ter sets that follow the A, B and C payer lines, and dates start in two ways: some at 1/1/1900,
' the rest at DateTime.MinValue.
Imports RalmeVio.Classes
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.Odbc
Imports RalmeVio.Utilities
Imports RalmeVio.Reports

Public Class RptUB04Data
    ''' <summary>
    ''' Does nothing; every starting value comes from the field initializers, which run before this
    ''' body.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Has no initializer, so it is Nothing until a caller assigns a Page1500.
    ''' </summary>
    Public Page1500 As Page1500
    ''' <summary>
    ''' Both flags come from one declaration and start False.
    ''' </summary>
    Public IsBillSecondary, IsBillTertiary As Boolean
    Public IsFacName As Boolean
    Public Facility As String = ""
    Public FacAddress As String = ""
    Public FacCity As String = ""
    Public FacState As String = ""
    Public FacZipCode As String = ""
    Public FacNPI As String = ""
    Public FacCommercialId As String = ""
    Public FacZipExt As String = ""
    Public FacPhone As String = ""
    Public FacFax As String = ""
    Public FacPName As String = ""
    Public FacPAddress As String = ""
    Public FacPCity As String = ""
    Public FacPState As String = ""
    Public FacPZip As String = ""
    Public FacPZipExt As String = ""
    Public FacPPhone As String = ""
    Public FacPFax As String = ""
    Public FacPNPI As String = ""
    Public FacPTaxId As String = ""
    ''' <summary>
    ''' A new object describes a primary-payer claim: IsPrimaryInsurance starts True and the
    ''' secondary and tertiary flags start False, and nothing here keeps exactly one of the three
    ''' set.
    ''' </summary>
    Public IsInstitutional As Boolean = False
    Public IsPrimaryInsurance As Boolean = True
    Public IsSecondaryInsurance As Boolean = False
    Public IsTertiaryInsurance As Boolean = False
    ''' <summary>
    ''' With no initializer this takes the enum's zero value, so a fresh object reports
    ''' BLUE_CROSS_SHIELD, not UNKNOWN, until it is assigned.
    ''' </summary>
    Public nInsType As RptUB04Data.InsuranceType
    Public PatLastName As String = ""
    Public PatFirstName As String = ""
    Public PatMiddleName As String = ""
    ''' <summary>
    ''' dDOB and Admission, like HospFrom and HospTo further down, start at DateTime.MinValue
    ''' because they have no initializer.
    ''' </summary>
    Public dDOB As DateTime
    Public cSex As String = ""
    Public Admission As DateTime
    Public MedicalRecordNumber As String = ""
    Public PCCN As String = ""
    Public PatAddress As String = ""
    Public PatCity As String = ""
    Public PatState As String = ""
    Public PatZipCode As String = ""
    Public PatPhone As String = ""
    Public ProvCommercialId As String = ""
    ''' <summary>
    ''' The service period starts at 1/1/1900 rather than DateTime.MinValue, so a test for a period
    ''' that was never filled must compare against that date.
    ''' </summary>
    Public DoSFrom As DateTime = #1/1/1900#
    Public DoSTo As DateTime = #1/1/1900#
    Public IsPrintPatientNameIn8B As Boolean = False
    Public cAdmissionCode As String = ""
    Public cDischargeCode As String = ""
    Public HospFrom As DateTime
    Public HospTo As DateTime
    Public cPatientStatus As String = ""
    Public ReffUPINCode As String = ""
    Public ReffUPIN As String = ""
    Public RefLicense As String = ""
    Public ReffNPICode As String = ""
    Public ReffNPI As String = ""
    Public ProvUPIN As String = ""
    Public ProvNPI As String = ""
    Public BillNPI As String = ""
    Public InsurNPICode As String = ""
    Public ProvNPICode As String = ""
    Public ProvInsurCode33 As String = ""
    Public ProvInsurCode24J As String = ""
    ''' <summary>
    ''' Eleven condition code fields, numbered 18 to 28 after the UB-04 form locators they fill,
    ''' each empty until set.
    ''' </summary>
    Public cCondCode18 As String = ""
    Public cCondCode19 As String = ""
    Public cCondCode20 As String = ""
    Public cCondCode21 As String = ""
    Public cCondCode22 As String = ""
    Public cCondCode23 As String = ""
    Public cCondCode24 As String = ""
    Public cCondCode25 As String = ""
    Public cCondCode26 As String = ""
    Public cCondCode27 As String = ""
    Public cCondCode28 As String = ""
    Public State As String = ""
    ''' <summary>
    ''' Seventeen other diagnosis fields, cDiag1 to cDiag17, with the principal diagnosis held
    ''' separately in cPrincipalDiagnos.
    ''' </summary>
    Public cDiag1 As String = ""
    Public cDiag2 As String = ""
    Public cDiag3 As String = ""
    Public cDiag4 As String = ""
    Public cDiag5 As String = ""
    Public cDiag6 As String = ""
    Public cDiag7 As String = ""
    Public cDiag8 As String = ""
    Public cDiag9 As String = ""
    Public cDiag10 As String = ""
    Public cDiag11 As String = ""
    Public cDiag12 As String = ""
    Public cDiag13 As String = ""
    Public cDiag14 As String = ""
    Public cDiag15 As String = ""
    Public cDiag16 As String = ""
    Public cDiag17 As String = ""
    Public cPrincipalDiagnos As String = ""
    ''' <summary>
    ''' Nothing until assigned; the array length sets how many service lines there are, and no limit
    ''' is enforced here.
    ''' </summary>
    Public oServices As Service()
    ''' <summary>
    ''' One claim line: a service date range, total and non-covered charges, a revenue code with its
    ''' name, a procedure code with up to three modifiers, and a fee and unit count; the decimal
    ''' fields start at 0.
    ''' </summary>
    Public Class Service

        Public dServFrom As DateTime
        Public dServTo As DateTime

        Public nCharges As decimal
        Public nNonCoveredCharges As decimal

        Public UBRev As String = ""
        Public UBRevName As String = ""

        Public UBCode As String = ""
        Public cModifier1 As String = ""
        Public cModifier2 As String = ""
        Public cModifier3 As String = ""

        Public UBCodeFee As Decimal
        Public UBCodeUnits As Decimal
    End Class
    Public cProvTaxID As String = ""
    ''' <summary>
    ''' Also lacks an initializer, so it starts as SSN, the TaxType zero value, rather than UNKNOWN.
    ''' </summary>
    Public nProvTaxType As RptUB04Data.TaxType
    Public cPAN As String = ""

    '/*****************************************************************************************************************/
    '<header UB04Type or Change Healthcare "Claim Type" codes: Description>
    '<pre>
    '
    '001 - Home Health
    '002 - Home Rehab
    '003 - Home Speech
    '004 - Home Exercise
    '005 - Home Occupational
    '006 - Home Respiratory
    '007 - Nursing
    '008 - Hosp Inpatient
    '009 - Hosp OutPatient
    '010 - Skilled Nurse A
    '011 - Skilled Nurse B
    '012 - Skilled Nurse C
    '013 - Home Health OASIS
    '014 - Physical Therapy
    '015 - Occupational Therapy
    '016 - Speech Therapy
    '017 - Respiratory Therapy
    '018 - Psychiatric Partial Hosp
    '019 - Home I.V.
    '020 - Externally Billed Claims
    '021 - Hospice
    '022 - PPS - Hospice
    '023 - TBL - IV Hosp
    '024 - Chemotherapy
    '025 - Dialysis
    '026 - PreAdmission
    '027 - PreAdmission-HmHlth
    '028 - Lifeline
    '
    '</pre>
    '<see ></see>
    '********************************************************************************************************************/


    Public nTotalCharge As Decimal
    ''' <summary>
    ''' Both totals start at 0, and nothing in this class sums the oServices charges into them, so
    ''' whoever fills the object must set them.
    ''' </summary>
    Public nTotalChargeSubPage As Decimal

    '29 31a-b
    Public OccurCode31a As String = ""
    ''' <summary>
    ''' Each occurrence code has its own date, in an a and b row per form locator; the dates start
    ''' at DateTime.MinValue, not 1/1/1900.
    ''' </summary>
    Public OccurDate31a As DateTime
    Public OccurCode31b As String = ""
    Public OccurDate31b As DateTime

    '30 32a-b
    Public OccurCode32a As String = ""
    Public OccurDate32a As DateTime
    Public OccurCode32b As String = ""
    Public OccurDate32b As DateTime

    '30 33a-b
    Public OccurCode33a As String = ""
    Public OccurDate33a As DateTime
    Public OccurCode33b As String = ""
    Public OccurDate33b As DateTime

    '31 34a-b
    Public OccurCode34a As String = ""
    Public OccurDate34a As DateTime
    Public OccurCode34b As String = ""
    Public OccurDate34b As DateTime

    '32 35a-b
    Public OccurSpanCode35a As String = ""
    ''' <summary>
    ''' Occurrence span codes carry a from and a to date instead of one, again in a and b rows.
    ''' </summary>
    Public OccurSpanDateFrom35a As DateTime
    Public OccurSpanDateTo35a As DateTime
    Public OccurSpanCode35b As String = ""
    Public OccurSpanDateFrom35b As DateTime
    Public OccurSpanDateTo35b As DateTime

    '32 36a-b
    Public OccurSpanCode36a As String = ""
    Public OccurSpanDateFrom36a As DateTime
    Public OccurSpanDateTo36a As DateTime
    Public OccurSpanCode36b As String = ""
    Public OccurSpanDateFrom36b As DateTime
    Public OccurSpanDateTo36b As DateTime

    Public ProvLastname As String = ""
    Public ProvFirstname As String = ""
    Public ProvMiddlename As String = ""

    Public ProvCode As String = ""

    Public ProvTitle As String = ""
    Public ProvAddress As String = ""
    Public ProvAddress2 As String = ""
    Public ProvCity As String = ""
    Public ProvState As String = ""
    Public ProvZipCode As String = ""
    Public ProvPhone As String = ""
    Public ProvAdditionalID As String = ""
    Public ProvAdditionalID2 As String = ""
    Public ProvName33 As String = ""

    ''' <summary>
    ''' Follows the same name, NPI and insurer code pattern as the Prov fields above, plus a
    ''' qualifier and a license.
    ''' </summary>
    Public OpProvLastname As String = ""
    Public OpProvFirstname As String = ""
    Public OpProvMiddlename As String = ""
    Public OpProvNPI As String = ""
    Public OpProvNPICode As String = ""
    Public OpProvInsurCode24J As String = ""
    Public OpProvInsurCode33 As String = ""
    Public OpProvQualifier As String = ""
    Public OpProvLicense As String = ""

    Public AdmHR As String = ""
    Public AdmType As String = ""
    Public BillType As String = ""

    '42 CS-Revenue Code
    Public InsurUBRev As String = ""

    '50 Payer Name A-C
    Public PriInsName As String = ""
    ''' <summary>
    ''' With PriInsName above, these give the payer names for lines A, B and C in primary,
    ''' secondary, tertiary order.
    ''' </summary>
    Public SecInsName As String = ""
    Public TerInsName As String = ""

    '58 Insured Name A-C
    Public InsuredName As String = ""

    Public InsuredAddress As String = ""
    Public InsuredCity As String = ""
    Public InsuredState As String = ""
    Public InsuredZipCode As String = ""
    Public cInsAddress As String = ""
    Public cInsCity As String = ""
    Public cInsState As String = ""
    Public cInsZipCode As String = ""
    ''' <summary>
    ''' These Boolean assignment flags sit alongside the string fields PriAcceptAssignment to
    ''' TerAcceptAssignment below; nothing here derives one from the other, so each is set on its
    ''' own.
    ''' </summary>
    Public IsPriAcceptAssignment As Boolean
    Public IsSecAcceptAssignment As Boolean
    Public IsTerAcceptAssignment As Boolean
    Public IsGrn As Boolean = False

    'name and address for guarantor, xml tags WNAMEPAT, WADRPAT
    Public PatGrnFirstName As String = ""
    Public PatGrnLastName As String = ""
    Public PatGrnMiddleName As String = ""
    Public PatGrnAddress As String = ""
    Public PatGrnCity As String = ""
    Public PatGrnState As String = ""
    Public PatGrnZipCode As String = ""

    'condition code dataset
    Public rwValueCodes As DataRow
    Public PriPayerId As String = "" ''30 payer's ID
    Public SecPayerId As String = "" ''30 payer's ID
    Public TerPayerId As String = "" ''30 payer's ID
    Public PriInfoRelease As String = ""
    Public SecInfoRelease As String = ""
    Public TerInfoRelease As String = ""
    Public PriAcceptAssignment As String = ""
    Public SecAcceptAssignment As String = ""
    Public TerAcceptAssignment As String = ""
    ''' <summary>
    ''' Each payer level has a flag and an amount; the amounts start at 0, and the 0.0 literal is
    ''' converted to Decimal zero.
    ''' </summary>
    Public IsPriPayment As Boolean
    Public IsSecPayment As Boolean
    Public IsTerPayment As Boolean

    Public PriPayment As Decimal = 0.0
    Public SecPayment As Decimal = 0.0
    Public TerPayment As Decimal = 0.0

    '/*****************************************************************************************************************/
    '<header Total Charge and Amount Due (FL 48 through 56)> 
    '<pre>
    '
    '48 - Total Charges (not a field name)
    '49 - ** defaults from field In.AccntNo
    '50 - Payer A-C ** From Insurance.InsName
    '51 - HEALTH PLAN ID A-C ** From In.PayerId
    '52 'REL.INFO A-C ** From In.ReleaseInfo
    '53 - 'ASSIGN BEN A-C ** From In.AssignBen
    '54 - 'Prior Payment A-C
    '55 - Estimated AMT DUE A-C
    '
    '</pre>
    '<see ></see>
    '********************************************************************************************************************/

    Public PriAmountDue As Decimal = 0.0
    ''' <summary>
    ''' Like PriAmountDue, these start at 0 and are not derived here from the charges and prior
    ''' payments, so they hold only what the caller stores.
    ''' </summary>
    Public SecAmountDue As Decimal = 0.0
    Public TerAmountDue As Decimal = 0.0

    '/*****************************************************************************************************************/
    '<header Payee's Commercial ID (FL 57, 58, & 59)> 
    '<pre>
    '
    'From Commercial ID Table, CMCLM
    '57
    '58 CHAMPUS
    '59
    '
    '</pre>
    '<see ></see>
    '********************************************************************************************************************/


    Public FacPriId_FL57 As String = ""
    ''' <summary>
    ''' FL 57 payee IDs, one per payer level, in the same order as the payer names.
    ''' </summary>
    Public FacSecId_FL57 As String = ""
    Public FacTerId_FL57 As String = ""
    ''' <summary>
    ''' Each payer level repeats the same group: a flag (lPriAsSame, lSecAsSame, lTerAsSame)
    ''' followed by last, first and middle name fields.
    ''' </summary>
    Public lPriAsSame As Boolean
    Public cPriLastName As String = ""
    Public cPriFirstName As String = ""
    Public cPriMiddleName As String = ""
    Public lSecAsSame As Boolean
    Public cSecLastName As String = ""
    Public cSecFirstName As String = ""
    Public cSecMiddleName As String = ""
    Public lTerAsSame As Boolean
    Public cTerLastName As String = ""
    Public cTerFirstName As String = ""
    Public cTerMiddleName As String = ""
    ''' <summary>
    ''' Relation, ID number and DCN each come in primary, secondary and tertiary fields, but prior
    ''' authorization has only a primary field.
    ''' </summary>
    Public PriInsRelation As String = ""
    Public SecInsRelation As String = ""
    Public TerInsRelation As String = ""
    Public PriIdNo As String = ""
    Public SecIdNo As String = ""
    Public TerIdNo As String = ""
    Public PriPriorAuth As String = ""
    Public DCNPrimary As String = ""
    Public DCNSecondary As String = ""
    Public DCNTertiary As String = ""
    Public IsICD10 As Boolean = False
    ''' <summary>
    ''' POACodeA to POACodeQ are seventeen fields, the same count as cDiag1 to cDiag17; the letters
    ''' and numbers are separate names and no code here links them.
    ''' </summary>
    Public POACodeA As String = ""
    Public POACodeB As String = ""
    Public POACodeC As String = ""
    Public POACodeD As String = ""
    Public POACodeE As String = ""
    Public POACodeF As String = ""
    Public POACodeG As String = ""
    Public POACodeH As String = ""
    Public POACodeI As String = ""
    Public POACodeJ As String = ""
    Public POACodeK As String = ""
    Public POACodeL As String = ""
    Public POACodeM As String = ""
    Public POACodeN As String = ""
    Public POACodeO As String = ""
    Public POACodeP As String = ""
    Public POACodeQ As String = ""
    ''' <summary>
    ''' Three E codes, each with its own POA field in POAECodeA to POAECodeC.
    ''' </summary>
    Public ECodeA As String = ""
    Public ECodeB As String = ""
    Public ECodeC As String = ""
    Public POAECodeA As String = ""
    Public POAECodeB As String = ""
    Public POAECodeC As String = ""
    Public POAPrincipalDiagnos As String = ""
    Public PriEmployersName As String = ""
    Public SecEmployersName As String = ""
    Public TerEmployersName As String = ""
    Public PriPatientGroupNo As String = ""
    Public SecPatientGroupNo As String = ""
    Public TerPatientGroupNo As String = ""
    Public cAdmitDX As String = ""
    Public cPPSCODE As String = ""
    Public cPatReason1 As String = ""
    Public cPatReason2 As String = ""
    Public cPatReason3 As String = ""
    Public cPrincipalProc As String = ""
    ''' <summary>
    ''' The principal procedure and five other procedures each pair a code with a date that starts
    ''' at 1/1/1900.
    ''' </summary>
    Public dPrincipalDate As DateTime = #1/1/1900#
    Public cOtherProc1 As String = ""
    Public dOtherProcDate1 As DateTime = #1/1/1900#
    Public cOtherProc2 As String = ""
    Public dOtherProcDate2 As DateTime = #1/1/1900#
    Public cOtherProc3 As String = ""
    Public dOtherProcDate3 As DateTime = #1/1/1900#
    Public cOtherProc4 As String = ""
    Public dOtherProcDate4 As DateTime = #1/1/1900#
    Public cOtherProc5 As String = ""
    Public dOtherProcDate5 As DateTime = #1/1/1900#
    ''' <summary>
    ''' Attending and other providers each get first and last name, NPI, qualifier and license, but
    ''' no middle name.
    ''' </summary>
    Public AttendingProviderFirstName As String = ""
    Public AttendingProviderLastName As String = ""
    Public AttendingProviderNPI As String = ""
    Public AttendingProviderQualifier As String = ""
    Public AttendingProviderLicense As String = ""
    Public OtherProviderFirstName As String = ""
    Public OtherProviderLastName As String = ""
    Public OtherProviderNPI As String = ""
    Public OtherProviderQualifier As String = ""
    Public OtherProviderLicense As String = ""
    Public cCompanyName As String = ""
    Public cContact As String = ""
    Public Remarks As String = ""
    Public IsSecondaryMedicare As Boolean = False
    Public PrimaryName As String = ""
    Public PrimaryAddress As String = ""
    Public PrimaryCity As String = ""
    Public PrimaryState As String = ""
    Public PrimaryZipCode As String = ""
    Public IsPrintInsuranceInBox38 As Boolean = False
    Public IsPrintInsuranceInBox80 As Boolean = False
    ''' <summary>
    ''' Four qualifier groups, A to D, each hold a qualifier and two description fields.
    ''' </summary>
    Public UBCodeQualifierA As String = ""
    Public UBCodeQualifierDescA As String = ""
    Public UBCodeQualifierDescAA As String = ""
    Public UBCodeQualifierB As String = ""
    Public UBCodeQualifierDescB As String = ""
    Public UBCodeQualifierDescBB As String = ""
    Public UBCodeQualifierC As String = ""
    Public UBCodeQualifierDescC As String = ""
    Public UBCodeQualifierDescCC As String = ""
    Public UBCodeQualifierD As String = ""
    Public UBCodeQualifierDescD As String = ""
    Public UBCodeQualifierDescDD As String = ""
    ''' <summary>
    ''' Stored as Byte; the members run 0 to 8 with UNKNOWN last, so the default value 0 is
    ''' BLUE_CROSS_SHIELD.
    ''' </summary>
    Public Enum InsuranceType As Byte
        BLUE_CROSS_SHIELD = 0
        MEDICARE = 1
        MEDICAID = 2
        CHAMPUS = 3
        CHAMPVA = 4
        GROUP_HEALTH_PLAN = 5
        FECA_BLK_LUNG = 6
        OTHER = 7
        UNKNOWN = 8
    End Enum
    ''' <summary>
    ''' Stored as Byte, with SSN as 0 and therefore the default.
    ''' </summary>
    Public Enum TaxType As Byte
        SSN = 0
        EIN = 1
        UNKNOWN = 2
    End Enum

End Class
