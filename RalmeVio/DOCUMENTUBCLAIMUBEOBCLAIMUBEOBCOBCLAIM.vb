''' <summary>
''' Holds one payer's figures for a claim as an XML-serializable record. It covers payer identity
''' and sequence, contract terms, paid, allowed, charged and denied amounts, day counts, a long run
''' of payment component amounts, and numbered remark code slots. Every member except the contract
''' type code is a String, and each property only reads or writes its backing field, so amounts,
''' rates and counts keep the exact text given. The constructor seeds the amount and count fields
''' with "0" and leaves codes, percentages, the rate and a few other fields as Nothing, which
''' XmlSerializer leaves out when writing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Public Class DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCOBCLAIM

    ''' <summary>
    ''' As in DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCASCLAIM, this code starts as Nothing and is omitted
    ''' from written XML until it is set.
    ''' </summary>
    Private pAYERRESPONSIBILITYCODEField As String

    ''' <summary>
    ''' The payer sequence is one of five nonNegativeInteger count fields here. All five are seeded
    ''' with the literal "0" rather than a converted decimal.
    ''' </summary>
    Private pAYERSEQField As String

    ''' <summary>
    ''' This is the only member not held as a String. The constructor leaves it at the default value
    ''' of contracttypecodetype.
    ''' </summary>
    Private cONTRACTTYPECODEField As contracttypecodetype

    Private cONTRACTAMOUNTField As String

    ''' <summary>
    ''' The percentage, code, discount percent and version identifier fields are not seeded, so all
    ''' four start as Nothing and stay out of written XML. CONTRACTAMOUNT next to them starts at
    ''' "0".
    ''' </summary>
    Private cONTRACTPERCENTAGEField As String

    Private cONTRACTCODEField As String

    Private tERMSDISCOUNTPERCENTField As String

    Private cONTRACTVERSIONIDENTIFIERField As String

    Private pAYERPAIDAMOUNTField As String

    Private aLLOWEDAMOUNTField As String

    Private cOBTOTALSUBMITTEDCHARGEField As String

    Private cLAIMDRGOUTLIERAMOUNTField As String

    Private tOTALMEDICAREPAIDAMOUNTField As String

    Private mEDICAREPAIDAT100PERCENTAMOUNTField As String

    Private mEDICAREMAIDAT80PERCENTAMOUNTField As String

    Private mEDICAREATRUSTPAIDAMOUNTField As String

    Private mEDICAREBTRUSTPAIDAMOUNTField As String

    Private nONCOVEREDCHARGEAMOUNTField As String

    Private cLAIMTOTALDENIEDCHARGESField As String

    Private cOVEREDDAYSORVISITSCOUNTField As String

    Private lIFETIMERESERVEDAYSCOUNTField As String

    Private lIFETIMEPSYCHIATRICDAYSField As String

    Private cLAIMDRGAMOUNTField As String

    ''' <summary>
    ''' This field is not seeded, so reading it before it is set or deserialized returns Nothing
    ''' rather than "0".
    ''' </summary>
    Private rEMITTANCEREMARKCODEField As String

    Private dISPORPORTIONATESHAREAMOUNTField As String

    Private cLAIMMSPPASSTHROUGHAMOUNTField As String

    Private cLAIMPPSCAPITALAMOUNTField As String

    Private pPSCAPITALFSPDRGAMOUNTField As String

    Private pPSCAPITALHSPDRGAMOUNTField As String

    Private pPSCAPITALDSHDRGAMOUNTField As String

    Private oLDCAPITALAMOUNTField As String

    Private pPSCAPITUALMEAAMOUNTField As String

    Private pPSOPERATINGHOSPDRGAMOUNTField As String

    Private cOSTREPORTDAYCOUNTField As String

    Private pPSOPERATINGFEDDRGAMOUNTField As String

    ''' <summary>
    ''' These two fields sit among seeded amounts but are not themselves seeded. A new instance
    ''' writes no CLAIMPPSCAPITALOUTLIER or CLAIMINDIRECTTEACHINGAM element until they are set,
    ''' while CLAIMPPSCAPITALAMOUNT writes "0".
    ''' </summary>
    Private cLAIMPPSCAPITALOUTLIERField As String

    Private cLAIMINDIRECTTEACHINGAMField As String

    Private nONPAYABLEPROFCOMPONENTField As String

    ''' <summary>
    ''' The four MCR_IP_ADJREMARKCODE slots and the five MCR_OP_ADJREMARKCODE slots below are
    ''' independent strings, none of them seeded. Nothing here requires the slots to be filled in
    ''' order.
    ''' </summary>
    Private mCR_IP_ADJREMARKCODE1Field As String

    Private mCR_IP_ADJREMARKCODE2Field As String

    Private mCR_IP_ADJREMARKCODE3Field As String

    Private mCR_IP_ADJREMARKCODE4Field As String

    Private pPSCAPITALEXCEPTIONAMOUNTField As String

    ''' <summary>
    ''' The rate is kept as text and is not seeded. No parsing happens, so any precision written in
    ''' the text survives a round trip unchanged.
    ''' </summary>
    Private rEIMBURSEMENTRATEField As String

    Private hCPCSPAYABLEAMOUNTField As String

    Private mCR_OP_ADJREMARKCODE1Field As String

    Private mCR_OP_ADJREMARKCODE2Field As String

    Private mCR_OP_ADJREMARKCODE3Field As String

    Private mCR_OP_ADJREMARKCODE4Field As String

    Private mCR_OP_ADJREMARKCODE5Field As String

    Private cLAIMESRDPAYMENTAMOUNTField As String

    Private nONPAYABLEPROFCOMPBILLEDField As String

    ''' <summary>
    ''' Deserialization calls this constructor before assigning elements. For example, input with
    ''' only PAYERPAIDAMOUNT "125.50" yields PAYERPAIDAMOUNT "125.50", ALLOWEDAMOUNT "0", PAYERSEQ
    ''' "0" and CONTRACTCODE Nothing. Writing that object back emits the zero elements but no
    ''' CONTRACTCODE.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.pAYERSEQField = "0"
        ' CType(0D, String) gives "0", so the amount fields and count fields start with identical
        ' text even though different expressions set them.
        Me.cONTRACTAMOUNTField = CType(0D, String)
        Me.pAYERPAIDAMOUNTField = CType(0D, String)
        Me.aLLOWEDAMOUNTField = CType(0D, String)
        Me.cOBTOTALSUBMITTEDCHARGEField = CType(0D, String)
        Me.cLAIMDRGOUTLIERAMOUNTField = CType(0D, String)
        Me.tOTALMEDICAREPAIDAMOUNTField = CType(0D, String)
        Me.mEDICAREPAIDAT100PERCENTAMOUNTField = CType(0D, String)
        Me.mEDICAREMAIDAT80PERCENTAMOUNTField = CType(0D, String)
        Me.mEDICAREATRUSTPAIDAMOUNTField = CType(0D, String)
        Me.mEDICAREBTRUSTPAIDAMOUNTField = CType(0D, String)
        Me.nONCOVEREDCHARGEAMOUNTField = CType(0D, String)
        Me.cLAIMTOTALDENIEDCHARGESField = CType(0D, String)
        Me.cOVEREDDAYSORVISITSCOUNTField = "0"
        Me.lIFETIMERESERVEDAYSCOUNTField = "0"
        Me.lIFETIMEPSYCHIATRICDAYSField = "0"
        Me.cLAIMDRGAMOUNTField = CType(0D, String)
        Me.dISPORPORTIONATESHAREAMOUNTField = CType(0D, String)
        Me.cLAIMMSPPASSTHROUGHAMOUNTField = CType(0D, String)
        Me.cLAIMPPSCAPITALAMOUNTField = CType(0D, String)
        Me.pPSCAPITALFSPDRGAMOUNTField = CType(0D, String)
        Me.pPSCAPITALHSPDRGAMOUNTField = CType(0D, String)
        Me.pPSCAPITALDSHDRGAMOUNTField = CType(0D, String)
        Me.oLDCAPITALAMOUNTField = CType(0D, String)
        Me.pPSCAPITUALMEAAMOUNTField = CType(0D, String)
        Me.pPSOPERATINGHOSPDRGAMOUNTField = CType(0D, String)
        ' The cost report day count sits among the amounts but, as a count, is seeded with the
        ' literal "0" like the other nonNegativeInteger fields.
        Me.cOSTREPORTDAYCOUNTField = "0"
        Me.pPSOPERATINGFEDDRGAMOUNTField = CType(0D, String)
        Me.pPSCAPITALEXCEPTIONAMOUNTField = CType(0D, String)
        Me.hCPCSPAYABLEAMOUNTField = CType(0D, String)
        ' This is the last seeded field. NONPAYABLEPROFCOMPBILLED, which follows it in the field
        ' list, stays Nothing.
        Me.cLAIMESRDPAYMENTAMOUNTField = CType(0D, String)
    End Sub

    ''' <summary>
    ''' Every property in this class is a plain pass-through with no validation or cross-field
    ''' logic, so setting one never changes another.
    ''' </summary>
    Public Property PAYERRESPONSIBILITYCODE() As String
        Get
            Return Me.pAYERRESPONSIBILITYCODEField
        End Get
        Set(ByVal value As String)
            Me.pAYERRESPONSIBILITYCODEField = value
        End Set
    End Property

    ''' <summary>
    ''' The nonNegativeInteger marker names the schema type only. The setter stores any text,
    ''' including a negative value such as "-1".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property PAYERSEQ() As String
        Get
            Return Me.pAYERSEQField
        End Get
        Set(ByVal value As String)
            Me.pAYERSEQField = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning this property replaces the constructor's default for contracttypecodetype. It is
    ''' the one member whose XML text comes from a type other than String.
    ''' </summary>
    Public Property CONTRACTTYPECODE() As contracttypecodetype
        Get
            Return Me.cONTRACTTYPECODEField
        End Get
        Set(ByVal value As contracttypecodetype)
            Me.cONTRACTTYPECODEField = value
        End Set
    End Property

    ''' <summary>
    ''' The amount text is stored and returned unchanged, and "1,000.00" is not parsed. Any
    ''' arithmetic on these amounts must convert the string first and handle text that is not
    ''' numeric.
    ''' </summary>
    Public Property CONTRACTAMOUNT() As String
        Get
            Return Me.cONTRACTAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.cONTRACTAMOUNTField = value
        End Set
    End Property

    Public Property CONTRACTPERCENTAGE() As String
        Get
            Return Me.cONTRACTPERCENTAGEField
        End Get
        Set(ByVal value As String)
            Me.cONTRACTPERCENTAGEField = value
        End Set
    End Property

    Public Property CONTRACTCODE() As String
        Get
            Return Me.cONTRACTCODEField
        End Get
        Set(ByVal value As String)
            Me.cONTRACTCODEField = value
        End Set
    End Property

    Public Property TERMSDISCOUNTPERCENT() As String
        Get
            Return Me.tERMSDISCOUNTPERCENTField
        End Get
        Set(ByVal value As String)
            Me.tERMSDISCOUNTPERCENTField = value
        End Set
    End Property

    Public Property CONTRACTVERSIONIDENTIFIER() As String
        Get
            Return Me.cONTRACTVERSIONIDENTIFIERField
        End Get
        Set(ByVal value As String)
            Me.cONTRACTVERSIONIDENTIFIERField = value
        End Set
    End Property

    Public Property PAYERPAIDAMOUNT() As String
        Get
            Return Me.pAYERPAIDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pAYERPAIDAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' The paid and allowed amounts are separate strings, and nothing in this class keeps one at or
    ''' below the other.
    ''' </summary>
    Public Property ALLOWEDAMOUNT() As String
        Get
            Return Me.aLLOWEDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.aLLOWEDAMOUNTField = value
        End Set
    End Property

    Public Property COBTOTALSUBMITTEDCHARGE() As String
        Get
            Return Me.cOBTOTALSUBMITTEDCHARGEField
        End Get
        Set(ByVal value As String)
            Me.cOBTOTALSUBMITTEDCHARGEField = value
        End Set
    End Property

    Public Property CLAIMDRGOUTLIERAMOUNT() As String
        Get
            Return Me.cLAIMDRGOUTLIERAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.cLAIMDRGOUTLIERAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' The total and the four component amounts below it are independent fields. The class never
    ''' derives the total from its parts, so a caller that changes one must update the others
    ''' itself.
    ''' </summary>
    Public Property TOTALMEDICAREPAIDAMOUNT() As String
        Get
            Return Me.tOTALMEDICAREPAIDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.tOTALMEDICAREPAIDAMOUNTField = value
        End Set
    End Property

    Public Property MEDICAREPAIDAT100PERCENTAMOUNT() As String
        Get
            Return Me.mEDICAREPAIDAT100PERCENTAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.mEDICAREPAIDAT100PERCENTAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' The XML element name comes from this property name exactly as spelled, so incoming documents
    ''' must match it character for character.
    ''' </summary>
    Public Property MEDICAREMAIDAT80PERCENTAMOUNT() As String
        Get
            Return Me.mEDICAREMAIDAT80PERCENTAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.mEDICAREMAIDAT80PERCENTAMOUNTField = value
        End Set
    End Property

    Public Property MEDICAREATRUSTPAIDAMOUNT() As String
        Get
            Return Me.mEDICAREATRUSTPAIDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.mEDICAREATRUSTPAIDAMOUNTField = value
        End Set
    End Property

    Public Property MEDICAREBTRUSTPAIDAMOUNT() As String
        Get
            Return Me.mEDICAREBTRUSTPAIDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.mEDICAREBTRUSTPAIDAMOUNTField = value
        End Set
    End Property

    Public Property NONCOVEREDCHARGEAMOUNT() As String
        Get
            Return Me.nONCOVEREDCHARGEAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.nONCOVEREDCHARGEAMOUNTField = value
        End Set
    End Property

    Public Property CLAIMTOTALDENIEDCHARGES() As String
        Get
            Return Me.cLAIMTOTALDENIEDCHARGESField
        End Get
        Set(ByVal value As String)
            Me.cLAIMTOTALDENIEDCHARGESField = value
        End Set
    End Property

    ''' <summary>
    ''' The three day counts carry the nonNegativeInteger marker and start at "0". Their setters
    ''' accept any text, so the marker does not enforce a range here.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property COVEREDDAYSORVISITSCOUNT() As String
        Get
            Return Me.cOVEREDDAYSORVISITSCOUNTField
        End Get
        Set(ByVal value As String)
            Me.cOVEREDDAYSORVISITSCOUNTField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property LIFETIMERESERVEDAYSCOUNT() As String
        Get
            Return Me.lIFETIMERESERVEDAYSCOUNTField
        End Get
        Set(ByVal value As String)
            Me.lIFETIMERESERVEDAYSCOUNTField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property LIFETIMEPSYCHIATRICDAYS() As String
        Get
            Return Me.lIFETIMEPSYCHIATRICDAYSField
        End Get
        Set(ByVal value As String)
            Me.lIFETIMEPSYCHIATRICDAYSField = value
        End Set
    End Property

    Public Property CLAIMDRGAMOUNT() As String
        Get
            Return Me.cLAIMDRGAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.cLAIMDRGAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' This property returns Nothing until it is assigned, so code calling string methods on the
    ''' result must allow for a null value.
    ''' </summary>
    Public Property REMITTANCEREMARKCODE() As String
        Get
            Return Me.rEMITTANCEREMARKCODEField
        End Get
        Set(ByVal value As String)
            Me.rEMITTANCEREMARKCODEField = value
        End Set
    End Property

    Public Property DISPORPORTIONATESHAREAMOUNT() As String
        Get
            Return Me.dISPORPORTIONATESHAREAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.dISPORPORTIONATESHAREAMOUNTField = value
        End Set
    End Property

    Public Property CLAIMMSPPASSTHROUGHAMOUNT() As String
        Get
            Return Me.cLAIMMSPPASSTHROUGHAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.cLAIMMSPPASSTHROUGHAMOUNTField = value
        End Set
    End Property

    Public Property CLAIMPPSCAPITALAMOUNT() As String
        Get
            Return Me.cLAIMPPSCAPITALAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.cLAIMPPSCAPITALAMOUNTField = value
        End Set
    End Property

    Public Property PPSCAPITALFSPDRGAMOUNT() As String
        Get
            Return Me.pPSCAPITALFSPDRGAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pPSCAPITALFSPDRGAMOUNTField = value
        End Set
    End Property

    Public Property PPSCAPITALHSPDRGAMOUNT() As String
        Get
            Return Me.pPSCAPITALHSPDRGAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pPSCAPITALHSPDRGAMOUNTField = value
        End Set
    End Property

    Public Property PPSCAPITALDSHDRGAMOUNT() As String
        Get
            Return Me.pPSCAPITALDSHDRGAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pPSCAPITALDSHDRGAMOUNTField = value
        End Set
    End Property

    Public Property OLDCAPITALAMOUNT() As String
        Get
            Return Me.oLDCAPITALAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.oLDCAPITALAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' The element name follows PPSCAPITUALMEAAMOUNT as written. Renaming the property would stop
    ''' it matching documents that use this name.
    ''' </summary>
    Public Property PPSCAPITUALMEAAMOUNT() As String
        Get
            Return Me.pPSCAPITUALMEAAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pPSCAPITUALMEAAMOUNTField = value
        End Set
    End Property

    Public Property PPSOPERATINGHOSPDRGAMOUNT() As String
        Get
            Return Me.pPSOPERATINGHOSPDRGAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pPSOPERATINGHOSPDRGAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' This is the fifth nonNegativeInteger field, placed between two amount properties. Like the
    ''' other counts, it starts at "0".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property COSTREPORTDAYCOUNT() As String
        Get
            Return Me.cOSTREPORTDAYCOUNTField
        End Get
        Set(ByVal value As String)
            Me.cOSTREPORTDAYCOUNTField = value
        End Set
    End Property

    Public Property PPSOPERATINGFEDDRGAMOUNT() As String
        Get
            Return Me.pPSOPERATINGFEDDRGAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pPSOPERATINGFEDDRGAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' This field is not seeded, so it reads Nothing until set, unlike the neighbouring PPS
    ''' amounts, which read "0".
    ''' </summary>
    Public Property CLAIMPPSCAPITALOUTLIER() As String
        Get
            Return Me.cLAIMPPSCAPITALOUTLIERField
        End Get
        Set(ByVal value As String)
            Me.cLAIMPPSCAPITALOUTLIERField = value
        End Set
    End Property

    Public Property CLAIMINDIRECTTEACHINGAM() As String
        Get
            Return Me.cLAIMINDIRECTTEACHINGAMField
        End Get
        Set(ByVal value As String)
            Me.cLAIMINDIRECTTEACHINGAMField = value
        End Set
    End Property

    ''' <summary>
    ''' NONPAYABLEPROFCOMPONENT and the final NONPAYABLEPROFCOMPBILLED are both unseeded strings.
    ''' Each is omitted from written XML until it is assigned.
    ''' </summary>
    Public Property NONPAYABLEPROFCOMPONENT() As String
        Get
            Return Me.nONPAYABLEPROFCOMPONENTField
        End Get
        Set(ByVal value As String)
            Me.nONPAYABLEPROFCOMPONENTField = value
        End Set
    End Property

    ''' <summary>
    ''' The first of four MCR_IP_ADJREMARKCODE slots. Each holds a single code string, and an unset
    ''' slot reads Nothing.
    ''' </summary>
    Public Property MCR_IP_ADJREMARKCODE1() As String
        Get
            Return Me.mCR_IP_ADJREMARKCODE1Field
        End Get
        Set(ByVal value As String)
            Me.mCR_IP_ADJREMARKCODE1Field = value
        End Set
    End Property

    Public Property MCR_IP_ADJREMARKCODE2() As String
        Get
            Return Me.mCR_IP_ADJREMARKCODE2Field
        End Get
        Set(ByVal value As String)
            Me.mCR_IP_ADJREMARKCODE2Field = value
        End Set
    End Property

    Public Property MCR_IP_ADJREMARKCODE3() As String
        Get
            Return Me.mCR_IP_ADJREMARKCODE3Field
        End Get
        Set(ByVal value As String)
            Me.mCR_IP_ADJREMARKCODE3Field = value
        End Set
    End Property

    Public Property MCR_IP_ADJREMARKCODE4() As String
        Get
            Return Me.mCR_IP_ADJREMARKCODE4Field
        End Get
        Set(ByVal value As String)
            Me.mCR_IP_ADJREMARKCODE4Field = value
        End Set
    End Property

    Public Property PPSCAPITALEXCEPTIONAMOUNT() As String
        Get
            Return Me.pPSCAPITALEXCEPTIONAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pPSCAPITALEXCEPTIONAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' The rate has no default and no numeric type. A value such as "0.8" is kept exactly as given
    ''' and returned as the same text.
    ''' </summary>
    Public Property REIMBURSEMENTRATE() As String
        Get
            Return Me.rEIMBURSEMENTRATEField
        End Get
        Set(ByVal value As String)
            Me.rEIMBURSEMENTRATEField = value
        End Set
    End Property

    Public Property HCPCSPAYABLEAMOUNT() As String
        Get
            Return Me.hCPCSPAYABLEAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.hCPCSPAYABLEAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' The MCR_OP_ADJREMARKCODE series has five slots against four in the MCR_IP series. Both
    ''' series start as Nothing.
    ''' </summary>
    Public Property MCR_OP_ADJREMARKCODE1() As String
        Get
            Return Me.mCR_OP_ADJREMARKCODE1Field
        End Get
        Set(ByVal value As String)
            Me.mCR_OP_ADJREMARKCODE1Field = value
        End Set
    End Property

    Public Property MCR_OP_ADJREMARKCODE2() As String
        Get
            Return Me.mCR_OP_ADJREMARKCODE2Field
        End Get
        Set(ByVal value As String)
            Me.mCR_OP_ADJREMARKCODE2Field = value
        End Set
    End Property

    Public Property MCR_OP_ADJREMARKCODE3() As String
        Get
            Return Me.mCR_OP_ADJREMARKCODE3Field
        End Get
        Set(ByVal value As String)
            Me.mCR_OP_ADJREMARKCODE3Field = value
        End Set
    End Property

    Public Property MCR_OP_ADJREMARKCODE4() As String
        Get
            Return Me.mCR_OP_ADJREMARKCODE4Field
        End Get
        Set(ByVal value As String)
            Me.mCR_OP_ADJREMARKCODE4Field = value
        End Set
    End Property

    Public Property MCR_OP_ADJREMARKCODE5() As String
        Get
            Return Me.mCR_OP_ADJREMARKCODE5Field
        End Get
        Set(ByVal value As String)
            Me.mCR_OP_ADJREMARKCODE5Field = value
        End Set
    End Property

    ''' <summary>
    ''' The last amount that the constructor seeds with "0". An input document lacking this element
    ''' reads back as "0".
    ''' </summary>
    Public Property CLAIMESRDPAYMENTAMOUNT() As String
        Get
            Return Me.cLAIMESRDPAYMENTAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.cLAIMESRDPAYMENTAMOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' The final member, left Nothing by the constructor. It is written to XML only after a value
    ''' is assigned.
    ''' </summary>
    Public Property NONPAYABLEPROFCOMPBILLED() As String
        Get
            Return Me.nONPAYABLEPROFCOMPBILLEDField
        End Get
        Set(ByVal value As String)
            Me.nONPAYABLEPROFCOMPBILLEDField = value
        End Set
    End Property
End Class
