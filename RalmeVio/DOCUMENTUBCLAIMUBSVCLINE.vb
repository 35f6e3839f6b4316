' Holds one service line of a UB claim as a tree of plain objects that XmlSerializer maps to and
' from XML elements. DOCUMENTUBCLAIMUBSVCLINE carries the line's codes, charges, dates, repricing
' values and three doctor groups. It also owns arrays of DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEIDS and
' DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEDRUG and one DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOB, which in
' turn holds the adjustment arrays. Every property is a bare get/set over a private field with no
' checks, so any value, including Nothing, passes straight through. Field initializers run when
' the serializer creates each object through its parameterless constructor, so elements missing
' from the input keep those initial values.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' XmlType with AnonymousType True tells XmlSerializer that this class stands for a type defined
''' inline inside its parent element in the schema, not a named global type. Serializable also
''' admits runtime serialization. DebuggerStepThrough makes the debugger step over these accessors
''' instead of into them. The same attribute list heads every class in this document.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>  _
Public Class DOCUMENTUBCLAIMUBSVCLINE
    
    ''' <summary>
    ''' Starts as the text "0". The class never parses or checks it, so whatever string a caller
    ''' assigns is kept as given.
    ''' </summary>
    Private sERVICELINEIDField As String = "0"
    
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until set. XmlSerializer writes no element for a
    ''' Nothing string, so an unset description produces no SERVICEDESCRIPTION element at all.
    ''' </summary>
    Private sERVICEDESCRIPTIONField As String
    
    Private rEVENUECODEField As String = "0"
    
    ''' <summary>
    ''' Enum fields are value types: they are never Nothing and start at the enum's zero value. No
    ''' matching Specified member exists, so the serializer writes this element every time, even if
    ''' no caller ever set it.
    ''' </summary>
    Private pROCEDURECODEQUALIFIERField As procedurecodequaltype
    
    Private pROCEDURECODEField As String = "0"
    
    ''' <summary>
    ''' The four modifiers are independent fields that each start as the two-character text "00".
    ''' Nothing ties them together or checks their format.
    ''' </summary>
    Private mODIFIER1Field As String = "00"
    
    Private mODIFIER2Field As String = "00"
    
    Private mODIFIER3Field As String = "00"
    
    Private mODIFIER4Field As String = "00"
    
    ''' <summary>
    ''' Unlike NONCOVEREDCHARGES, this has no initializer. An unset charge is therefore omitted from
    ''' the output, while the non-covered amount is still written as "0".
    ''' </summary>
    Private sVCCHARGESField As String
    
    Private pROCEDUREUNITTYPEField As procedureunittype
    
    ''' <summary>
    ''' With Option Strict Off, the Decimal zero converts implicitly to String here, so the field
    ''' starts as the text "0". Under Option Strict On this narrowing initializer would not compile.
    ''' Every String field initialized with CType(0,Decimal) in this document gets its start value
    ''' the same way.
    ''' </summary>
    Private dAYSORUNITSField As String = CType(0,Decimal)
    
    Private uNITRATEField As String = "0"
    
    Private nONCOVEREDCHARGESField As String = CType(0,Decimal)
    
    ''' <summary>
    ''' The three attachment fields start as Nothing, so none of their elements appear in the output
    ''' until a caller sets them.
    ''' </summary>
    Private aTTACHMENTTRANSMISSIONCODEField As String
    
    Private aTTACHMENTTYPECODEField As String
    
    Private aTTACHMENTCONTROLNUMBERField As String
    
    ''' <summary>
    ''' Has no initializer, and no code here links it to the three date fields below. A caller who
    ''' changes one must keep the others consistent.
    ''' </summary>
    Private sERVICEDATEFORMATField As String
    
    ''' <summary>
    ''' Eight zero characters serve as the start value. Like the other dates in this class it is a
    ''' String that is never parsed to a date, so its layout is whatever the caller stores.
    ''' </summary>
    Private sERVICEDATETOField As String = "00000000"
    
    Private sERVICEDATEFROMField As String = "00000000"
    
    Private aSSESSMENTDATEField As String = "00000000"
    
    ''' <summary>
    ''' Both tax amounts start as "0" through the same implicit Decimal-to-String conversion, so
    ''' both are written even on a line with no tax.
    ''' </summary>
    Private sERVICETAXAMOUNTField As String = CType(0,Decimal)
    
    Private fACILITYTAXAMOUNTField As String = CType(0,Decimal)
    
    ''' <summary>
    ''' The repricing fields with no initializer stay Nothing and are omitted until set. The
    ''' allowed, saving and approved amounts start as "0" and are always written.
    ''' </summary>
    Private pRICINGMETHODOLOGYField As String
    
    ''' <summary>
    ''' No arithmetic links the allowed, saving and approved amounts. The class stores each as
    ''' separate text and never adds or compares them.
    ''' </summary>
    Private rEPRICEDALLOWEDAMOUNTField As String = CType(0,Decimal)
    
    Private rEPRICEDSAVINGAMOUNTField As String = CType(0,Decimal)
    
    Private rEPRICINGORGANIZATIONIDField As String
    
    Private rEPRICEDPERDIEM_FLATRATEField As String
    
    Private rEPRICEDAPPROVEDDRGCODEField As String
    
    Private rEPRICEDAPPROVEDAMOUNTField As String = CType(0,Decimal)
    
    Private rEPRICEDAPPROVEDREVCODEField As String
    
    Private rEPRICEDAPPROVEDHCPCSCODEField As String
    
    Private rEPRICEDSVUNITTYPEField As String
    
    Private rEPRICEDAPPROVEDSVUNITSField As String
    
    ''' <summary>
    ''' The reject, compliance and exception codes start as Nothing, so a line that was never
    ''' rejected or flagged writes none of these elements.
    ''' </summary>
    Private rEJECTREASONCODEField As String
    
    Private pOLICYCOMPLIANCECODEField As String
    
    Private pRICINGEXCEPTIONCODEField As String
    
    ''' <summary>
    ''' Starts the first of three doctor groups (attending, operating, other) with the same shape:
    ''' an entitytype, last, first, middle, suffix, qualifier and ID. The last name, first name and
    ''' ID start as "00", middle and suffix as "0", and the qualifier as Nothing. By default, the
    ''' qualifier is the only element of each group left out.
    ''' </summary>
    Private aTTENDINGDOCTYPEField As entitytype
    
    Private aTTENDINGDOCLASTField As String = "00"
    
    Private aTTENDINGDOCFIRSTField As String = "00"
    
    Private aTTENDINGDOCMIDDLEField As String = "0"
    
    Private aTTENDINGDOCSUFFIXField As String = "0"
    
    ''' <summary>
    ''' The qualifier is the one doctor field with no start value, so it alone is omitted until
    ''' assigned.
    ''' </summary>
    Private aTTENDINGDOCQUALField As String
    
    Private aTTENDINGDOCIDField As String = "00"
    
    ''' <summary>
    ''' The operating doctor group repeats the attending group's fields and start values one for
    ''' one.
    ''' </summary>
    Private oPERATINGDOCTYPEField As entitytype
    
    Private oPERATINGDOCLASTField As String = "00"
    
    Private oPERATINGDOCFIRSTField As String = "00"
    
    Private oPERATINGDOCMIDDLEField As String = "0"
    
    Private oPERATINGDOCSUFFIXField As String = "0"
    
    Private oPERATINGDOCQUALField As String
    
    Private oPERATINGDOCIDField As String = "00"
    
    ''' <summary>
    ''' The other doctor group repeats the same pattern a third time. Its entitytype is written on
    ''' every serialization, like the other two.
    ''' </summary>
    Private oTHERDOCTYPEField As entitytype
    
    Private oTHERDOCLASTField As String = "00"
    
    Private oTHERDOCFIRSTField As String = "00"
    
    Private oTHERDOCMIDDLEField As String = "0"
    
    Private oTHERDOCSUFFIXField As String = "0"
    
    Private oTHERDOCQUALField As String
    
    Private oTHERDOCIDField As String = "00"
    
    ''' <summary>
    ''' Free text with no initializer; it is omitted when unset.
    ''' </summary>
    Private uSERFIELDSVCField As String
    
    ''' <summary>
    ''' Nothing by default, so no UBSVCLINEIDS elements are written until an array is assigned. When
    ''' reading XML, the serializer collects the repeated elements into a new array.
    ''' </summary>
    Private uBSVCLINEIDSField() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEIDS
    
    ''' <summary>
    ''' Like the IDs array, this starts as Nothing and produces no UBSVCLINEDRUG elements until a
    ''' caller assigns an array.
    ''' </summary>
    Private uBSVCLINEDRUGField() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEDRUG
    
    ''' <summary>
    ''' Holds a single child object rather than an array. It stays Nothing until set, and then no
    ''' UBSVCLINEEOB element is written.
    ''' </summary>
    Private uBSVCLINEEOBField As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOB
    
    ''' <summary>
    ''' DataType nonNegativeInteger labels the element with that XSD type while the CLR value stays
    ''' a String, so an ID such as "12" is held as text and never converted to a number here.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property SERVICELINEID() As String
        Get
            ' Returns the stored string as is, with no trimming or default substitution.
            Return Me.sERVICELINEIDField
        End Get
        Set
            Me.sERVICELINEIDField = value
        End Set
    End Property
    
    Public Property SERVICEDESCRIPTION() As String
        Get
            Return Me.sERVICEDESCRIPTIONField
        End Get
        Set
            Me.sERVICEDESCRIPTIONField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Tagged nonNegativeInteger like SERVICELINEID; the value still starts as "0" and is kept as
    ''' text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property REVENUECODE() As String
        Get
            Return Me.rEVENUECODEField
        End Get
        Set
            Me.rEVENUECODEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Exposes the enum field directly. Because the field is a value type, reading it before any
    ''' set returns the enum's zero value rather than Nothing.
    ''' </summary>
    Public Property PROCEDURECODEQUALIFIER() As procedurecodequaltype
        Get
            Return Me.pROCEDURECODEQUALIFIERField
        End Get
        Set
            Me.pROCEDURECODEQUALIFIERField = value
        End Set
    End Property
    
    ''' <summary>
    ''' PROCEDURECODE also carries the nonNegativeInteger tag, while the four MODIFIER properties
    ''' carry no DataType and are plain string elements.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property PROCEDURECODE() As String
        Get
            Return Me.pROCEDURECODEField
        End Get
        Set
            Me.pROCEDURECODEField = value
        End Set
    End Property
    
    Public Property MODIFIER1() As String
        Get
            Return Me.mODIFIER1Field
        End Get
        Set
            Me.mODIFIER1Field = value
        End Set
    End Property
    
    Public Property MODIFIER2() As String
        Get
            Return Me.mODIFIER2Field
        End Get
        Set
            Me.mODIFIER2Field = value
        End Set
    End Property
    
    Public Property MODIFIER3() As String
        Get
            Return Me.mODIFIER3Field
        End Get
        Set
            Me.mODIFIER3Field = value
        End Set
    End Property
    
    Public Property MODIFIER4() As String
        Get
            Return Me.mODIFIER4Field
        End Get
        Set
            Me.mODIFIER4Field = value
        End Set
    End Property
    
    Public Property SVCCHARGES() As String
        Get
            Return Me.sVCCHARGESField
        End Get
        Set
            Me.sVCCHARGESField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Like the qualifier above, this enum is written on every serialization.
    ''' </summary>
    Public Property PROCEDUREUNITTYPE() As procedureunittype
        Get
            Return Me.pROCEDUREUNITTYPEField
        End Get
        Set
            Me.pROCEDUREUNITTYPEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Has no DataType attribute, unlike UNITRATE, so it maps to a plain string element. It starts
    ''' as "0" from the Decimal conversion.
    ''' </summary>
    Public Property DAYSORUNITS() As String
        Get
            Return Me.dAYSORUNITSField
        End Get
        Set
            Me.dAYSORUNITSField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Tagged nonNegativeInteger even though its neighbouring charge amounts are untagged strings.
    ''' The setter does not check the value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property UNITRATE() As String
        Get
            Return Me.uNITRATEField
        End Get
        Set
            Me.uNITRATEField = value
        End Set
    End Property
    
    Public Property NONCOVEREDCHARGES() As String
        Get
            Return Me.nONCOVEREDCHARGESField
        End Get
        Set
            Me.nONCOVEREDCHARGESField = value
        End Set
    End Property
    
    Public Property ATTACHMENTTRANSMISSIONCODE() As String
        Get
            Return Me.aTTACHMENTTRANSMISSIONCODEField
        End Get
        Set
            Me.aTTACHMENTTRANSMISSIONCODEField = value
        End Set
    End Property
    
    Public Property ATTACHMENTTYPECODE() As String
        Get
            Return Me.aTTACHMENTTYPECODEField
        End Get
        Set
            Me.aTTACHMENTTYPECODEField = value
        End Set
    End Property
    
    Public Property ATTACHMENTCONTROLNUMBER() As String
        Get
            Return Me.aTTACHMENTCONTROLNUMBERField
        End Get
        Set
            Me.aTTACHMENTCONTROLNUMBERField = value
        End Set
    End Property
    
    Public Property SERVICEDATEFORMAT() As String
        Get
            Return Me.sERVICEDATEFORMATField
        End Get
        Set
            Me.sERVICEDATEFORMATField = value
        End Set
    End Property
    
    ''' <summary>
    ''' SERVICEDATETO and SERVICEDATEFROM are separate strings. No code checks that the from date
    ''' comes before the to date, or that either has eight characters.
    ''' </summary>
    Public Property SERVICEDATETO() As String
        Get
            Return Me.sERVICEDATETOField
        End Get
        Set
            Me.sERVICEDATETOField = value
        End Set
    End Property
    
    Public Property SERVICEDATEFROM() As String
        Get
            Return Me.sERVICEDATEFROMField
        End Get
        Set
            Me.sERVICEDATEFROMField = value
        End Set
    End Property
    
    ''' <summary>
    ''' ASSESSMENTDATE has the same eight-zero start value as the two service dates and is just as
    ''' unchecked.
    ''' </summary>
    Public Property ASSESSMENTDATE() As String
        Get
            Return Me.aSSESSMENTDATEField
        End Get
        Set
            Me.aSSESSMENTDATEField = value
        End Set
    End Property
    
    Public Property SERVICETAXAMOUNT() As String
        Get
            Return Me.sERVICETAXAMOUNTField
        End Get
        Set
            Me.sERVICETAXAMOUNTField = value
        End Set
    End Property
    
    Public Property FACILITYTAXAMOUNT() As String
        Get
            Return Me.fACILITYTAXAMOUNTField
        End Get
        Set
            Me.fACILITYTAXAMOUNTField = value
        End Set
    End Property
    
    Public Property PRICINGMETHODOLOGY() As String
        Get
            Return Me.pRICINGMETHODOLOGYField
        End Get
        Set
            Me.pRICINGMETHODOLOGYField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Setting the allowed amount does not recompute the saving amount or any other figure. Each
    ''' repricing property is a stand-alone store.
    ''' </summary>
    Public Property REPRICEDALLOWEDAMOUNT() As String
        Get
            Return Me.rEPRICEDALLOWEDAMOUNTField
        End Get
        Set
            Me.rEPRICEDALLOWEDAMOUNTField = value
        End Set
    End Property
    
    Public Property REPRICEDSAVINGAMOUNT() As String
        Get
            Return Me.rEPRICEDSAVINGAMOUNTField
        End Get
        Set
            Me.rEPRICEDSAVINGAMOUNTField = value
        End Set
    End Property
    
    Public Property REPRICINGORGANIZATIONID() As String
        Get
            Return Me.rEPRICINGORGANIZATIONIDField
        End Get
        Set
            Me.rEPRICINGORGANIZATIONIDField = value
        End Set
    End Property
    
    Public Property REPRICEDPERDIEM_FLATRATE() As String
        Get
            Return Me.rEPRICEDPERDIEM_FLATRATEField
        End Get
        Set
            Me.rEPRICEDPERDIEM_FLATRATEField = value
        End Set
    End Property
    
    Public Property REPRICEDAPPROVEDDRGCODE() As String
        Get
            Return Me.rEPRICEDAPPROVEDDRGCODEField
        End Get
        Set
            Me.rEPRICEDAPPROVEDDRGCODEField = value
        End Set
    End Property
    
    Public Property REPRICEDAPPROVEDAMOUNT() As String
        Get
            Return Me.rEPRICEDAPPROVEDAMOUNTField
        End Get
        Set
            Me.rEPRICEDAPPROVEDAMOUNTField = value
        End Set
    End Property
    
    Public Property REPRICEDAPPROVEDREVCODE() As String
        Get
            Return Me.rEPRICEDAPPROVEDREVCODEField
        End Get
        Set
            Me.rEPRICEDAPPROVEDREVCODEField = value
        End Set
    End Property
    
    Public Property REPRICEDAPPROVEDHCPCSCODE() As String
        Get
            Return Me.rEPRICEDAPPROVEDHCPCSCODEField
        End Get
        Set
            Me.rEPRICEDAPPROVEDHCPCSCODEField = value
        End Set
    End Property
    
    Public Property REPRICEDSVUNITTYPE() As String
        Get
            Return Me.rEPRICEDSVUNITTYPEField
        End Get
        Set
            Me.rEPRICEDSVUNITTYPEField = value
        End Set
    End Property
    
    Public Property REPRICEDAPPROVEDSVUNITS() As String
        Get
            Return Me.rEPRICEDAPPROVEDSVUNITSField
        End Get
        Set
            Me.rEPRICEDAPPROVEDSVUNITSField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Assigning Nothing here removes the element from the next serialization again, because the
    ''' serializer omits Nothing strings.
    ''' </summary>
    Public Property REJECTREASONCODE() As String
        Get
            Return Me.rEJECTREASONCODEField
        End Get
        Set
            Me.rEJECTREASONCODEField = value
        End Set
    End Property
    
    Public Property POLICYCOMPLIANCECODE() As String
        Get
            Return Me.pOLICYCOMPLIANCECODEField
        End Get
        Set
            Me.pOLICYCOMPLIANCECODEField = value
        End Set
    End Property
    
    Public Property PRICINGEXCEPTIONCODE() As String
        Get
            Return Me.pRICINGEXCEPTIONCODEField
        End Get
        Set
            Me.pRICINGEXCEPTIONCODEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Returns the enum field. It is always written, so a reader cannot tell an unset attending
    ''' type from one set to the zero value.
    ''' </summary>
    Public Property ATTENDINGDOCTYPE() As entitytype
        Get
            Return Me.aTTENDINGDOCTYPEField
        End Get
        Set
            Me.aTTENDINGDOCTYPEField = value
        End Set
    End Property
    
    Public Property ATTENDINGDOCLAST() As String
        Get
            Return Me.aTTENDINGDOCLASTField
        End Get
        Set
            Me.aTTENDINGDOCLASTField = value
        End Set
    End Property
    
    Public Property ATTENDINGDOCFIRST() As String
        Get
            Return Me.aTTENDINGDOCFIRSTField
        End Get
        Set
            Me.aTTENDINGDOCFIRSTField = value
        End Set
    End Property
    
    Public Property ATTENDINGDOCMIDDLE() As String
        Get
            Return Me.aTTENDINGDOCMIDDLEField
        End Get
        Set
            Me.aTTENDINGDOCMIDDLEField = value
        End Set
    End Property
    
    Public Property ATTENDINGDOCSUFFIX() As String
        Get
            Return Me.aTTENDINGDOCSUFFIXField
        End Get
        Set
            Me.aTTENDINGDOCSUFFIXField = value
        End Set
    End Property
    
    Public Property ATTENDINGDOCQUAL() As String
        Get
            Return Me.aTTENDINGDOCQUALField
        End Get
        Set
            Me.aTTENDINGDOCQUALField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Starts as "00". Assigning Nothing drops the ATTENDINGDOCID element from the output.
    ''' </summary>
    Public Property ATTENDINGDOCID() As String
        Get
            Return Me.aTTENDINGDOCIDField
        End Get
        Set
            Me.aTTENDINGDOCIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same accessor pattern as ATTENDINGDOCTYPE, over the operating doctor's own field.
    ''' </summary>
    Public Property OPERATINGDOCTYPE() As entitytype
        Get
            Return Me.oPERATINGDOCTYPEField
        End Get
        Set
            Me.oPERATINGDOCTYPEField = value
        End Set
    End Property
    
    Public Property OPERATINGDOCLAST() As String
        Get
            Return Me.oPERATINGDOCLASTField
        End Get
        Set
            Me.oPERATINGDOCLASTField = value
        End Set
    End Property
    
    Public Property OPERATINGDOCFIRST() As String
        Get
            Return Me.oPERATINGDOCFIRSTField
        End Get
        Set
            Me.oPERATINGDOCFIRSTField = value
        End Set
    End Property
    
    Public Property OPERATINGDOCMIDDLE() As String
        Get
            Return Me.oPERATINGDOCMIDDLEField
        End Get
        Set
            Me.oPERATINGDOCMIDDLEField = value
        End Set
    End Property
    
    Public Property OPERATINGDOCSUFFIX() As String
        Get
            Return Me.oPERATINGDOCSUFFIXField
        End Get
        Set
            Me.oPERATINGDOCSUFFIXField = value
        End Set
    End Property
    
    Public Property OPERATINGDOCQUAL() As String
        Get
            Return Me.oPERATINGDOCQUALField
        End Get
        Set
            Me.oPERATINGDOCQUALField = value
        End Set
    End Property
    
    Public Property OPERATINGDOCID() As String
        Get
            Return Me.oPERATINGDOCIDField
        End Get
        Set
            Me.oPERATINGDOCIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same accessor pattern again for the other doctor group. Its type element is always written
    ''' too.
    ''' </summary>
    Public Property OTHERDOCTYPE() As entitytype
        Get
            Return Me.oTHERDOCTYPEField
        End Get
        Set
            Me.oTHERDOCTYPEField = value
        End Set
    End Property
    
    Public Property OTHERDOCLAST() As String
        Get
            Return Me.oTHERDOCLASTField
        End Get
        Set
            Me.oTHERDOCLASTField = value
        End Set
    End Property
    
    Public Property OTHERDOCFIRST() As String
        Get
            Return Me.oTHERDOCFIRSTField
        End Get
        Set
            Me.oTHERDOCFIRSTField = value
        End Set
    End Property
    
    Public Property OTHERDOCMIDDLE() As String
        Get
            Return Me.oTHERDOCMIDDLEField
        End Get
        Set
            Me.oTHERDOCMIDDLEField = value
        End Set
    End Property
    
    Public Property OTHERDOCSUFFIX() As String
        Get
            Return Me.oTHERDOCSUFFIXField
        End Get
        Set
            Me.oTHERDOCSUFFIXField = value
        End Set
    End Property
    
    Public Property OTHERDOCQUAL() As String
        Get
            Return Me.oTHERDOCQUALField
        End Get
        Set
            Me.oTHERDOCQUALField = value
        End Set
    End Property
    
    Public Property OTHERDOCID() As String
        Get
            Return Me.oTHERDOCIDField
        End Get
        Set
            Me.oTHERDOCIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pass-through accessor for the free-text user field. No length or content check is made.
    ''' </summary>
    Public Property USERFIELDSVC() As String
        Get
            Return Me.uSERFIELDSVCField
        End Get
        Set
            Me.uSERFIELDSVCField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Naming the element on an array property makes the serializer write one UBSVCLINEIDS element
    ''' per array entry directly inside the service line, with no wrapping list element. The setter
    ''' stores the caller's array reference itself, so later changes to that array are seen through
    ''' this object.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBSVCLINEIDS")>  _
    Public Property UBSVCLINEIDS() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEIDS()
        Get
            Return Me.uBSVCLINEIDSField
        End Get
        Set
            Me.uBSVCLINEIDSField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Serialized the same way as UBSVCLINEIDS: one UBSVCLINEDRUG element per entry, without a
    ''' wrapper. An empty array writes no elements, just like Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBSVCLINEDRUG")>  _
    Public Property UBSVCLINEDRUG() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEDRUG()
        Get
            Return Me.uBSVCLINEDRUGField
        End Get
        Set
            Me.uBSVCLINEDRUGField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Has no element attribute, so the child element takes the property name. Assigning Nothing
    ''' leaves the EOB out entirely.
    ''' </summary>
    Public Property UBSVCLINEEOB() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOB
        Get
            Return Me.uBSVCLINEEOBField
        End Get
        Set
            Me.uBSVCLINEEOBField = value
        End Set
    End Property
End Class

''' <summary>
''' Serves as one entry in the service line's UBSVCLINEIDS array. All three fields start as Nothing,
''' so an entry with nothing set serializes as an empty UBSVCLINEIDS element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>  _
Public Class DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEIDS
    
    Private iDTYPEField As String
    
    Private sECONDARYIDQUALField As String
    
    Private sECONDARYIDField As String
    
    ''' <summary>
    ''' Plain pass-through. The class does not tie IDTYPE to the qualifier or ID values.
    ''' </summary>
    Public Property IDTYPE() As String
        Get
            Return Me.iDTYPEField
        End Get
        Set
            Me.iDTYPEField = value
        End Set
    End Property
    
    Public Property SECONDARYIDQUAL() As String
        Get
            Return Me.sECONDARYIDQUALField
        End Get
        Set
            Me.sECONDARYIDQUALField = value
        End Set
    End Property
    
    Public Property SECONDARYID() As String
        Get
            Return Me.sECONDARYIDField
        End Get
        Set
            Me.sECONDARYIDField = value
        End Set
    End Property
End Class

''' <summary>
''' Serves as one entry in the UBSVCLINEDRUG array. Sequence, price, quantity and unit code have
''' start values and are always written, while the drug code and prescription number are omitted
''' until set.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>  _
Public Class DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEDRUG
    
    ''' <summary>
    ''' Starts as "0" and is tagged nonNegativeInteger. No code checks that sequence numbers are
    ''' distinct across the entries of one array.
    ''' </summary>
    Private dRUGSEQField As String = "0"
    
    Private nATIONALDRUGCODEField As String
    
    ''' <summary>
    ''' Price and quantity both start as "0" through the implicit Decimal conversion. The class
    ''' never multiplies them, so any total is left to the caller.
    ''' </summary>
    Private dRUGUNITPRICEField As String = CType(0,Decimal)
    
    Private dRUGQUANTITYField As String = CType(0,Decimal)
    
    ''' <summary>
    ''' Tagged nonNegativeInteger and starts as "0", although its name suggests a unit code. Any
    ''' text a caller stores is kept as given.
    ''' </summary>
    Private dRUGUNIT_MEASUREMENTCODEField As String = "0"
    
    Private pRESCRIPTIONNUMBERField As String
    
    ''' <summary>
    ''' The nonNegativeInteger tag affects how the element is typed in XML. The property itself
    ''' still accepts any string.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property DRUGSEQ() As String
        Get
            Return Me.dRUGSEQField
        End Get
        Set
            Me.dRUGSEQField = value
        End Set
    End Property
    
    Public Property NATIONALDRUGCODE() As String
        Get
            Return Me.nATIONALDRUGCODEField
        End Get
        Set
            Me.nATIONALDRUGCODEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Untagged string property, so a decimal price such as "12.50" can be stored without any
    ''' conversion.
    ''' </summary>
    Public Property DRUGUNITPRICE() As String
        Get
            Return Me.dRUGUNITPRICEField
        End Get
        Set
            Me.dRUGUNITPRICEField = value
        End Set
    End Property
    
    Public Property DRUGQUANTITY() As String
        Get
            Return Me.dRUGQUANTITYField
        End Get
        Set
            Me.dRUGQUANTITYField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property DRUGUNIT_MEASUREMENTCODE() As String
        Get
            Return Me.dRUGUNIT_MEASUREMENTCODEField
        End Get
        Set
            Me.dRUGUNIT_MEASUREMENTCODEField = value
        End Set
    End Property
    
    Public Property PRESCRIPTIONNUMBER() As String
        Get
            Return Me.pRESCRIPTIONNUMBERField
        End Get
        Set
            Me.pRESCRIPTIONNUMBERField = value
        End Set
    End Property
