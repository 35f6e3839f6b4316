''' <summary>
''' Plain field holder for the data printed on one form page. It has no logic, so the caller must
''' set every value.
''' </summary>
Public Class RptCMS1500Data

    ''' <summary>
    ''' The page whose claim and line range this data fills. It is Nothing until assigned.
    ''' </summary>
    Public Page1500 As Page1500
    Public IsBillPrimary As Boolean
    Public IsBillSecondary As Boolean
    Public IsBillTertiary As Boolean
    Public IsBillIndependent As Boolean
    Public IsBilledSecondary As Boolean
    Public IsSecondaryMediCal As Boolean
    Public nIDInstype As Integer 'To store InsTypeID when printing reports for one claim (secondary claim) - need to see if it is set to Blank/Self Pay
    ''' <summary>
    ''' An unassigned field reads as BLUE_CROSS_SHIELD (0), not UNKNOWN.
    ''' </summary>
    Public nInsType As InsuranceType
    Public cInsName As String
    Public cInsAddress As String
    Public cInsAddress2 As String
    Public cInsCity As String
    Public cInsState As String
    Public cInsZipCode As String
    Public nInsSecondaryType As Integer
    Public nInsTypePB33 As Integer
    Public IsTopBlank As Boolean
    Public PriIdNo As String
    Public SecIdNo As String
    Public TerIdNo As String
    Public IndIdNo As String
    Public PatLastName As String
    Public PatFirstName As String
    Public PatMiddleName As String
    ''' <summary>
    ''' Date fields cannot be Nothing. An unset one holds the default Date value (Date.MinValue), so
    ''' a missing date must be tested against that value.
    ''' </summary>
    Public dDOB As DateTime 'PATIENT'S BIRTH DATE 
    Public cSex As String 'PATIENT'S GENDER 
    Public Admission As DateTime
    Public IsAsSameFirst As Boolean
    Public IsAsSamePri As Boolean
    Public IsAsSameSec As Boolean
    Public cILastname As String
    Public cIFirstname As String
    Public cIMiddlename As String
    Public PatAddress As String 'PATIENT'S ADDRESS
    Public PatCity As String 'PATIENT'S CITY
    Public PatState As String 'PATIENT'S STATE
    Public PatZipCode As String 'PATIENT'S ZIP CODE
    Public PatPhone As String 'PATIENT'S TELEPHONE 
    Public nIDPatinsPri As Integer
    Public nIDPatinsSec As Integer
    ''' <summary>
    ''' Relationship has no UNKNOWN member, so an unassigned field reads as SELF.
    ''' </summary>
    Public RelationShipPri As Relationship
    Public RelationShipSec As Relationship
    Public cIAddress As String
    Public cICity As String
    Public cIState As String
    Public cIZipCode As String
    Public cIPhone As String
    Public nIDMarital As Integer
    ''' <summary>
    ''' An unassigned field reads as UNMARRIED, the first member, not UNKNOWN. nEmplStat likewise
    ''' reads as EMPLOYED.
    ''' </summary>
    Public nMarital As MaritalStatus
    Public nIDEmplStat As Integer
    Public nEmplStat As EmploymentStatus
    Public InsPriLastName As String
    Public InsPriFirstName As String
    Public InsPriMiddleName As String
    Public InsSecLastName As String
    Public InsSecFirstName As String
    Public InsSecMiddleName As String
    Public InsPriGroupNo As String
    Public InsSecGroupNo As String
    Public InsPriDOB As DateTime
    Public InsSecDOB As DateTime
    Public SexPri As String ' INSURED'S GENDER 
    Public SexSec As String
    Public DOBPri As DateTime
    Public DOBSec As DateTime
    Public YrFmt4Dgt As Boolean
    Public InsPriEmployerName As String
    Public InsSecEmployerName As String
    'Box 10 Information 
    Public CasualityNumber As String 'NUMBER ASSIGNED BY COMPANY 
    Public MeState As String 'STATE THAT THE EMP/AUTO ACCIDENT
    'OCCURRED.    
    Public nCondition As Integer
    'Radio buttons (nCondition) to set as mentioned below. 0-No Radio - Blank ; 1-Employment, 2-Auto accident, 3-Other accident
    Public LocalUse As String
    Public cPatientGroupNo As String
    Public Is11Blank As Boolean
    Public Is11BranchesBlank As Boolean
    Public IsPrintPriIDinBox11 As Boolean
    Public dIDOB As Date
    Public cISex As String
    Public sISex As String
    Public cInsuranceName As String
    Public InsPriName As String
    Public InsSecName As String

    Public PriCarrierCode As String

    Public SecInsurType As Integer
    Public IsSecondaryInsurance As Boolean
    Public lSignature12 As Boolean
    Public dSignature12Date As Date
    Public lSignature13 As Boolean
    Public dCurrIllness As Date
    ''' <summary>
    ''' Starts as an empty string, so it is never Nothing. String fields without an initializer
    ''' start as Nothing.
    ''' </summary>
    Public CurrIllnessQualifier As String = "" '431
    Public dFirstDate As Date
    Public OtherDateQualifier As String = "" '484
    Public dUnFrom As Date
    Public dUnTo As Date
    Public HospFrom As Date
    Public HospTo As Date
    Public cRLastname As String = "" 'LASTNAME OF REFFERING/PRESCRIBING/OTHER SOURCE 
    Public cRFirstname As String = "" 'FIRSTNAME OF REFFERING/PRESCRIBING/OTHER SOURCE
    Public cRMiddlename As String = "" ' MIDDLE INTIAL OF REFFERING/PRESCRIBING/OTHER SOURCE
    Public cRTitle As String = "" 'TITLE OF REFFERING/PRESCRIBING/OTHER SOURCE
    Public ProviderQualifierBox17 As String = ""
    Public RLicense As String 'State License code of a referring / prescribing/other source 
    Public ReffUPINCode As String 'UPIN CODE OF REFFERING/PRESCRIBING/OTHER SOURCE
    Public ReffUPIN As String 'UPIN OF REFFERING/PRESCRIBING/OTHER SOURCE 
    Public RefLicense As String 'State License of a referring / prescribing/other source 
    Public ReffNPICode As String ' NPI CODE OF REFFERING/PRESCRIBING/OTHER SOURCE  
    Public ReffNPI As String ' NPI OF REFFERING/PRESCRIBING/OTHER SOURCE 
    Public ProvUPIN As String 'UPIN OF RENDERING PROVIDER
    Public ProvNPI As String 'NPI OF RENDERING PROVIDER
    Public SupervisingNPI As String 'NPI of supervising provider, moved from box 17a
    Public BillNPI As String 'BILLING PHYSICIAN NPI PRODIVER
    Public InsurNPICode As String = "" 'Plan/Group Number of Service Line or Claim 24J-B(Q2) / Box 11a(Q2) / Box 9c(Q2) / Box 1b
    Public ProvInsurCode24JPersonal As String = "" 'PERSONAL PROVIDER NUMBER 24J-B(X5) / Box 33b (NOTE: Only provider type Independent Lab has this number, others have supervising provider number here)
    Public ProvInsurCode33ANPI As String = "" 'PROVIDER GROUP PLAN NPI NUMBER BOX 33a(XX)
    Public ProvInsurCode33B As String = "" 'PROVIDER's PLAN ID NUMBER BOX 33b
    Public ProvInsurCode33BQualifier As String = "" 'Box 33b qualifier
    Public ProvInsurCodeNPIPersonal As String = "" 'PERSONAL PROVIDER NUMBER for the TERTIARY CLAIM Box 33a (NOTE: Only provider type Independent Lab has this number, others have supervising provider number here)
    Public SupervisingProviderNPI As String = ""
    Public dHospFrom As Date
    Public dHospTo As Date
    'Box 18 information 
    Public cLastSeen As String
    Public dAcuteMan As Date
    Public cLocalUse2 As String
    Public cAnesFrom As String
    Public cAnesTo As String
    Public cAnesFromShort As String
    Public cAnesToShort As String
    Public nAnesMin As Decimal
    Public IsRef19Box As Boolean
    Public IsNot24J As Boolean
    Public Box19 As String
    Public IsInsurPaym1500 As Boolean
    Public lOusideLab As Boolean
    Public nCharges1 As Decimal
    Public nCharges2 As Decimal
    Public IsICD10 As Boolean
    Public IsDontPrintDxDecimal As Boolean = False
    Public cDiagA As String
    Public cDiagE As String
    Public cDiagC As String
    Public cDiagD As String
    Public cDiagB As String
    Public cDiagF As String
    Public cDiagG As String
    Public cDiagH As String
    Public cDiagI As String
    Public cDiagJ As String
    Public cDiagK As String
    Public cDiagL As String
    Public cDiag13 As String
    Public cDiag14 As String
    Public cDiag15 As String
    Public cDiag16 As String
    Public cDiag17 As String
    Public cDiag18 As String
    Public cClaimStatusCode As String
    Public cOrigRef As String
    Public cAutor As String
    Public CliaId As String 'LAB ID
    Public IsLabProc As Boolean = False
    Public RefIdInBox23 As Boolean
    ''' <summary>
    ''' Nothing until assigned, so callers must assign it before reading Length or indexing.
    ''' </summary>
    Public oServices() As Service
    Public IsPrintOnly1stPointer As Boolean
    Public SvLicense As String
    Public SvLicType As String
    Public SvNpi As String
    Public HaveSuperVisor As Boolean
    Public IsPrintNDC24d As Boolean
    Public IsPrintTaxonomyIn24J As Boolean = False
    Public PhysTaxonomy As String = "" 'NEW TAXONOMY FIELD
    Public PhysBillTaxonomy As String = "" 'NEW TAXONOMY FIELD
    Public cProvTaxID As String 'PROVIDER'S SSN 
    ''' <summary>
    ''' Reads as SSN until assigned.
    ''' </summary>
    Public nProvTaxType As TaxType ' TAX TYPE ( EIN / SSN) 
    Public cPAN As String
    Public Box26Value As String
    Public IsBox26 As Boolean = False
    Public lAssignment As Boolean
    Public IsPrintYinBox27 As Boolean = False
    Public nTotalCharge As Decimal
    ''' <summary>
    ''' Decimal fields start at 0, so an unassigned amount cannot be told apart from a real zero
    ''' amount.
    ''' </summary>
    Public nTotalChargeSubPage As Decimal
    Public nAdj As Decimal
    Public nRefund As Decimal
    Public nPaid As Decimal
    Public IsPaid As Boolean
    Public nBalance As Decimal
    Public nBalanceSubPage As Decimal
    Public IsBlank31 As Boolean
    Public cPhysLastname As String   'PHYSICIAN'S LASTNAME CHECKED BY WHOM CLAIM ( REPORT ) WAS CREATED 
    Public cPhysFirstname As String  'PHYSICIAN'S FIRSTNAME, CHECKED BY WHOM CLAIM ( REPORT ) WAS CREATED
    Public cPhysMiddlename As String 'PHYSICIAN'S MIDDLE INITIAL , CHECKED BY WHOM CLAIM ( REPORT ) WAS CREATED
    Public cPhysTitle As String      'PHYSICIAN'S TITLE , CHECKED BY WHOM CLAIM ( REPORT ) WAS CREATED
    Public dPrintDate As DateTime    ' REPORT GENERATION DATE
    Public cProvCode31 As String     'PROVIDER'S CODE ( SUPPLIER CODE) 
    Public IsPrintUserNameInBox31 As Boolean
    Public IsNOTPrintProviderinBox31 As Boolean
    Public cUserFirstName As String = ""
    Public cUserLastName As String = ""
    Public cUserMiddleName As String = ""
    'Is part of column 31a
    Public IsPrintPatientInBox32 As Boolean

    Public Facility As String  'NAME OF THE FACILITY ( MEDICAL OFFICE )
    Public FacAddress As String 'FACILITY'S ADDRESS 
    Public FacCity As String  'FACILITY'S CITY NAME 
    Public FacState As String  'FACILITY'S STATE NAME 
    Public FacZipCode As String 'FACILITY'S ZIPCODE 
    Public FacCommercialId As String 'FACILITY'S COMMERCIAL ID 
    Public FacNPI As String  'FACILITY'S NPI 
    Public FacStateLicenseNo As String  'FACILITY'S STATE LICENSE NUMBER
    Public FacLocationNo As String 'FACILITY LOCATION NO (UPC#)
    Public IsPrintTaxonomyIn32B As Boolean = False
    Public DebugClaimId As Integer = 0
    Public DebugInsuranceId As Integer = 0
    Public DebugInsurance32B As Boolean = False
    Public DebugRenderingProviderId As Integer = 0
    Public DebugFacilityId As Integer = 0
    Public DebugBox32aSource As String = ""
    ' INPUT SECTION MAPS TO BOX 33 ( BILLING PROVIDER) in CMS-1500 form
    Public ProvLastname As String ' BILLING PROVIDER'S LASTNAME (CONTACT PERSON IF BILLIND PROVIDER IS ENTITY ) 
    Public ProvFirstname As String ' BILLING PROVIDER'S FIRSTNAME ( CONTACT PERSON IF PROVIDER IS ENTITY )
    Public ProvMiddlename As String ' BILLING PROVIDER'S MIDDLE INITIAL 
    Public ProvTitle As String  ' BILLING PROVIDER'S TITLE CODE 
    Public ProvAddress As String ' BILLING PROVIDER'S ADDRESS 
    Public ProvCity As String ' BILLING PROVIDER'S CITY 
    Public ProvState As String ' BILLIG PROVIDER'S STATE 
    Public ProvZipCode As String ' BILLIG PROVIDER'S ZIP CODE 
    Public ProvPhone As String  ' BILLING PROVIDER'S PHONE 
    Public ProvAdditionalID As String  ' BILLING PROVIDER'S TEXAS MEDIC - AID (CONDITIONAL) 
    Public ProvAdditionalID2 As String  ' BILLING PROVIDER'S TEXAS MEDIC - AID 2(CONDITIONAL) 
    Public ProvName33 As String
    Public IsPerson As Boolean
    Public ProvNPIInsur As String
    Public ProvBillNPIInsur As String

    Public IsPrintTaxonomyIn33B As Boolean = False


    Public AdmHR As String = ""
    Public AdmType As String = ""
    Public BillType As String = ""

    ''' <summary>
    ''' Values follow declaration order from 0, so the trailing comments match: MEDICARE = 1 through
    ''' OTHER = 7, and UNKNOWN = 8. Inserting a member shifts every later value. As Byte limits
    ''' values to 0-255. This is a nested type, so outside code names it
    ''' RptCMS1500Data.InsuranceType.
    ''' </summary>
    Public Enum InsuranceType As Byte
        BLUE_CROSS_SHIELD
        MEDICARE ' 1
        MEDICAID  ' 2 
        CHAMPUS  ' 3 
        CHAMPVA ' 4
        GROUP_HEALTH_PLAN ' 5
        FECA_BLK_LUNG ' 6
        OTHER  ' 7
        UNKNOWN
    End Enum

    ''' <summary>
    ''' SSN = 0, EIN = 1, UNKNOWN = 2. Inserting a member shifts the later values.
    ''' </summary>
    Public Enum TaxType As Byte
        SSN
        EIN
        UNKNOWN
    End Enum

    ''' <summary>
    ''' SELF = 0 through OTHER = 3, in declaration order.
    ''' </summary>
    Public Enum Relationship As Byte
        SELF
        SPOUSE
        CHILD
        OTHER
    End Enum

    ''' <summary>
    ''' UNMARRIED = 0 through UNKNOWN = 3, in declaration order.
    ''' </summary>
    Public Enum MaritalStatus As Byte
        UNMARRIED
        MARRIED
        OTHER
        UNKNOWN
    End Enum

    ''' <summary>
    ''' EMPLOYED = 0 through UNKNOWN = 3, in declaration order.
    ''' </summary>
    Public Enum EmploymentStatus As Byte
        EMPLOYED
        FT_STUDENT
        PT_STUDENT
        UNKNOWN
    End Enum

    ''' <summary>
    ''' One service line of the form. It is nested, so outside code writes RptCMS1500Data.Service.
    ''' Its string fields start empty rather than Nothing, and its Decimal fields start at 0.
    ''' </summary>
    Public Class Service
        Public ServLine As Integer
        ''' <summary>
        ''' Set per line, so nothing here keeps it equal across a claim's lines.
        ''' </summary>
        Public ServLinesCount As Integer
        Public dServFrom As Date
        Public dServTo As Date
        Public cServPl As String = "" 'PLACE OF SERVICES 
        Public cServTp As String = "" 'TYPE OF SERVICES 
        Public cProcCode As String = "" ' CPT CODE 
        Public cProcName As String = ""
        Public cModifier1 As String = "" ' CPT MODIFIER1 
        Public cModifier2 As String = "" ' CPT MODIFIER2 
        Public cModifier3 As String = "" ' CPT MODIFIER3
        Public cModifier4 As String = ""
        Public DiagPointer1st As String = "" ' ASSOCIATED DX POINTERS FOR CPT CODE 
        Public DiagPointers As String = "" 'This field will have all associated dx pointers for a CPT
        Public nCharges As Decimal ' LINE BY LINE CHARGES 
        Public nDaysOrMinutes As Decimal 'DAYS/UNITS OF MEDICALLY INDICATED ACCORDING TO PAYER / INSURANCE PLAN 
        Public EPDSTFamilyPlan As String = ""
        Public cFamilyPlan As String = ""
        Public cEMG As String = ""
        Public cCOB As String = ""
        Public cLocalUse As String = ""
        Public LineProvNPI As String = ""
        Public LinePhysTaxonomy As String = ""
        Public LineProvInsurCode24JPersonal As String = ""
        Public IsPrn1500 As Boolean = False

        Public UBRev As String = ""
        Public UBRevName As String = ""
        Public UBCode As String = ""
        Public UBCodeFee As Decimal
        Public UBCodeUnits As Decimal

        Public DiagCode1 As String = ""
        Public DiagCode2 As String = ""
        Public DiagCode3 As String = ""
        Public DiagCode4 As String = ""
        Public DiagCode5 As String = ""
        Public DiagCode6 As String = ""
        Public DiagCodeG As String = ""
        Public DiagCodeH As String = ""
        Public DiagCodeI As String = ""
        Public DiagCodeJ As String = ""
        Public DiagCodeK As String = ""
        Public DiagCodeL As String = ""

        'NDC 24D
        Public IsNDC As Boolean = False
        Public NdcMeasurements As String = ""
        Public NdcNumber As String = ""
        Public NdcUnits As String = ""

        Public cProcType As String = "" 'CPT,HCPCS,etc

        Public IsSuperVising As Boolean = False
        Public IsAnesthesia As Boolean = False

    End Class
End Class
