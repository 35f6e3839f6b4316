' Holds the data of claim-level XML elements as plain objects that XmlSerializer reads and writes.
' Each class maps to one element, and each public read-write property becomes a child element
' named after the property. Every property only reads or writes its private backing field.
' DOCUMENTUBCLAIMUBPAYERINS owns an array of DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS objects that
' is written as repeated child elements; the billing-ID, pay-to-ID, note and diagnosis classes
' stand alone. Many fields start with filler strings such as "0", "00" or "00000", so a fresh
' instance writes those values unless a caller overwrites them, while fields left as Nothing
' produce no element. No member checks, trims or converts its value, so every format rule is up to
' the caller.
Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.SerializableAttribute()>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Public Partial Class DOCUMENTUBCLAIMUBPAYERINS
    ''' <summary>
    ''' Backing store for one payer record, grouped into runs: payer sequence and responsibility,
    ''' the insured person, the payer, signature and assignment flags, three provider blocks, a lab
    ''' facility block and, last, the nested ID array. String fields without an initializer stay
    ''' Nothing until set, and XmlSerializer omits a Nothing string, so those elements appear only
    ''' once a caller assigns them.
    ''' </summary>
    Private pAYERSEQField As String

    Private pAYERRESPONSIBILITYCODEField As String

    ''' <summary>
    ''' Typed members such as this one are written by XmlSerializer from their own type's mapping,
    ''' so the text that appears depends on that type's definition, not on this class.
    ''' </summary>
    Private rELATIONSHIPCODEField As relationshipcodetype

    Private iNSUREDNUMBERField As String

    Private iNSUREDPLANNAMEField As String

    Private cLMFILECODEField As String

    Private iNSUREDENTITYTYPEField As entitytype

    Private iNSUREDLASTNAMEField As String

    Private iNSUREDFIRSTNAMEField As String

    ''' <summary>
    ''' Starts as "0" rather than Nothing, so an instance that never sets the middle initial still
    ''' writes an INSUREDMIDDLEINIT element with text 0. The first name above has no initializer and
    ''' gives no element until it is set.
    ''' </summary>
    Private iNSUREDMIDDLEINITField As String = "0"

    Private iNSUREDSUFFIXField As String = "0"

    Private iNSUREDIDQUALField As String

    Private iNSUREDIDField As String

    Private iNSUREDADDR1Field As String

    ''' <summary>
    ''' Two-character filler "00". XmlSerializer builds the object with the parameterless
    ''' constructor before reading, so this filler also survives when the incoming XML has no
    ''' INSUREDADDR2 element.
    ''' </summary>
    Private iNSUREDADDR2Field As String = "00"

    Private iNSUREDCITYField As String

    Private iNSUREDSTATEField As String

    Private iNSUREDZIPField As String

    Private iNSUREDCOUNTRYCODEField As String

    ''' <summary>
    ''' The date of birth is plain text, so no date parsing or range check happens when it is set or
    ''' serialized.
    ''' </summary>
    Private iNSUREDDOBField As String

    Private iNSUREDSEXField As String

    Private pAYERNAMEField As String

    Private pAYERIDQUALIFIERField As payerqualtype

    Private pAYERIDField As String

    ''' <summary>
    ''' The payer address lines and city default to "00" and the ZIP to "00000", while PAYERSTATE
    ''' and PAYERCOUNTRYCODE have no initializer. An untouched instance therefore writes PAYERADDR1,
    ''' PAYERADDR2, PAYERCITY and PAYERZIP but not the state or the country code.
    ''' </summary>
    Private pAYERADDR1Field As String = "00"

    Private pAYERADDR2Field As String = "00"

    Private pAYERCITYField As String = "00"

    Private pAYERSTATEField As String

    Private pAYERZIPField As String = "00000"

    Private pAYERCOUNTRYCODEField As String

    ''' <summary>
    ''' Single-zero filler, shared with ORIGINALREFERRALNUMBER below. Code reading these values
    ''' cannot tell a default "0" from a "0" received in XML, because both are the same string.
    ''' </summary>
    Private pRIORAUTHNUMBERField As String = "0"

    Private oRIGINALREFERRALNUMBERField As String = "0"

    ''' <summary>
    ''' Eight zeros held as text, not as a date type, so whatever the caller assigns is written
    ''' verbatim.
    ''' </summary>
    Private pAYERADJUDICATIONDATEField As String = "00000000"

    Private pROVSIGNATUREINDField As yesnotype

    Private mEDICAREASSIGNMENTField As medicareassignmenttype

    Private bENEFITSASSIGNMENTINDField As yesnotype

    Private rELEASEOFINFOField As releaseinfocodetype

    Private pAYDOCSIGNINDField As String

    ''' <summary>
    ''' The Decimal zero is converted to the String "0" when the object is built. This is an
    ''' implicit narrowing conversion, so the line compiles only while Option Strict is Off for this
    ''' file.
    ''' </summary>
    Private eSTAMOUNTDUEField As String = Decimal.Zero

    Private iCNDCNField As String

    Private aTTENDINGDOCTYPEField As entitytype

    ''' <summary>
    ''' Attending provider names and ID default to "00" and the middle initial to "0", while the
    ''' type, ID qualifier and attending-or-supervising flag have no initializer. The operating and
    ''' other provider blocks below repeat this pattern.
    ''' </summary>
    Private aTTENDINGDOCLASTField As String = "00"

    Private aTTENDINGDOCFIRSTField As String = "00"

    Private aTTENDINGDOCMIDDLEField As String = "0"

    Private aTTENDINGDOCIDQUALField As String

    Private aTTENDINGDOCIDField As String = "00"

    Private aTTENDINGORSUPERVISINGField As String

    ''' <summary>
    ''' Ten-character filler made of nine zeros and a trailing X; it is the only default in the
    ''' class that is not all digits.
    ''' </summary>
    Private aTTENDINGDOCTAXONOMYCODEField As String = "000000000X"

    ''' <summary>
    ''' Operating provider block: same defaults as the attending block, but without an
    ''' attending-or-supervising flag or a taxonomy code.
    ''' </summary>
    Private oPERATINGDOCTYPEField As entitytype

    Private oPERATINGDOCLASTField As String = "00"

    Private oPERATINGDOCFIRSTField As String = "00"

    Private oPERATINGDOCMIDDLEField As String = "0"

    Private oPERATINGDOCIDQUALField As String

    Private oPERATINGDOCIDField As String = "00"

    ''' <summary>
    ''' Other provider block, with the same field set and defaults as the operating block.
    ''' </summary>
    Private oTHERDOCTYPEField As entitytype

    Private oTHERDOCLASTField As String = "00"

    Private oTHERDOCFIRSTField As String = "00"

    Private oTHERDOCMIDDLEField As String = "0"

    Private oTHERDOCIDQUALField As String

    Private oTHERDOCIDField As String = "00"

    ''' <summary>
    ''' The facility name, primary ID, both address lines and city default to "00" and the ZIP to
    ''' "00000". The entity ID code, ID qualifier and state start as Nothing and are omitted until
    ''' set.
    ''' </summary>
    Private lAB_FACILITYNAMEField As String = "00"

    Private lAB_FACILITYENTITYIDCODEField As String

    Private lAB_FACILITYIDQUALField As String

    Private lAB_FACILITYPRIMARYIDField As String = "00"

    Private lAB_FACILITYADDRESSLINE1Field As String = "00"

    Private lAB_FACILITYADDRESSLINE2Field As String = "00"

    Private lAB_FACILITYCITYNAMEField As String = "00"

    Private lAB_FACILITYSTATEField As String

    Private lAB_FACILITYZIPField As String = "00000"

    ''' <summary>
    ''' Nothing until assigned, and an unset array writes no UBPAYERINSIDS elements. A zero-length
    ''' array also writes none.
    ''' </summary>
    Private uBPAYERINSIDSField() As DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
    Public Property PAYERSEQ() As String
        Get
            Return Me.pAYERSEQField
        End Get
        Set
            ' Stores the value as given. Although the XML type is nonNegativeInteger, the setter
            ' does not reject a negative, empty or non-numeric string.
            Me.pAYERSEQField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERRESPONSIBILITYCODE() As String
        Get
            Return Me.pAYERRESPONSIBILITYCODEField
        End Get
        Set
            Me.pAYERRESPONSIBILITYCODEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property RELATIONSHIPCODE() As relationshipcodetype
        Get
            Return Me.rELATIONSHIPCODEField
        End Get
        Set
            Me.rELATIONSHIPCODEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDNUMBER() As String
        Get
            ' Returns the stored string unchanged; an unset insured number comes back as Nothing,
            ' not as a filler.
            Return Me.iNSUREDNUMBERField
        End Get
        Set
            Me.iNSUREDNUMBERField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDPLANNAME() As String
        Get
            Return Me.iNSUREDPLANNAMEField
        End Get
        Set
            Me.iNSUREDPLANNAMEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property CLMFILECODE() As String
        Get
            Return Me.cLMFILECODEField
        End Get
        Set
            Me.cLMFILECODEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDENTITYTYPE() As entitytype
        Get
            Return Me.iNSUREDENTITYTYPEField
        End Get
        Set
            Me.iNSUREDENTITYTYPEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDLASTNAME() As String
        Get
            Return Me.iNSUREDLASTNAMEField
        End Get
        Set
            Me.iNSUREDLASTNAMEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDFIRSTNAME() As String
        Get
            Return Me.iNSUREDFIRSTNAMEField
        End Get
        Set
            Me.iNSUREDFIRSTNAMEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDMIDDLEINIT() As String
        Get
            Return Me.iNSUREDMIDDLEINITField
        End Get
        Set
            ' Assigning Nothing here removes the "0" default, and the INSUREDMIDDLEINIT element
            ' then disappears from the output.
            Me.iNSUREDMIDDLEINITField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDSUFFIX() As String
        Get
            Return Me.iNSUREDSUFFIXField
        End Get
        Set
            Me.iNSUREDSUFFIXField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDIDQUAL() As String
        Get
            Return Me.iNSUREDIDQUALField
        End Get
        Set
            Me.iNSUREDIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDID() As String
        Get
            Return Me.iNSUREDIDField
        End Get
        Set
            Me.iNSUREDIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDADDR1() As String
        Get
            Return Me.iNSUREDADDR1Field
        End Get
        Set
            Me.iNSUREDADDR1Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDADDR2() As String
        Get
            Return Me.iNSUREDADDR2Field
        End Get
        Set
            Me.iNSUREDADDR2Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDCITY() As String
        Get
            Return Me.iNSUREDCITYField
        End Get
        Set
            Me.iNSUREDCITYField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDSTATE() As String
        Get
            Return Me.iNSUREDSTATEField
        End Get
        Set
            Me.iNSUREDSTATEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDZIP() As String
        Get
            Return Me.iNSUREDZIPField
        End Get
        Set
            ' No ZIP formatting is applied; unlike the payer and lab ZIPs, this field has no
            ' "00000" default, so an unset value is omitted.
            Me.iNSUREDZIPField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDCOUNTRYCODE() As String
        Get
            Return Me.iNSUREDCOUNTRYCODEField
        End Get
        Set
            Me.iNSUREDCOUNTRYCODEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDDOB() As String
        Get
            Return Me.iNSUREDDOBField
        End Get
        Set
            Me.iNSUREDDOBField = value
        End Set
    End Property

    '''<remarks/>
    Public Property INSUREDSEX() As String
        Get
            Return Me.iNSUREDSEXField
        End Get
        Set
            Me.iNSUREDSEXField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERNAME() As String
        Get
            Return Me.pAYERNAMEField
        End Get
        Set
            Me.pAYERNAMEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERIDQUALIFIER() As payerqualtype
        Get
            Return Me.pAYERIDQUALIFIERField
        End Get
        Set
            ' Holds a value of the qualifier type, so only values that type allows can be stored
            ' here, unlike the string ID qualifiers elsewhere in this class.
            Me.pAYERIDQUALIFIERField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERID() As String
        Get
            Return Me.pAYERIDField
        End Get
        Set
            Me.pAYERIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERADDR1() As String
        Get
            Return Me.pAYERADDR1Field
        End Get
        Set
            Me.pAYERADDR1Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERADDR2() As String
        Get
            Return Me.pAYERADDR2Field
        End Get
        Set
            Me.pAYERADDR2Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERCITY() As String
        Get
            Return Me.pAYERCITYField
        End Get
        Set
            Me.pAYERCITYField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERSTATE() As String
        Get
            Return Me.pAYERSTATEField
        End Get
        Set
            Me.pAYERSTATEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERZIP() As String
        Get
            Return Me.pAYERZIPField
        End Get
        Set
            ' Overwrites the "00000" filler; a shorter or longer ZIP is stored and written exactly
            ' as given.
            Me.pAYERZIPField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERCOUNTRYCODE() As String
        Get
            Return Me.pAYERCOUNTRYCODEField
        End Get
        Set
            Me.pAYERCOUNTRYCODEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PRIORAUTHNUMBER() As String
        Get
            Return Me.pRIORAUTHNUMBERField
        End Get
        Set
            Me.pRIORAUTHNUMBERField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ORIGINALREFERRALNUMBER() As String
        Get
            Return Me.oRIGINALREFERRALNUMBERField
        End Get
        Set
            Me.oRIGINALREFERRALNUMBERField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYERADJUDICATIONDATE() As String
        Get
            Return Me.pAYERADJUDICATIONDATEField
        End Get
        Set
            ' No date validation: "2024" and "00000000" are both accepted and written as they are.
            Me.pAYERADJUDICATIONDATEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PROVSIGNATUREIND() As yesnotype
        Get
            Return Me.pROVSIGNATUREINDField
        End Get
        Set
            Me.pROVSIGNATUREINDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property MEDICAREASSIGNMENT() As medicareassignmenttype
        Get
            Return Me.mEDICAREASSIGNMENTField
        End Get
        Set
            Me.mEDICAREASSIGNMENTField = value
        End Set
    End Property

    '''<remarks/>
    Public Property BENEFITSASSIGNMENTIND() As yesnotype
        Get
            Return Me.bENEFITSASSIGNMENTINDField
        End Get
        Set
            Me.bENEFITSASSIGNMENTINDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property RELEASEOFINFO() As releaseinfocodetype
        Get
            Return Me.rELEASEOFINFOField
        End Get
        Set
            Me.rELEASEOFINFOField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYDOCSIGNIND() As String
        Get
            Return Me.pAYDOCSIGNINDField
        End Get
        Set
            Me.pAYDOCSIGNINDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ESTAMOUNTDUE() As String
        Get
            Return Me.eSTAMOUNTDUEField
        End Get
        Set
            ' The amount is held as text: setting "12.50" stores exactly those characters, so any
            ' arithmetic needs a conversion by the caller.
            Me.eSTAMOUNTDUEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ICNDCN() As String
        Get
            Return Me.iCNDCNField
        End Get
        Set
            ' Plain text with no default; nothing here links it to PRIORAUTHNUMBER or
            ' ORIGINALREFERRALNUMBER.
            Me.iCNDCNField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGDOCTYPE() As entitytype
        Get
            Return Me.aTTENDINGDOCTYPEField
        End Get
        Set
            Me.aTTENDINGDOCTYPEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGDOCLAST() As String
        Get
            Return Me.aTTENDINGDOCLASTField
        End Get
        Set
            Me.aTTENDINGDOCLASTField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGDOCFIRST() As String
        Get
            Return Me.aTTENDINGDOCFIRSTField
        End Get
        Set
            Me.aTTENDINGDOCFIRSTField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGDOCMIDDLE() As String
        Get
            Return Me.aTTENDINGDOCMIDDLEField
        End Get
        Set
            Me.aTTENDINGDOCMIDDLEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGDOCIDQUAL() As String
        Get
            Return Me.aTTENDINGDOCIDQUALField
        End Get
        Set
            Me.aTTENDINGDOCIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGDOCID() As String
        Get
            Return Me.aTTENDINGDOCIDField
        End Get
        Set
            Me.aTTENDINGDOCIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGORSUPERVISING() As String
        Get
            Return Me.aTTENDINGORSUPERVISINGField
        End Get
        Set
            ' Free-text flag with no default and no check against the attending type or taxonomy.
            Me.aTTENDINGORSUPERVISINGField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ATTENDINGDOCTAXONOMYCODE() As String
        Get
            Return Me.aTTENDINGDOCTAXONOMYCODEField
        End Get
        Set
            ' Replaces the ten-character filler with any string, including one of a different
            ' length.
            Me.aTTENDINGDOCTAXONOMYCODEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OPERATINGDOCTYPE() As entitytype
        Get
            Return Me.oPERATINGDOCTYPEField
        End Get
        Set
            Me.oPERATINGDOCTYPEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OPERATINGDOCLAST() As String
        Get
            Return Me.oPERATINGDOCLASTField
        End Get
        Set
            Me.oPERATINGDOCLASTField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OPERATINGDOCFIRST() As String
        Get
            Return Me.oPERATINGDOCFIRSTField
        End Get
        Set
            Me.oPERATINGDOCFIRSTField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OPERATINGDOCMIDDLE() As String
        Get
            Return Me.oPERATINGDOCMIDDLEField
        End Get
        Set
            Me.oPERATINGDOCMIDDLEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OPERATINGDOCIDQUAL() As String
        Get
            Return Me.oPERATINGDOCIDQUALField
        End Get
        Set
            Me.oPERATINGDOCIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OPERATINGDOCID() As String
        Get
            Return Me.oPERATINGDOCIDField
        End Get
        Set
            ' Overwrites the "00" filler; the qualifier in OPERATINGDOCIDQUAL is not checked
            ' against this value.
            Me.oPERATINGDOCIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OTHERDOCTYPE() As entitytype
        Get
            Return Me.oTHERDOCTYPEField
        End Get
        Set
            Me.oTHERDOCTYPEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OTHERDOCLAST() As String
        Get
            Return Me.oTHERDOCLASTField
        End Get
        Set
            Me.oTHERDOCLASTField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OTHERDOCFIRST() As String
        Get
            Return Me.oTHERDOCFIRSTField
        End Get
        Set
            Me.oTHERDOCFIRSTField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OTHERDOCMIDDLE() As String
        Get
            Return Me.oTHERDOCMIDDLEField
        End Get
        Set
            Me.oTHERDOCMIDDLEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OTHERDOCIDQUAL() As String
        Get
            Return Me.oTHERDOCIDQUALField
        End Get
        Set
            Me.oTHERDOCIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property OTHERDOCID() As String
        Get
            Return Me.oTHERDOCIDField
        End Get
        Set
            Me.oTHERDOCIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYNAME() As String
        Get
            Return Me.lAB_FACILITYNAMEField
        End Get
        Set
            ' Replacing the "00" filler with Nothing drops LAB_FACILITYNAME from the serialized
            ' output.
            Me.lAB_FACILITYNAMEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYENTITYIDCODE() As String
        Get
            Return Me.lAB_FACILITYENTITYIDCODEField
        End Get
        Set
            Me.lAB_FACILITYENTITYIDCODEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYIDQUAL() As String
        Get
            Return Me.lAB_FACILITYIDQUALField
        End Get
        Set
            Me.lAB_FACILITYIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYPRIMARYID() As String
        Get
            Return Me.lAB_FACILITYPRIMARYIDField
        End Get
        Set
            Me.lAB_FACILITYPRIMARYIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYADDRESSLINE1() As String
        Get
            Return Me.lAB_FACILITYADDRESSLINE1Field
        End Get
        Set
            Me.lAB_FACILITYADDRESSLINE1Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYADDRESSLINE2() As String
        Get
            Return Me.lAB_FACILITYADDRESSLINE2Field
        End Get
        Set
            Me.lAB_FACILITYADDRESSLINE2Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYCITYNAME() As String
        Get
            Return Me.lAB_FACILITYCITYNAMEField
        End Get
        Set
            Me.lAB_FACILITYCITYNAMEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYSTATE() As String
        Get
            Return Me.lAB_FACILITYSTATEField
        End Get
        Set
            Me.lAB_FACILITYSTATEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property LAB_FACILITYZIP() As String
        Get
            Return Me.lAB_FACILITYZIPField
        End Get
        Set
            ' Stored as text with the same "00000" filler as PAYERZIP.
            Me.lAB_FACILITYZIPField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("UBPAYERINSIDS")>
    Public Property UBPAYERINSIDS() As DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS()
        Get
            ' Returns the field itself, not a copy, so changing an element of the returned array
            ' changes what this instance serializes. Because the property carries XmlElement
            ' rather than XmlArray, each entry becomes its own UBPAYERINSIDS element directly
            ' inside the parent, with no wrapping list element.
            Return Me.uBPAYERINSIDSField
        End Get
        Set
            ' Replaces the array reference; assigning Nothing removes every UBPAYERINSIDS child
            ' from the next serialization.
            Me.uBPAYERINSIDSField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.SerializableAttribute()>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS

    ''' <summary>
    ''' Secondary ID entry held in the payer class's UBPAYERINSIDS array. IDTYPE and SECONDARYID
    ''' start as "0" and are written even when unset, while SECONDARYIDQUAL starts as Nothing and is
    ''' omitted until set.
    ''' </summary>
    Private iDTYPEField As String = "0"

    Private sECONDARYIDQUALField As String

    Private sECONDARYIDField As String = "0"

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
    Public Property IDTYPE() As String
        Get
            Return Me.iDTYPEField
        End Get
        Set
            ' The XML type is nonNegativeInteger but the member is a String, and the setter stores
            ' any text without checking it.
            Me.iDTYPEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property SECONDARYIDQUAL() As String
        Get
            Return Me.sECONDARYIDQUALField
        End Get
        Set
            ' No default; until this is set, the entry serializes its type and ID without a
            ' qualifier element.
            Me.sECONDARYIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property SECONDARYID() As String
        Get
            Return Me.sECONDARYIDField
        End Get
        Set
            Me.sECONDARYIDField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.SerializableAttribute()>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class DOCUMENTUBCLAIMUBCLAIMIDBILLING

    ''' <summary>
    ''' Sequence number for a billing provider secondary ID, defaulting to "0". Nothing in this
    ''' class assigns or increments it, so two instances built without setting it carry the same
    ''' value.
    ''' </summary>
    Private cLAIMIDSEQField As String = "0"

    ''' <summary>
    ''' Typed qualifier with no initializer, so its serialized text comes from that type's mapping
    ''' and not from a filler string.
    ''' </summary>
    Private bILLINGPROVSECONDARYIDQUALField As ref2010

    Private bILLINGPROVSECONDARYIDField As String = "0"

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
    Public Property CLAIMIDSEQ() As String
        Get
            Return Me.cLAIMIDSEQField
        End Get
        Set
            ' Accepts any string despite the nonNegativeInteger XML type on this property.
            Me.cLAIMIDSEQField = value
        End Set
    End Property

    '''<remarks/>
    Public Property BILLINGPROVSECONDARYIDQUAL() As ref2010
        Get
            Return Me.bILLINGPROVSECONDARYIDQUALField
        End Get
        Set
            Me.bILLINGPROVSECONDARYIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property BILLINGPROVSECONDARYID() As String
        Get
            Return Me.bILLINGPROVSECONDARYIDField
        End Get
        Set
            Me.bILLINGPROVSECONDARYIDField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.SerializableAttribute()>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class DOCUMENTUBCLAIMUBCLAIMIDPAYTO

    ''' <summary>
    ''' Same layout as DOCUMENTUBCLAIMUBCLAIMIDBILLING, but this CLAIMIDSEQ property has no DataType
    ''' setting, so the serializer treats it as an ordinary string element.
    ''' </summary>
    Private cLAIMIDSEQField As String = "0"

    Private pAYTOORGADDITIONALIDQUALField As String

    Private pAYTOORGADDITIONALIDField As String = "0"

    '''<remarks/>
    Public Property CLAIMIDSEQ() As String
        Get
            Return Me.cLAIMIDSEQField
        End Get
        Set
            Me.cLAIMIDSEQField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYTOORGADDITIONALIDQUAL() As String
        Get
            Return Me.pAYTOORGADDITIONALIDQUALField
        End Get
        Set
            ' Free-text qualifier, unlike the typed qualifier in the billing ID class; the setter
            ' accepts any value.
            Me.pAYTOORGADDITIONALIDQUALField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PAYTOORGADDITIONALID() As String
        Get
            Return Me.pAYTOORGADDITIONALIDField
        End Get
        Set
            Me.pAYTOORGADDITIONALIDField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.SerializableAttribute()>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class DOCUMENTUBCLAIMUBCLAIMNOTE

    ''' <summary>
    ''' NOTESEQ starts at "0", so several notes built without setting it all carry the same sequence
    ''' value. No member here assigns distinct numbers.
    ''' </summary>
    Private nOTESEQField As String = "0"

    Private nOTETYPEField As notecodetype

    ''' <summary>
    ''' The note text has no default and no length limit here. Nothing omits the NOTE element, while
    ''' an empty string writes an empty one.
    ''' </summary>
    Private nOTEField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
    Public Property NOTESEQ() As String
        Get
            Return Me.nOTESEQField
        End Get
        Set
            ' Stores the sequence as text with no check for digits or sign.
            Me.nOTESEQField = value
        End Set
    End Property

    '''<remarks/>
    Public Property NOTETYPE() As notecodetype
        Get
            Return Me.nOTETYPEField
        End Get
        Set
            Me.nOTETYPEField = value
        End Set
    End Property

    '''<remarks/>
    Public Property NOTE() As String
        Get
            Return Me.nOTEField
        End Get
        Set
            Me.nOTEField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.SerializableAttribute()>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class DOCUMENTUBCLAIMUBCLAIMCODESDIAGNOSIS

    ''' <summary>
    ''' Twelve fixed diagnosis slots rather than a list. Every slot, like CODESEQ, starts as "0", so
    ''' a fresh instance writes all thirteen elements until a slot is set to Nothing.
    ''' </summary>
    Private cODESEQField As String = "0"

    Private dIAGNOSIS1Field As String = "0"

    Private dIAGNOSIS2Field As String = "0"

    Private dIAGNOSIS3Field As String = "0"

    Private dIAGNOSIS4Field As String = "0"

    Private dIAGNOSIS5Field As String = "0"

    Private dIAGNOSIS6Field As String = "0"

    Private dIAGNOSIS7Field As String = "0"

    Private dIAGNOSIS8Field As String = "0"

    Private dIAGNOSIS9Field As String = "0"

    Private dIAGNOSIS10Field As String = "0"

    Private dIAGNOSIS11Field As String = "0"

    Private dIAGNOSIS12Field As String = "0"

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
    Public Property CODESEQ() As String
        Get
            Return Me.cODESEQField
        End Get
        Set
            ' Any string is accepted even though the XML type is nonNegativeInteger.
            Me.cODESEQField = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS1() As String
        Get
            Return Me.dIAGNOSIS1Field
        End Get
        Set
            ' The slots are independent: clearing an earlier slot does not shift later codes down,
            ' so DIAGNOSIS3 can hold a code while DIAGNOSIS2 is still "0".
            Me.dIAGNOSIS1Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS2() As String
        Get
            Return Me.dIAGNOSIS2Field
        End Get
        Set
            Me.dIAGNOSIS2Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS3() As String
        Get
            Return Me.dIAGNOSIS3Field
        End Get
        Set
            Me.dIAGNOSIS3Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS4() As String
        Get
            Return Me.dIAGNOSIS4Field
        End Get
        Set
            Me.dIAGNOSIS4Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS5() As String
        Get
            Return Me.dIAGNOSIS5Field
        End Get
        Set
            Me.dIAGNOSIS5Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS6() As String
        Get
            Return Me.dIAGNOSIS6Field
        End Get
        Set
            Me.dIAGNOSIS6Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS7() As String
        Get
            Return Me.dIAGNOSIS7Field
        End Get
        Set
            Me.dIAGNOSIS7Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS8() As String
        Get
            Return Me.dIAGNOSIS8Field
        End Get
        Set
            Me.dIAGNOSIS8Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS9() As String
        Get
            Return Me.dIAGNOSIS9Field
        End Get
        Set
            Me.dIAGNOSIS9Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS10() As String
        Get
            Return Me.dIAGNOSIS10Field
        End Get
        Set
            Me.dIAGNOSIS10Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS11() As String
        Get
            Return Me.dIAGNOSIS11Field
        End Get
        Set
            Me.dIAGNOSIS11Field = value
        End Set
    End Property

    '''<remarks/>
    Public Property DIAGNOSIS12() As String
        Get
            Return Me.dIAGNOSIS12Field
        End Get
        Set
            ' Last slot; a thirteenth code would need a new field and property, because the class
            ' has no overflow storage.
            Me.dIAGNOSIS12Field = value
        End Set
    End Property
End Class
