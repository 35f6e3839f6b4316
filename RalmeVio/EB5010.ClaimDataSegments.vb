Imports System
Imports System.IO.File
Imports System.Diagnostics.Process
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Web.HttpUtility
Imports MySql.Data.MySqlClient

Partial Public Class EB5010

    Partial Public Class ClaimData

        ''' <summary>
        ''' Back-reference to the electronic file that holds this claim. It is set by the
        ''' constructor, so a claim built through New always has a parent.
        ''' </summary>
        Public MyParent As ElectronicFileData

        ''' <summary>
        ''' Claim header segment. Nothing until assigned, like the segment fields below.
        ''' </summary>
        Public Claim_CLM As Section_CLM

        Public oDateHospFrom_DTP As Section_DTP         'DTP Date Hospitalized From box 18

        Public oDateHospTo_DTP As Section_DTP           'DTPDate Hospitalized To box 18

        Public oDateAccident_DTP As Section_DTP         'DTP Injury Date box 14

        Public oDateLastSeen_DTP As Section_DTP         'DTP Last Seen Date box 15

        Public oDateCurIllness_DTP As Section_DTP       'DTP Date Current Illness box 14

        Public oXRayDate_DTP As Section_DTP             'DTP X-Ray Date same day as service line same day as HCFA Box 19 

        Public oDateFirstDate_DTP As Section_DTP        'DTP Initial Treatment Date box 31 HCFA Side 2 

        Public oDateAcuteMan_DTP As Section_DTP        'DTP Acute Manifestation Of Illness

        Public oDatePrimaryPaid_DTP As Section_DTP        'DTP Primary Paid Date

        Public oPrimaryPaid_CAS As Section_CAS        'DTP Primary Paid Adjustment

        Public oPaid_AMT As Section_AMT        ' Paid Amount AMT*D

        Public oPriorAut_REF As Section_REF        'Prior Authorization Number.

        Public oOriginalRefNumber_REF As Section_REF        'Original Refence Number

        Public oAcuteCond_DTP As Section_ACUTE_COND        'Acute Manifestation Of Illness

        Public oHeight_MEA As Section_MEA        'Height

        Public oEPDST_CRC As Section_CRC        'EPDST

        Public oSpinalManipulationService_CR2 As Section_CR2        'Spinal Manipulation Service CR2

        ''' <summary>
        ''' Declared as the base Section type, as are oPatDefBox19_NTE, RefData, oRendProvData,
        ''' Insur24J and oAnesthesia_NTE. Any section kind can be stored in them, and
        ''' segment-specific members need a cast.
        ''' </summary>
        Public CliaId As Section        'Lab Section_NTE.CR Clia Number

        Public oPatDefBox19_NTE As Section 'Box 19 Additional Information

        ''' <summary>
        ''' All diagnosis codes for the claim sit in this one HI section rather than one field per
        ''' code.
        ''' </summary>
        Public Diagnoses_HI As Section_HI        'List of Diagnoses

        Public oMedicalRecord_REF As Section_REF        'Medical Record Reference

        Public oRefProvData_NM1 As Section_NM1        'Referring Provider Name NM1

        Public oSVProvData_NM1 As Section_NM1        'Supervising Provider Name NM1

        Public oRefSVProvUpin_REFNPI As Section_REFNPI        'Referring Provider UPIN Number REF*UPIN

        Public RefData As Section        'Reference Data

        Public oRefferingSecondaryIdentification_REFXX As Section_REF        'oRefferingSecondaryIdentification_REFXX

        Public oNDCData_LIN As Section_LIN        'NDC Data

        Public oNDCData_CTP As Section_CTP        'NDC Data

        Public oRendProvData As Section        'Rendering Provider Data

        Public Insur24J As Section        'Rendering Provider ID#

        Public oRenderingSecondaryIdentification_REF As Section_REF       'Medicare Automated Crossover Provider Data

        Public oFacilityData_NM1 As Section_NM1        'Facility Data

        Public oFacilityAddress_N3 As Section_N3        'Facility Address

        Public oFacilityAddress2_N4 As Section_N4        'Facility Address2

        Public oFacilityData_REF As Section_REF        'Facility Reference Data

        Public oFacNPI_REFNPI As Section_REFNPI        'Facility NPI

        Public oFacSecData_REF As Section_REF        'Facility Secondary Reference Data

        Public oSecondaryMedigap_SBR As Section_SBR        'Secondary Insurance SBR*P which goes to
        'SBR09 02 = Medicare SBR09 03 
        'SBR09 BL = Bl / BS
        'SBR09 13 = ?

        Public oSecondaryBirthDate_DMG As Section_DMG        'Patient's Birthdate

        Public oClaimAdjustment_CAS As Section_CAS        'CAS Claim Adjustment Segment 

        Public oClaimApprovedAmount_AMT As Section_AMT        'Secondary Claim Paid Amount AMT*D

        Public oClaimAllowedAmount_AMT As Section_AMT        'Secondary Claim Approved Amount AMT*AAE

        Public oPrimaryPaid_AMT As Section_AMT        'Primary Paid AMT*F5

        Public oPatientPaid_AMT As Section_AMT        'Patient Paid AMT*F5

        Public oSecondaryMedigap2_SBR As Section_OI       'Secondary Medigap SBR for medigap code
        'SBR*T*18*A?O 3 = Medigap Payer Code (NM1*IL or NM1*PR)

        Public oSecondaryMedigapInsured As Section_NM1        '(remap loop starts here) 

        Public oSecondaryInsuredAddress_N3 As Section_N3        'Patient's Address 

        Public oSecondaryInsuredAddress_N4 As Section_N4        'Patient's City/State 

        Public oSecondaryMedigapInsurance As Section_NM1

        Public oSecInsAddress_N3 As Section_N3        'BOX 2 Patient's Address

        Public oSecInsCity_N4 As Section_N4        'BOX 2 Patient's City/State

        ''' <summary>
        ''' Stays Nothing, not an empty array, until a caller assigns it. Code that walks the
        ''' service lines must test for Nothing before reading its length or looping.
        ''' </summary>
        Public aServiceData() As ServiceData        'Service Data.

        Public oSuperviserSecondaryIdentification_REFXX As Section_REF 'oSuperviserSecondaryIdentification_REFXX

        Public oAnesthesia_NTE As Section        'Anesthisia

        Public NameObj As String = ""

        Public oClaimTaxonomy_PRV As Section_PRV

        Public oProvCodeId As Section_REF

        Public oAmbulanceCertification_CR1 As Section_CR1

        Public oChiropracticCertification_CR2 As Section_CR2

        Public oConditionsIndicator_CRC As Section_CRC

        Public oAmbPickupData_NM1 As Section_NM1

        Public oAmbPickupAddress_N3 As Section_N3

        Public oAmbPickupAddress_N4 As Section_N4

        Public oAmbDropOffData_NM1 As Section_NM1

        Public oAmbDropOffAddress_N3 As Section_N3

        Public oAmbDropOffAddress_N4 As Section_N4

        Public oClaimSuppInfo_PWK As Section_PWK

        ''' <summary>
        ''' Only the parent link and the name are set here. Every segment field, Claim_CLM included, stays Nothing
        ''' until filled. So a claim without a referring provider, facility, ambulance data or
        ''' secondary insurance leaves those fields unset, and readers must check for Nothing before
        ''' use.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class

End Class