End Class

''' <summary>
''' Groups the two adjustment arrays of one service line. Both start as Nothing, so an EOB object
''' with nothing set writes an empty UBSVCLINEEOB element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>  _
Public Class DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOB
    
    Private uBEOBCASSVCLINEField() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCASSVCLINE
    
    Private uBEOBCOBSVCLINEField() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCOBSVCLINE
    
    ''' <summary>
    ''' Writes one UBEOBCASSVCLINE element per array entry, directly under the EOB element, with no
    ''' wrapper. The stored array is the caller's own reference.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBEOBCASSVCLINE")>  _
    Public Property UBEOBCASSVCLINE() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCASSVCLINE()
        Get
            Return Me.uBEOBCASSVCLINEField
        End Get
        Set
            Me.uBEOBCASSVCLINEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same repeated-element mapping for the UBEOBCOBSVCLINE entries. Nothing or an empty array
    ''' writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBEOBCOBSVCLINE")>  _
    Public Property UBEOBCOBSVCLINE() As DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCOBSVCLINE()
        Get
            Return Me.uBEOBCOBSVCLINEField
        End Get
        Set
            Me.uBEOBCOBSVCLINEField = value
        End Set
    End Property
End Class

''' <summary>
''' Serves as one adjustment entry: a sequence number, a group code and six numbered triples of
''' reason code, amount and quantity.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>  _
Public Class DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCASSVCLINE
    
    ''' <summary>
    ''' Starts as "0" and is tagged nonNegativeInteger. Nothing enforces ordering or uniqueness
    ''' among the entries of the array.
    ''' </summary>
    Private sEQUENCENUMBERField As String = "0"
    
    ''' <summary>
    ''' The group code is an enum value type, so it is written on every serialization and reads as
    ''' the zero value when unset.
    ''' </summary>
    Private cLAIMADJUSTMENTGROUPCODEField As adjustmentcodetype
    
    ''' <summary>
    ''' The first triple sets the pattern used by all six: reason code "0", amount "0" through the
    ''' Decimal conversion, and quantity "0". Since none starts as Nothing, all 18 triple elements
    ''' are written even when only one adjustment is used.
    ''' </summary>
    Private aDJUSTMENTREASONCODE1Field As String = "0"
    
    Private aDJUSTMENTAMOUNT1Field As String = CType(0,Decimal)
    
    Private aDJUSTMENTQUANTITY1Field As String = "0"
    
    Private aDJUSTMENTREASONCODE2Field As String = "0"
    
    Private aDJUSTMENTAMOUNT2Field As String = CType(0,Decimal)
    
    Private aDJUSTMENTQUANTITY2Field As String = "0"
    
    Private aDJUSTMENTREASONCODE3Field As String = "0"
    
    Private aDJUSTMENTAMOUNT3Field As String = CType(0,Decimal)
    
    Private aDJUSTMENTQUANTITY3Field As String = "0"
    
    Private aDJUSTMENTREASONCODE4Field As String = "0"
    
    Private aDJUSTMENTAMOUNT4Field As String = CType(0,Decimal)
    
    Private aDJUSTMENTQUANTITY4Field As String = "0"
    
    Private aDJUSTMENTREASONCODE5Field As String = "0"
    
    Private aDJUSTMENTAMOUNT5Field As String = CType(0,Decimal)
    
    Private aDJUSTMENTQUANTITY5Field As String = "0"
    
    Private aDJUSTMENTREASONCODE6Field As String = "0"
    
    Private aDJUSTMENTAMOUNT6Field As String = CType(0,Decimal)
    
    Private aDJUSTMENTQUANTITY6Field As String = "0"
    
    ''' <summary>
    ''' Same nonNegativeInteger tagging as the other sequence fields. The value stays a String.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property SEQUENCENUMBER() As String
        Get
            Return Me.sEQUENCENUMBERField
        End Get
        Set
            Me.sEQUENCENUMBERField = value
        End Set
    End Property
    
    Public Property CLAIMADJUSTMENTGROUPCODE() As adjustmentcodetype
        Get
            Return Me.cLAIMADJUSTMENTGROUPCODEField
        End Get
        Set
            Me.cLAIMADJUSTMENTGROUPCODEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Each numbered reason, amount and quantity trio belongs together by number only. The class
    ''' never checks that an amount has a matching reason.
    ''' </summary>
    Public Property ADJUSTMENTREASONCODE1() As String
        Get
            Return Me.aDJUSTMENTREASONCODE1Field
        End Get
        Set
            Me.aDJUSTMENTREASONCODE1Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Untagged, so a signed or fractional amount can be stored as text. Only the quantities carry
    ''' the nonNegativeInteger tag.
    ''' </summary>
    Public Property ADJUSTMENTAMOUNT1() As String
        Get
            Return Me.aDJUSTMENTAMOUNT1Field
        End Get
        Set
            Me.aDJUSTMENTAMOUNT1Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' The quantity carries the nonNegativeInteger tag, unlike the amount next to it. The setter
    ''' accepts any string.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property ADJUSTMENTQUANTITY1() As String
        Get
            Return Me.aDJUSTMENTQUANTITY1Field
        End Get
        Set
            Me.aDJUSTMENTQUANTITY1Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' The second triple repeats the first's types and start values.
    ''' </summary>
    Public Property ADJUSTMENTREASONCODE2() As String
        Get
            Return Me.aDJUSTMENTREASONCODE2Field
        End Get
        Set
            Me.aDJUSTMENTREASONCODE2Field = value
        End Set
    End Property
    
    Public Property ADJUSTMENTAMOUNT2() As String
        Get
            Return Me.aDJUSTMENTAMOUNT2Field
        End Get
        Set
            Me.aDJUSTMENTAMOUNT2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property ADJUSTMENTQUANTITY2() As String
        Get
            Return Me.aDJUSTMENTQUANTITY2Field
        End Get
        Set
            Me.aDJUSTMENTQUANTITY2Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' The third triple follows the same pattern. Leaving it at "0" still writes its three
    ''' elements.
    ''' </summary>
    Public Property ADJUSTMENTREASONCODE3() As String
        Get
            Return Me.aDJUSTMENTREASONCODE3Field
        End Get
        Set
            Me.aDJUSTMENTREASONCODE3Field = value
        End Set
    End Property
    
    Public Property ADJUSTMENTAMOUNT3() As String
        Get
            Return Me.aDJUSTMENTAMOUNT3Field
        End Get
        Set
            Me.aDJUSTMENTAMOUNT3Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property ADJUSTMENTQUANTITY3() As String
        Get
            Return Me.aDJUSTMENTQUANTITY3Field
        End Get
        Set
            Me.aDJUSTMENTQUANTITY3Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' The fourth triple is identical in shape to the others.
    ''' </summary>
    Public Property ADJUSTMENTREASONCODE4() As String
        Get
            Return Me.aDJUSTMENTREASONCODE4Field
        End Get
        Set
            Me.aDJUSTMENTREASONCODE4Field = value
        End Set
    End Property
    
    Public Property ADJUSTMENTAMOUNT4() As String
        Get
            Return Me.aDJUSTMENTAMOUNT4Field
        End Get
        Set
            Me.aDJUSTMENTAMOUNT4Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property ADJUSTMENTQUANTITY4() As String
        Get
            Return Me.aDJUSTMENTQUANTITY4Field
        End Get
        Set
            Me.aDJUSTMENTQUANTITY4Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' The fifth triple also starts as "0" and is always written.
    ''' </summary>
    Public Property ADJUSTMENTREASONCODE5() As String
        Get
            Return Me.aDJUSTMENTREASONCODE5Field
        End Get
        Set
            Me.aDJUSTMENTREASONCODE5Field = value
        End Set
    End Property
    
    Public Property ADJUSTMENTAMOUNT5() As String
        Get
            Return Me.aDJUSTMENTAMOUNT5Field
        End Get
        Set
            Me.aDJUSTMENTAMOUNT5Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property ADJUSTMENTQUANTITY5() As String
        Get
            Return Me.aDJUSTMENTQUANTITY5Field
        End Get
        Set
            Me.aDJUSTMENTQUANTITY5Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' The sixth and last triple ends the fixed set of six. Adding more would need new fields and
    ''' properties, since no array holds them.
    ''' </summary>
    Public Property ADJUSTMENTREASONCODE6() As String
        Get
            Return Me.aDJUSTMENTREASONCODE6Field
        End Get
        Set
            Me.aDJUSTMENTREASONCODE6Field = value
        End Set
    End Property
    
    Public Property ADJUSTMENTAMOUNT6() As String
        Get
            Return Me.aDJUSTMENTAMOUNT6Field
        End Get
        Set
            Me.aDJUSTMENTAMOUNT6Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' The last quantity property carries the same nonNegativeInteger tag as the other five
    ''' quantities.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property ADJUSTMENTQUANTITY6() As String
        Get
            Return Me.aDJUSTMENTQUANTITY6Field
        End Get
        Set
            Me.aDJUSTMENTQUANTITY6Field = value
        End Set
    End Property
End Class
