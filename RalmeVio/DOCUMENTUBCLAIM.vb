' Holds one claim record as plain data for XML serialization. Each private field backs a public
' property whose getter and setter only read and write that field, with no checks or conversion.
' Single values are mostly strings, and a few use the typed values billpaytotype, entitytype,
' yesnotype, delayreasoncodetype, principalproccodequaltype and pricingmethodtype. The repeating
' groups (payers, identifiers, notes, code lists, home health and service lines) are arrays of
' nested classes, and there is one single UBEOBCLAIM object. XmlSerializer writes an element for
' each public property in the order declared here, so the field initializers decide what a new
' claim emits when callers set nothing. No call order is required.
Option Strict Off
Option Explicit On

''' <summary>
''' Serializable lets runtime formatters copy the private fields directly. AnonymousType:=True tells
''' XmlSerializer that the schema defines this element's type inline inside its parent, so the class
''' has no XML type name of its own. DebuggerStepThrough makes the debugger step over these one-line
''' accessors instead of entering each one. DesignerCategory("code") opens the class in the code
''' editor rather than a designer surface.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Public Class DOCUMENTUBCLAIM

    ''' <summary>
    ''' A string field with no initializer starts as Nothing, and XmlSerializer skips a null string
    ''' member. So CLAIMID, UNIQUECLAIMID, CONTROLLINGPAYER, BILLINGDATE and every other
    ''' uninitialised string produce no element until a caller assigns them.
    ''' </summary>
    Private cLAIMIDField As String

    Private uNIQUECLAIMIDField As String

    Private cONTROLLINGPAYERField As String

    Private bILLINGDATEField As String

    ''' <summary>
    ''' Unlike the surrounding string fields, this one is typed as billpaytotype, so only values of
    ''' that type can be assigned. The serializer writes it using that type's own XML mapping.
    ''' </summary>
    Private bILLING_PAYTOPROVIDERCODEField As billpaytotype

    ''' <summary>
    ''' A new claim already carries "000000000X" here, so the taxonomy element is written even if
    ''' the caller never sets it. Assigning Nothing is the only way to keep it out of the output.
    ''' </summary>
    Private bILLINGTAXONOMYCODEField As String = "000000000X"

    Private bILLINGIDField As String

    Private bILLINGNAMEField As String

    Private bILLINGADDR1Field As String

    ''' <summary>
    ''' BILLINGADDR2 defaults to "00" while the other billing address parts start as Nothing. An
    ''' untouched claim therefore emits a second address line but no first line, city, state or ZIP.
    ''' </summary>
    Private bILLINGADDR2Field As String = "00"

    Private bILLINGCITYField As String

    Private bILLINGSTATEField As String

    Private bILLINGZIPField As String

    Private bILLINGCONTACTNAMEField As String

    Private bILLINGPHONEField As String = "0000000000"

    Private bILLINGFAXField As String = "0000000000"

    Private bILLINGEMAILField As String = "0@0.com"

    ''' <summary>
    ''' TAXIDTYPE has no default while TAXID defaults to "00". An untouched claim writes a TAXID
    ''' element with no matching TAXIDTYPE element, and TAXSUBID is also omitted until set.
    ''' </summary>
    Private tAXIDTYPEField As String

    Private tAXIDField As String = "00"

    Private tAXSUBIDField As String

    ''' <summary>
    ''' In the pay-to organization block, the name, ID, both address lines and city default to "00"
    ''' and the ZIP to "00000". The ID qualifier, state and country start as Nothing and are only
    ''' written once assigned.
    ''' </summary>
    Private pAYTOORGANIZATIONField As String = "00"

    Private pAYTOORGIDQUALIFIERField As String

    Private pAYTOORGANIZATIONIDField As String = "00"

    Private pAYTOORGADDR1Field As String = "00"

    Private pAYTOORGADDR2Field As String = "00"

    Private pAYTOORGCITYField As String = "00"

    Private pAYTOORGSTATEField As String

    Private pAYTOORGZIPField As String = "00000"

    Private pAYTOORGCOUNTRYField As String

    ''' <summary>
    ''' The responsible party's kind is held as entitytype. The name and address strings that follow
    ''' default to "00", except the middle name ("0") and ZIP ("00000"); state and country stay
    ''' Nothing.
    ''' </summary>
    Private rESPONSIBLEPARTYTYPEQUALField As entitytype

    Private rESPONSIBLEPARTYLASTField As String = "00"

    Private rESPONSIBLEPARTYFIRSTField As String = "00"

    Private rESPONSIBLEPARTYMIDDLEField As String = "0"

    Private rESPONSIBLEPARTYADDR1Field As String = "00"

    Private rESPONSIBLEPARTYADDR2Field As String = "00"

    Private rESPONSIBLEPARTYCITYField As String = "00"

    Private rESPONSIBLEPARTYSTATEField As String

    Private rESPONSIBLEPARTYZIPField As String = "00000"

    Private rESPONSIBLEPARTYCOUNTRYField As String

    ''' <summary>
    ''' In the patient block, name, primary ID and qualifier, address, birth date, sex and marital
    ''' status start as Nothing and are omitted until set. Only the middle initial ("0") and second
    ''' address line ("00") carry defaults.
    ''' </summary>
    Private pATIENTFIRSTNAMEField As String

    Private pATIENTLASTNAMEField As String

    Private pATIENTMIDDLEINITField As String = "0"

    Private pATIENTPRIMARYIDQUALField As String

    Private pATIENTPRIMARYIDField As String

    Private pATIENTADDR1Field As String

    Private pATIENTADDR2Field As String = "00"

    Private pATIENTCITYField As String

    Private pATIENTSTATEField As String

    Private pATIENTZIPField As String

    ''' <summary>
    ''' The date of birth is a plain String, so its text format is whatever the caller supplies;
    ''' nothing here parses or checks it.
    ''' </summary>
    Private pATIENTDOBField As String

    Private pATIENTSEXField As String

    Private pATIENTMARITALSTATUSField As String

    Private pROPERTYCASUALTYCLAIMNUMBERField As String

    ''' <summary>
    ''' Both PATIENTISINSURED and EOBINDICATOR use yesnotype rather than a string flag, so a caller
    ''' cannot store arbitrary text in them.
    ''' </summary>
    Private pATIENTISINSUREDField As yesnotype

    Private pATIENTACCTNUMBERField As String

    Private cLMFREQCODEField As String

    Private tYPEOFBILLField As String

    Private eOBINDICATORField As yesnotype

    Private tOTALREVENUECODEField As String

    ''' <summary>
    ''' Totals are kept as text. TOTALREVENUECODE and TOTALCHARGE have no default and are omitted
    ''' until set, and nothing in this class derives them from the UBSVCLINE items, so callers must
    ''' keep them consistent.
    ''' </summary>
    Private tOTALCHARGEField As String

    ''' <summary>
    ''' Option Strict Off allows Decimal.Zero to be assigned to a String field with an implicit
    ''' conversion, so the field starts as the text "0". Under Option Strict On, this line and the
    ''' matching amount initializers below would not compile.
    ''' </summary>
    Private tOTALNONCOVCHARGEField As String = Decimal.Zero

    ''' <summary>
    ''' delayreasoncodetype restricts this field to values of that type instead of free text.
    ''' </summary>
    Private dELAYREASONCODEField As delayreasoncodetype

    ''' <summary>
    ''' DTESTATEMENTFROM starts as Nothing but DTESTATEMENTTO starts as "00000000". An untouched
    ''' claim therefore writes a closing statement date without an opening one.
    ''' </summary>
    Private dTESTATEMENTFROMField As String

    Private dTESTATEMENTTOField As String = "00000000"

    ''' <summary>
    ''' The admission type and source codes have no default and appear only when set.
    ''' </summary>
    Private aDMISSIONTYPECODEField As String

    Private aDMISSIONSRCCODEField As String

    ''' <summary>
    ''' The hospital from and to dates default to eight zeros and their times to four zeros. All
    ''' four are written with these values unless replaced.
    ''' </summary>
    Private dTEHOSPITALFROMField As String = "00000000"

    Private dTEHOSPITALFROMTIMEField As String = "0000"

    Private dTEHOSPITALTOField As String = "00000000"

    Private dTEHOSPITALTOTIMEField As String = "0000"

    ''' <summary>
    ''' The discharge status and the four attachment fields start as Nothing, so no attachment
    ''' elements appear unless a caller sets them.
    ''' </summary>
    Private pATIENTDSCHSTATUSField As String

    Private aTTACHMENTTYPECODEField As String

    Private aTTACHMENTTRANSMISSIONCODEField As String

    Private aTTACHMENTCONTROLNUMBERField As String

    Private aTTACHMENTDESCRIPTIONField As String

    ''' <summary>
    ''' These use the same implicit Decimal-to-String conversion as TOTALNONCOVCHARGE, so the
    ''' estimated amount due and prior payments total both start as "0".
    ''' </summary>
    Private pATIENTESTAMOUNTDUEField As String = Decimal.Zero

    Private pRIORPAYMENTSTOTALField As String = Decimal.Zero

    ''' <summary>
    ''' The two repricing reference numbers have no default and are omitted until set.
    ''' </summary>
    Private aDJUSTDREPRICEDCLAIMREFField As String

    Private rEPRICEDCLAIMREFNUMField As String

    ''' <summary>
    ''' From the clearinghouse trace number through DEMONSTRATIONPROJECTID, each field defaults to
    ''' "0". Each is emitted with that text on a claim that never sets it.
    ''' </summary>
    Private cLEARINGHOUSETRACENUMBERField As String = "0"

    Private dOCUMENTCONTROLID1Field As String = "0"

    Private dOCUMENTCONTROLID2Field As String = "0"

    Private iNVESTIGATIONALDEVEXEMPTIONNOField As String = "0"

    Private sERVICEAUTHEXCEPTIONCDField As String = "0"

    Private pEERREVIEWAUTHNUMBERField As String = "0"

    Private mEDICALRECORDNUMBERField As String = "0"

    Private dEMONSTRATIONPROJECTIDField As String = "0"

    ''' <summary>
    ''' FIXEDFORMATFILEINFO has no default and is omitted until set.
    ''' </summary>
    Private fIXEDFORMATFILEINFOField As String

    ''' <summary>
    ''' The principal and admitting diagnosis codes default to "0", but the admitting qualifier
    ''' starts as Nothing. An untouched claim can therefore write an admitting code without its
    ''' qualifier.
    ''' </summary>
    Private dIAGNOSISPRINCIPALField As String = "0"

    Private dIAGNOSISADMITTINGQUALField As String

    Private dIAGNOSISADMITTINGField As String = "0"

    ''' <summary>
    ''' The external injury and DRG codes also default to "0".
    ''' </summary>
    Private eXTERNALINJURYCODEField As String = "0"

    Private dRGGROUPCODEField As String = "0"

    ''' <summary>
    ''' The procedure code qualifier uses principalproccodequaltype rather than a string.
    ''' </summary>
    Private pROCEDURECODEQUALFIERField As principalproccodequaltype

    ''' <summary>
    ''' The principal procedure code defaults to "0" and its date to "00000000", so both are written
    ''' even when no procedure is supplied.
    ''' </summary>
    Private pROCEDURECODEPRINCIPALField As String = "0"

    Private pROCEDUREDATEPRINCIPALField As String = "00000000"

    ''' <summary>
    ''' The day counts are strings that default to "0". Their properties declare nonNegativeInteger
    ''' as the XML data type, but the fields themselves can hold any text.
    ''' </summary>
    Private cOVEREDDAYSField As String = "0"

    Private cOINSURANCEDAYSField As String = "0"

    Private lIFETIMERESERVEDAYSField As String = "0"

    Private nONCOVEREDDAYSField As String = "0"

    ''' <summary>
    ''' pricingmethodtype restricts the pricing method field to values of that type.
    ''' </summary>
    Private pRICINGMETHODOLOGYField As pricingmethodtype

    ''' <summary>
    ''' The allowed, saving and approved repriced amounts start as "0" through the same Decimal.Zero
    ''' conversion. The organization ID, per-diem rate, DRG, revenue and HCPCS codes have no
    ''' default.
    ''' </summary>
    Private rEPRICEDALLOWEDAMOUNTField As String = Decimal.Zero

    Private rEPRICEDSAVINGAMOUNTField As String = Decimal.Zero

    Private rEPRICINGORGANIZATIONIDField As String

    Private rEPRICINGPERDIEM_RATEField As String

    Private rEPRICEDAPPROVEDDRGCODEField As String

    Private rEPRICEDAPPROVEDAMOUNTField As String = Decimal.Zero

    Private rEPRICEDAPPROVEDREVCODEField As String

    Private rEPRICEDAPPROVEDHCPCSCDField As String

    ''' <summary>
    ''' Approved units default to "0" and, like the day counts, are declared nonNegativeInteger on
    ''' their property.
    ''' </summary>
    Private rEPRICEDAPPROVEDUNITSField As String = "0"

    ''' <summary>
    ''' From here through USERFIELD6, no string field has a default. Each of these elements appears
    ''' in the XML only after a caller assigns it.
    ''' </summary>
    Private rEPRICEDUNITTYPEField As String

    Private rEPRICEDPOLICYCODEField As String

    Private rEPRICEDEXCEPTIONCODEField As String

    Private rEJECTREASONCODEField As String

    Private sTATEASSIGNED1Field As String

    Private sTATEASSIGNED2Field As String

    Private rESPONSIBLEPARTY1Field As String

    Private rESPONSIBLEPARTY2Field As String

    Private rESPONSIBLEPARTY3Field As String

    Private rESPONSIBLEPARTY4Field As String

    Private cLMSUPINFO1Field As String

    Private cLMSUPINFO2Field As String

    Private cLMSUPINFO3Field As String

    Private cLMSUPINFO4Field As String

    Private cLMSUPINFO5Field As String

    Private nAMEANDCREDENTIALSField As String

    Private hCPCS_ICDTYPEField As String

    Private pROVIDERSIGNATUREBOXField As String

    Private uSERFIELD1Field As String

    Private uSERFIELD2Field As String

    Private uSERFIELD3Field As String

    Private uSERFIELD4Field As String

    Private uSERFIELD5Field As String

    Private uSERFIELD6Field As String

    ''' <summary>
    ''' Each repeating group starts as Nothing, which writes no elements. An assigned array writes
    ''' one element per item, in array order; an empty array also writes none.
    ''' </summary>
    Private uBPAYERINSField() As DOCUMENTUBCLAIMUBPAYERINS

    Private uBCLAIMIDBILLINGField() As DOCUMENTUBCLAIMUBCLAIMIDBILLING

    Private uBCLAIMIDPAYTOField() As DOCUMENTUBCLAIMUBCLAIMIDPAYTO

    Private uBCLAIMNOTEField() As DOCUMENTUBCLAIMUBCLAIMNOTE

    Private uBCLAIMCODESDIAGNOSISField() As DOCUMENTUBCLAIMUBCLAIMCODESDIAGNOSIS

    Private uBCLAIMCODESPROCEDUREField() As DOCUMENTUBCLAIMUBCLAIMCODESPROCEDURE

    Private uBCLAIMCODESOCCURRENCESPANField() As DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCESPAN

    Private uBCLAIMCODESOCCURRENCEField() As DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCE

    Private uBCLAIMCODESVALUEField() As DOCUMENTUBCLAIMUBCLAIMCODESVALUE

    Private uBCLAIMCODESCONDITIONField() As DOCUMENTUBCLAIMUBCLAIMCODESCONDITION

    Private uBCLAIMCODESTREATMENTField() As DOCUMENTUBCLAIMUBCLAIMCODESTREATMENT

    Private uBHOMEHEALTHField() As DOCUMENTUBCLAIMUBHOMEHEALTH

    ''' <summary>
    ''' This is the only child object that is not an array, so at most one UBEOBCLAIM element is
    ''' written per claim.
    ''' </summary>
    Private uBEOBCLAIMField As DOCUMENTUBCLAIMUBEOBCLAIM

    ''' <summary>
    ''' Service lines are the last member, so their elements come after every other child of the
    ''' claim in the written XML.
    ''' </summary>
    Private uBSVCLINEField() As DOCUMENTUBCLAIMUBSVCLINE

    ''' <summary>
    ''' Every property in this class passes straight through to its backing field, with no
    ''' validation, trimming or conversion. Whatever is assigned, including Nothing, is exactly what
    ''' gets serialized.
    ''' </summary>
    Public Property CLAIMID() As String
        Get
            Return Me.cLAIMIDField
        End Get
        Set(ByVal value As String)
            Me.cLAIMIDField = value
        End Set
    End Property

    Public Property UNIQUECLAIMID() As String
        Get
            Return Me.uNIQUECLAIMIDField
        End Get
        Set(ByVal value As String)
            Me.uNIQUECLAIMIDField = value
        End Set
    End Property

    Public Property CONTROLLINGPAYER() As String
        Get
            Return Me.cONTROLLINGPAYERField
        End Get
        Set(ByVal value As String)
            Me.cONTROLLINGPAYERField = value
        End Set
    End Property

    ''' <summary>
    ''' BILLINGDATE is stored as text with no format enforced here, unlike the date fields that
    ''' default to eight zeros.
    ''' </summary>
    Public Property BILLINGDATE() As String
        Get
            Return Me.bILLINGDATEField
        End Get
        Set(ByVal value As String)
            Me.bILLINGDATEField = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns whatever billpaytotype value was last assigned; if it was never assigned,
    ''' it returns the field's default value.
    ''' </summary>
    Public Property BILLING_PAYTOPROVIDERCODE() As billpaytotype
        Get
            Return Me.bILLING_PAYTOPROVIDERCODEField
        End Get
        Set(ByVal value As billpaytotype)
            Me.bILLING_PAYTOPROVIDERCODEField = value
        End Set
    End Property

    ''' <summary>
    ''' Until a caller overwrites it, this getter returns the preset "000000000X".
    ''' </summary>
    Public Property BILLINGTAXONOMYCODE() As String
        Get
            Return Me.bILLINGTAXONOMYCODEField
        End Get
        Set(ByVal value As String)
            Me.bILLINGTAXONOMYCODEField = value
        End Set
    End Property

    Public Property BILLINGID() As String
        Get
            Return Me.bILLINGIDField
        End Get
        Set(ByVal value As String)
            Me.bILLINGIDField = value
        End Set
    End Property

    Public Property BILLINGNAME() As String
        Get
            Return Me.bILLINGNAMEField
        End Get
        Set(ByVal value As String)
            Me.bILLINGNAMEField = value
        End Set
    End Property

    Public Property BILLINGADDR1() As String
        Get
            Return Me.bILLINGADDR1Field
        End Get
        Set(ByVal value As String)
            Me.bILLINGADDR1Field = value
        End Set
    End Property

    Public Property BILLINGADDR2() As String
        Get
            Return Me.bILLINGADDR2Field
        End Get
        Set(ByVal value As String)
            Me.bILLINGADDR2Field = value
        End Set
    End Property

    Public Property BILLINGCITY() As String
        Get
            Return Me.bILLINGCITYField
        End Get
        Set(ByVal value As String)
            Me.bILLINGCITYField = value
        End Set
    End Property

    Public Property BILLINGSTATE() As String
        Get
            Return Me.bILLINGSTATEField
        End Get
        Set(ByVal value As String)
            Me.bILLINGSTATEField = value
        End Set
    End Property

    Public Property BILLINGZIP() As String
        Get
            Return Me.bILLINGZIPField
        End Get
        Set(ByVal value As String)
            Me.bILLINGZIPField = value
        End Set
    End Property

    Public Property BILLINGCONTACTNAME() As String
        Get
            Return Me.bILLINGCONTACTNAMEField
        End Get
        Set(ByVal value As String)
            Me.bILLINGCONTACTNAMEField = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this property on a new claim returns ten zeros, not Nothing, so code that checks for
    ''' Nothing to decide whether a phone number was supplied will treat it as present.
    ''' </summary>
    Public Property BILLINGPHONE() As String
        Get
            Return Me.bILLINGPHONEField
        End Get
        Set(ByVal value As String)
            Me.bILLINGPHONEField = value
        End Set
    End Property

    Public Property BILLINGFAX() As String
        Get
            Return Me.bILLINGFAXField
        End Get
        Set(ByVal value As String)
            Me.bILLINGFAXField = value
        End Set
    End Property

    Public Property BILLINGEMAIL() As String
        Get
            Return Me.bILLINGEMAILField
        End Get
        Set(ByVal value As String)
            Me.bILLINGEMAILField = value
        End Set
    End Property

    Public Property TAXIDTYPE() As String
        Get
            Return Me.tAXIDTYPEField
        End Get
        Set(ByVal value As String)
            Me.tAXIDTYPEField = value
        End Set
    End Property

    ''' <summary>
    ''' TAXID reads as "00" before assignment, so an emptiness test on it alone cannot tell whether
    ''' a real tax ID was set.
    ''' </summary>
    Public Property TAXID() As String
        Get
            Return Me.tAXIDField
        End Get
        Set(ByVal value As String)
            Me.tAXIDField = value
        End Set
    End Property

    Public Property TAXSUBID() As String
        Get
            Return Me.tAXSUBIDField
        End Get
        Set(ByVal value As String)
            Me.tAXSUBIDField = value
        End Set
    End Property

    Public Property PAYTOORGANIZATION() As String
        Get
            Return Me.pAYTOORGANIZATIONField
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGANIZATIONField = value
        End Set
    End Property

    Public Property PAYTOORGIDQUALIFIER() As String
        Get
            Return Me.pAYTOORGIDQUALIFIERField
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGIDQUALIFIERField = value
        End Set
    End Property

    Public Property PAYTOORGANIZATIONID() As String
        Get
            Return Me.pAYTOORGANIZATIONIDField
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGANIZATIONIDField = value
        End Set
    End Property

    Public Property PAYTOORGADDR1() As String
        Get
            Return Me.pAYTOORGADDR1Field
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGADDR1Field = value
        End Set
    End Property

    Public Property PAYTOORGADDR2() As String
        Get
            Return Me.pAYTOORGADDR2Field
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGADDR2Field = value
        End Set
    End Property

    Public Property PAYTOORGCITY() As String
        Get
            Return Me.pAYTOORGCITYField
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGCITYField = value
        End Set
    End Property

    Public Property PAYTOORGSTATE() As String
        Get
            Return Me.pAYTOORGSTATEField
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGSTATEField = value
        End Set
    End Property

    Public Property PAYTOORGZIP() As String
        Get
            Return Me.pAYTOORGZIPField
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGZIPField = value
        End Set
    End Property

    Public Property PAYTOORGCOUNTRY() As String
        Get
            Return Me.pAYTOORGCOUNTRYField
        End Get
        Set(ByVal value As String)
            Me.pAYTOORGCOUNTRYField = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this typed qualifier does not clear or change the "00" defaults in the
    ''' responsible-party name and address properties.
    ''' </summary>
    Public Property RESPONSIBLEPARTYTYPEQUAL() As entitytype
        Get
            Return Me.rESPONSIBLEPARTYTYPEQUALField
        End Get
        Set(ByVal value As entitytype)
            Me.rESPONSIBLEPARTYTYPEQUALField = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYLAST() As String
        Get
            Return Me.rESPONSIBLEPARTYLASTField
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYLASTField = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYFIRST() As String
        Get
            Return Me.rESPONSIBLEPARTYFIRSTField
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYFIRSTField = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYMIDDLE() As String
        Get
            Return Me.rESPONSIBLEPARTYMIDDLEField
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYMIDDLEField = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYADDR1() As String
        Get
            Return Me.rESPONSIBLEPARTYADDR1Field
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYADDR1Field = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYADDR2() As String
        Get
            Return Me.rESPONSIBLEPARTYADDR2Field
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYADDR2Field = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYCITY() As String
        Get
            Return Me.rESPONSIBLEPARTYCITYField
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYCITYField = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYSTATE() As String
        Get
            Return Me.rESPONSIBLEPARTYSTATEField
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYSTATEField = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYZIP() As String
        Get
            Return Me.rESPONSIBLEPARTYZIPField
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYZIPField = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTYCOUNTRY() As String
        Get
            Return Me.rESPONSIBLEPARTYCOUNTRYField
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTYCOUNTRYField = value
        End Set
    End Property

    Public Property PATIENTFIRSTNAME() As String
        Get
            Return Me.pATIENTFIRSTNAMEField
        End Get
        Set(ByVal value As String)
            Me.pATIENTFIRSTNAMEField = value
        End Set
    End Property

    Public Property PATIENTLASTNAME() As String
        Get
            Return Me.pATIENTLASTNAMEField
        End Get
        Set(ByVal value As String)
            Me.pATIENTLASTNAMEField = value
        End Set
    End Property

    Public Property PATIENTMIDDLEINIT() As String
        Get
            Return Me.pATIENTMIDDLEINITField
        End Get
        Set(ByVal value As String)
            Me.pATIENTMIDDLEINITField = value
        End Set
    End Property

    Public Property PATIENTPRIMARYIDQUAL() As String
        Get
            Return Me.pATIENTPRIMARYIDQUALField
        End Get
        Set(ByVal value As String)
            Me.pATIENTPRIMARYIDQUALField = value
        End Set
    End Property

    Public Property PATIENTPRIMARYID() As String
        Get
            Return Me.pATIENTPRIMARYIDField
        End Get
        Set(ByVal value As String)
            Me.pATIENTPRIMARYIDField = value
        End Set
    End Property

    Public Property PATIENTADDR1() As String
        Get
            Return Me.pATIENTADDR1Field
        End Get
        Set(ByVal value As String)
            Me.pATIENTADDR1Field = value
        End Set
    End Property

    Public Property PATIENTADDR2() As String
        Get
            Return Me.pATIENTADDR2Field
        End Get
        Set(ByVal value As String)
            Me.pATIENTADDR2Field = value
        End Set
    End Property

    Public Property PATIENTCITY() As String
        Get
            Return Me.pATIENTCITYField
        End Get
        Set(ByVal value As String)
            Me.pATIENTCITYField = value
        End Set
    End Property

    Public Property PATIENTSTATE() As String
        Get
            Return Me.pATIENTSTATEField
        End Get
        Set(ByVal value As String)
            Me.pATIENTSTATEField = value
        End Set
    End Property

    Public Property PATIENTZIP() As String
        Get
            Return Me.pATIENTZIPField
        End Get
        Set(ByVal value As String)
            Me.pATIENTZIPField = value
        End Set
    End Property

    Public Property PATIENTDOB() As String
        Get
            Return Me.pATIENTDOBField
        End Get
        Set(ByVal value As String)
            Me.pATIENTDOBField = value
        End Set
    End Property

    Public Property PATIENTSEX() As String
        Get
            Return Me.pATIENTSEXField
        End Get
        Set(ByVal value As String)
            Me.pATIENTSEXField = value
        End Set
    End Property

    Public Property PATIENTMARITALSTATUS() As String
        Get
            Return Me.pATIENTMARITALSTATUSField
        End Get
        Set(ByVal value As String)
            Me.pATIENTMARITALSTATUSField = value
        End Set
    End Property

    Public Property PROPERTYCASUALTYCLAIMNUMBER() As String
        Get
            Return Me.pROPERTYCASUALTYCLAIMNUMBERField
        End Get
        Set(ByVal value As String)
            Me.pROPERTYCASUALTYCLAIMNUMBERField = value
        End Set
    End Property

    ''' <summary>
    ''' A yesnotype value such as this is always present on the object, unlike the string
    ''' properties, which may be Nothing.
    ''' </summary>
    Public Property PATIENTISINSURED() As yesnotype
        Get
            Return Me.pATIENTISINSUREDField
        End Get
        Set(ByVal value As yesnotype)
            Me.pATIENTISINSUREDField = value
        End Set
    End Property

    Public Property PATIENTACCTNUMBER() As String
        Get
            Return Me.pATIENTACCTNUMBERField
        End Get
        Set(ByVal value As String)
            Me.pATIENTACCTNUMBERField = value
        End Set
    End Property

    Public Property CLMFREQCODE() As String
        Get
            Return Me.cLMFREQCODEField
        End Get
        Set(ByVal value As String)
            Me.cLMFREQCODEField = value
        End Set
    End Property

    Public Property TYPEOFBILL() As String
        Get
            Return Me.tYPEOFBILLField
        End Get
        Set(ByVal value As String)
            Me.tYPEOFBILLField = value
        End Set
    End Property

    Public Property EOBINDICATOR() As yesnotype
        Get
            Return Me.eOBINDICATORField
        End Get
        Set(ByVal value As yesnotype)
            Me.eOBINDICATORField = value
        End Set
    End Property

    Public Property TOTALREVENUECODE() As String
        Get
            Return Me.tOTALREVENUECODEField
        End Get
        Set(ByVal value As String)
            Me.tOTALREVENUECODEField = value
        End Set
    End Property

    ''' <summary>
    ''' This total is free text; assigning "12.50" or "abc" is accepted equally, since no numeric
    ''' parsing happens here.
    ''' </summary>
    Public Property TOTALCHARGE() As String
        Get
            Return Me.tOTALCHARGEField
        End Get
        Set(ByVal value As String)
            Me.tOTALCHARGEField = value
        End Set
    End Property

    ''' <summary>
    ''' Before assignment this returns "0", the text produced by the Decimal.Zero initializer.
    ''' </summary>
    Public Property TOTALNONCOVCHARGE() As String
        Get
            Return Me.tOTALNONCOVCHARGEField
        End Get
        Set(ByVal value As String)
            Me.tOTALNONCOVCHARGEField = value
        End Set
    End Property

    ''' <summary>
    ''' Because the delay reason is typed, assigning it requires a delayreasoncodetype value rather
    ''' than a string.
    ''' </summary>
    Public Property DELAYREASONCODE() As delayreasoncodetype
        Get
            Return Me.dELAYREASONCODEField
        End Get
        Set(ByVal value As delayreasoncodetype)
            Me.dELAYREASONCODEField = value
        End Set
    End Property

    Public Property DTESTATEMENTFROM() As String
        Get
            Return Me.dTESTATEMENTFROMField
        End Get
        Set(ByVal value As String)
            Me.dTESTATEMENTFROMField = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this on a new claim returns "00000000" even though DTESTATEMENTFROM returns Nothing,
    ''' so callers comparing the two dates must handle that mismatch.
    ''' </summary>
    Public Property DTESTATEMENTTO() As String
        Get
            Return Me.dTESTATEMENTTOField
        End Get
        Set(ByVal value As String)
            Me.dTESTATEMENTTOField = value
        End Set
    End Property

    Public Property ADMISSIONTYPECODE() As String
        Get
            Return Me.aDMISSIONTYPECODEField
        End Get
        Set(ByVal value As String)
            Me.aDMISSIONTYPECODEField = value
        End Set
    End Property

    Public Property ADMISSIONSRCCODE() As String
        Get
            Return Me.aDMISSIONSRCCODEField
        End Get
        Set(ByVal value As String)
            Me.aDMISSIONSRCCODEField = value
        End Set
    End Property

    Public Property DTEHOSPITALFROM() As String
        Get
            Return Me.dTEHOSPITALFROMField
        End Get
        Set(ByVal value As String)
            Me.dTEHOSPITALFROMField = value
        End Set
    End Property

    Public Property DTEHOSPITALFROMTIME() As String
        Get
            Return Me.dTEHOSPITALFROMTIMEField
        End Get
        Set(ByVal value As String)
            Me.dTEHOSPITALFROMTIMEField = value
        End Set
    End Property

    Public Property DTEHOSPITALTO() As String
        Get
            Return Me.dTEHOSPITALTOField
        End Get
        Set(ByVal value As String)
            Me.dTEHOSPITALTOField = value
        End Set
    End Property

    Public Property DTEHOSPITALTOTIME() As String
        Get
            Return Me.dTEHOSPITALTOTIMEField
        End Get
        Set(ByVal value As String)
            Me.dTEHOSPITALTOTIMEField = value
        End Set
    End Property

    Public Property PATIENTDSCHSTATUS() As String
        Get
            Return Me.pATIENTDSCHSTATUSField
        End Get
        Set(ByVal value As String)
            Me.pATIENTDSCHSTATUSField = value
        End Set
    End Property

    Public Property ATTACHMENTTYPECODE() As String
        Get
            Return Me.aTTACHMENTTYPECODEField
        End Get
        Set(ByVal value As String)
            Me.aTTACHMENTTYPECODEField = value
        End Set
    End Property

    Public Property ATTACHMENTTRANSMISSIONCODE() As String
        Get
            Return Me.aTTACHMENTTRANSMISSIONCODEField
        End Get
        Set(ByVal value As String)
            Me.aTTACHMENTTRANSMISSIONCODEField = value
        End Set
    End Property

    Public Property ATTACHMENTCONTROLNUMBER() As String
        Get
            Return Me.aTTACHMENTCONTROLNUMBERField
        End Get
        Set(ByVal value As String)
            Me.aTTACHMENTCONTROLNUMBERField = value
        End Set
    End Property

    Public Property ATTACHMENTDESCRIPTION() As String
        Get
            Return Me.aTTACHMENTDESCRIPTIONField
        End Get
        Set(ByVal value As String)
            Me.aTTACHMENTDESCRIPTIONField = value
        End Set
    End Property

    ''' <summary>
    ''' Amounts are exchanged as strings, so any arithmetic a caller performs must parse this text
    ''' first and format the result back.
    ''' </summary>
    Public Property PATIENTESTAMOUNTDUE() As String
        Get
            Return Me.pATIENTESTAMOUNTDUEField
        End Get
        Set(ByVal value As String)
            Me.pATIENTESTAMOUNTDUEField = value
        End Set
    End Property

    Public Property PRIORPAYMENTSTOTAL() As String
        Get
            Return Me.pRIORPAYMENTSTOTALField
        End Get
        Set(ByVal value As String)
            Me.pRIORPAYMENTSTOTALField = value
        End Set
    End Property

    Public Property ADJUSTDREPRICEDCLAIMREF() As String
        Get
            Return Me.aDJUSTDREPRICEDCLAIMREFField
        End Get
        Set(ByVal value As String)
            Me.aDJUSTDREPRICEDCLAIMREFField = value
        End Set
    End Property

    Public Property REPRICEDCLAIMREFNUM() As String
        Get
            Return Me.rEPRICEDCLAIMREFNUMField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDCLAIMREFNUMField = value
        End Set
    End Property

    Public Property CLEARINGHOUSETRACENUMBER() As String
        Get
            Return Me.cLEARINGHOUSETRACENUMBERField
        End Get
        Set(ByVal value As String)
            Me.cLEARINGHOUSETRACENUMBERField = value
        End Set
    End Property

    Public Property DOCUMENTCONTROLID1() As String
        Get
            Return Me.dOCUMENTCONTROLID1Field
        End Get
        Set(ByVal value As String)
            Me.dOCUMENTCONTROLID1Field = value
        End Set
    End Property

    Public Property DOCUMENTCONTROLID2() As String
        Get
            Return Me.dOCUMENTCONTROLID2Field
        End Get
        Set(ByVal value As String)
            Me.dOCUMENTCONTROLID2Field = value
        End Set
    End Property

    Public Property INVESTIGATIONALDEVEXEMPTIONNO() As String
        Get
            Return Me.iNVESTIGATIONALDEVEXEMPTIONNOField
        End Get
        Set(ByVal value As String)
            Me.iNVESTIGATIONALDEVEXEMPTIONNOField = value
        End Set
    End Property

    Public Property SERVICEAUTHEXCEPTIONCD() As String
        Get
            Return Me.sERVICEAUTHEXCEPTIONCDField
        End Get
        Set(ByVal value As String)
            Me.sERVICEAUTHEXCEPTIONCDField = value
        End Set
    End Property

    Public Property PEERREVIEWAUTHNUMBER() As String
        Get
            Return Me.pEERREVIEWAUTHNUMBERField
        End Get
        Set(ByVal value As String)
            Me.pEERREVIEWAUTHNUMBERField = value
        End Set
    End Property

    Public Property MEDICALRECORDNUMBER() As String
        Get
            Return Me.mEDICALRECORDNUMBERField
        End Get
        Set(ByVal value As String)
            Me.mEDICALRECORDNUMBERField = value
        End Set
    End Property

    Public Property DEMONSTRATIONPROJECTID() As String
        Get
            Return Me.dEMONSTRATIONPROJECTIDField
        End Get
        Set(ByVal value As String)
            Me.dEMONSTRATIONPROJECTIDField = value
        End Set
    End Property

    Public Property FIXEDFORMATFILEINFO() As String
        Get
            Return Me.fIXEDFORMATFILEINFOField
        End Get
        Set(ByVal value As String)
            Me.fIXEDFORMATFILEINFOField = value
        End Set
    End Property

    ''' <summary>
    ''' Returns "0" until set, so a caller cannot distinguish an unset principal diagnosis from an
    ''' assigned "0".
    ''' </summary>
    Public Property DIAGNOSISPRINCIPAL() As String
        Get
            Return Me.dIAGNOSISPRINCIPALField
        End Get
        Set(ByVal value As String)
            Me.dIAGNOSISPRINCIPALField = value
        End Set
    End Property

    Public Property DIAGNOSISADMITTINGQUAL() As String
        Get
            Return Me.dIAGNOSISADMITTINGQUALField
        End Get
        Set(ByVal value As String)
            Me.dIAGNOSISADMITTINGQUALField = value
        End Set
    End Property

    Public Property DIAGNOSISADMITTING() As String
        Get
            Return Me.dIAGNOSISADMITTINGField
        End Get
        Set(ByVal value As String)
            Me.dIAGNOSISADMITTINGField = value
        End Set
    End Property

    Public Property EXTERNALINJURYCODE() As String
        Get
            Return Me.eXTERNALINJURYCODEField
        End Get
        Set(ByVal value As String)
            Me.eXTERNALINJURYCODEField = value
        End Set
    End Property

    Public Property DRGGROUPCODE() As String
        Get
            Return Me.dRGGROUPCODEField
        End Get
        Set(ByVal value As String)
            Me.dRGGROUPCODEField = value
        End Set
    End Property

    ''' <summary>
    ''' The qualifier is independent of PROCEDURECODEPRINCIPAL; setting one never changes the other.
    ''' </summary>
    Public Property PROCEDURECODEQUALFIER() As principalproccodequaltype
        Get
            Return Me.pROCEDURECODEQUALFIERField
        End Get
        Set(ByVal value As principalproccodequaltype)
            Me.pROCEDURECODEQUALFIERField = value
        End Set
    End Property

    Public Property PROCEDURECODEPRINCIPAL() As String
        Get
            Return Me.pROCEDURECODEPRINCIPALField
        End Get
        Set(ByVal value As String)
            Me.pROCEDURECODEPRINCIPALField = value
        End Set
    End Property

    Public Property PROCEDUREDATEPRINCIPAL() As String
        Get
            Return Me.pROCEDUREDATEPRINCIPALField
        End Get
        Set(ByVal value As String)
            Me.pROCEDUREDATEPRINCIPALField = value
        End Set
    End Property

    ''' <summary>
    ''' DataType:="nonNegativeInteger" makes XmlSerializer treat this string as that XML Schema
    ''' type. The setter itself still accepts any text, such as "-1".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property COVEREDDAYS() As String
        Get
            Return Me.cOVEREDDAYSField
        End Get
        Set(ByVal value As String)
            Me.cOVEREDDAYSField = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same nonNegativeInteger mapping as COVEREDDAYS, with a default of "0".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property COINSURANCEDAYS() As String
        Get
            Return Me.cOINSURANCEDAYSField
        End Get
        Set(ByVal value As String)
            Me.cOINSURANCEDAYSField = value
        End Set
    End Property

    ''' <summary>
    ''' This is also mapped as nonNegativeInteger and starts as "0" when unset.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property LIFETIMERESERVEDAYS() As String
        Get
            Return Me.lIFETIMERESERVEDAYSField
        End Get
        Set(ByVal value As String)
            Me.lIFETIMERESERVEDAYSField = value
        End Set
    End Property

    ''' <summary>
    ''' This is also mapped as nonNegativeInteger; like the other day counts, it is stored and
    ''' returned as text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property NONCOVEREDDAYS() As String
        Get
            Return Me.nONCOVEREDDAYSField
        End Get
        Set(ByVal value As String)
            Me.nONCOVEREDDAYSField = value
        End Set
    End Property

    ''' <summary>
    ''' The typed pricing method sits alongside the string repricing amounts; nothing links its
    ''' value to them.
    ''' </summary>
    Public Property PRICINGMETHODOLOGY() As pricingmethodtype
        Get
            Return Me.pRICINGMETHODOLOGYField
        End Get
        Set(ByVal value As pricingmethodtype)
            Me.pRICINGMETHODOLOGYField = value
        End Set
    End Property

    Public Property REPRICEDALLOWEDAMOUNT() As String
        Get
            Return Me.rEPRICEDALLOWEDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDALLOWEDAMOUNTField = value
        End Set
    End Property

    Public Property REPRICEDSAVINGAMOUNT() As String
        Get
            Return Me.rEPRICEDSAVINGAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDSAVINGAMOUNTField = value
        End Set
    End Property

    Public Property REPRICINGORGANIZATIONID() As String
        Get
            Return Me.rEPRICINGORGANIZATIONIDField
        End Get
        Set(ByVal value As String)
            Me.rEPRICINGORGANIZATIONIDField = value
        End Set
    End Property

    Public Property REPRICINGPERDIEM_RATE() As String
        Get
            Return Me.rEPRICINGPERDIEM_RATEField
        End Get
        Set(ByVal value As String)
            Me.rEPRICINGPERDIEM_RATEField = value
        End Set
    End Property

    Public Property REPRICEDAPPROVEDDRGCODE() As String
        Get
            Return Me.rEPRICEDAPPROVEDDRGCODEField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDAPPROVEDDRGCODEField = value
        End Set
    End Property

    Public Property REPRICEDAPPROVEDAMOUNT() As String
        Get
            Return Me.rEPRICEDAPPROVEDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDAPPROVEDAMOUNTField = value
        End Set
    End Property

    Public Property REPRICEDAPPROVEDREVCODE() As String
        Get
            Return Me.rEPRICEDAPPROVEDREVCODEField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDAPPROVEDREVCODEField = value
        End Set
    End Property

    Public Property REPRICEDAPPROVEDHCPCSCD() As String
        Get
            Return Me.rEPRICEDAPPROVEDHCPCSCDField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDAPPROVEDHCPCSCDField = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same nonNegativeInteger mapping as the day counts, with "0" as the initial
    ''' text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property REPRICEDAPPROVEDUNITS() As String
        Get
            Return Me.rEPRICEDAPPROVEDUNITSField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDAPPROVEDUNITSField = value
        End Set
    End Property

    Public Property REPRICEDUNITTYPE() As String
        Get
            Return Me.rEPRICEDUNITTYPEField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDUNITTYPEField = value
        End Set
    End Property

    Public Property REPRICEDPOLICYCODE() As String
        Get
            Return Me.rEPRICEDPOLICYCODEField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDPOLICYCODEField = value
        End Set
    End Property

    Public Property REPRICEDEXCEPTIONCODE() As String
        Get
            Return Me.rEPRICEDEXCEPTIONCODEField
        End Get
        Set(ByVal value As String)
            Me.rEPRICEDEXCEPTIONCODEField = value
        End Set
    End Property

    Public Property REJECTREASONCODE() As String
        Get
            Return Me.rEJECTREASONCODEField
        End Get
        Set(ByVal value As String)
            Me.rEJECTREASONCODEField = value
        End Set
    End Property

    Public Property STATEASSIGNED1() As String
        Get
            Return Me.sTATEASSIGNED1Field
        End Get
        Set(ByVal value As String)
            Me.sTATEASSIGNED1Field = value
        End Set
    End Property

    Public Property STATEASSIGNED2() As String
        Get
            Return Me.sTATEASSIGNED2Field
        End Get
        Set(ByVal value As String)
            Me.sTATEASSIGNED2Field = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTY1() As String
        Get
            Return Me.rESPONSIBLEPARTY1Field
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTY1Field = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTY2() As String
        Get
            Return Me.rESPONSIBLEPARTY2Field
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTY2Field = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTY3() As String
        Get
            Return Me.rESPONSIBLEPARTY3Field
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTY3Field = value
        End Set
    End Property

    Public Property RESPONSIBLEPARTY4() As String
        Get
            Return Me.rESPONSIBLEPARTY4Field
        End Get
        Set(ByVal value As String)
            Me.rESPONSIBLEPARTY4Field = value
        End Set
    End Property

    Public Property CLMSUPINFO1() As String
        Get
            Return Me.cLMSUPINFO1Field
        End Get
        Set(ByVal value As String)
            Me.cLMSUPINFO1Field = value
        End Set
    End Property

    Public Property CLMSUPINFO2() As String
        Get
            Return Me.cLMSUPINFO2Field
        End Get
        Set(ByVal value As String)
            Me.cLMSUPINFO2Field = value
        End Set
    End Property

    Public Property CLMSUPINFO3() As String
        Get
            Return Me.cLMSUPINFO3Field
        End Get
        Set(ByVal value As String)
            Me.cLMSUPINFO3Field = value
        End Set
    End Property

    Public Property CLMSUPINFO4() As String
        Get
            Return Me.cLMSUPINFO4Field
        End Get
        Set(ByVal value As String)
            Me.cLMSUPINFO4Field = value
        End Set
    End Property

    Public Property CLMSUPINFO5() As String
        Get
            Return Me.cLMSUPINFO5Field
        End Get
        Set(ByVal value As String)
            Me.cLMSUPINFO5Field = value
        End Set
    End Property

    Public Property NAMEANDCREDENTIALS() As String
        Get
            Return Me.nAMEANDCREDENTIALSField
        End Get
        Set(ByVal value As String)
            Me.nAMEANDCREDENTIALSField = value
        End Set
    End Property

    ''' <summary>
    ''' This stores free text with no default and no checking against the procedure qualifier.
    ''' </summary>
    Public Property HCPCS_ICDTYPE() As String
        Get
            Return Me.hCPCS_ICDTYPEField
        End Get
        Set(ByVal value As String)
            Me.hCPCS_ICDTYPEField = value
        End Set
    End Property

    Public Property PROVIDERSIGNATUREBOX() As String
        Get
            Return Me.pROVIDERSIGNATUREBOXField
        End Get
        Set(ByVal value As String)
            Me.pROVIDERSIGNATUREBOXField = value
        End Set
    End Property

    ''' <summary>
    ''' The six user fields are stored and serialized like any other optional string: absent until
    ''' assigned.
    ''' </summary>
    Public Property USERFIELD1() As String
        Get
            Return Me.uSERFIELD1Field
        End Get
        Set(ByVal value As String)
            Me.uSERFIELD1Field = value
        End Set
    End Property

    Public Property USERFIELD2() As String
        Get
            Return Me.uSERFIELD2Field
        End Get
        Set(ByVal value As String)
            Me.uSERFIELD2Field = value
        End Set
    End Property

    Public Property USERFIELD3() As String
        Get
            Return Me.uSERFIELD3Field
        End Get
        Set(ByVal value As String)
            Me.uSERFIELD3Field = value
        End Set
    End Property

    Public Property USERFIELD4() As String
        Get
            Return Me.uSERFIELD4Field
        End Get
        Set(ByVal value As String)
            Me.uSERFIELD4Field = value
        End Set
    End Property

    Public Property USERFIELD5() As String
        Get
            Return Me.uSERFIELD5Field
        End Get
        Set(ByVal value As String)
            Me.uSERFIELD5Field = value
        End Set
    End Property

    Public Property USERFIELD6() As String
        Get
            Return Me.uSERFIELD6Field
        End Get
        Set(ByVal value As String)
            Me.uSERFIELD6Field = value
        End Set
    End Property

    ''' <summary>
    ''' Naming the XmlElementAttribute on an array property makes each item a repeated UBPAYERINS
    ''' sibling directly under the claim element, with no wrapping container element. Reading XML
    ''' back gathers all such siblings into this array.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBPAYERINS")> _
    Public Property UBPAYERINS() As DOCUMENTUBCLAIMUBPAYERINS()
        Get
            ' This returns the stored array itself, not a copy, so changing an item through the
            ' returned reference changes this claim.
            Return Me.uBPAYERINSField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBPAYERINS())
            ' This keeps the caller's array reference, so later changes the caller makes to that
            ' array show up in this claim's output.
            Me.uBPAYERINSField = value
        End Set
    End Property

    ''' <summary>
    ''' This follows the same repeated-sibling mapping as UBPAYERINS, using the UBCLAIMIDBILLING
    ''' element name.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMIDBILLING")> _
    Public Property UBCLAIMIDBILLING() As DOCUMENTUBCLAIMUBCLAIMIDBILLING()
        Get
            Return Me.uBCLAIMIDBILLINGField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMIDBILLING())
            Me.uBCLAIMIDBILLINGField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMIDPAYTO")> _
    Public Property UBCLAIMIDPAYTO() As DOCUMENTUBCLAIMUBCLAIMIDPAYTO()
        Get
            Return Me.uBCLAIMIDPAYTOField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMIDPAYTO())
            Me.uBCLAIMIDPAYTOField = value
        End Set
    End Property

    ''' <summary>
    ''' Notes are written one element per array item, in array order; Nothing writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMNOTE")> _
    Public Property UBCLAIMNOTE() As DOCUMENTUBCLAIMUBCLAIMNOTE()
        Get
            Return Me.uBCLAIMNOTEField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMNOTE())
            Me.uBCLAIMNOTEField = value
        End Set
    End Property

    ''' <summary>
    ''' Each diagnosis code entry becomes its own UBCLAIMCODESDIAGNOSIS element. This list is
    ''' separate from the DIAGNOSISPRINCIPAL and DIAGNOSISADMITTING strings.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMCODESDIAGNOSIS")> _
    Public Property UBCLAIMCODESDIAGNOSIS() As DOCUMENTUBCLAIMUBCLAIMCODESDIAGNOSIS()
        Get
            Return Me.uBCLAIMCODESDIAGNOSISField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMCODESDIAGNOSIS())
            Me.uBCLAIMCODESDIAGNOSISField = value
        End Set
    End Property

    ''' <summary>
    ''' Procedure code entries live here, separate from the single PROCEDURECODEPRINCIPAL string;
    ''' nothing keeps the two in step.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMCODESPROCEDURE")> _
    Public Property UBCLAIMCODESPROCEDURE() As DOCUMENTUBCLAIMUBCLAIMCODESPROCEDURE()
        Get
            Return Me.uBCLAIMCODESPROCEDUREField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMCODESPROCEDURE())
            Me.uBCLAIMCODESPROCEDUREField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMCODESOCCURRENCESPAN")> _
    Public Property UBCLAIMCODESOCCURRENCESPAN() As DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCESPAN()
        Get
            Return Me.uBCLAIMCODESOCCURRENCESPANField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCESPAN())
            Me.uBCLAIMCODESOCCURRENCESPANField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMCODESOCCURRENCE")> _
    Public Property UBCLAIMCODESOCCURRENCE() As DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCE()
        Get
            Return Me.uBCLAIMCODESOCCURRENCEField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCE())
            Me.uBCLAIMCODESOCCURRENCEField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMCODESVALUE")> _
    Public Property UBCLAIMCODESVALUE() As DOCUMENTUBCLAIMUBCLAIMCODESVALUE()
        Get
            Return Me.uBCLAIMCODESVALUEField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMCODESVALUE())
            Me.uBCLAIMCODESVALUEField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMCODESCONDITION")> _
    Public Property UBCLAIMCODESCONDITION() As DOCUMENTUBCLAIMUBCLAIMCODESCONDITION()
        Get
            Return Me.uBCLAIMCODESCONDITIONField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMCODESCONDITION())
            Me.uBCLAIMCODESCONDITIONField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("UBCLAIMCODESTREATMENT")> _
    Public Property UBCLAIMCODESTREATMENT() As DOCUMENTUBCLAIMUBCLAIMCODESTREATMENT()
        Get
            Return Me.uBCLAIMCODESTREATMENTField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBCLAIMCODESTREATMENT())
            Me.uBCLAIMCODESTREATMENTField = value
        End Set
    End Property

    ''' <summary>
    ''' Home health entries use the same unwrapped repeated-element mapping as the other arrays.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBHOMEHEALTH")> _
    Public Property UBHOMEHEALTH() As DOCUMENTUBCLAIMUBHOMEHEALTH()
        Get
            Return Me.uBHOMEHEALTHField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBHOMEHEALTH())
            Me.uBHOMEHEALTHField = value
        End Set
    End Property

    ''' <summary>
    ''' This property has no XmlElementAttribute, so the element name comes from the property name,
    ''' and Nothing means no element is written.
    ''' </summary>
    Public Property UBEOBCLAIM() As DOCUMENTUBCLAIMUBEOBCLAIM
        Get
            Return Me.uBEOBCLAIMField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBEOBCLAIM)
            Me.uBEOBCLAIMField = value
        End Set
    End Property

    ''' <summary>
    ''' Each service line becomes one UBSVCLINE element in array order. Totals such as TOTALCHARGE
    ''' are not recomputed when this array changes.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBSVCLINE")> _
    Public Property UBSVCLINE() As DOCUMENTUBCLAIMUBSVCLINE()
        Get
            Return Me.uBSVCLINEField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIMUBSVCLINE())
            Me.uBSVCLINEField = value
        End Set
    End Property
End Class
